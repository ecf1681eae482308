' Wraps table attributes, either around an AxTable.IAttribute whose Name becomes the ID or around
' a bare ID string, and keeps them in a typed list that refuses a second entry with the same ID,
' compared without regard to case. The list copies items into and out of a ListBox, looks them up
' by position or by ID, and returns the first one flagged as prime. No constructor sets the prime
' flag; only the property changes it.
Namespace Datacontainer.ACT7.Import

Public Class Attribute

    ''' <summary>
    ''' Nothing when the object is built from an ID alone, and toString then returns m_sID instead.
    ''' </summary>
    Private m_IZAttribute As AxTable.IAttribute
    Private m_sID As String
    Private m_bIsPrimeAttribute As Boolean

#Region " Methodenund Operatoren "

    Public Sub New()
        Me.m_IZAttribute = Nothing
        Me.m_sID = String.Empty
        Me.m_bIsPrimeAttribute = False
    End Sub
    <CLSCompliant(False)> Public Sub New(ByVal Attribute As AxTable.IAttribute)
        Me.m_IZAttribute = Attribute
        ' The ID is copied once here, so a later change to the wrapped Name shows in toString but
        ' not in ID or in the list's ID lookups.
        Me.m_sID = Me.m_IZAttribute.Name
        Me.m_bIsPrimeAttribute = False
    End Sub
    Public Sub New(ByVal ID As String)
        Me.New()
        Me.m_sID = ID
    End Sub

    ''' <summary>
    ''' A ListBox shows each item by calling ToString, so this is the text that FillListBox
    ''' displays.
    ''' </summary>
    Public Overrides Function toString() As String
        If Me.m_IZAttribute Is Nothing Then
            Return Me.m_sID
        Else
            Return Me.m_IZAttribute.Name
        End If
    End Function

#End Region

#Region " Eigenschaften "

    Friend ReadOnly Property Attribute() As AxTable.IAttribute
        Get
            Return Me.m_IZAttribute
        End Get
    End Property

    Public ReadOnly Property ID() As String
        Get
            Return m_sID
        End Get
    End Property

    Public Property IsPrimeAttribute() As Boolean
        Get
            Return m_bIsPrimeAttribute
        End Get
        Set(ByVal value As Boolean)
            m_bIsPrimeAttribute = value
        End Set
    End Property

#End Region

End Class

public class AttributeList
    Inherits CollectionBase

#Region " Methoden und Operatoren "

    ''' <summary>
    ''' For example, adding "Name" while "NAME" is already in the list shows a message box and
    ''' returns -1 instead of an index.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As Attribute) As Integer

        If Not Me.Contains(Item) Then
            Return MyBase.List.Add(Item)
        Else
            MsgBox(String.Format(AltaLin.ResAltaLin.ErrorAlreadyInList, "Attribute", Item.toString()), MsgBoxStyle.Exclamation)
            Return -1
        End If

    End Function

    Public Overloads Function Contains(ByVal Attribute As Attribute) As Boolean

        ' Compares IDs, not references, so a different object that has the same ID counts as
        ' contained.
        If IndexOf(Attribute.Id) = -1 Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Linear scan that ignores case and returns the first match; -1 is the not-found value that
    ''' Contains and the ID indexer test for.
    ''' </summary>
    Private Overloads Function IndexOf(ByVal ID As String) As Integer
        For i As Integer = 0 To Me.Count - 1
            If String.Compare(Me.item(i).Id, ID, True) = 0 Then
                Return i
            End If
        Next
        Return -1
    End Function

    Public Sub FillListBox(ByVal oListbox As Windows.Forms.ListBox)
        With oListbox
            .Items.Clear()
            ' Items are added in list order between BeginUpdate and EndUpdate, so the box redraws
            ' only once.
            .BeginUpdate()
            For i As Integer = 0 To Me.Count - 1
                .Items.Add(Me.item(i))
            Next i
            .EndUpdate()
        End With
    End Sub

    ''' <summary>
    ''' Replaces the contents with the box's items in display order; each item goes through Add, so
    ''' duplicate IDs raise the message and are dropped, and any item that is not an Attribute makes
    ''' CType throw.
    ''' </summary>
    Public Overloads Sub GetFromListBox(ByVal oListBox As Windows.Forms.ListBox)
        Me.Clear()
        With oListBox
            For i As Integer = 0 To .Items.Count - 1
                Me.Add(CType(.Items(i), Attribute))
            Next i
        End With
    End Sub

#End Region

#Region " Eigenschaften "

    Public Overloads Default Property item(ByVal Index As Integer) As Attribute
        Get
            Return CType(MyBase.List.Item(Index), Attribute)
        End Get
        Set(ByVal Value As Attribute)
            MyBase.List.Item(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns Nothing for an unknown ID, and the setter then does nothing, so this
    ''' indexer never adds items.
    ''' </summary>
    Public Overloads Default Property item(ByVal ID As String) As Attribute
        Get
            Dim iIndex As Integer = Me.IndexOf(ID)
            If iIndex = -1 Then
                Return Nothing
            Else
                Return Me.item(iIndex)
            End If
        End Get
        Set(ByVal Value As Attribute)
            Dim iIndex As Integer = Me.IndexOf(ID)
            If iIndex > -1 Then
                Me.item(iIndex) = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the first flagged item in list order, or Nothing if none is flagged; several items
    ''' can be flagged because setting one flag does not clear the others.
    ''' </summary>
    Public ReadOnly Property PrimeAttribute() As Attribute
        Get
            For i As Integer = 0 To Me.Count - 1
                If Me.item(i).IsPrimeAttribute = True Then
                    Return Me.item(i)
                End If
            Next i
            Return Nothing
        End Get
    End Property

#End Region

End Class

End Namespace
