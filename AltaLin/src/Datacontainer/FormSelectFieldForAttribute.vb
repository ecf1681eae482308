' Shows a source's fields in a list so the user can pick the one that feeds a named attribute.
' Either constructor fills the list from an ACTFieldList or from an IDataReader's columns, skips
' names found in the blacklist, sorts the list and shows the attribute with its lower-cased
' format; afterwards the caller reads SelectedField and SelectedIndex.
Imports AltaLin.Datacontainer.ACT7

Namespace Datacontainer
Public Class FormSelectFieldForAttribute
    ''' <summary>
    ''' List entry that keeps the field's position in the source next to its display text, so a
    ''' choice can be traced back after sorting.
    ''' </summary>
    Private Class FieldItem
        Public Name As String
        Public DataType As String
        Public Index As Integer
        Public Overrides Function ToString() As String
            Return String.Format("{0} ({1})", Name, DataType)
        End Function
        Public Sub New()

        End Sub
        Public Sub New(ByVal sName As String, ByVal sDataType As String, ByVal lIndex As Integer)
            Name = sName
            DataType = sDataType
            Index = lIndex
        End Sub
    End Class
    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = ResAltaLin.IconAltaLin

    End Sub
    Public Sub New(ByVal Fields As ACTFieldList, ByVal AttributeName As String, ByVal AttributeFormat As String, ByVal BlackList As Hashtable)
        Me.New()

        lstFields.Items.Clear()
        For lActfield As Integer = 0 To Fields.Count - 1
            If Not (BlackList.Contains(Fields(lActfield).DisplayName)) Then
                ' The loop counter becomes Index, which is the position within Fields and not
                ' within the list box.
                Me.lstFields.Items.Add(New FieldItem(Fields(lActfield).DisplayName, Fields(lActfield).FieldTypeNum.ToString, lActfield))
            End If
        Next
        ' Sorting after filling orders entries by their ToString text, for example "City (3)"
        ' before "Zip (3)", while each stored Index stays unchanged.
        lstFields.Sorted = True
        txbAttribute.Text = String.Format("{0} ({1})", AttributeName, AttributeFormat.ToLower)
    End Sub
    Public Sub New(ByVal drData As IDataReader, ByVal AttributeName As String, ByVal AttributeFormat As String, ByVal BlackList As Hashtable)
        Me.New()

        lstFields.Items.Clear()
        For lDatafield As Integer = 0 To drData.FieldCount - 1
            If Not (BlackList.Contains(drData.GetName(lDatafield))) Then
                Me.lstFields.Items.Add(New FieldItem(drData.GetName(lDatafield), drData.GetDataTypeName(lDatafield), lDatafield))
            End If
        Next
        lstFields.Sorted = True
        txbAttribute.Text = String.Format("{0} ({1})", AttributeName, AttributeFormat.ToLower)
    End Sub


    Public ReadOnly Property SelectedField() As String
        Get
            ' An item must be selected; with none, SelectedItem is Nothing and reading Name fails.
            Return DirectCast(lstFields.SelectedItem, FieldItem).Name
        End Get
    End Property
    Public ReadOnly Property SelectedIndex() As Integer
        Get
            Return DirectCast(lstFields.SelectedItem, FieldItem).Index
        End Get
    End Property

 
End Class
End Namespace
