' Pairs an internal field name with its display name; both are fixed at construction, and the
' default constructor sets empty strings instead of Nothing.
Namespace Datacontainer.ACT7


Public Class FieldItem
	Private m_sName As String
	Private m_sDisplayname As String

	Public Sub New()
		m_sName = String.Empty
		m_sDisplayname = String.Empty
	End Sub

	Public Sub New(ByVal Name As String, ByVal DisplayName As String)
		m_sName = Name
		m_sDisplayname = DisplayName
	End Sub

	Public ReadOnly Property Name() As String
		Get
			Return m_sName
		End Get
	End Property

	Public ReadOnly Property DisplayName() As String
		Get
			Return m_sDisplayname
		End Get
	End Property

	''' <summary>
	''' List controls that show these items through ToString display the display name.
	''' </summary>
	Public Overrides Function ToString() As String
		Return m_sDisplayname
	End Function
End Class
End Namespace
