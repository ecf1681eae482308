Option Strict On
Option Explicit On

'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class ResAltaLin

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                resourceMan = New Global.System.Resources.ResourceManager("AltaLin.ResAltaLin", GetType(ResAltaLin).Assembly)
            End If
            Return resourceMan
        End Get
    End Property

    Friend Shared ReadOnly Property Copyright() As String
        Get
            Return ResourceManager.GetString("Copyright", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property DataContainerDescriptionACT() As String
        Get
            Return ResourceManager.GetString("DataContainerDescriptionACT", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property DataContainerDescriptionAP() As String
        Get
            Return ResourceManager.GetString("DataContainerDescriptionAP", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property DataContainerDescriptionOLEDB() As String
        Get
            Return ResourceManager.GetString("DataContainerDescriptionOLEDB", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property DataContainerDescriptionRegExpText() As String
        Get
            Return ResourceManager.GetString("DataContainerDescriptionRegExpText", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property ErrorAlreadyInList() As String
        Get
            Return ResourceManager.GetString("ErrorAlreadyInList", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property ErrorNoDataAttributesSelectedInDataContainerX() As String
        Get
            Return ResourceManager.GetString("ErrorNoDataAttributesSelectedInDataContainerX", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property ErrorProviderMissingProjectFolder() As String
        Get
            Return ResourceManager.GetString("ErrorProviderMissingProjectFolder", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property ErrorProviderOneAttributeMustChecked() As String
        Get
            Return ResourceManager.GetString("ErrorProviderOneAttributeMustChecked", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property ErrorProviderProjectFolderDoesNotExist() As String
        Get
            Return ResourceManager.GetString("ErrorProviderProjectFolderDoesNotExist", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property ErrorProviderProjektNameMissing() As String
        Get
            Return ResourceManager.GetString("ErrorProviderProjektNameMissing", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property ErrorProviderSelectOneColorScheme() As String
        Get
            Return ResourceManager.GetString("ErrorProviderSelectOneColorScheme", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property ErrorSource() As String
        Get
            Return ResourceManager.GetString("ErrorSource", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property ErrorWhileLoadingTableX() As String
        Get
            Return ResourceManager.GetString("ErrorWhileLoadingTableX", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property ErrorWhileRegistration() As String
        Get
            Return ResourceManager.GetString("ErrorWhileRegistration", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property ErrorWhileSavingTableX() As String
        Get
            Return ResourceManager.GetString("ErrorWhileSavingTableX", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property ErrorWrongIndexNumber() As String
        Get
            Return ResourceManager.GetString("ErrorWrongIndexNumber", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property FileExtensionMetaData() As String
        Get
            Return ResourceManager.GetString("FileExtensionMetaData", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property FileExtensionProject() As String
        Get
            Return ResourceManager.GetString("FileExtensionProject", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property FileExtensionTableData() As String
        Get
            Return ResourceManager.GetString("FileExtensionTableData", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property IZAttributeNameKennung() As String
        Get
            Return ResourceManager.GetString("IZAttributeNameKennung", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property IconAltaLin() As System.Drawing.Icon
        Get
            Return CType(ResourceManager.GetObject("IconAltaLin", resourceCulture), System.Drawing.Icon)
        End Get
    End Property
    Friend Shared ReadOnly Property IconDalraRel() As System.Drawing.Icon
        Get
            Return CType(ResourceManager.GetObject("IconDalraRel", resourceCulture), System.Drawing.Icon)
        End Get
    End Property
    Friend Shared ReadOnly Property IconSQLStateConnect() As System.Drawing.Icon
        Get
            Return CType(ResourceManager.GetObject("IconSQLStateConnect", resourceCulture), System.Drawing.Icon)
        End Get
    End Property
    Friend Shared ReadOnly Property IconSQLStateDisconnect() As System.Drawing.Icon
        Get
            Return CType(ResourceManager.GetObject("IconSQLStateDisconnect", resourceCulture), System.Drawing.Icon)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageAttenttionBeforeEditDataSource() As String
        Get
            Return ResourceManager.GetString("MessageAttenttionBeforeEditDataSource", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageAttributeNameAlreadyExist() As String
        Get
            Return ResourceManager.GetString("MessageAttributeNameAlreadyExist", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageAttributeNameIsNotUnique() As String
        Get
            Return ResourceManager.GetString("MessageAttributeNameIsNotUnique", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageCantChangeDataSource() As String
        Get
            Return ResourceManager.GetString("MessageCantChangeDataSource", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageCantCreatDerivedAttribute() As String
        Get
            Return ResourceManager.GetString("MessageCantCreatDerivedAttribute", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageCantCreateCopyOfProject() As String
        Get
            Return ResourceManager.GetString("MessageCantCreateCopyOfProject", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageCantEditDataSourceFromThisDataMainType() As String
        Get
            Return ResourceManager.GetString("MessageCantEditDataSourceFromThisDataMainType", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageCantOverwriteProject() As String
        Get
            Return ResourceManager.GetString("MessageCantOverwriteProject", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageCantRemoveAttribute() As String
        Get
            Return ResourceManager.GetString("MessageCantRemoveAttribute", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageCopyOfProjectCreated() As String
        Get
            Return ResourceManager.GetString("MessageCopyOfProjectCreated", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageCountOfFoundValuesAndMarked() As String
        Get
            Return ResourceManager.GetString("MessageCountOfFoundValuesAndMarked", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageCountOfFoundValuesAndZoomed() As String
        Get
            Return ResourceManager.GetString("MessageCountOfFoundValuesAndZoomed", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageCountOfNotFoundValuesSelectedInAttribute() As String
        Get
            Return ResourceManager.GetString("MessageCountOfNotFoundValuesSelectedInAttribute", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageDataContainerLinkAlreadyExist() As String
        Get
            Return ResourceManager.GetString("MessageDataContainerLinkAlreadyExist", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageDataHaveToReloadedFromSource() As String
        Get
            Return ResourceManager.GetString("MessageDataHaveToReloadedFromSource", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageErrorWhileCopyingFile() As String
        Get
            Return ResourceManager.GetString("MessageErrorWhileCopyingFile", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageErrorWhileDeletingFile() As String
        Get
            Return ResourceManager.GetString("MessageErrorWhileDeletingFile", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageErrorWhileLoadingConfigurationFile() As String
        Get
            Return ResourceManager.GetString("MessageErrorWhileLoadingConfigurationFile", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageErrorWhileLoadingMetaFile() As String
        Get
            Return ResourceManager.GetString("MessageErrorWhileLoadingMetaFile", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageErrorWhileLoadingProjectFile() As String
        Get
            Return ResourceManager.GetString("MessageErrorWhileLoadingProjectFile", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageErrorWhileRenamingFile() As String
        Get
            Return ResourceManager.GetString("MessageErrorWhileRenamingFile", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageErrorWhileSavingConfigurationFile() As String
        Get
            Return ResourceManager.GetString("MessageErrorWhileSavingConfigurationFile", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageErrorWhileSavingMetaFile() As String
        Get
            Return ResourceManager.GetString("MessageErrorWhileSavingMetaFile", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageErrorWhileSavingProjectFile() As String
        Get
            Return ResourceManager.GetString("MessageErrorWhileSavingProjectFile", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageInfoAboutCompanyAndProduct() As String
        Get
            Return ResourceManager.GetString("MessageInfoAboutCompanyAndProduct", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageMarkSomeAttributesToExport() As String
        Get
            Return ResourceManager.GetString("MessageMarkSomeAttributesToExport", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageNoAttributeLinkBetweenDataContainers() As String
        Get
            Return ResourceManager.GetString("MessageNoAttributeLinkBetweenDataContainers", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageNoDataContainerToImportToACT() As String
        Get
            Return ResourceManager.GetString("MessageNoDataContainerToImportToACT", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageNoValueFoundInAttribute() As String
        Get
            Return ResourceManager.GetString("MessageNoValueFoundInAttribute", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageOverwriteFile() As String
        Get
            Return ResourceManager.GetString("MessageOverwriteFile", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessagePleaseOpenProjectWithProjectFile() As String
        Get
            Return ResourceManager.GetString("MessagePleaseOpenProjectWithProjectFile", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessagePleaseSelectOneAttributeWithDateValues() As String
        Get
            Return ResourceManager.GetString("MessagePleaseSelectOneAttributeWithDateValues", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageRestartApplication() As String
        Get
            Return ResourceManager.GetString("MessageRestartApplication", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageShouldJobBeCanceled() As String
        Get
            Return ResourceManager.GetString("MessageShouldJobBeCanceled", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageShouldOverwriteProject() As String
        Get
            Return ResourceManager.GetString("MessageShouldOverwriteProject", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageShouldReloadData() As String
        Get
            Return ResourceManager.GetString("MessageShouldReloadData", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageShouldRemoveData() As String
        Get
            Return ResourceManager.GetString("MessageShouldRemoveData", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageShouldSaveProjectChangesFirst() As String
        Get
            Return ResourceManager.GetString("MessageShouldSaveProjectChangesFirst", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageSourceAlreadyInProject() As String
        Get
            Return ResourceManager.GetString("MessageSourceAlreadyInProject", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageSureToChangeRegistration() As String
        Get
            Return ResourceManager.GetString("MessageSureToChangeRegistration", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageTryToFindAttributes() As String
        Get
            Return ResourceManager.GetString("MessageTryToFindAttributes", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageUnableToFindAttributeX() As String
        Get
            Return ResourceManager.GetString("MessageUnableToFindAttributeX", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageValueCopiedToClipboard() As String
        Get
            Return ResourceManager.GetString("MessageValueCopiedToClipboard", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property MessageYouShouldNotCreateAnAttributeLink() As String
        Get
            Return ResourceManager.GetString("MessageYouShouldNotCreateAnAttributeLink", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property ProjectAddData() As String
        Get
            Return ResourceManager.GetString("ProjectAddData", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property ProjectNameUnnamed() As String
        Get
            Return ResourceManager.GetString("ProjectNameUnnamed", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property ProjectNew() As String
        Get
            Return ResourceManager.GetString("ProjectNew", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property PropertyNameAge() As String
        Get
            Return ResourceManager.GetString("PropertyNameAge", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property PropertyNameColorScheme() As String
        Get
            Return ResourceManager.GetString("PropertyNameColorScheme", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property PropertyNameData() As String
        Get
            Return ResourceManager.GetString("PropertyNameData", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property PropertyNameDate() As String
        Get
            Return ResourceManager.GetString("PropertyNameDate", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property PropertyNameFile() As String
        Get
            Return ResourceManager.GetString("PropertyNameFile", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property PropertyNameFolder() As String
        Get
            Return ResourceManager.GetString("PropertyNameFolder", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property PropertyNameSource() As String
        Get
            Return ResourceManager.GetString("PropertyNameSource", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property PropertyNameTable() As String
        Get
            Return ResourceManager.GetString("PropertyNameTable", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property RegInfoDemoDays() As String
        Get
            Return ResourceManager.GetString("RegInfoDemoDays", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property RegInfoDemoDuration() As String
        Get
            Return ResourceManager.GetString("RegInfoDemoDuration", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property RegInfoDemoExclamation() As String
        Get
            Return ResourceManager.GetString("RegInfoDemoExclamation", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property RegInfoDemoExecutions() As String
        Get
            Return ResourceManager.GetString("RegInfoDemoExecutions", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property RegInfoLicenseNumber() As String
        Get
            Return ResourceManager.GetString("RegInfoLicenseNumber", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property RegInfoLimitedDate() As String
        Get
            Return ResourceManager.GetString("RegInfoLimitedDate", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property RegInfoProduct() As String
        Get
            Return ResourceManager.GetString("RegInfoProduct", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property RegInfoRegistrationCode() As String
        Get
            Return ResourceManager.GetString("RegInfoRegistrationCode", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property RegInfoSystemNumber() As String
        Get
            Return ResourceManager.GetString("RegInfoSystemNumber", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property StatusAddingDataContainer() As String
        Get
            Return ResourceManager.GetString("StatusAddingDataContainer", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property StatusAnalyzingAttribute() As String
        Get
            Return ResourceManager.GetString("StatusAnalyzingAttribute", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property StatusAttrributesSelected() As String
        Get
            Return ResourceManager.GetString("StatusAttrributesSelected", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property StatusCopyingProject() As String
        Get
            Return ResourceManager.GetString("StatusCopyingProject", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property StatusCreatingAttributeUniqueID() As String
        Get
            Return ResourceManager.GetString("StatusCreatingAttributeUniqueID", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property StatusCreatingAttributes() As String
        Get
            Return ResourceManager.GetString("StatusCreatingAttributes", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property StatusErrorCantRemoveKennung() As String
        Get
            Return ResourceManager.GetString("StatusErrorCantRemoveKennung", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property StatusLoadingProject() As String
        Get
            Return ResourceManager.GetString("StatusLoadingProject", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property StatusReadingValuesFromDestinationAttribute() As String
        Get
            Return ResourceManager.GetString("StatusReadingValuesFromDestinationAttribute", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property StatusRemovingAttributeKennung() As String
        Get
            Return ResourceManager.GetString("StatusRemovingAttributeKennung", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property StatusSavingProject() As String
        Get
            Return ResourceManager.GetString("StatusSavingProject", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property StatusSynchronizeAttributes() As String
        Get
            Return ResourceManager.GetString("StatusSynchronizeAttributes", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property ToolTipShowAtTheBottomObjectsWithAttributeLink() As String
        Get
            Return ResourceManager.GetString("ToolTipShowAtTheBottomObjectsWithAttributeLink", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property ToolTipShowAtTheTopObjectsWithAttributeLink() As String
        Get
            Return ResourceManager.GetString("ToolTipShowAtTheTopObjectsWithAttributeLink", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property URLAltaLin() As String
        Get
            Return ResourceManager.GetString("URLAltaLin", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property URLAltaLinVarianten() As String
        Get
            Return ResourceManager.GetString("URLAltaLinVarianten", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property VerisonInfoNoNewerVersionFound() As String
        Get
            Return ResourceManager.GetString("VerisonInfoNoNewerVersionFound", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property VersionInfoIsUpToDate() As String
        Get
            Return ResourceManager.GetString("VersionInfoIsUpToDate", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property VersionInfoShowHompageOfNewVersion() As String
        Get
            Return ResourceManager.GetString("VersionInfoShowHompageOfNewVersion", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property VersionInfoThereIsANewerVersion() As String
        Get
            Return ResourceManager.GetString("VersionInfoThereIsANewerVersion", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property VersionMsgNoACTLookupInDemoMode() As String
        Get
            Return ResourceManager.GetString("VersionMsgNoACTLookupInDemoMode", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property VersionMsgNoAPLookupInDemoMode() As String
        Get
            Return ResourceManager.GetString("VersionMsgNoAPLookupInDemoMode", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property VersionMsgNoRawDataExportInDemoMode() As String
        Get
            Return ResourceManager.GetString("VersionMsgNoRawDataExportInDemoMode", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property VersionMsgOnly1000ACTContactsInDemoMode() As String
        Get
            Return ResourceManager.GetString("VersionMsgOnly1000ACTContactsInDemoMode", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property VersionRestriction() As String
        Get
            Return ResourceManager.GetString("VersionRestriction", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property WordCopyOf() As String
        Get
            Return ResourceManager.GetString("WordCopyOf", resourceCulture)
        End Get
    End Property
    Friend Shared ReadOnly Property WordDate() As String
        Get
            Return ResourceManager.GetString("WordDate", resourceCulture)
        End Get
    End Property
End Class
