' Keeps the export format form's pivot settings consistent, and wraps table attributes for
' selection. Ticking the pivot table option enables the pivot group box. The column, row and value
' combo boxes are kept on distinct positions: when the box that raised the change now shares its
' index with another box, that other box is moved to the first free index from 0 to 2. IZAttribute
' pairs an attribute with its own new Guid and answers empty, zero or Nothing when it holds no
' attribute.
Imports Act.GlobalValues
Imports APUtil.RemoteControl
Imports ACTRemote.GlobalValues

Namespace ExcelExport
Public Class FormFormat

#Region "#Declarations"
#End Region

#Region "#Constructor"
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = ResAltaLin.IconAltaLin

    End Sub
#End Region

#Region "#Properties"
#End Region

#Region "#Methods"

#End Region

    Private Sub optPivotTable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPivotTable.CheckedChanged
        ' The pivot controls can be edited only while the pivot table option is checked.
        grpPivot.Enabled = optPivotTable.Checked
    End Sub

#Region "#MultipleParticipation"
    Private Sub cbxPivotColumn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxPivotColumn.SelectedIndexChanged

        Dim MyCBX As System.Windows.Forms.ComboBox
        Dim OtherCbx As System.Windows.Forms.ComboBox = Nothing

        ' Changes made while the form is not visible, such as initial setup, are left as set and
        ' are not rearranged.
        If Me.Visible = False Then
            Exit Sub
        End If

        MyCBX = CType(sender, System.Windows.Forms.ComboBox)

        If cbxPivotColumn Is MyCBX Then

            ' Select Case takes the first matching case, so if both other boxes share this index,
            ' only the earlier listed one is moved.
            Select Case MyCBX.SelectedIndex

                Case cbxPivotRow.SelectedIndex

                    OtherCbx = Me.cbxPivotRow

                Case cbxPivotValue.SelectedIndex

                    OtherCbx = Me.cbxPivotValue

            End Select

        End If

        If cbxPivotRow Is MyCBX Then

            Select Case MyCBX.SelectedIndex

                Case cbxPivotColumn.SelectedIndex

                    OtherCbx = Me.cbxPivotColumn

                Case cbxPivotValue.SelectedIndex

                    OtherCbx = Me.cbxPivotValue

            End Select

        End If

        If cbxPivotValue Is MyCBX Then

            Select Case MyCBX.SelectedIndex

                Case cbxPivotColumn.SelectedIndex

                    OtherCbx = Me.cbxPivotColumn

                Case cbxPivotRow.SelectedIndex

                    OtherCbx = Me.cbxPivotRow

            End Select

        End If

        ' No other box shares the new index, so nothing needs to change.
        If OtherCbx Is Nothing Then
            Exit Sub
        End If

        ' Example: column set to 1 while row is 1 and value is 0 moves row; 0 and 1 are taken, so
        ' row becomes 2. Setting SelectedIndex raises that box's own change event.
        For Index As Integer = 0 To 2

            Select Case Index

                Case cbxPivotColumn.SelectedIndex, Me.cbxPivotRow.SelectedIndex, Me.cbxPivotValue.SelectedIndex
                    'Do nothing
                Case Else

                    OtherCbx.SelectedIndex = Index
                    Exit For

            End Select

        Next Index

    End Sub
#End Region

End Class


#Region "Class Attributes for the Selection SOLL DEPRECATED"
''' <summary>
''' Each instance gets a new Guid, so two wrappers around the same attribute still have different
''' IDs.
''' </summary>
Public Class IZAttribute

    <CLSCompliant(False)> _
    Public Sub New(ByVal Attribute As AxTable.IAttribute)

        m_Attribute = Attribute
        m_gID = Guid.NewGuid

    End Sub

#Region "#Properties"

    Public ReadOnly Property Name() As String
        Get
            If m_Attribute Is Nothing Then
                Name = String.Empty
            Else
                Name = m_Attribute.Name
            End If

        End Get
    End Property

    Public ReadOnly Property ID() As System.Guid
        Get
            ID = m_gID
        End Get
    End Property

    Friend ReadOnly Property DifferentValues() As AxTable.IAttrValueIterator

        Get

            If m_Attribute Is Nothing Then

                Return Nothing

            Else

                Return m_Attribute.GetQualifiedValues

            End If

        End Get

    End Property

    Public ReadOnly Property CountOfDifferentValues() As Integer

        Get

            If m_Attribute Is Nothing Then

                Return 0

            Else

                ' GetQualifiedValues is called again on each read to get the count.
                Return m_Attribute.GetQualifiedValues.Count

            End If

        End Get

    End Property

    Friend ReadOnly Property RawValues() As AxTable.IAttrValueIterator
        Get

            If m_Attribute Is Nothing Then
                Return Nothing
            Else
                Return m_Attribute.GetQualifiedValues
            End If

        End Get
    End Property

    Friend ReadOnly Property Attribute() As AxTable.IAttribute
        Get

            If m_Attribute Is Nothing Then
                Return Nothing
            Else
                Return m_Attribute
            End If

        End Get
    End Property
#End Region

#Region "#Declarations"
    Private m_Attribute As AxTable.IAttribute
    Private m_gID As Guid
#End Region

End Class
#End Region


End Namespace
