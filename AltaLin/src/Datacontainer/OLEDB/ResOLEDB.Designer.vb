Option Strict On
Option Explicit On


Namespace Datacontainer.OLEDB
    
    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class ResOLEDB
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AltaLin.ResOLEDB", GetType(ResOLEDB).Assembly)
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
        
        Friend Shared ReadOnly Property DefaultContainerName() As String
            Get
                Return ResourceManager.GetString("DefaultContainerName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorProviderCantConnectDataSource() As String
            Get
                Return ResourceManager.GetString("ErrorProviderCantConnectDataSource", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorProviderConnectionStringMissing() As String
            Get
                Return ResourceManager.GetString("ErrorProviderConnectionStringMissing", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorProviderDataNameMissing() As String
            Get
                Return ResourceManager.GetString("ErrorProviderDataNameMissing", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrorProviderSQLQueryMissing() As String
            Get
                Return ResourceManager.GetString("ErrorProviderSQLQueryMissing", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FileDialogFilterExcel() As String
            Get
                Return ResourceManager.GetString("FileDialogFilterExcel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FileDialogFilterExcel2007() As String
            Get
                Return ResourceManager.GetString("FileDialogFilterExcel2007", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FileDialogFilterText() As String
            Get
                Return ResourceManager.GetString("FileDialogFilterText", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FileDialogTitleExcel() As String
            Get
                Return ResourceManager.GetString("FileDialogTitleExcel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FileDialogTitleExcel2007() As String
            Get
                Return ResourceManager.GetString("FileDialogTitleExcel2007", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FileDialogTitleText() As String
            Get
                Return ResourceManager.GetString("FileDialogTitleText", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MessageCantFindAttributeForOLEDBField() As String
            Get
                Return ResourceManager.GetString("MessageCantFindAttributeForOLEDBField", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MessageCantFindSelctedAttributeInIZTable() As String
            Get
                Return ResourceManager.GetString("MessageCantFindSelctedAttributeInIZTable", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MessageCantGetDatabaseStructureFromODBCSource() As String
            Get
                Return ResourceManager.GetString("MessageCantGetDatabaseStructureFromODBCSource", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MessageCantIdentifyNETProviderFromConnectionString() As String
            Get
                Return ResourceManager.GetString("MessageCantIdentifyNETProviderFromConnectionString", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MessageCheckConnectionParameter() As String
            Get
                Return ResourceManager.GetString("MessageCheckConnectionParameter", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MessageContainerAlreadyExist() As String
            Get
                Return ResourceManager.GetString("MessageContainerAlreadyExist", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MessageDontUseParametersInSQLQuery() As String
            Get
                Return ResourceManager.GetString("MessageDontUseParametersInSQLQuery", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MessageEnterFirstConnection() As String
            Get
                Return ResourceManager.GetString("MessageEnterFirstConnection", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MessageErrorWhileAnalyzingSQLQuery() As String
            Get
                Return ResourceManager.GetString("MessageErrorWhileAnalyzingSQLQuery", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MessageErrorWhileExecutingSQLQuery() As String
            Get
                Return ResourceManager.GetString("MessageErrorWhileExecutingSQLQuery", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MessageErrorWhileReadingFieldValue() As String
            Get
                Return ResourceManager.GetString("MessageErrorWhileReadingFieldValue", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MessageErrorWhileVerifingAttribute() As String
            Get
                Return ResourceManager.GetString("MessageErrorWhileVerifingAttribute", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MessageFormateFieldTypeAsText() As String
            Get
                Return ResourceManager.GetString("MessageFormateFieldTypeAsText", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MessageMissingDataConnection() As String
            Get
                Return ResourceManager.GetString("MessageMissingDataConnection", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MessageAltaLinValueToLongX() As String
            Get
                Return ResourceManager.GetString("MessageAltaLinValueToLongX", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MessageMultipleAttributesForOneACTField() As String
            Get
                Return ResourceManager.GetString("MessageMultipleAttributesForOneACTField", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MessageNoFieldForAttribute() As String
            Get
                Return ResourceManager.GetString("MessageNoFieldForAttribute", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MessageSearchForAltaLinToFindThem() As String
            Get
                Return ResourceManager.GetString("MessageSearchForAltaLinToFindThem", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MessageShouldCopySQLQueryToOLEDBConfiguration() As String
            Get
                Return ResourceManager.GetString("MessageShouldCopySQLQueryToOLEDBConfiguration", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MessageXValuesToLong() As String
            Get
                Return ResourceManager.GetString("MessageXValuesToLong", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NodeNameDataSource() As String
            Get
                Return ResourceManager.GetString("NodeNameDataSource", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NodeNameTables() As String
            Get
                Return ResourceManager.GetString("NodeNameTables", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NodeTextMaskOLEDB() As String
            Get
                Return ResourceManager.GetString("NodeTextMaskOLEDB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property StatusConnecting() As String
            Get
                Return ResourceManager.GetString("StatusConnecting", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property StatusCountOfRecords() As String
            Get
                Return ResourceManager.GetString("StatusCountOfRecords", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property StatusErrorCantQueryData() As String
            Get
                Return ResourceManager.GetString("StatusErrorCantQueryData", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property StatusExecutingQuery() As String
            Get
                Return ResourceManager.GetString("StatusExecutingQuery", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property StatusQueryData() As String
            Get
                Return ResourceManager.GetString("StatusQueryData", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property StatusReadingData() As String
            Get
                Return ResourceManager.GetString("StatusReadingData", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property StatusReadingTableStructure() As String
            Get
                Return ResourceManager.GetString("StatusReadingTableStructure", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property StatusSettingSQLSyntax() As String
            Get
                Return ResourceManager.GetString("StatusSettingSQLSyntax", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
