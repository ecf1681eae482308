' Sets up the splash form with the program icon and a transparent background.
Imports System.Windows.Forms

Public Class FormSplashScreen

    Public Sub New()
        InitializeComponent()
        Me.Icon = ResAltaLin.IconAltaLin
        ' Must come before the BackColor line, which would otherwise reject Transparent.
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        BackColor = Color.Transparent
    End Sub

End Class
