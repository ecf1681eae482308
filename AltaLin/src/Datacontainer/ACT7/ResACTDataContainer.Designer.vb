Option Strict On
Option Explicit On

Imports System

Namespace Datacontainer.ACT7
'''<summary>
'''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class ResACTCmdImage
	
	Private Shared resourceMan As Global.System.Resources.ResourceManager
	
	Private Shared resourceCulture As Global.System.Globalization.CultureInfo
	
	<Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
	Friend Sub New()
		MyBase.New
	End Sub
	
	'''<summary>
	'''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
	'''</summary>
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
	Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
		Get
			If Object.ReferenceEquals(resourceMan, Nothing) Then
				Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AltaLin.ResACTCmdImage", GetType(ResACTCmdImage).Assembly)
				resourceMan = temp
			End If
			Return resourceMan
		End Get
	End Property
	
	'''<summary>
	'''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
	'''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
	'''</summary>
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
	Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
		Get
			Return resourceCulture
		End Get
		Set
			resourceCulture = value
		End Set
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
	'''</summary>
	Friend Shared ReadOnly Property CreateCompanyList() As System.Drawing.Bitmap
		Get
			Dim obj As Object = ResourceManager.GetObject("CreateCompanyList", resourceCulture)
			Return CType(obj,System.Drawing.Bitmap)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
	'''</summary>
	Friend Shared ReadOnly Property CreateContactList() As System.Drawing.Bitmap
		Get
			Dim obj As Object = ResourceManager.GetObject("CreateContactList", resourceCulture)
			Return CType(obj,System.Drawing.Bitmap)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
	'''</summary>
	Friend Shared ReadOnly Property CreateGroupList() As System.Drawing.Bitmap
		Get
			Dim obj As Object = ResourceManager.GetObject("CreateGroupList", resourceCulture)
			Return CType(obj,System.Drawing.Bitmap)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
	'''</summary>
	Friend Shared ReadOnly Property CreateOpportunityList() As System.Drawing.Bitmap
		Get
			Dim obj As Object = ResourceManager.GetObject("CreateOpportunityList", resourceCulture)
			Return CType(obj,System.Drawing.Bitmap)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
	'''</summary>
	Friend Shared ReadOnly Property CreateUniqueAttributeGroup() As System.Drawing.Bitmap
		Get
			Dim obj As Object = ResourceManager.GetObject("CreateUniqueAttributeGroup", resourceCulture)
			Return CType(obj,System.Drawing.Bitmap)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
	'''</summary>
	Friend Shared ReadOnly Property DeleteCompanyHistories() As System.Drawing.Bitmap
		Get
			Dim obj As Object = ResourceManager.GetObject("DeleteCompanyHistories", resourceCulture)
			Return CType(obj,System.Drawing.Bitmap)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
	'''</summary>
	Friend Shared ReadOnly Property DeleteContactActivities() As System.Drawing.Bitmap
		Get
			Dim obj As Object = ResourceManager.GetObject("DeleteContactActivities", resourceCulture)
			Return CType(obj,System.Drawing.Bitmap)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
	'''</summary>
	Friend Shared ReadOnly Property DeleteContactHistories() As System.Drawing.Bitmap
		Get
			Dim obj As Object = ResourceManager.GetObject("DeleteContactHistories", resourceCulture)
			Return CType(obj,System.Drawing.Bitmap)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
	'''</summary>
	Friend Shared ReadOnly Property DeleteGroupHistories() As System.Drawing.Bitmap
		Get
			Dim obj As Object = ResourceManager.GetObject("DeleteGroupHistories", resourceCulture)
			Return CType(obj,System.Drawing.Bitmap)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
	'''</summary>
	Friend Shared ReadOnly Property DeleteOpportunityHistories() As System.Drawing.Bitmap
		Get
			Dim obj As Object = ResourceManager.GetObject("DeleteOpportunityHistories", resourceCulture)
			Return CType(obj,System.Drawing.Bitmap)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
	'''</summary>
	Friend Shared ReadOnly Property EditAccessors() As System.Drawing.Bitmap
		Get
			Dim obj As Object = ResourceManager.GetObject("EditAccessors", resourceCulture)
			Return CType(obj,System.Drawing.Bitmap)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
	'''</summary>
	Friend Shared ReadOnly Property ImportCompany() As System.Drawing.Bitmap
		Get
			Dim obj As Object = ResourceManager.GetObject("ImportCompany", resourceCulture)
			Return CType(obj,System.Drawing.Bitmap)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
	'''</summary>
	Friend Shared ReadOnly Property ImportContact() As System.Drawing.Bitmap
		Get
			Dim obj As Object = ResourceManager.GetObject("ImportContact", resourceCulture)
			Return CType(obj,System.Drawing.Bitmap)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
	'''</summary>
	Friend Shared ReadOnly Property ImportContactActivities() As System.Drawing.Bitmap
		Get
			Dim obj As Object = ResourceManager.GetObject("ImportContactActivities", resourceCulture)
			Return CType(obj,System.Drawing.Bitmap)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
	'''</summary>
	Friend Shared ReadOnly Property ImportContactHistories() As System.Drawing.Bitmap
		Get
			Dim obj As Object = ResourceManager.GetObject("ImportContactHistories", resourceCulture)
			Return CType(obj,System.Drawing.Bitmap)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
	'''</summary>
	Friend Shared ReadOnly Property ImportGroup() As System.Drawing.Bitmap
		Get
			Dim obj As Object = ResourceManager.GetObject("ImportGroup", resourceCulture)
			Return CType(obj,System.Drawing.Bitmap)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
	'''</summary>
	Friend Shared ReadOnly Property ImportOpportunity() As System.Drawing.Bitmap
		Get
			Dim obj As Object = ResourceManager.GetObject("ImportOpportunity", resourceCulture)
			Return CType(obj,System.Drawing.Bitmap)
		End Get
	End Property
