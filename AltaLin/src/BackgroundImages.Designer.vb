Option Strict On
Option Explicit On


<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
 Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
Friend Class BackgroundImages
    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    Friend Sub New()
        MyBase.New()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp0 As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AltaLin.BackgroundImages", GetType(BackgroundImages).Assembly)
                resourceMan = temp0
            End If
            Return resourceMan
        End Get
    End Property

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal Value As Global.System.Globalization.CultureInfo)
            resourceCulture = Value
        End Set
    End Property

    Friend Shared ReadOnly Property Menustrip() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Menustrip", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property BrimeTia_Logo_Banner_Down() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("BrimeTia_Logo_Banner_Down", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property BrimeTia_Logo_Banner_Out() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("BrimeTia_Logo_Banner_Out", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property BrimeTia_Logo_Banner_Over() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("BrimeTia_Logo_Banner_Over", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property SplashScreen() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("SplashScreen", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
End Class
