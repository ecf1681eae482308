Namespace Datacontainer.ACT7

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class ResACTDatabase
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AltaLin.ResACTDatabase", GetType(ResACTDatabase).Assembly)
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

        Friend Shared ReadOnly Property ErrorNoDatabase() As String
            Get
                Return ResourceManager.GetString("ErrorNoDatabase", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorNoHost() As String
            Get
                Return ResourceManager.GetString("ErrorNoHost", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorNoInformationsInPADFile() As String
            Get
                Return ResourceManager.GetString("ErrorNoInformationsInPADFile", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorOpenPADFile() As String
            Get
                Return ResourceManager.GetString("ErrorOpenPADFile", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorProviderCantVerifyServerAndDatabase() As String
            Get
                Return ResourceManager.GetString("ErrorProviderCantVerifyServerAndDatabase", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorProviderPADFileMissing() As String
            Get
                Return ResourceManager.GetString("ErrorProviderPADFileMissing", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ErrorProviderPleaseEnterAValidUserName() As String
            Get
                Return ResourceManager.GetString("ErrorProviderPleaseEnterAValidUserName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FileDialogFilterACTDatabase() As String
            Get
                Return ResourceManager.GetString("FileDialogFilterACTDatabase", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FileDialogTitleACTDatabase() As String
            Get
                Return ResourceManager.GetString("FileDialogTitleACTDatabase", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
