''' <summary>
''' FormMain as Sub Main makes it once the licence check has passed: the tests begin behind the
''' check with a License.Manager that is demo until validated.
''' </summary>
Friend Class MainWindow
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "altalin-" & Guid.NewGuid.ToString("N"))
    Public ReadOnly Form As FormMain

    Public Sub New(ParamArray Args As String())
        Directory.CreateDirectory(Folder)
        g_CurrentProject = Nothing ' as at the program's start
        g_CommandLineOption = New CommandArgsManager(Args)
        g_Configuration = AltaLinConfiguration.Load(Path.Combine(Folder, "config.xml"))
        g_Registrierung = New License.Manager
        Form = New FormMain
        g_Status = Form.plStatus
        g_SQLStatus = Form.plSQLStatus
        g_SQLStatus.Text = "0"
        g_Job = New JobManager(Form.cmdCancel)
        Form.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs Answer on the next form of type T that opens (a modal dialog), then closes it with
    ''' the result Answer sets, or Cancel.
    ''' </summary>
    Public Shared Sub WhenOpens(Of T As Form)(ByVal Answer As Action(Of T))
        WhenOpens(Function(f) TypeOf f Is T, Sub(f) Answer(DirectCast(f, T)))
    End Sub

    ''' <summary>The same for the next form that Fits (e.g. a dialog without a type of its own, known by its title).</summary>
    Public Shared Sub WhenOpens(ByVal Fits As Func(Of Form, Boolean), ByVal Answer As Action(Of Form))
        Dim OnIdle As EventHandler = Nothing
        OnIdle = Sub(sender, e)
                     For Each Open As Form In Application.OpenForms
                         If Open.Visible AndAlso Fits(Open) Then
                             RemoveHandler Application.Idle, OnIdle
                             Dialogs.Add(Open)
                             Answer(Open)
                             If Open.Visible Then
                                 If Open.DialogResult = DialogResult.None Then Open.DialogResult = DialogResult.Cancel
                                 Open.Close()
                             End If
                             Return
                         End If
                     Next
                 End Sub
        AddHandler Application.Idle, OnIdle
    End Sub

    ''' <summary>The dialogs answered through WhenOpens.</summary>
    Private Shared ReadOnly Dialogs As New List(Of Form)

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The dialogs the program leaves to the finalizer are disposed now, while the display is
        ' still there (under Mono a form finalized at process exit ends the process with an error).
        For Each Dialog As Form In Form.OwnedForms.Concat(Dialogs).ToArray
            Dialog.Dispose()
        Next
        Dialogs.Clear()
        Form.Dispose()
        Application.DoEvents()
        Directory.Delete(Folder, True)
    End Sub
End Class
