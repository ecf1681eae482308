Option Strict On
Option Explicit On


Namespace Datacontainer.AdressPLUS
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")> _
    Friend Class ResAdressPLUS

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
        End Sub

        '<summary>
        '  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AltaLin.ResAdressPLUS", GetType(ResAdressPLUS).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads unter Verwendung
        '  der zugewiesenen ResourceManager-Instanz.
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property ContainerLinkAddressContact() As String
            Get
                Return ResourceManager.GetString("ContainerLinkAddressContact", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContainerLinkAddressCustomTable() As String
            Get
                Return ResourceManager.GetString("ContainerLinkAddressCustomTable", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ContainerLinkAddressKeyword() As String
            Get
                Return ResourceManager.GetString("ContainerLinkAddressKeyword", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultADLConnectionString() As String
            Get
                Return ResourceManager.GetString("DefaultADLConnectionString", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultADLConnectionStringEmpty() As String
            Get
                Return ResourceManager.GetString("DefaultADLConnectionStringEmpty", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultADRConnectionString() As String
            Get
                Return ResourceManager.GetString("DefaultADRConnectionString", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property DefaultContainerName() As String
            Get
                Return ResourceManager.GetString("DefaultContainerName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorProviderConnectionStringMissing() As String
            Get
                Return ResourceManager.GetString("ErrorProviderConnectionStringMissing", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorProviderDatabaseFileDoesNotExist() As String
            Get
                Return ResourceManager.GetString("ErrorProviderDatabaseFileDoesNotExist", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorProviderDatabaseFileNameMissing() As String
            Get
                Return ResourceManager.GetString("ErrorProviderDatabaseFileNameMissing", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorProviderDataNameMissing() As String
            Get
                Return ResourceManager.GetString("ErrorProviderDataNameMissing", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FileDialogFilterAPADRDatabase() As String
            Get
                Return ResourceManager.GetString("FileDialogFilterAPADRDatabase", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FileDialogTitleAPADRDatabase() As String
            Get
                Return ResourceManager.GetString("FileDialogTitleAPADRDatabase", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageCantConnectApplication() As String
            Get
                Return ResourceManager.GetString("MessageCantConnectApplication", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageCantConnectDatabase() As String
            Get
                Return ResourceManager.GetString("MessageCantConnectDatabase", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageCantConnectDatabaseEngine() As String
            Get
                Return ResourceManager.GetString("MessageCantConnectDatabaseEngine", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageCantConnectDatabaseManager() As String
            Get
                Return ResourceManager.GetString("MessageCantConnectDatabaseManager", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageCantConnectDataSource() As String
            Get
                Return ResourceManager.GetString("MessageCantConnectDataSource", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageCantConnectModulManager() As String
            Get
                Return ResourceManager.GetString("MessageCantConnectModulManager", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageCantConnectSecurityManager() As String
            Get
                Return ResourceManager.GetString("MessageCantConnectSecurityManager", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageCantFindFIeldInDatabase() As String
            Get
                Return ResourceManager.GetString("MessageCantFindFIeldInDatabase", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageCantQueryDataFromTable() As String
            Get
                Return ResourceManager.GetString("MessageCantQueryDataFromTable", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageContainerAlreadyExist() As String
            Get
                Return ResourceManager.GetString("MessageContainerAlreadyExist", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageDifferentDatabaseOpen() As String
            Get
                Return ResourceManager.GetString("MessageDifferentDatabaseOpen", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageErrorWhileShutDownMethod() As String
            Get
                Return ResourceManager.GetString("MessageErrorWhileShutDownMethod", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageErrorWhileVerifyingAttribute() As String
            Get
                Return ResourceManager.GetString("MessageErrorWhileVerifyingAttribute", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageFormateFieldTypeAsText() As String
            Get
                Return ResourceManager.GetString("MessageFormateFieldTypeAsText", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageNoAttributesSelected() As String
            Get
                Return ResourceManager.GetString("MessageNoAttributesSelected", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageNoDatabaseOpen() As String
            Get
                Return ResourceManager.GetString("MessageNoDatabaseOpen", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessagePleaseOpenFirstDatabase() As String
            Get
                Return ResourceManager.GetString("MessagePleaseOpenFirstDatabase", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageShouldTryToCreateLookup() As String
            Get
                Return ResourceManager.GetString("MessageShouldTryToCreateLookup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MessageTableNotSupported() As String
            Get
                Return ResourceManager.GetString("MessageTableNotSupported", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property NodeTextMaskAdressPlus() As String
            Get
                Return ResourceManager.GetString("NodeTextMaskAdressPlus", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StatusAddingDataContainer() As String
            Get
                Return ResourceManager.GetString("StatusAddingDataContainer", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StatusConnecting() As String
            Get
                Return ResourceManager.GetString("StatusConnecting", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StatusCreatingLookup() As String
            Get
                Return ResourceManager.GetString("StatusCreatingLookup", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StatusErrorCantQueryData() As String
            Get
                Return ResourceManager.GetString("StatusErrorCantQueryData", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property StatusErrorNoData() As String
            Get
                Return ResourceManager.GetString("StatusErrorNoData", resourceCulture)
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
    End Class
End Namespace
