Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class ResACTDomain
        Friend Sub New()
        End Sub

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AltaLin.ResACTDomain", GetType(ResACTDomain).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property dnAccessor() As String
            Get
                Return ResourceManager.GetString("dnAccessor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property dnAccessors() As String
            Get
                Return ResourceManager.GetString("dnAccessors", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property dnActivities() As String
            Get
                Return ResourceManager.GetString("dnActivities", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property dnActivity() As String
            Get
                Return ResourceManager.GetString("dnActivity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property dnActivityType() As String
            Get
                Return ResourceManager.GetString("dnActivityType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property dnActivityTypes() As String
            Get
                Return ResourceManager.GetString("dnActivityTypes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property dnCompanies() As String
            Get
                Return ResourceManager.GetString("dnCompanies", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property dnCompany() As String
            Get
                Return ResourceManager.GetString("dnCompany", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property dnContact() As String
            Get
                Return ResourceManager.GetString("dnContact", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property dnContacts() As String
            Get
                Return ResourceManager.GetString("dnContacts", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property dnGroup() As String
            Get
                Return ResourceManager.GetString("dnGroup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property dnGroups() As String
            Get
                Return ResourceManager.GetString("dnGroups", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property dnHistories() As String
            Get
                Return ResourceManager.GetString("dnHistories", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property dnHistory() As String
            Get
                Return ResourceManager.GetString("dnHistory", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property dnNote() As String
            Get
                Return ResourceManager.GetString("dnNote", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property dnNotes() As String
            Get
                Return ResourceManager.GetString("dnNotes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property dnOpportunities() As String
            Get
                Return ResourceManager.GetString("dnOpportunities", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property dnOpportunity() As String
            Get
                Return ResourceManager.GetString("dnOpportunity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property dnProductService() As String
            Get
                Return ResourceManager.GetString("dnProductService", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property dnProductsServices() As String
            Get
                Return ResourceManager.GetString("dnProductsServices", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnACCESS_LEVEL() As String
            Get
                Return ResourceManager.GetString("fdnACCESS_LEVEL", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnACCESSORID() As String
            Get
                Return ResourceManager.GetString("fdnACCESSORID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnACCESSORNAME() As String
            Get
                Return ResourceManager.GetString("fdnACCESSORNAME", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnACCESSORSTATUS() As String
            Get
                Return ResourceManager.GetString("fdnACCESSORSTATUS", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnACCESSORTYPE() As String
            Get
                Return ResourceManager.GetString("fdnACCESSORTYPE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnACTIVITYACCESSOR() As String
            Get
                Return ResourceManager.GetString("fdnACTIVITYACCESSOR", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnACTIVITYCLEAREDDATE() As String
            Get
                Return ResourceManager.GetString("fdnACTIVITYCLEAREDDATE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnACTIVITYID() As String
            Get
                Return ResourceManager.GetString("fdnACTIVITYID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnACTIVITYSTATUS() As String
            Get
                Return ResourceManager.GetString("fdnACTIVITYSTATUS", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnACTIVITYTYPE() As String
            Get
                Return ResourceManager.GetString("fdnACTIVITYTYPE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnACTIVITYTYPEID() As String
            Get
                Return ResourceManager.GetString("fdnACTIVITYTYPEID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnCATEGORY() As String
            Get
                Return ResourceManager.GetString("fdnCATEGORY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnCOMPANYCATEGORY() As String
            Get
                Return ResourceManager.GetString("fdnCOMPANYCATEGORY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnCOMPANYID() As String
            Get
                Return ResourceManager.GetString("fdnCOMPANYID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnCOMPANYNAME() As String
            Get
                Return ResourceManager.GetString("fdnCOMPANYNAME", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnCOMPANYPARENT() As String
            Get
                Return ResourceManager.GetString("fdnCOMPANYPARENT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnCOMPANYROOT() As String
            Get
                Return ResourceManager.GetString("fdnCOMPANYROOT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnCONTACT() As String
            Get
                Return ResourceManager.GetString("fdnCONTACT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnCONTACTCATEGORY() As String
            Get
                Return ResourceManager.GetString("fdnCONTACTCATEGORY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnCONTACTCOMPANY() As String
            Get
                Return ResourceManager.GetString("fdnCONTACTCOMPANY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnCONTACTIDSTATIC() As String
            Get
                Return ResourceManager.GetString("fdnCONTACTIDSTATIC", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnCONTACTNAME() As String
            Get
                Return ResourceManager.GetString("fdnCONTACTNAME", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnDETAILS() As String
            Get
                Return ResourceManager.GetString("fdnDETAILS", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnDISPLAYDATE() As String
            Get
                Return ResourceManager.GetString("fdnDISPLAYDATE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnENDTIME() As String
            Get
                Return ResourceManager.GetString("fdnENDTIME", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnFILENAME() As String
            Get
                Return ResourceManager.GetString("fdnFILENAME", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnGROUP() As String
            Get
                Return ResourceManager.GetString("fdnGROUP", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnGROUPID() As String
            Get
                Return ResourceManager.GetString("fdnGROUPID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnGROUPPARENT() As String
            Get
                Return ResourceManager.GetString("fdnGROUPPARENT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnGROUPROOT() As String
            Get
                Return ResourceManager.GetString("fdnGROUPROOT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnHISTORYID() As String
            Get
                Return ResourceManager.GetString("fdnHISTORYID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnHISTORYSTARTTIME() As String
            Get
                Return ResourceManager.GetString("fdnHISTORYSTARTTIME", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnHISTORYTYPENAME() As String
            Get
                Return ResourceManager.GetString("fdnHISTORYTYPENAME", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnLOCATION() As String
            Get
                Return ResourceManager.GetString("fdnLOCATION", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnMANAGER() As String
            Get
                Return ResourceManager.GetString("fdnMANAGER", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnNOTEID() As String
            Get
                Return ResourceManager.GetString("fdnNOTEID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnNOTETYPE() As String
            Get
                Return ResourceManager.GetString("fdnNOTETYPE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPACTUALAMT() As String
            Get
                Return ResourceManager.GetString("fdnOPACTUALAMT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPDISCOUNTPRICE() As String
            Get
                Return ResourceManager.GetString("fdnOPDISCOUNTPRICE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPDISCOUNTTYPE() As String
            Get
                Return ResourceManager.GetString("fdnOPDISCOUNTTYPE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPEXTENDEDAMT() As String
            Get
                Return ResourceManager.GetString("fdnOPEXTENDEDAMT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPPORTUNITYID() As String
            Get
                Return ResourceManager.GetString("fdnOPPORTUNITYID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPPORTUNITYNAME() As String
            Get
                Return ResourceManager.GetString("fdnOPPORTUNITYNAME", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPPROCESSDESCRIPTION() As String
            Get
                Return ResourceManager.GetString("fdnOPPROCESSDESCRIPTION", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPPROCESSISACTIVE() As String
            Get
                Return ResourceManager.GetString("fdnOPPROCESSISACTIVE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPPROCESSNAME() As String
            Get
                Return ResourceManager.GetString("fdnOPPROCESSNAME", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPPRODUCTCODE() As String
            Get
                Return ResourceManager.GetString("fdnOPPRODUCTCODE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPPRODUCTDESCRIPTION() As String
            Get
                Return ResourceManager.GetString("fdnOPPRODUCTDESCRIPTION", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPPRODUCTTYPE() As String
            Get
                Return ResourceManager.GetString("fdnOPPRODUCTTYPE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPQUANTITY() As String
            Get
                Return ResourceManager.GetString("fdnOPQUANTITY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPSTAGEDESCRIPTION() As String
            Get
                Return ResourceManager.GetString("fdnOPSTAGEDESCRIPTION", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPSTAGENAME() As String
            Get
                Return ResourceManager.GetString("fdnOPSTAGENAME", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPSTAGEORDINAL() As String
            Get
                Return ResourceManager.GetString("fdnOPSTAGEORDINAL", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPSTAGEPROBABILITYPCT() As String
            Get
                Return ResourceManager.GetString("fdnOPSTAGEPROBABILITYPCT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPSTATUS() As String
            Get
                Return ResourceManager.GetString("fdnOPSTATUS", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPTOTALEXTENDEDAMT() As String
            Get
                Return ResourceManager.GetString("fdnOPTOTALEXTENDEDAMT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPUNITCOST() As String
            Get
                Return ResourceManager.GetString("fdnOPUNITCOST", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPUNITDISCOUNT() As String
            Get
                Return ResourceManager.GetString("fdnOPUNITDISCOUNT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPUNITPRICE() As String
            Get
                Return ResourceManager.GetString("fdnOPUNITPRICE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnOPWEIGHTEDAMT() As String
            Get
                Return ResourceManager.GetString("fdnOPWEIGHTEDAMT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnPRIORITY() As String
            Get
                Return ResourceManager.GetString("fdnPRIORITY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnREFERENCEFIELD() As String
            Get
                Return ResourceManager.GetString("fdnREFERENCEFIELD", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnREGARDING() As String
            Get
                Return ResourceManager.GetString("fdnREGARDING", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnSCHEDULEDFOR() As String
            Get
                Return ResourceManager.GetString("fdnSCHEDULEDFOR", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnSTARTTIME() As String
            Get
                Return ResourceManager.GetString("fdnSTARTTIME", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property fdnTYPENUM() As String
            Get
                Return ResourceManager.GetString("fdnTYPENUM", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property kfAccessor() As String
            Get
                Return ResourceManager.GetString("kfAccessor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property kfActivity() As String
            Get
                Return ResourceManager.GetString("kfActivity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property kfActivityType() As String
            Get
                Return ResourceManager.GetString("kfActivityType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property kfCompany() As String
            Get
                Return ResourceManager.GetString("kfCompany", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property kfContact() As String
            Get
                Return ResourceManager.GetString("kfContact", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property kfGroup() As String
            Get
                Return ResourceManager.GetString("kfGroup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property kfHistory() As String
            Get
                Return ResourceManager.GetString("kfHistory", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property kfNote() As String
            Get
                Return ResourceManager.GetString("kfNote", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property kfOpportunity() As String
            Get
                Return ResourceManager.GetString("kfOpportunity", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property kfProductService() As String
            Get
                Return ResourceManager.GetString("kfProductService", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoDataNameForACTDomain() As String
            Get
                Return ResourceManager.GetString("NoDataNameForACTDomain", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoDomainEntityID() As String
            Get
                Return ResourceManager.GetString("NoDomainEntityID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoMainTableKeyForACTDomain() As String
            Get
                Return ResourceManager.GetString("NoMainTableKeyForACTDomain", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoMainTableNameForACTDomain() As String
            Get
                Return ResourceManager.GetString("NoMainTableNameForACTDomain", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoSupportForTableType() As String
            Get
                Return ResourceManager.GetString("NoSupportForTableType", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoTableDomainForACTDomain() As String
            Get
                Return ResourceManager.GetString("NoTableDomainForACTDomain", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NoTableDomainIDForACTDomain() As String
            Get
                Return ResourceManager.GetString("NoTableDomainIDForACTDomain", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
