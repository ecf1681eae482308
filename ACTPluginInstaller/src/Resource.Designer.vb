Option Strict On
Option Explicit On

Imports System


'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class Resource
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        MyBase.New
    End Sub
    
    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ACTPluginInstaller.Resource", GetType(Resource).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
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
    
    Friend Shared ReadOnly Property ErrACTApplicationIsRunning() As String
        Get
            Return ResourceManager.GetString("ErrACTApplicationIsRunning", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ErrCopyPluginFileXToY() As String
        Get
            Return ResourceManager.GetString("ErrCopyPluginFileXToY", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ErrMissingExeFileName() As String
        Get
            Return ResourceManager.GetString("ErrMissingExeFileName", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ErrMissingXMLDocObject() As String
        Get
            Return ResourceManager.GetString("ErrMissingXMLDocObject", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ErrMissingXMLNodeObject() As String
        Get
            Return ResourceManager.GetString("ErrMissingXMLNodeObject", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ErrNoACTInstallationFolder() As String
        Get
            Return ResourceManager.GetString("ErrNoACTInstallationFolder", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ErrNoACTPluginFolderX() As String
        Get
            Return ResourceManager.GetString("ErrNoACTPluginFolderX", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ErrUnableToFindFileX() As String
        Get
            Return ResourceManager.GetString("ErrUnableToFindFileX", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ErrUnableToRemovePluginFileXInFolderY() As String
        Get
            Return ResourceManager.GetString("ErrUnableToRemovePluginFileXInFolderY", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ErrWhileCreatingNameSpaceManager() As String
        Get
            Return ResourceManager.GetString("ErrWhileCreatingNameSpaceManager", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ErrWhileGettingOrCreatingAttributeXInNodeYinFileZ() As String
        Get
            Return ResourceManager.GetString("ErrWhileGettingOrCreatingAttributeXInNodeYinFileZ", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ErrWhileGettingOrCreatingNodeXInFileY() As String
        Get
            Return ResourceManager.GetString("ErrWhileGettingOrCreatingNodeXInFileY", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ErrWhileLoadingConfigFileX() As String
        Get
            Return ResourceManager.GetString("ErrWhileLoadingConfigFileX", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property errWhileSavingConfigFileX() As String
        Get
            Return ResourceManager.GetString("errWhileSavingConfigFileX", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ErrWhileSelectingNodeXInFileY() As String
        Get
            Return ResourceManager.GetString("ErrWhileSelectingNodeXInFileY", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property FoldernamePlugins() As String
        Get
            Return ResourceManager.GetString("FoldernamePlugins", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MsgActIsNotRunning() As String
        Get
            Return ResourceManager.GetString("MsgActIsNotRunning", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MsgActIsRunning() As String
        Get
            Return ResourceManager.GetString("MsgActIsRunning", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MsgAddedFolderXToProbePathInFileX() As String
        Get
            Return ResourceManager.GetString("MsgAddedFolderXToProbePathInFileX", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MsgAddingFoldersXFromProbePathInFileY() As String
        Get
            Return ResourceManager.GetString("MsgAddingFoldersXFromProbePathInFileY", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MsgFileXAlreadyRemovedInY() As String
        Get
            Return ResourceManager.GetString("MsgFileXAlreadyRemovedInY", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MsgFileXInstalledInY() As String
        Get
            Return ResourceManager.GetString("MsgFileXInstalledInY", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MsgFileXRemovedInY() As String
        Get
            Return ResourceManager.GetString("MsgFileXRemovedInY", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MsgFileXSaved() As String
        Get
            Return ResourceManager.GetString("MsgFileXSaved", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MsgInstallingPlugin() As String
        Get
            Return ResourceManager.GetString("MsgInstallingPlugin", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MsgNodeXNotExistsInFileY() As String
        Get
            Return ResourceManager.GetString("MsgNodeXNotExistsInFileY", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MsgPressEnter() As String
        Get
            Return ResourceManager.GetString("MsgPressEnter", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MsgRemovedFolderXFromProbePathInFileX() As String
        Get
            Return ResourceManager.GetString("MsgRemovedFolderXFromProbePathInFileX", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MsgRemovingFoldersXFromProbePathInFileY() As String
        Get
            Return ResourceManager.GetString("MsgRemovingFoldersXFromProbePathInFileY", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MsgRemovingPlugin() As String
        Get
            Return ResourceManager.GetString("MsgRemovingPlugin", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property WordError() As String
        Get
            Return ResourceManager.GetString("WordError", resourceCulture)
        End Get
    End Property
End Class
