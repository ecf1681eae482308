''' <summary>
''' A dialog for choosing a top and a bottom attribute to link. Picking an attribute in one combo
''' box preselects the first-found case-insensitive match in the other box, but only while that box
''' has no selection. After each change it warns if the chosen name appears more than once in its
''' own list, and it re-evaluates the Add button. Clicking either picture sorts the matching list.
''' </summary>
Public Class FormAddContainerLink

#Region "New"

	Public Sub New()
		MyBase.New()

		'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
		InitializeComponent()

		'Fügen Sie Initialisierungen nach dem Aufruf von InitializeComponent() hinzu.
		Icon = ResAltaLin.IconAltaLin
	End Sub

#End Region

#Region "Methods"

	Private Sub cbxTopAttribute_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxTopAttribute.SelectedIndexChanged
		Dim nCounter As Integer

		' Setting SelectedIndex raises the bottom box's handler, which sees the top box already
		' selected and so does not mirror back. If several items match, the last one wins.
		If cbxBottomAttribute.SelectedIndex < 0 Then
			For nCounter = 0 To cbxBottomAttribute.Items.Count - 1
				If String.Compare(cbxBottomAttribute.Items(nCounter).ToString, cbxTopAttribute.SelectedItem.ToString, True) = 0 Then
					cbxBottomAttribute.SelectedIndex = nCounter
				End If
			Next
		End If
		With cbxTopAttribute
			If .SelectedIndex >= 0 Then
				For nCounter = 0 To .Items.Count - 1
					' Example: with items "Id" and "ID", selecting index 0 matches index 1, so one
					' notice is shown. Exit For stops repeats, and the selection is kept.
					If Not .SelectedIndex = nCounter And String.Compare(.Items(nCounter).ToString, .SelectedItem.ToString, True) = 0 Then
						MsgBox(String.Format(ResAltaLin.MessageAttributeNameIsNotUnique, .SelectedItem.ToString) & vbNewLine & ResAltaLin.MessageYouShouldNotCreateAnAttributeLink, MsgBoxStyle.Information)
						Exit For
					End If
				Next
			End If
		End With
		ValidateButtons()
	End Sub

	Private Sub cbxBottomAttribute_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxBottomAttribute.SelectedIndexChanged
		Dim nCounter As Integer

		If cbxTopAttribute.SelectedIndex < 0 Then
			For nCounter = 0 To cbxTopAttribute.Items.Count - 1
				If String.Compare(cbxTopAttribute.Items(nCounter).ToString, cbxBottomAttribute.SelectedItem.ToString, True) = 0 Then
					cbxTopAttribute.SelectedIndex = nCounter
				End If
			Next
		End If
		With cbxBottomAttribute
			If .SelectedIndex >= 0 Then
				For nCounter = 0 To .Items.Count - 1
					If Not .SelectedIndex = nCounter And String.Compare(.Items(nCounter).ToString, .SelectedItem.ToString, True) = 0 Then
						MsgBox(String.Format(ResAltaLin.MessageAttributeNameIsNotUnique, .SelectedItem.ToString) & vbNewLine & ResAltaLin.MessageYouShouldNotCreateAnAttributeLink, MsgBoxStyle.Information)
						Exit For
					End If
				Next
			End If
		End With
		ValidateButtons()
	End Sub

	Private Sub FormAddContainerLink_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		ValidateButtons()
	End Sub

	Private Sub ValidateButtons()
		' This is evaluated on load and on selection changes only, so typing alone does not update
		' the button.
		cmdAdd.Enabled = cbxTopAttribute.Text.Length > 0 And cbxBottomAttribute.Text.Length > 0
	End Sub

	Private Sub picTop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picTop.Click
		' Sorting reorders the existing items, and nothing here turns sorting off again.
		cbxTopAttribute.Sorted = True
	End Sub

	Private Sub picBottom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBottom.Click
		cbxBottomAttribute.Sorted = True
	End Sub

#End Region

End Class
