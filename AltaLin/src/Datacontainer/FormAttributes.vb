' Lets the user choose which of the data container's attributes are selected. The constructor
' fills a checked list view with every attribute, showing locked ones with their own icon, and
' each row's Tag holds the attribute ID. The check handler stops a selected, locked attribute from
' being unchecked. Closing with any result other than Cancel requires at least one checked row,
' then rebuilds the container's selected list from the checked rows.
Namespace Datacontainer
Public Class FormAttributes

#Region "Declarations"
    ''' <summary>
    ''' The values are used directly as ImageIndex, so Default is image 0 and Locked is image 1.
    ''' </summary>
    Private Enum Icons
        [Default]
        Locked
    End Enum

    Private m_DataContainer As IDataContainer
    Private m_IZ As AxAxTable.AxCtrl
    ''' <summary>
    ''' Read once at construction; checked IDs are later resolved against this list.
    ''' </summary>
    Private m_AllAttributes As AttributeList

#End Region

#Region "Constructor"
    <CLSCompliant(False)> _
    Public Sub New(ByVal DataContainer As IDataContainer, ByVal IZ As AxAxTable.AxCtrl)
        MyBase.New()

        m_DataContainer = DataContainer
        m_IZ = IZ
        m_AllAttributes = m_DataContainer.GetAllAttributes

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Hinzufügen von Initialisierungen nach dem Aufruf InitializeComponent()
        Me.Icon = ResAltaLin.IconAltaLin
        ' Must follow InitializeComponent, which creates lvAttributes.
        Init_lvAttribute()
    End Sub
#End Region

#Region "lvAttributes_ItemCheck"
    ''' <summary>
    ''' Check locked attributes
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub lvAttributes_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvAttributes.ItemCheck
        If e Is Nothing Then Exit Sub
        ' Only an attempt to uncheck matters; a locked attribute found in the selected list has
        ' NewValue forced back to Checked.
        If e.CurrentValue = CheckState.Checked Then
            Dim DCAttribute As Attribute
            Dim AttributeID As String
            AttributeID = CStr(lvAttributes.Items(e.Index).Tag)
            DCAttribute = m_DataContainer.SelectedAttributes.Item(AttributeID)
            If (Not DCAttribute Is Nothing) AndAlso DCAttribute.Locked = True Then
                e.NewValue = CheckState.Checked
            End If
        End If
    End Sub
#End Region

#Region "FormAttributes_Closing"
    ''' <summary>
    ''' Check if a attribute is marked
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FormAttributes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' Cancel closes without validation and leaves the selection unchanged.
        If Me.DialogResult = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        ' With no checked row, the error shows beside the group box and the form stays open.
        If lvAttributes.CheckedItems.Count = 0 Then
            ErrorProvider.SetIconAlignment(grpAttributes, ErrorIconAlignment.TopLeft)
            ErrorProvider.SetError(grpAttributes, ResAltaLin.ErrorProviderOneAttributeMustChecked)
            e.Cancel = True
            Exit Sub
        Else
            Set_Checked_Attributes()
        End If

    End Sub
#End Region

#Region "Init lvAttributes"
    ''' <summary>
    ''' Add all attributes to the listview
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Init_lvAttribute()
        lvAttributes.Items.Clear()
        ' Items are added unsorted, then sorted once by name.
        lvAttributes.Sorting = SortOrder.None

        For Each DCAttribute As Attribute In m_DataContainer.GetAllAttributes
            Dim myItem As ListViewItem
            myItem = lvAttributes.Items.Add(DCAttribute.Name)
            myItem.Tag = DCAttribute.ID
            myItem.Checked = DCAttribute.Selected
            If Not DCAttribute.Locked Then
                'Default
                myItem.ImageIndex = Icons.Default
            Else
                'Locked
                myItem.ImageIndex = Icons.Locked
            End If
        Next

        lvAttributes.Sorting = SortOrder.Ascending
    End Sub
#End Region

#Region "Set Checked Attributes"
    ''' <summary>
    ''' Add checked attributes to attributeList
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Set_Checked_Attributes()
        ' Unchecked attributes are dropped from the list, but their Selected flag is not reset
        ' here.
        m_DataContainer.SelectedAttributes.Clear()
        For Each LVItem As ListViewItem In lvAttributes.Items
            If LVItem.Checked Then
                Dim attribute As Attribute = m_AllAttributes.Item(LVItem.Tag.ToString)
                ' An unknown ID only shows a message; the close still goes ahead.
                If attribute Is Nothing Then
                    MsgBox(String.Format(ResAltaLin.MessageUnableToFindAttributeX, LVItem.Tag.ToString))
                Else
                    'Selected = true -> attribute will be added to the datacontainer
                    attribute.Selected = True
                    'Add attribute to the datacontainer
                    m_DataContainer.SelectedAttributes.Add(attribute)
                End If
            End If
        Next
    End Sub
#End Region


End Class
End Namespace
