' Exposes each localized string of the regular-expression text data container as a read-only
' Shared property, so callers use compile-checked names instead of raw resource keys. Every
' property routes through the single ResourceManager, which is built on first use and then reused
' for the life of the process. Each lookup passes the shared Culture value, so setting Culture
' once changes the language of every string returned afterwards. All members are Shared, and the
' class is visible only inside its assembly.
Option Strict Off
Option Explicit On

Namespace Datacontainer.RegExpText
'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
Friend Class ResRegExpText
    
    ''' <summary>
    ''' Holds the one ResourceManager shared by every property. It stays Nothing until
    ''' ResourceManager is first read, so loading the resources waits until a string is actually
    ''' needed.
    ''' </summary>
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    ''' <summary>
    ''' Culture passed to every GetString call. While it is Nothing, ResourceManager falls back to
    ''' the current thread's CurrentUICulture, so strings follow the UI language by default.
    ''' </summary>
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
            ' Only the first read creates the manager. Later reads return the cached one, so the
            ' assembly manifest is not probed again on each string lookup.
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                ' The base name must match the embedded resource's manifest name, which carries
                ' the AltaLin root namespace rather than this class's Datacontainer.RegExpText
                ' namespace. If the names diverge, lookups throw MissingManifestResourceException.
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AltaLin.ResRegExpText", GetType(ResRegExpText).Assembly)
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
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            ' Because the field is Shared, a new value applies to all later lookups from any
            ' caller. Assigning Nothing restores the fallback to the thread's UI culture.
            resourceCulture = value
        End Set
    End Property
    
    Friend Shared ReadOnly Property DefaultContainerName() As String
        Get
            ' Every property follows this pattern. The string is fetched on each read and is not
            ' cached here. A key missing from every culture in the fallback chain yields Nothing
            ' rather than an exception.
            Return ResourceManager.GetString("DefaultContainerName", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ErrorProviderCantConnectDataSource() As String
        Get
            ' The key literal must equal the entry name in the resource file. A mismatch still
            ' compiles and only shows at run time as a Nothing result.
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
    
    Friend Shared ReadOnly Property ErrorProviderRegExpMissing() As String
        Get
            Return ResourceManager.GetString("ErrorProviderRegExpMissing", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property ErrorProviderRegExpWrong() As String
        Get
            Return ResourceManager.GetString("ErrorProviderRegExpWrong", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property FileDialogFilterAllFiles() As String
        Get
            Return ResourceManager.GetString("FileDialogFilterAllFiles", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property FileDialogTitleAllFiles() As String
        Get
            Return ResourceManager.GetString("FileDialogTitleAllFiles", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MessageCantFindAttributeInDataSource() As String
        Get
            ' The returned text is passed through unchanged, so the caller must fill any
            ' placeholders it contains.
            Return ResourceManager.GetString("MessageCantFindAttributeInDataSource", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MessageContainerAlreadyExist() As String
        Get
            Return ResourceManager.GetString("MessageContainerAlreadyExist", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MessageErrorCantQueryData() As String
        Get
            Return ResourceManager.GetString("MessageErrorCantQueryData", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MessageErrorInRegExp() As String
        Get
            Return ResourceManager.GetString("MessageErrorInRegExp", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MessageErrorWhileVerifingAttribute() As String
        Get
            Return ResourceManager.GetString("MessageErrorWhileVerifingAttribute", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property MessageNoSelectedAttributes() As String
        Get
            Return ResourceManager.GetString("MessageNoSelectedAttributes", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property NodeTextMaskRegExpText() As String
        Get
            ' As with the other properties, the culture is read at call time. A Culture change
            ' between two reads can therefore give different text for the same key.
            Return ResourceManager.GetString("NodeTextMaskRegExpText", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property StatusConnecting() As String
        Get
            Return ResourceManager.GetString("StatusConnecting", resourceCulture)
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
    
    Friend Shared ReadOnly Property StatusReadingResult() As String
        Get
            Return ResourceManager.GetString("StatusReadingResult", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property StatusReadingRows() As String
        Get
            Return ResourceManager.GetString("StatusReadingRows", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TextEmpty() As String
        Get
            ' TextEmpty and TextNothing are separate entries looked up by distinct keys, so their
            ' translations can differ independently.
            Return ResourceManager.GetString("TextEmpty", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TextNothing() As String
        Get
            Return ResourceManager.GetString("TextNothing", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property TextRow() As String
        Get
            Return ResourceManager.GetString("TextRow", resourceCulture)
        End Get
    End Property
End Class
End Namespace