End Class

'''<summary>
'''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class ResACTCmdName
	
	Private Shared resourceMan As Global.System.Resources.ResourceManager
	
	Private Shared resourceCulture As Global.System.Globalization.CultureInfo
	
	<Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
	Friend Sub New()
		MyBase.New
	End Sub
	
	'''<summary>
	'''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
	'''</summary>
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
	Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
		Get
			If Object.ReferenceEquals(resourceMan, Nothing) Then
				Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AltaLin.ResACTCmdName", GetType(ResACTCmdName).Assembly)
				resourceMan = temp
			End If
			Return resourceMan
		End Get
	End Property
	
	'''<summary>
	'''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
	'''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
	'''</summary>
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
	Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
		Get
			Return resourceCulture
		End Get
		Set
			resourceCulture = value
		End Set
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die CreateCompanyList ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property CreateCompanyList() As String
		Get
			Return ResourceManager.GetString("CreateCompanyList", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die CreateContactList ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property CreateContactList() As String
		Get
			Return ResourceManager.GetString("CreateContactList", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die CreateGrouplist ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property CreateGrouplist() As String
		Get
			Return ResourceManager.GetString("CreateGrouplist", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die CreateOpportunityList ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property CreateOpportunityList() As String
		Get
			Return ResourceManager.GetString("CreateOpportunityList", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die CreateUniqueAttributeGroup ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property CreateUniqueAttributeGroup() As String
		Get
			Return ResourceManager.GetString("CreateUniqueAttributeGroup", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die DeleteCompanyHistories ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property DeleteCompanyHistories() As String
		Get
			Return ResourceManager.GetString("DeleteCompanyHistories", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die DeleteContactActivities ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property DeleteContactActivities() As String
		Get
			Return ResourceManager.GetString("DeleteContactActivities", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die DeleteContactHistories ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property DeleteContactHistories() As String
		Get
			Return ResourceManager.GetString("DeleteContactHistories", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die DeleteGroupHistories ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property DeleteGroupHistories() As String
		Get
			Return ResourceManager.GetString("DeleteGroupHistories", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die DeleteOpportunityHistories ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property DeleteOpportunityHistories() As String
		Get
			Return ResourceManager.GetString("DeleteOpportunityHistories", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die EditAccessors ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property EditAccessors() As String
		Get
			Return ResourceManager.GetString("EditAccessors", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ImportCompany ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ImportCompany() As String
		Get
			Return ResourceManager.GetString("ImportCompany", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ImportContact ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ImportContact() As String
		Get
			Return ResourceManager.GetString("ImportContact", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ImportContactActivity ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ImportContactActivity() As String
		Get
			Return ResourceManager.GetString("ImportContactActivity", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ImportContactHistory ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ImportContactHistory() As String
		Get
			Return ResourceManager.GetString("ImportContactHistory", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ImportGroup ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ImportGroup() As String
		Get
			Return ResourceManager.GetString("ImportGroup", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ImportOpportunity ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ImportOpportunity() As String
		Get
			Return ResourceManager.GetString("ImportOpportunity", resourceCulture)
		End Get
	End Property
End Class

'''<summary>
'''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class ResACTCmdText
	
	Private Shared resourceMan As Global.System.Resources.ResourceManager
	
	Private Shared resourceCulture As Global.System.Globalization.CultureInfo
	
	<Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
	Friend Sub New()
		MyBase.New
	End Sub
	
	'''<summary>
	'''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
	'''</summary>
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
	Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
		Get
			If Object.ReferenceEquals(resourceMan, Nothing) Then
				Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AltaLin.ResACTCmdText", GetType(ResACTCmdText).Assembly)
				resourceMan = temp
			End If
			Return resourceMan
		End Get
	End Property
	
	'''<summary>
	'''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
	'''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
	'''</summary>
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
	Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
		Get
			Return resourceCulture
		End Get
		Set
			resourceCulture = value
		End Set
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die CreateCompanyList ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property CreateCompanyList() As String
		Get
			Return ResourceManager.GetString("CreateCompanyList", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die CreateContactList ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property CreateContactList() As String
		Get
			Return ResourceManager.GetString("CreateContactList", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die CreateGrouplist ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property CreateGrouplist() As String
		Get
			Return ResourceManager.GetString("CreateGrouplist", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die CreateOpportunityList ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property CreateOpportunityList() As String
		Get
			Return ResourceManager.GetString("CreateOpportunityList", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die CreateUniqueAttributeGroup ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property CreateUniqueAttributeGroup() As String
		Get
			Return ResourceManager.GetString("CreateUniqueAttributeGroup", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die DeleteCompanyHistories ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property DeleteCompanyHistories() As String
		Get
			Return ResourceManager.GetString("DeleteCompanyHistories", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die DeleteContactActivities ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property DeleteContactActivities() As String
		Get
			Return ResourceManager.GetString("DeleteContactActivities", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die DeleteContactHistories ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property DeleteContactHistories() As String
		Get
			Return ResourceManager.GetString("DeleteContactHistories", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die DeleteGroupHistories ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property DeleteGroupHistories() As String
		Get
			Return ResourceManager.GetString("DeleteGroupHistories", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die DeleteOpportunityHistories ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property DeleteOpportunityHistories() As String
		Get
			Return ResourceManager.GetString("DeleteOpportunityHistories", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die EditAccessors ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property EditAccessors() As String
		Get
			Return ResourceManager.GetString("EditAccessors", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ImportCompany ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ImportCompany() As String
		Get
			Return ResourceManager.GetString("ImportCompany", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ImportContact ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ImportContact() As String
		Get
			Return ResourceManager.GetString("ImportContact", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ImportContactActivity ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ImportContactActivity() As String
		Get
			Return ResourceManager.GetString("ImportContactActivity", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ImportContactHistory ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ImportContactHistory() As String
		Get
			Return ResourceManager.GetString("ImportContactHistory", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ImportGroup ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ImportGroup() As String
		Get
			Return ResourceManager.GetString("ImportGroup", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ImportOpportunity ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ImportOpportunity() As String
		Get
			Return ResourceManager.GetString("ImportOpportunity", resourceCulture)
		End Get
	End Property
End Class

'''<summary>
'''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class ResACTContainer
	
	Private Shared resourceMan As Global.System.Resources.ResourceManager
	
	Private Shared resourceCulture As Global.System.Globalization.CultureInfo
	
	<Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
	Friend Sub New()
		MyBase.New
	End Sub
	
	'''<summary>
	'''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
	'''</summary>
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
	Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
		Get
			If Object.ReferenceEquals(resourceMan, Nothing) Then
				Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AltaLin.ResACTContainer", GetType(ResACTContainer).Assembly)
				resourceMan = temp
			End If
			Return resourceMan
		End Get
	End Property
	
	'''<summary>
	'''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
	'''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
	'''</summary>
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
	Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
		Get
			Return resourceCulture
		End Get
		Set
			resourceCulture = value
		End Set
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Active ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ACTAccessorStatusActive() As String
		Get
			Return ResourceManager.GetString("ACTAccessorStatusActive", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Pending ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ACTAccessorStatusActivePending() As String
		Get
			Return ResourceManager.GetString("ACTAccessorStatusActivePending", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Deleted ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ACTAccessorStatusDeleted() As String
		Get
			Return ResourceManager.GetString("ACTAccessorStatusDeleted", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Inactive ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ACTAccessorStatusInactive() As String
		Get
			Return ResourceManager.GetString("ACTAccessorStatusInactive", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Team ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ACTAccessorTypeTeam() As String
		Get
			Return ResourceManager.GetString("ACTAccessorTypeTeam", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property ACTAccessorTypeUnknown() As String
		Get
			Return ResourceManager.GetString("ACTAccessorTypeUnknown", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die User ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ACTAccessorTypeUser() As String
		Get
			Return ResourceManager.GetString("ACTAccessorTypeUser", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Resource ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ACTAccessorTypResource() As String
		Get
			Return ResourceManager.GetString("ACTAccessorTypResource", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Accepted ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ACTActivityStatusAccepted() As String
		Get
			Return ResourceManager.GetString("ACTActivityStatusAccepted", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Declined ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ACTActivityStatusDeclined() As String
		Get
			Return ResourceManager.GetString("ACTActivityStatusDeclined", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property ACTActivityStatusDeleted() As String
		Get
			Return ResourceManager.GetString("ACTActivityStatusDeleted", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Tentative ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ACTActivityStatusTentative() As String
		Get
			Return ResourceManager.GetString("ACTActivityStatusTentative", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Contact ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ACTContactTypeContact() As String
		Get
			Return ResourceManager.GetString("ACTContactTypeContact", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Secondary ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ACTContactTypeSecondary() As String
		Get
			Return ResourceManager.GetString("ACTContactTypeSecondary", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die User ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ACTContactTypeUser() As String
		Get
			Return ResourceManager.GetString("ACTContactTypeUser", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Inactive ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ACTOpportunityStatusInactive() As String
		Get
			Return ResourceManager.GetString("ACTOpportunityStatusInactive", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Lost ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ACTOpportunityStatusLost() As String
		Get
			Return ResourceManager.GetString("ACTOpportunityStatusLost", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Open ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ACTOpportunityStatusOpen() As String
		Get
			Return ResourceManager.GetString("ACTOpportunityStatusOpen", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Won ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ACTOpportunityStatusWon() As String
		Get
			Return ResourceManager.GetString("ACTOpportunityStatusWon", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die %1 is not unique! ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property AttributeNameIsUnique() As String
		Get
			Return ResourceManager.GetString("AttributeNameIsUnique", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute name &apos;%1&apos; is unique. ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property AttributeNameUnique() As String
		Get
			Return ResourceManager.GetString("AttributeNameUnique", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ACT Company ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property CategoryACTCompany() As String
		Get
			Return ResourceManager.GetString("CategoryACTCompany", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ACT Contact ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property CategoryACTContact() As String
		Get
			Return ResourceManager.GetString("CategoryACTContact", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ACT Group ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property CategoryACTGroup() As String
		Get
			Return ResourceManager.GetString("CategoryACTGroup", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ACT Opportunity All ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property CategoryACTOpportunityAll() As String
		Get
			Return ResourceManager.GetString("CategoryACTOpportunityAll", resourceCulture)
		End Get
	End Property
	
	Friend Shared ReadOnly Property CategoryACTUnknown() As String
		Get
			Return ResourceManager.GetString("CategoryACTUnknown", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ACT Accessor ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property DataNameACTAccessor() As String
		Get
			Return ResourceManager.GetString("DataNameACTAccessor", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ACT Activity ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property DataNameACTActivity() As String
		Get
			Return ResourceManager.GetString("DataNameACTActivity", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ACT History ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property DataNameACTHistory() As String
		Get
			Return ResourceManager.GetString("DataNameACTHistory", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ACT Notes ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property DataNameACTNote() As String
		Get
			Return ResourceManager.GetString("DataNameACTNote", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ACT Opportunity ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property DataNameACTOpportunity() As String
		Get
			Return ResourceManager.GetString("DataNameACTOpportunity", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ACT Opportunity All ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property DataNameACTOpportunityAll() As String
		Get
			Return ResourceManager.GetString("DataNameACTOpportunityAll", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die ACT ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property DataNameACTRootData() As String
		Get
			Return ResourceManager.GetString("DataNameACTRootData", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die The selected ACT database already is a part of the project! ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageACTDatabaseAlreadyInProject() As String
		Get
			Return ResourceManager.GetString("MessageACTDatabaseAlreadyInProject", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute group &apos;%1&apos; exists already. ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageAttributeGroupAlreadyExist() As String
		Get
			Return ResourceManager.GetString("MessageAttributeGroupAlreadyExist", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die The Attribute %1 is not filled with ACT data! Maybe you forgot to delete this attribute ... The data of this attribute was lost! ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageAttributeNotInAttributeListOFDataContainer() As String
		Get
			Return ResourceManager.GetString("MessageAttributeNotInAttributeListOFDataContainer", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Sorry, this attribute will not be filled with values. ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageAttributeWontBeFilledWithValues() As String
		Get
			Return ResourceManager.GetString("MessageAttributeWontBeFilledWithValues", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Please press &apos;Create unique attribute group&apos; to delete the temporary attributes. ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageCanDeleteAttributeLater() As String
		Get
			Return ResourceManager.GetString("MessageCanDeleteAttributeLater", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Can&apos;t find ACT field in database ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageCantFindACTFieldInDatabase() As String
		Get
			Return ResourceManager.GetString("MessageCantFindACTFieldInDatabase", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute %1 not found in current project. ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageCantFindAttribute() As String
		Get
			Return ResourceManager.GetString("MessageCantFindAttribute", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Can&apos;t find an attribute for ACT field [%1] (%2) ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageCantFindAttributeForACTField() As String
		Get
			Return ResourceManager.GetString("MessageCantFindAttributeForACTField", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die You&apos;re going to delete data without backup. Make a backup, before going on! ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageCantUndoProcedure() As String
		Get
			Return ResourceManager.GetString("MessageCantUndoProcedure", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die The connected database is on another server as the ACT database on server %1. Please reconnect the credentials for all attributes. ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageDatabaseServerMismatch() As String
		Get
			Return ResourceManager.GetString("MessageDatabaseServerMismatch", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Error collecting GUID&apos;s ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageErrorCollectingGUIDs() As String
		Get
			Return ResourceManager.GetString("MessageErrorCollectingGUIDs", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die An error ocurred while verifing attribute! ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageErrorWhileVerifingAttribute() As String
		Get
			Return ResourceManager.GetString("MessageErrorWhileVerifingAttribute", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Please make a backup of your data before doing that! ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageMakeABackupFirst() As String
		Get
			Return ResourceManager.GetString("MessageMakeABackupFirst", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die The AltaLin value tabled at %1 is to long for the database. ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageAltaLinValueToLongX() As String
		Get
			Return ResourceManager.GetString("MessageAltaLinValueToLongX", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die handle multi attributes for one ACT field here. ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageMultipleAttributesForOneACTField() As String
		Get
			Return ResourceManager.GetString("MessageMultipleAttributesForOneACTField", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Please select first an attribute. ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageNoAttributeSelected() As String
		Get
			Return ResourceManager.GetString("MessageNoAttributeSelected", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die No Database open. First connect to ACT server! ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageNoDatabaseOpen() As String
		Get
			Return ResourceManager.GetString("MessageNoDatabaseOpen", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die No more fieldsource (attribute) left in database for appropriate ACT field! ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageNoMoreACTDomainFieldForAttribute() As String
		Get
			Return ResourceManager.GetString("MessageNoMoreACTDomainFieldForAttribute", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Sorry, this operation isn&apos;t implemented yet for %1. ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageNotImplementedYetFor() As String
		Get
			Return ResourceManager.GetString("MessageNotImplementedYetFor", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die You can search for AltaLin in activities, histories and notes to find them back. ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageSearchForAltaLinToFindThem() As String
		Get
			Return ResourceManager.GetString("MessageSearchForAltaLinToFindThem", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Set attribute erasable and writable is required to delete data! ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageSettingAttributeErasableAndNameable() As String
		Get
			Return ResourceManager.GetString("MessageSettingAttributeErasableAndNameable", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die You should delete existing activities! ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageShouldDeleteActivities() As String
		Get
			Return ResourceManager.GetString("MessageShouldDeleteActivities", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die You should delete existing histories! ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageShouldDeleteHistories() As String
		Get
			Return ResourceManager.GetString("MessageShouldDeleteHistories", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die You can try to create ACT lookup values! ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageShouldTryToCreateACTLookup() As String
		Get
			Return ResourceManager.GetString("MessageShouldTryToCreateACTLookup", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die %1 value(s) to long for database. ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageXValuesToLong() As String
		Get
			Return ResourceManager.GetString("MessageXValuesToLong", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die [%1]  %2 ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property NodeTextMaskACT() As String
		Get
			Return ResourceManager.GetString("NodeTextMaskACT", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Only ACT Administrator can delete histories! ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ProtocolOnlyACTAdminsCanDeleteHistories() As String
		Get
			Return ResourceManager.GetString("ProtocolOnlyACTAdminsCanDeleteHistories", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Only ACT Administrator can set accessors! ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ProtocolOnlyAdminsCanSetAccessors() As String
		Get
			Return ResourceManager.GetString("ProtocolOnlyAdminsCanSetAccessors", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Closing connection... ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property StatusClosingConnection() As String
		Get
			Return ResourceManager.GetString("StatusClosingConnection", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Collecting GUID for records... ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property StatusCollectingGUIDs() As String
		Get
			Return ResourceManager.GetString("StatusCollectingGUIDs", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Creating ACT lookup table for attribute %1 ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property StatusCreatingACTLookup() As String
		Get
			Return ResourceManager.GetString("StatusCreatingACTLookup", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Can&apos;t query data. Maybe ACT service is not reachable. Retry later..! ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property StatusErrorCantQueryData() As String
		Get
			Return ResourceManager.GetString("StatusErrorCantQueryData", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die No data in ACT database! ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property StatusErrorNoData() As String
		Get
			Return ResourceManager.GetString("StatusErrorNoData", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Browsing ACT database records for population... ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property StatusQueryData() As String
		Get
			Return ResourceManager.GetString("StatusQueryData", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Reading data from ACT database... ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property StatusReadingData() As String
		Get
			Return ResourceManager.GetString("StatusReadingData", resourceCulture)
		End Get
	End Property
End Class

'''<summary>
'''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class ResACTContainerManager
	
	Private Shared resourceMan As Global.System.Resources.ResourceManager
	
	Private Shared resourceCulture As Global.System.Globalization.CultureInfo
	
	<Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
	Friend Sub New()
		MyBase.New
	End Sub
	
	'''<summary>
	'''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
	'''</summary>
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
	Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
		Get
			If Object.ReferenceEquals(resourceMan, Nothing) Then
				Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AltaLin.ResACTContainerManager", GetType(ResACTContainerManager).Assembly)
				resourceMan = temp
			End If
			Return resourceMan
		End Get
	End Property
	
	'''<summary>
	'''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
	'''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
	'''</summary>
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
	Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
		Get
			Return resourceCulture
		End Get
		Set
			resourceCulture = value
		End Set
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute is linked with Accessor ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkCompanyAccessor() As String
		Get
			Return ResourceManager.GetString("ContainerLinkCompanyAccessor", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute is linked with Activity ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkCompanyActivity() As String
		Get
			Return ResourceManager.GetString("ContainerLinkCompanyActivity", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute is linked with History ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkCompanyHistory() As String
		Get
			Return ResourceManager.GetString("ContainerLinkCompanyHistory", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute is linked with Note ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkCompanyNote() As String
		Get
			Return ResourceManager.GetString("ContainerLinkCompanyNote", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute is linked with Opportunity ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkCompanyOpportunity() As String
		Get
			Return ResourceManager.GetString("ContainerLinkCompanyOpportunity", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute is linked with Accessor ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkContactAccessor() As String
		Get
			Return ResourceManager.GetString("ContainerLinkContactAccessor", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute is linked with Activity ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkContactActivity() As String
		Get
			Return ResourceManager.GetString("ContainerLinkContactActivity", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute is linked with CompanyLinkedEntity ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkContactCompanyLinked() As String
		Get
			Return ResourceManager.GetString("ContainerLinkContactCompanyLinked", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute is linked with Group ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkContactGroup() As String
		Get
			Return ResourceManager.GetString("ContainerLinkContactGroup", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute is linked with History ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkContactHistory() As String
		Get
			Return ResourceManager.GetString("ContainerLinkContactHistory", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute is linked with Note ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkContactNote() As String
		Get
			Return ResourceManager.GetString("ContainerLinkContactNote", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute is linked with Opportunity ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkContactOpportunity() As String
		Get
			Return ResourceManager.GetString("ContainerLinkContactOpportunity", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute is linked with Accessor ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkGroupAccessor() As String
		Get
			Return ResourceManager.GetString("ContainerLinkGroupAccessor", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute is linked with Activity ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkGroupActivity() As String
		Get
			Return ResourceManager.GetString("ContainerLinkGroupActivity", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute is linked with History ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkGroupHistory() As String
		Get
			Return ResourceManager.GetString("ContainerLinkGroupHistory", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute is linked with Note ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkGroupNote() As String
		Get
			Return ResourceManager.GetString("ContainerLinkGroupNote", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute is linked with Opportunity ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkGroupOpportunity() As String
		Get
			Return ResourceManager.GetString("ContainerLinkGroupOpportunity", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute is linked with Accessor ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkOpportunityAllAccessor() As String
		Get
			Return ResourceManager.GetString("ContainerLinkOpportunityAllAccessor", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute is linked with Activity ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkOpportunityAllActivity() As String
		Get
			Return ResourceManager.GetString("ContainerLinkOpportunityAllActivity", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die  Company is linked with Company ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkOpportunityAllCompany() As String
		Get
			Return ResourceManager.GetString("ContainerLinkOpportunityAllCompany", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Contact is linked with Company ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkOpportunityAllContact() As String
		Get
			Return ResourceManager.GetString("ContainerLinkOpportunityAllContact", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute is linked with Group ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkOpportunityAllGroup() As String
		Get
			Return ResourceManager.GetString("ContainerLinkOpportunityAllGroup", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute is linked with History ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkOpportunityAllHistory() As String
		Get
			Return ResourceManager.GetString("ContainerLinkOpportunityAllHistory", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die Attribute is linked with Note ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property ContainerLinkOpportunityAllNote() As String
		Get
			Return ResourceManager.GetString("ContainerLinkOpportunityAllNote", resourceCulture)
		End Get
	End Property
	
	'''<summary>
	'''  Sucht eine lokalisierte Zeichenfolge, die The selected ACT database already is a part of the project! ähnelt.
	'''</summary>
	Friend Shared ReadOnly Property MessageACTDatabaseAlreadyInProject() As String
		Get
			Return ResourceManager.GetString("MessageACTDatabaseAlreadyInProject", resourceCulture)
		End Get
	End Property
End Class
End Namespace
