Option Strict On
Option Explicit On


'''<summary>
'''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class ResPlugin
    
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
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DalraRel.ACTRemote.Plugin.ResPlugin", GetType(ResPlugin).Assembly)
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
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Icon.
    '''</summary>
    Friend Shared ReadOnly Property icoMSLogo() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("icoMSLogo", resourceCulture)
            Return CType(obj,System.Drawing.Icon)
        End Get
    End Property
    
    '''<summary>
    '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Icon.
    '''</summary>
    Friend Shared ReadOnly Property icoPlugin() As System.Drawing.Icon
        Get
            Dim obj As Object = ResourceManager.GetObject("icoPlugin", resourceCulture)
            Return CType(obj,System.Drawing.Icon)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MenuTextMSAbout() As String
        Get
            Return ResourceManager.GetString("MenuTextMSAbout", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MenuTextPluginAbout() As String
        Get
            Return ResourceManager.GetString("MenuTextPluginAbout", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MSACTRemoteURL() As String
        Get
            Return ResourceManager.GetString("MSACTRemoteURL", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MsgChannelURI() As String
        Get
            Return ResourceManager.GetString("MsgChannelURI", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MsgKeineRemoteInitialisierung() As String
        Get
            Return ResourceManager.GetString("MsgKeineRemoteInitialisierung", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MsgKeinInfoFenster() As String
        Get
            Return ResourceManager.GetString("MsgKeinInfoFenster", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MsgKonfigurationNichtGeladen() As String
        Get
            Return ResourceManager.GetString("MsgKonfigurationNichtGeladen", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MsgKonfigurationNichtGespeichert() As String
        Get
            Return ResourceManager.GetString("MsgKonfigurationNichtGespeichert", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MsgRemoteAktiv() As String
        Get
            Return ResourceManager.GetString("MsgRemoteAktiv", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MsgRemoteDeaktiv() As String
        Get
            Return ResourceManager.GetString("MsgRemoteDeaktiv", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MsgSwitchToDefaultSettings() As String
        Get
            Return ResourceManager.GetString("MsgSwitchToDefaultSettings", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sMSAboutPluginToolTip() As String
        Get
            Return ResourceManager.GetString("sMSAboutPluginToolTip", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property sMSAboutPluginURN() As String
        Get
            Return ResourceManager.GetString("sMSAboutPluginURN", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ToolTipMSAbout() As String
        Get
            Return ResourceManager.GetString("ToolTipMSAbout", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ToolTipPluginAbout() As String
        Get
            Return ResourceManager.GetString("ToolTipPluginAbout", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TxtCopyright() As String
        Get
            Return ResourceManager.GetString("TxtCopyright", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TxtInfoAbout() As String
        Get
            Return ResourceManager.GetString("TxtInfoAbout", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TxtLoadedAssembly() As String
        Get
            Return ResourceManager.GetString("TxtLoadedAssembly", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TxtProgramGUID() As String
        Get
            Return ResourceManager.GetString("TxtProgramGUID", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TxtProgramPath() As String
        Get
            Return ResourceManager.GetString("TxtProgramPath", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TxtRefAssembly() As String
        Get
            Return ResourceManager.GetString("TxtRefAssembly", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TxtVersion() As String
        Get
            Return ResourceManager.GetString("TxtVersion", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property UrlDalraRel() As String
        Get
            Return ResourceManager.GetString("UrlDalraRel", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property URNACTHelpMenu() As String
        Get
            Return ResourceManager.GetString("URNACTHelpMenu", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property URNMSAbout() As String
        Get
            Return ResourceManager.GetString("URNMSAbout", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property URNPluginAbout() As String
        Get
            Return ResourceManager.GetString("URNPluginAbout", resourceCulture)
        End Get
    End Property
End Class
