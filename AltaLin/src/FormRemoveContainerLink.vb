''' <summary>
''' Remove returns DialogResult.OK; Cancel or Esc returns DialogResult.Cancel.
''' </summary>
Public Class FormRemoveContainerLink

#Region " Constructor "

    ''' <summary>
    ''' Setting Icon after InitializeComponent replaces the icon loaded from resources.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu
        Icon = AltaLin.ResAltaLin.IconAltaLin
    End Sub

#End Region

End Class
