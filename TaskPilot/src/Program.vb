Imports System.IO

''' <summary>
''' The program's entry point. The order matters: the settings and the program's own store are
''' ready before any window, the licence and trial are settled before the main window is made,
''' and the main window loads the plug-ins before it opens a database.
''' </summary>
Module Program

    ''' <summary>
    ''' A .tpt file given as the first argument (the shell passes the file a user opened) becomes
    ''' the database the main window opens first, in place of the last one used.
    ''' </summary>
    <STAThread()> _
    Public Sub Main(ByVal args() As String)
        Application.EnableVisualStyles()

        ' Errors that reach the message loop go to the program's error report, which counts them
        ' and ends the program after too many.
        AddHandler Application.ThreadException, AddressOf ThreadExceptionHandler

        If Not args Is Nothing AndAlso args.Length > 0 Then
            Dim arg As String = args(0).Trim().Trim(""""c)
            If arg.ToLower().EndsWith(".tpt") AndAlso File.Exists(arg) Then
                GlobalVariables.CommandLineDatabase = Path.GetFullPath(arg)
            End If
        End If

        ' Touching [Global] loads the settings file; the options are read from it.
        Dim settings As AppSettings = [Global].applicationSettings
        Options.Load()

        ' The program's own store (feedback items), beside the program.
        AppDB4.Instance.Open()

        If Not CheckLicense() Then
            ' An expired trial, or Close in the registration form: the program ends here.
            settings.Save()
            AppDB4.Instance.Close()
            Return
        End If

        Dim mainWindow As New MainForm

        ' A licensed copy is checked against the licence service; it needs MainUI, which the
        ' main window's constructor set.
        If GlobalVariables.IsLicensed Then
            Dim validator As New LicenseValidator
            validator.ValidateLicense()
        End If

        ' Closing the main window ends the program, also while other top-level windows (the
        ' splash, the message notifier) still exist, which keep Mono's message loop alive.
        AddHandler mainWindow.FormClosed, Sub(sender As Object, e As FormClosedEventArgs) Application.ExitThread()
        Application.Run(mainWindow)
    End Sub

    ''' <summary>
    ''' Settles the licence before the main window is made. The licence comes from the provider of
    ''' MainForm's type. Without one the registration form shows the trial's days left; the
    ''' program goes on in trial mode only when the user continues the trial, and ends when the
    ''' user closes the form or the trial has expired. A key entered and activated there licenses
    ''' the program. Returns False when the program must end.
    ''' </summary>
    Private Function CheckLicense() As Boolean
        GlobalVariables.Applicense = MainForm.InstalledLicense()
        GlobalVariables.evalMon = New EvaluationMonitor("TaskPilot")

        If Not GlobalVariables.Applicense Is Nothing Then
            GlobalVariables.IsLicensed = True
            GlobalVariables.AppModel = eAppModelType.Pro
            Return True
        End If

        GlobalVariables.IsLicensed = False
        Dim frm As New RegForm
        frm.ShowDialog()
        Dim activated As Boolean = frm.IsActivated
        Dim closeClicked As Boolean = frm.CloseButtonClicked
        frm.Dispose()

        If activated AndAlso Not GlobalVariables.Applicense Is Nothing Then
            GlobalVariables.IsLicensed = True
            Return True
        End If

        GlobalVariables.IsLicensed = False
        ' RegForm_Load sets TRIAL_EXPIRED when the days in use pass the trial's length.
        If closeClicked OrElse CBool([Global].applicationSettings.DefaultItem("TRIAL_EXPIRED", False)) Then Return False

        Return True
    End Function

    Private Sub ThreadExceptionHandler(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        Exceptions.Instance.PublishError(e.Exception)
    End Sub

End Module
