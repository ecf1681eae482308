Option Strict On
Option Explicit On

Imports System

Namespace Datacontainer.ACT7
	
	<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
	 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
	Friend Class ResACTFrameworker
		
		Private Shared resourceMan As Global.System.Resources.ResourceManager
		
		Private Shared resourceCulture As Global.System.Globalization.CultureInfo
		
		<Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
		Friend Sub New()
			MyBase.New
		End Sub
		
		<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
		Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
			Get
				If Object.ReferenceEquals(resourceMan, Nothing) Then
					Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AltaLin.ResACTFrameworker", GetType(ResACTFrameworker).Assembly)
					resourceMan = temp
				End If
				Return resourceMan
			End Get
		End Property
		
		<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
		Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
			Get
				Return resourceCulture
			End Get
			Set
				resourceCulture = value
			End Set
		End Property
		
		Friend Shared ReadOnly Property ACTFrameworkerInitialized() As String
			Get
				Return ResourceManager.GetString("ACTFrameworkerInitialized", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property Activities() As String
			Get
				Return ResourceManager.GetString("Activities", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property CanBePrivateEntityFromOtherACTUser() As String
			Get
				Return ResourceManager.GetString("CanBePrivateEntityFromOtherACTUser", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property CantConnectToACTDatabase() As String
			Get
				Return ResourceManager.GetString("CantConnectToACTDatabase", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property CantCreateACTFramework() As String
			Get
				Return ResourceManager.GetString("CantCreateACTFramework", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property CantCreateACTLookup() As String
			Get
				Return ResourceManager.GetString("CantCreateACTLookup", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property CantCreateObject() As String
			Get
				Return ResourceManager.GetString("CantCreateObject", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property CantDeleteActivityID() As String
			Get
				Return ResourceManager.GetString("CantDeleteActivityID", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property CantDeleteCompany() As String
			Get
				Return ResourceManager.GetString("CantDeleteCompany", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property CantFindActivityID() As String
			Get
				Return ResourceManager.GetString("CantFindActivityID", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property CantFindCompanyID() As String
			Get
				Return ResourceManager.GetString("CantFindCompanyID", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property CantFindContactID() As String
			Get
				Return ResourceManager.GetString("CantFindContactID", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property CantFindField() As String
			Get
				Return ResourceManager.GetString("CantFindField", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property CantFindGroupID() As String
			Get
				Return ResourceManager.GetString("CantFindGroupID", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property CantFindHistoryID() As String
			Get
				Return ResourceManager.GetString("CantFindHistoryID", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property CantFindOpportunityID() As String
			Get
				Return ResourceManager.GetString("CantFindOpportunityID", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property CantLogOnACTDatabase() As String
			Get
				Return ResourceManager.GetString("CantLogOnACTDatabase", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property CmdTextCancel() As String
			Get
				Return ResourceManager.GetString("CmdTextCancel", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property CmdTextOK() As String
			Get
				Return ResourceManager.GetString("CmdTextOK", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property Companies() As String
			Get
				Return ResourceManager.GetString("Companies", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property Contacts() As String
			Get
				Return ResourceManager.GetString("Contacts", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorAccessorIsNotOnActivity() As String
			Get
				Return ResourceManager.GetString("ErrorAccessorIsNotOnActivity", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorAccessorIsNotOrganizer() As String
			Get
				Return ResourceManager.GetString("ErrorAccessorIsNotOrganizer", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorActivityCalenderAccessLevelIs() As String
			Get
				Return ResourceManager.GetString("ErrorActivityCalenderAccessLevelIs", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorActivityIsMarkedAsDeletedAndTheOrganizerIs() As String
			Get
				Return ResourceManager.GetString("ErrorActivityIsMarkedAsDeletedAndTheOrganizerIs", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorActivityIsNotOrganizersInstance() As String
			Get
				Return ResourceManager.GetString("ErrorActivityIsNotOrganizersInstance", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorActivityIsNotPhysicalDeleteable() As String
			Get
				Return ResourceManager.GetString("ErrorActivityIsNotPhysicalDeleteable", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorActivityUnclearedBefore() As String
			Get
				Return ResourceManager.GetString("ErrorActivityUnclearedBefore", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorCantChangeAccessTypeFromPrivateToPublic() As String
			Get
				Return ResourceManager.GetString("ErrorCantChangeAccessTypeFromPrivateToPublic", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorCantConvertValue() As String
			Get
				Return ResourceManager.GetString("ErrorCantConvertValue", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorCantConvertValueBecauseOfUnknownType() As String
			Get
				Return ResourceManager.GetString("ErrorCantConvertValueBecauseOfUnknownType", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorCantCreateNewRecordFromValue() As String
			Get
				Return ResourceManager.GetString("ErrorCantCreateNewRecordFromValue", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorCantFindField() As String
			Get
				Return ResourceManager.GetString("ErrorCantFindField", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorCantFindFileX() As String
			Get
				Return ResourceManager.GetString("ErrorCantFindFileX", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorCantQueryFieldValue() As String
			Get
				Return ResourceManager.GetString("ErrorCantQueryFieldValue", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorCantSaveChanges() As String
			Get
				Return ResourceManager.GetString("ErrorCantSaveChanges", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorCantSetAccessToAllUsers() As String
			Get
				Return ResourceManager.GetString("ErrorCantSetAccessToAllUsers", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorCantVerifyPhoneNumber() As String
			Get
				Return ResourceManager.GetString("ErrorCantVerifyPhoneNumber", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorCantWriteFieldValue() As String
			Get
				Return ResourceManager.GetString("ErrorCantWriteFieldValue", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorCouldNotUnClearActivity() As String
			Get
				Return ResourceManager.GetString("ErrorCouldNotUnClearActivity", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorCurrentSessionIsNotAllowedDeleteingActivities() As String
			Get
				Return ResourceManager.GetString("ErrorCurrentSessionIsNotAllowedDeleteingActivities", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorDataDomainNotSupported() As String
			Get
				Return ResourceManager.GetString("ErrorDataDomainNotSupported", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorEntityIsNotAContact() As String
			Get
				Return ResourceManager.GetString("ErrorEntityIsNotAContact", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorEntityIsNotAnOpportunity() As String
			Get
				Return ResourceManager.GetString("ErrorEntityIsNotAnOpportunity", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorGUIDNotExistsInDataDomain() As String
			Get
				Return ResourceManager.GetString("ErrorGUIDNotExistsInDataDomain", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorGUIDNotUniqueInDataDomain() As String
			Get
				Return ResourceManager.GetString("ErrorGUIDNotUniqueInDataDomain", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorMissingContactToLinkWithCompany() As String
			Get
				Return ResourceManager.GetString("ErrorMissingContactToLinkWithCompany", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorMissingGUID() As String
			Get
				Return ResourceManager.GetString("ErrorMissingGUID", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorMissingOpportunityToAddProductPrice() As String
			Get
				Return ResourceManager.GetString("ErrorMissingOpportunityToAddProductPrice", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorMissingOpportunityToSetStageID() As String
			Get
				Return ResourceManager.GetString("ErrorMissingOpportunityToSetStageID", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorMissingOpportunityToSetStatus() As String
			Get
				Return ResourceManager.GetString("ErrorMissingOpportunityToSetStatus", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorNoAccessToEditRecord() As String
			Get
				Return ResourceManager.GetString("ErrorNoAccessToEditRecord", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorProviderPleaseEnterAValidUserName() As String
			Get
				Return ResourceManager.GetString("ErrorProviderPleaseEnterAValidUserName", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorReadOnlyField() As String
			Get
				Return ResourceManager.GetString("ErrorReadOnlyField", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorRecurringActivityFirstOccurrenceIsNotUnique() As String
			Get
				Return ResourceManager.GetString("ErrorRecurringActivityFirstOccurrenceIsNotUnique", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorRecurringActivityMissingFirstOccurrence() As String
			Get
				Return ResourceManager.GetString("ErrorRecurringActivityMissingFirstOccurrence", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorUnableToConvertValueXToDecimal() As String
			Get
				Return ResourceManager.GetString("ErrorUnableToConvertValueXToDecimal", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorUnableToGetStageFromStageID() As String
			Get
				Return ResourceManager.GetString("ErrorUnableToGetStageFromStageID", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorUnkknownSituationMultiActivitiesNoPeriod() As String
			Get
				Return ResourceManager.GetString("ErrorUnkknownSituationMultiActivitiesNoPeriod", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorValueIsNoGUID() As String
			Get
				Return ResourceManager.GetString("ErrorValueIsNoGUID", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileAddingProductPriceXToOpportunity() As String
			Get
				Return ResourceManager.GetString("ErrorWhileAddingProductPriceXToOpportunity", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileCreatingActivity() As String
			Get
				Return ResourceManager.GetString("ErrorWhileCreatingActivity", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileCreatingAttachmentFromFileX() As String
			Get
				Return ResourceManager.GetString("ErrorWhileCreatingAttachmentFromFileX", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileCreatingHistory() As String
			Get
				Return ResourceManager.GetString("ErrorWhileCreatingHistory", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileDeletingActivity() As String
			Get
				Return ResourceManager.GetString("ErrorWhileDeletingActivity", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileDeletingCompany() As String
			Get
				Return ResourceManager.GetString("ErrorWhileDeletingCompany", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileDeletingCompanyID() As String
			Get
				Return ResourceManager.GetString("ErrorWhileDeletingCompanyID", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileDeletingHistory() As String
			Get
				Return ResourceManager.GetString("ErrorWhileDeletingHistory", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileGettingActivityPriority() As String
			Get
				Return ResourceManager.GetString("ErrorWhileGettingActivityPriority", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileGettingActivityType() As String
			Get
				Return ResourceManager.GetString("ErrorWhileGettingActivityType", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileGettingContactFromID() As String
			Get
				Return ResourceManager.GetString("ErrorWhileGettingContactFromID", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileGettingEndTime() As String
			Get
				Return ResourceManager.GetString("ErrorWhileGettingEndTime", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileGettingHistoryType() As String
			Get
				Return ResourceManager.GetString("ErrorWhileGettingHistoryType", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileGettingMethodFromObject() As String
			Get
				Return ResourceManager.GetString("ErrorWhileGettingMethodFromObject", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileGettingStageFromStageID() As String
			Get
				Return ResourceManager.GetString("ErrorWhileGettingStageFromStageID", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileGettingStartTime() As String
			Get
				Return ResourceManager.GetString("ErrorWhileGettingStartTime", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileGettingUser() As String
			Get
				Return ResourceManager.GetString("ErrorWhileGettingUser", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileLinkingContactWithCompany() As String
			Get
				Return ResourceManager.GetString("ErrorWhileLinkingContactWithCompany", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileRemovingCompanyLink() As String
			Get
				Return ResourceManager.GetString("ErrorWhileRemovingCompanyLink", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileSettingAccessForEntities() As String
			Get
				Return ResourceManager.GetString("ErrorWhileSettingAccessForEntities", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileSettingStageIDForOpportunity() As String
			Get
				Return ResourceManager.GetString("ErrorWhileSettingStageIDForOpportunity", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileSettingStatusForOpportunity() As String
			Get
				Return ResourceManager.GetString("ErrorWhileSettingStatusForOpportunity", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWrongStatusValueXMustBeZeroToThree() As String
			Get
				Return ResourceManager.GetString("ErrorWrongStatusValueXMustBeZeroToThree", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property Groups() As String
			Get
				Return ResourceManager.GetString("Groups", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property Histories() As String
			Get
				Return ResourceManager.GetString("Histories", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property MaskFieldError() As String
			Get
				Return ResourceManager.GetString("MaskFieldError", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property MaskRecordError() As String
			Get
				Return ResourceManager.GetString("MaskRecordError", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property MaskRecordImportInfo() As String
			Get
				Return ResourceManager.GetString("MaskRecordImportInfo", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property MessageShouldJobBeCanceled() As String
			Get
				Return ResourceManager.GetString("MessageShouldJobBeCanceled", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property MsgNoUndoForThisProcess() As String
			Get
				Return ResourceManager.GetString("MsgNoUndoForThisProcess", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property MsgShureToDeleteActivities() As String
			Get
				Return ResourceManager.GetString("MsgShureToDeleteActivities", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property NoDatabaseConnection() As String
			Get
				Return ResourceManager.GetString("NoDatabaseConnection", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property NoGrantorsForThisActivity() As String
			Get
				Return ResourceManager.GetString("NoGrantorsForThisActivity", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property Opportunities() As String
			Get
				Return ResourceManager.GetString("Opportunities", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property PADFileIsMissing() As String
			Get
				Return ResourceManager.GetString("PADFileIsMissing", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property PADFileNotFound() As String
			Get
				Return ResourceManager.GetString("PADFileNotFound", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ProcedureCanceled() As String
			Get
				Return ResourceManager.GetString("ProcedureCanceled", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ProcedureDeletingActivities() As String
			Get
				Return ResourceManager.GetString("ProcedureDeletingActivities", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ProcedureDeletingCompanies() As String
			Get
				Return ResourceManager.GetString("ProcedureDeletingCompanies", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ProcedureDeletingHistories() As String
			Get
				Return ResourceManager.GetString("ProcedureDeletingHistories", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ProcedureSettingAccessForEntity() As String
			Get
				Return ResourceManager.GetString("ProcedureSettingAccessForEntity", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ProtocolConnected() As String
			Get
				Return ResourceManager.GetString("ProtocolConnected", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ProtocolCountChanged() As String
			Get
				Return ResourceManager.GetString("ProtocolCountChanged", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ProtocolCountDeleted() As String
			Get
				Return ResourceManager.GetString("ProtocolCountDeleted", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ProtocolCountNoChanged() As String
			Get
				Return ResourceManager.GetString("ProtocolCountNoChanged", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ProtocolCountNotDeleted() As String
			Get
				Return ResourceManager.GetString("ProtocolCountNotDeleted", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ProtocolCountOfActivities() As String
			Get
				Return ResourceManager.GetString("ProtocolCountOfActivities", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ProtocolCountOfDeletedActivities() As String
			Get
				Return ResourceManager.GetString("ProtocolCountOfDeletedActivities", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ProtocolCountOfDeletedActivitiesTestMode() As String
			Get
				Return ResourceManager.GetString("ProtocolCountOfDeletedActivitiesTestMode", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ProtocolCountOfErrorsWhileDeleting() As String
			Get
				Return ResourceManager.GetString("ProtocolCountOfErrorsWhileDeleting", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ProtocolCountToChange() As String
			Get
				Return ResourceManager.GetString("ProtocolCountToChange", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ProtocolCountToDelete() As String
			Get
				Return ResourceManager.GetString("ProtocolCountToDelete", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ProtocolDatabase() As String
			Get
				Return ResourceManager.GetString("ProtocolDatabase", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ProtocolDuration() As String
			Get
				Return ResourceManager.GetString("ProtocolDuration", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ProtocolHost() As String
			Get
				Return ResourceManager.GetString("ProtocolHost", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ProtocolProcedure() As String
			Get
				Return ResourceManager.GetString("ProtocolProcedure", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ProtocolSearchingActivitiesBetween() As String
			Get
				Return ResourceManager.GetString("ProtocolSearchingActivitiesBetween", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ProtocolStartTime() As String
			Get
				Return ResourceManager.GetString("ProtocolStartTime", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property StatusConnecting() As String
			Get
				Return ResourceManager.GetString("StatusConnecting", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property StatusDeletingActivities() As String
			Get
				Return ResourceManager.GetString("StatusDeletingActivities", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property StatusDeletingActivitiy() As String
			Get
				Return ResourceManager.GetString("StatusDeletingActivitiy", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property StatusDisconnecting() As String
			Get
				Return ResourceManager.GetString("StatusDisconnecting", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property StatusLookingUpCompanies() As String
			Get
				Return ResourceManager.GetString("StatusLookingUpCompanies", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property StatusProcessingActivities() As String
			Get
				Return ResourceManager.GetString("StatusProcessingActivities", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property StatusReadingDataFromField() As String
			Get
				Return ResourceManager.GetString("StatusReadingDataFromField", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property StatusRemovingActivites() As String
			Get
				Return ResourceManager.GetString("StatusRemovingActivites", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property StatusRemovingCompanies() As String
			Get
				Return ResourceManager.GetString("StatusRemovingCompanies", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property StatusRemovingHistories() As String
			Get
				Return ResourceManager.GetString("StatusRemovingHistories", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property StatusSettingAccessForEntities() As String
			Get
				Return ResourceManager.GetString("StatusSettingAccessForEntities", resourceCulture)
			End Get
		End Property
	End Class
End Namespace
