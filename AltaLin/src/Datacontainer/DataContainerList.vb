' Keeps IDataContainer objects addressable both by position and by PUN, which Add treats as a
' unique key. Every PUN lookup goes through the private IndexOf, a linear scan from the front, so
' Add, Remove, Contains and the string indexer each take time proportional to Count. Bad indices,
' unknown PUNs and duplicate adds are reported in a message box, and the call returns without
' changing the list or throwing.
Imports AltaLin.Datacontainer

Namespace Datacontainer
    ''' <summary>
    ''' XmlInclude lets XML serialization recognise ContainerContact objects stored in the list.
    ''' </summary>
    <Serializable(), System.Xml.Serialization.XmlInclude(GetType(ACT7.ContainerContact))> _
    Public Class DataContainerList
        Inherits CollectionBase

#Region " Eigenschaften "
        <CLSCompliant(False)> _
        Default Public ReadOnly Property Item(ByVal Index As Integer) As IDataContainer
            Get
                Return CType(List(Index), IDataContainer)
            End Get
        End Property

        <CLSCompliant(False)> _
        Default Public ReadOnly Property Item(ByVal PUN As String) As IDataContainer
            Get
                Dim myIndex As Integer = IndexOf(PUN)
                ' Returns Nothing instead of throwing when no element has this PUN; otherwise the
                ' first match is returned.
                If myIndex = -1 Then Return Nothing
                Return Item(myIndex)
            End Get
        End Property
#End Region

#Region " Methoden "
        <CLSCompliant(False)> _
        Public Overloads Sub Add(ByVal Item As IDataContainer)
            ' A container whose PUN is already present is refused, so the list is left unchanged.
            If IndexOf(Item.PUN) = -1 Then
                List.Add(Item)
            Else
                MsgBox(String.Format(ResAltaLin.ErrorAlreadyInList, "DataContainer", Item.PUN), MsgBoxStyle.Exclamation)
            End If
        End Sub

        Public Overloads Sub Remove(ByVal Index As Integer)
            ' Valid indices are 0 to Count-1; with Count 3, Remove(3) shows the message and
            ' removes nothing.
            If Index > Count - 1 Or Index < 0 Then
                MsgBox(String.Format(ResAltaLin.ErrorWrongIndexNumber, _
                System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                System.Reflection.MethodBase.GetCurrentMethod().Name, Index.ToString), MsgBoxStyle.Exclamation)
            Else
                List.RemoveAt(Index)
            End If
        End Sub

        Public Overloads Sub Remove(ByVal PUN As String)
            Dim myIndex As Integer = IndexOf(PUN)
            If myIndex = -1 Then
                MsgBox(String.Format(ResAltaLin.ErrorWrongIndexNumber, _
                System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                System.Reflection.MethodBase.GetCurrentMethod().Name, PUN), MsgBoxStyle.Exclamation)
            Else
                ' The index comes from IndexOf, so the range check in the index overload passes.
                Remove(myIndex)
            End If
        End Sub

        Public Function Contains(ByVal PUN As String) As Boolean
            If IndexOf(PUN) = -1 Then Return False
            Return True
        End Function

        Private Function IndexOf(ByVal PUN As String) As Integer
            Dim myIndex As Integer
            For myIndex = 0 To Count - 1
                If Item(myIndex).PUN = PUN Then Return myIndex
            Next
            Return -1
        End Function

        <CLSCompliant(False)> _
        Public Overloads Sub Insert(ByVal Index As Integer, ByVal Item As IDataContainer)
            ' Unlike Remove, Index may equal Count, which appends at the end; Insert does not
            ' check for a duplicate PUN.
            If Index > Count Or Index < 0 Then
                MsgBox(String.Format(ResAltaLin.ErrorWrongIndexNumber, _
                System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                System.Reflection.MethodBase.GetCurrentMethod().Name, Index.ToString), MsgBoxStyle.Exclamation)
            Else
                List.Insert(Index, Item)
            End If
        End Sub

        Public Function FirstIndexOf(ByVal PUNPart As String) As Integer
            Dim myIndex As Integer
            For myIndex = 0 To Count - 1
                ' This is a substring match: with PUNs "A10" and "B10", FirstIndexOf("10") gives 0
                ' and LastIndexOf("10") gives 1.
                If Item(myIndex).PUN.IndexOf(PUNPart) >= 0 Then Return myIndex
            Next
            Return -1
        End Function

        Public Function LastIndexOf(ByVal PUNPart As String) As Integer
            For myIndex As Integer = Count - 1 To 0 Step -1
                If Item(myIndex).PUN.IndexOf(PUNPart) >= 0 Then Return myIndex
            Next
            Return -1
        End Function
#End Region

    End Class
End Namespace
