' Keeps a list of pairs that link a PUN string to an attribute name, with the PUN acting as the
' key. PUNList stores PUNItem objects in the underlying CollectionBase list and finds them by a
' linear search that compares PUN with = and returns the first hit. Both Add overloads and the
' string indexer go through that search, so adding a PUN already present shows a message box and
' returns -1 instead of raising an exception. Removal by index checks the range first, and removal
' by PUN finds the index and then reuses the index overload.
Option Strict On
Imports System.Collections
Namespace Datacontainer

''' <summary>
''' Items used to link a predefined Windows user node with a infozone attribute
''' </summary>
<Serializable()> _
Public Class PUNItem

    ' properties
    Private m_sPUN As String
    ''' <summary>
    ''' Key that PUNList uses for lookup, duplicate checks and Replace; changing it on an item
    ''' already in a list changes how that list finds the item.
    ''' </summary>
    Public Property PUN() As String
        Get
            Return m_sPUN
        End Get
        Set(ByVal value As String)
            m_sPUN = value
        End Set
    End Property

    Private m_sIAttributeName As String
    Public Property IAttributeName() As String
        Get
            Return m_sIAttributeName
        End Get
        Set(ByVal value As String)
            m_sIAttributeName = value
        End Set
    End Property

    ''' <summary>
    ''' Create a new item 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        m_sPUN = ""
        m_sIAttributeName = ""
    End Sub

    ''' <summary>
    ''' Create a new item
    ''' </summary>
    ''' <param name="PUN">The name for the OLEDB datasource to link to the attribute</param>
    ''' <param name="IAttributeName">Internal name for the attribute</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal PUN As String, ByVal IAttributeName As String)
        m_sPUN = PUN
        m_sIAttributeName = IAttributeName
    End Sub

    ''' <summary>
    ''' String representing the PUNItem
    ''' </summary>
    ''' <returns>String representing the PUNItem</returns>
    ''' <remarks></remarks>
    Public Overrides Function ToString() As String
        Return String.Format("'{0}'-'{1}'", m_sPUN, m_sIAttributeName)
    End Function
End Class


''' <summary>
''' Collection for PUN items
''' </summary>
<Serializable()> _
Public Class PUNList
    Inherits CollectionBase


#Region " CollectionBase, Properties & Co."
    Default Public ReadOnly Property Item(ByVal Index As Integer) As PUNItem
        Get
            Return CType(List.Item(Index), PUNItem)
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing instead of throwing when no item has this PUN, so callers must check the
    ''' result.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal PUN As String) As PUNItem
        Get
            Dim nPos As Integer = IndexOf(PUN)
            If nPos = -1 Then
                Return Nothing
            End If
            Return Item(nPos)
        End Get
    End Property

    ''' <summary>
    ''' Returns the new index from List.Add, or -1 when the PUN is already present; only the PUN is
    ''' compared, so a different IAttributeName does not make a pair distinct.
    ''' </summary>
    Public Overloads Function Add(ByVal PUN As String, ByVal IAttributeName As String) As Integer
        If IndexOf(PUN) = -1 Then
            Dim psItem As New PUNItem(PUN, IAttributeName)
            Return List.Add(psItem)
        Else
            MsgBox(String.Format(ResAltaLin.ErrorAlreadyInList, "PUNItem", PUN), MsgBoxStyle.Exclamation)
            Return -1
        End If
    End Function

    Public Overloads Function Add(ByVal PUNItem As PUNItem) As Integer
        If IndexOf(PUNItem.PUN) = -1 Then
            Return List.Add(PUNItem)
        Else
            MsgBox(String.Format(ResAltaLin.ErrorAlreadyInList, "PUNItem", PUNItem.ToString), MsgBoxStyle.Exclamation)
            Return -1
        End If
    End Function

    Public Overloads Sub Remove(ByVal Index As Integer)
        ' An out-of-range index, e.g. 3 on a list of 3 items, shows the message and leaves the
        ' list unchanged rather than letting RemoveAt throw.
        If Index > Count - 1 Or Index < 0 Then
            MsgBox(String.Format(ResAltaLin.ErrorWrongIndexNumber, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, Index.ToString), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        List.RemoveAt(Index)
    End Sub

    Public Overloads Sub Remove(ByVal PUN As String)
        Dim nPos As Integer = IndexOf(PUN)
        If nPos = -1 Then
            MsgBox(String.Format(ResAltaLin.ErrorWrongIndexNumber, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, PUN.ToString), MsgBoxStyle.Exclamation)
        Else
            ' nPos came from IndexOf, so the range check in the index overload always passes here.
            Remove(nPos)
        End If
    End Sub

    ''' <summary>
    ''' Membership is decided by PUN only, not by object identity, so a separate PUNItem with the
    ''' same PUN counts as contained.
    ''' </summary>
    Public Overloads Function Contains(ByVal PunItem As PUNItem) As Boolean
        Dim nPos As Integer = IndexOf(PunItem.PUN)
        If nPos = -1 Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Overloads Function Contains(ByVal PUN As String) As Boolean
        Dim nPos As Integer = IndexOf(PUN)
        If nPos = -1 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Replace the PUN string in the list
    ''' </summary>
    ''' <param name="OldPun">Old PUN to replace</param>
    ''' <param name="NewPUN">New PUN</param>
    ''' <remarks></remarks>
    Public Sub Replace(ByVal OldPun As String, ByVal NewPUN As String)
        ' Only the first item whose PUN matches is renamed; if none matches, the list is left as
        ' it is and no message is shown.
        For i As Integer = 0 To Count - 1
            If Me.Item(i).PUN = OldPun Then
                Me.Item(i).PUN = NewPUN
                Exit Sub
            End If
        Next
    End Sub
#End Region


    ''' <summary>
    ''' Linear scan that returns the first matching position or -1; every lookup, add, remove and
    ''' contains check in the class relies on it.
    ''' </summary>
    Private Function IndexOf(ByVal PUN As String) As Integer
        For i As Integer = 0 To Count - 1
            If Me.Item(i).PUN = PUN Then
                Return i
            End If
        Next
        Return -1
    End Function


End Class
End Namespace
