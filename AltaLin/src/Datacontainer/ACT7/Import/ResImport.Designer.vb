Option Strict Off
Option Explicit On

Imports System

Namespace Datacontainer.ACT7.Import
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Class ResImport
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AltaLin.ResImport", GetType(ResImport).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The attribute name {0} can&apos;t imported into the ACT! database because it conflicts with an other attribute always stores in the attribute table &apos;User fields&apos;.
        '''</summary>
        Friend Shared ReadOnly Property AttributeNameACTImportError() As String
            Get
                Return ResourceManager.GetString("AttributeNameACTImportError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The attribute name {0} can&apos;t imported into the ACT! database because it conflicts with an other attribute always stores in the attribute table &apos;User fields&apos;.
        '''</summary>
        Friend Shared ReadOnly Property AttributeNameACTImportInfo() As String
            Get
                Return ResourceManager.GetString("AttributeNameACTImportInfo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Only data domain attributes always mapped to the primary attribute but there is no mapped for the primary attribute!\rPlease map the primary attribute and then retry the import..
        '''</summary>
        Friend Shared ReadOnly Property BeSureTargetAttributeIsMappedWithSourceAttribute() As String
            Get
                Return ResourceManager.GetString("BeSureTargetAttributeIsMappedWithSourceAttribute", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Can&apos;t convert attribute value to a GUID.
        '''</summary>
        Friend Shared ReadOnly Property CantConvertAttributeValueToGUID() As String
            Get
                Return ResourceManager.GetString("CantConvertAttributeValueToGUID", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The attribute {0} is already in the list of attribute link.
        '''</summary>
        Friend Shared ReadOnly Property DestinationAttributeAlreadyInAttributeLink() As String
            Get
                Return ResourceManager.GetString("DestinationAttributeAlreadyInAttributeLink", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Feld {0} nicht zugewiesen.
        '''</summary>
        Friend Shared ReadOnly Property errMissingUserActivityScheduledFor() As String
            Get
                Return ResourceManager.GetString("errMissingUserActivityScheduledFor", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The attribute {0} is a link attribute but the ID for the data domain attribute couldn&apos;t be set.
        '''</summary>
        Friend Shared ReadOnly Property ErrorWhileCreatingAttribute() As String
            Get
                Return ResourceManager.GetString("ErrorWhileCreatingAttribute", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to {0} is not unique in the data domain!
        '''</summary>
        Friend Shared ReadOnly Property ErrReferenceValueIsNotUniqueInDataDomain() As String
            Get
                Return ResourceManager.GetString("ErrReferenceValueIsNotUniqueInDataDomain", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to {0} can&apos;t in the data domain found.
        '''</summary>
        Friend Shared ReadOnly Property ErrReferenceValueNotFoundInDataDomain() As String
            Get
                Return ResourceManager.GetString("ErrReferenceValueNotFoundInDataDomain", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Logfile &apos;{0}&apos; created.
        '''</summary>
        Friend Shared ReadOnly Property LogCreated() As String
            Get
                Return ResourceManager.GetString("LogCreated", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No value found in the source data for the data domain attribute.
        '''</summary>
        Friend Shared ReadOnly Property LogDetailNoDataInSourceAttributeForDestinationAttribute() As String
            Get
                Return ResourceManager.GetString("LogDetailNoDataInSourceAttributeForDestinationAttribute", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Die Logdatei wurde nicht erstellt..
        '''</summary>
        Friend Shared ReadOnly Property LogNotCreated() As String
            Get
                Return ResourceManager.GetString("LogNotCreated", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No log created in demo mode.
        '''</summary>
        Friend Shared ReadOnly Property LogNotCreatedInDemo() As String
            Get
                Return ResourceManager.GetString("LogNotCreatedInDemo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Not found in the destination data..
        '''</summary>
        Friend Shared ReadOnly Property LogNotFoundInDestinationData() As String
            Get
                Return ResourceManager.GetString("LogNotFoundInDestinationData", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The import for the destination database {0} isn&apos;t implemented. Please contacts support.
        '''</summary>
        Friend Shared ReadOnly Property MsgImportNotImplementedFor() As String
            Get
                Return ResourceManager.GetString("MsgImportNotImplementedFor", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Please map at least one field..
        '''</summary>
        Friend Shared ReadOnly Property MsgPleaseMapFields() As String
            Get
                Return ResourceManager.GetString("MsgPleaseMapFields", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to There are more as one destination attribute with the name {0}. Please delete the other attributes or rename the attributes.
        '''</summary>
        Friend Shared ReadOnly Property MultipleAttributeNameInDestinationAttributes() As String
            Get
                Return ResourceManager.GetString("MultipleAttributeNameInDestinationAttributes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to There are more as one source attribute with the name {0}. Please delete the other attributes or rename the attributes.
        '''</summary>
        Friend Shared ReadOnly Property MultipleAttributeNameInSourceAttributes() As String
            Get
                Return ResourceManager.GetString("MultipleAttributeNameInSourceAttributes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No ID for the destination attribute &apos;{0}&apos;..
        '''</summary>
        Friend Shared ReadOnly Property NoIDInDestinationAttributes() As String
            Get
                Return ResourceManager.GetString("NoIDInDestinationAttributes", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Please select the reference field.
        '''</summary>
        Friend Shared ReadOnly Property PleaseSelectReferenceFieldAndThenSwitchToMapping() As String
            Get
                Return ResourceManager.GetString("PleaseSelectReferenceFieldAndThenSwitchToMapping", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The data domain {0} isn&apos;t supported..
        '''</summary>
        Friend Shared ReadOnly Property ProtocolACTDomainNotSupported() As String
            Get
                Return ResourceManager.GetString("ProtocolACTDomainNotSupported", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Link between source and destination attribute for data domains exist..
        '''</summary>
        Friend Shared ReadOnly Property ProtocolAttributeLinkBetweenSourceAndDestination() As String
            Get
                Return ResourceManager.GetString("ProtocolAttributeLinkBetweenSourceAndDestination", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Count of changed field values:.
        '''</summary>
        Friend Shared ReadOnly Property ProtocolCountOfChangedFiledValues() As String
            Get
                Return ResourceManager.GetString("ProtocolCountOfChangedFiledValues", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Count of created records:.
        '''</summary>
        Friend Shared ReadOnly Property ProtocolCountOfCreatedRecords() As String
            Get
                Return ResourceManager.GetString("ProtocolCountOfCreatedRecords", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Count of records in the destination data: .
        '''</summary>
        Friend Shared ReadOnly Property ProtocolCountOfDestinationDataRecords() As String
            Get
                Return ResourceManager.GetString("ProtocolCountOfDestinationDataRecords", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Count of different data in the destination data: .
        '''</summary>
        Friend Shared ReadOnly Property ProtocolCountOfDifferentDataInDestinationData() As String
            Get
                Return ResourceManager.GetString("ProtocolCountOfDifferentDataInDestinationData", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Count of field mapping:.
        '''</summary>
        Friend Shared ReadOnly Property ProtocolCountOfFieldMappings() As String
            Get
                Return ResourceManager.GetString("ProtocolCountOfFieldMappings", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Not changed by an error:.
        '''</summary>
        Friend Shared ReadOnly Property ProtocolCountOfNotChangedBecauseOfAnError() As String
            Get
                Return ResourceManager.GetString("ProtocolCountOfNotChangedBecauseOfAnError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Count of unchanged field values:.
        '''</summary>
        Friend Shared ReadOnly Property ProtocolCountOfNotChangedFieldValues() As String
            Get
                Return ResourceManager.GetString("ProtocolCountOfNotChangedFieldValues", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Not created by an error:.
        '''</summary>
        Friend Shared ReadOnly Property ProtocolCountOfNotCreatedBeacauseOfErrors() As String
            Get
                Return ResourceManager.GetString("ProtocolCountOfNotCreatedBeacauseOfErrors", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Not found records:.
        '''</summary>
        Friend Shared ReadOnly Property ProtocolCountOfNotFoundedRecords() As String
            Get
                Return ResourceManager.GetString("ProtocolCountOfNotFoundedRecords", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Couldn&apos;t found the reference attribute in the data domain:.
        '''</summary>
        Friend Shared ReadOnly Property ProtocolCountOfNotFoundedReferences() As String
            Get
                Return ResourceManager.GetString("ProtocolCountOfNotFoundedReferences", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Count of records in the source data: .
        '''</summary>
        Friend Shared ReadOnly Property ProtocolCountOfSourceDataRecords() As String
            Get
                Return ResourceManager.GetString("ProtocolCountOfSourceDataRecords", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Data import to ACT!.
        '''</summary>
        Friend Shared ReadOnly Property ProtocolDataImportToACT() As String
            Get
                Return ResourceManager.GetString("ProtocolDataImportToACT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Demo execution.
        '''</summary>
        Friend Shared ReadOnly Property ProtocolDemoExecution() As String
            Get
                Return ResourceManager.GetString("ProtocolDemoExecution", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Data domain to import: .
        '''</summary>
        Friend Shared ReadOnly Property ProtocolDomainToImportData() As String
            Get
                Return ResourceManager.GetString("ProtocolDomainToImportData", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Duration of operation: .
        '''</summary>
        Friend Shared ReadOnly Property ProtocolDurationOfOperation() As String
            Get
                Return ResourceManager.GetString("ProtocolDurationOfOperation", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Execution date: .
        '''</summary>
        Friend Shared ReadOnly Property ProtocolExecutionDate() As String
            Get
                Return ResourceManager.GetString("ProtocolExecutionDate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Field mapping on the first 5 records.
        '''</summary>
        Friend Shared ReadOnly Property ProtocolFieldMapping() As String
            Get
                Return ResourceManager.GetString("ProtocolFieldMapping", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to No values found for the reference field:.
        '''</summary>
        Friend Shared ReadOnly Property ProtocolNoValuesFoundForTheReferenceField() As String
            Get
                Return ResourceManager.GetString("ProtocolNoValuesFoundForTheReferenceField", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Protocol file: .
        '''</summary>
        Friend Shared ReadOnly Property ProtocolOperationAbortedByUser() As String
            Get
                Return ResourceManager.GetString("ProtocolOperationAbortedByUser", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Reference field in the data domain: .
        '''</summary>
        Friend Shared ReadOnly Property ProtocolReferenceFieldInTheDataDomain() As String
            Get
                Return ResourceManager.GetString("ProtocolReferenceFieldInTheDataDomain", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Reference field:.
        '''</summary>
        Friend Shared ReadOnly Property ReferenceField() As String
            Get
                Return ResourceManager.GetString("ReferenceField", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Select reference field:.
        '''</summary>
        Friend Shared ReadOnly Property SelectReferenceField() As String
            Get
                Return ResourceManager.GetString("SelectReferenceField", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Creating hash table for the reference field.
        '''</summary>
        Friend Shared ReadOnly Property StatusCreatingHashTableForReferenceField() As String
            Get
                Return ResourceManager.GetString("StatusCreatingHashTableForReferenceField", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Source to the destination elements mapping and updating already existing ACT! data records.
        '''</summary>
        Friend Shared ReadOnly Property StatusImportingData2() As String
            Get
                Return ResourceManager.GetString("StatusImportingData2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to All data imported.
        '''</summary>
        Friend Shared ReadOnly Property StatusImportingData4() As String
            Get
                Return ResourceManager.GetString("StatusImportingData4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Reading all ID values from the destination.
        '''</summary>
        Friend Shared ReadOnly Property StatusReadingGUIDsFromDestinationData() As String
            Get
                Return ResourceManager.GetString("StatusReadingGUIDsFromDestinationData", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to TESTMODE.
        '''</summary>
        Friend Shared ReadOnly Property TESTMODE() As String
            Get
                Return ResourceManager.GetString("TESTMODE", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
