''' <summary>
''' Shows a cancel button while a job runs and keeps a flag that the user sets, after confirming,
''' for the job to read through ShouldCancel; Begin resets the flag and shows the button, End resets
''' it and hides the button.
''' </summary>
Public Class JobManager
    Private m_bCancelJob As Boolean = False
    Private m_bButton As Windows.Forms.Button = Nothing

    Public Sub New()
        'Nichts tun
    End Sub

    Public Sub New(ByVal CancelButton As Windows.Forms.Button)
        Me.New()
        m_bButton = CancelButton
        m_bButton.Visible = False
    End Sub

    Public Sub Begin()
        ' Begin assumes the button constructor was used.
        m_bButton.Visible = True
        m_bCancelJob = False
    End Sub

    Public Sub Cancel()
        If MsgBox(ResAltaLin.MessageShouldJobBeCanceled, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            m_bCancelJob = True
        End If
    End Sub


    Public Sub [End]()
        m_bCancelJob = False
        If Not m_bButton Is Nothing Then
            m_bButton.Visible = False
        End If
    End Sub

    Public ReadOnly Property ShouldCancel() As Boolean
        Get
            Return m_bCancelJob
        End Get
    End Property
End Class
