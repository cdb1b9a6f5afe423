Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' The Tools and Help jobs (67-76) driven through the program's own forms, menus and managers,
''' on settings, files, a database and a local web service made for each test. The dialogs the
''' code opens modally (notifications, message boxes, the error warning) are answered by
''' DialogCloser. Needs a display (xvfb-run).
''' </summary>
<TestFixture(), Apartment(System.Threading.ApartmentState.STA)> _
Public Class ToolsAndHelpTests

    Private _Folder As String
    Private _Service As Process
    Private _SavedSettings As Hashtable

#Region " Helpers "

    ''' <summary>
    ''' Answers the modal dialogs the code under test opens: every tick it hands each open modal
    ''' form to the handler, which closes the ones it knows and returns True for them.
    ''' </summary>
    Private NotInheritable Class DialogCloser
        Implements IDisposable

        Private WithEvents _Timer As New Timer()
        Private ReadOnly _Handler As Func(Of Form, Boolean)
        Public ReadOnly Seen As New List(Of String)

        Public Sub New(ByVal handler As Func(Of Form, Boolean))
            _Handler = handler
            _Timer.Interval = 150
            _Timer.Start()
        End Sub

        Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _Timer.Tick
            Dim open As New List(Of Form)
            For Each f As Form In Application.OpenForms
                open.Add(f)
            Next
            For Each f As Form In open
                If f.Modal AndAlso f.Visible AndAlso _Handler(f) Then Seen.Add(f.GetType.Name)
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _Timer.Stop()
            _Timer.Dispose()
        End Sub
    End Class

    ''' <summary>Closes a notification (Notifier) or a message box with OK.</summary>
    Private Shared Function AnswerOK(ByVal f As Form) As Boolean
        If TypeOf f Is Notifier OrElse f.GetType.Name = "MessageBoxForm" Then
            f.DialogResult = DialogResult.OK
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Starts the local web-service stand-in on a free port, with its data in the test's folder,
    ''' and waits until it answers.
    ''' </summary>
    Private Function StartLocalService() As Integer
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()

        Dim exe As String = FindInRepository(Path.Combine("stubs", "WebService", "bin", "Release", "net48", "LocalWebService.exe"))
        Assert.IsNotNull(exe, "LocalWebService.exe is built with the solution")
        Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & port & " """ & _Folder & """")
        psi.UseShellExecute = False
        psi.CreateNoWindow = True
        _Service = Process.Start(psi)

        Dim giveUp As Date = Date.Now.AddSeconds(20)
        Do
            Try
                Using client As New Net.Sockets.TcpClient("127.0.0.1", port)
                    Return port
                End Using
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(200)
            End Try
        Loop While Date.Now < giveUp
        Assert.Fail("the local web service did not start")
        Return 0
    End Function

    Private Shared Function FindInRepository(ByVal relative As String) As String
        Dim dir As New DirectoryInfo(TestContext.CurrentContext.TestDirectory)
        Do While Not dir Is Nothing
            Dim candidate As String = Path.Combine(dir.FullName, relative)
            If File.Exists(candidate) Then Return candidate
            dir = dir.Parent
        Loop
        Return Nothing
    End Function

    ''' <summary>Waits, pumping messages, until the file holds the text.</summary>
    Private Shared Function WaitForText(ByVal file As String, ByVal text As String) As Boolean
        Dim giveUp As Date = Date.Now.AddSeconds(15)
        Do
            If IO.File.Exists(file) AndAlso IO.File.ReadAllText(file).Contains(text) Then Return True
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        Loop While Date.Now < giveUp
        Return False
    End Function

    ''' <summary>
    ''' The settings store's table (AppSettings keeps it private), so that a test leaves exactly
    ''' the keys and values it found.
    ''' </summary>
    Private Shared Function SettingsTable() As Hashtable
        Return CType(GetType(AppSettings).GetField("_Col", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue([Global].applicationSettings), Hashtable)
    End Function

    ''' <summary>
    ''' The main window as Sub Main makes it, reopening a database made in the test's folder as
    ''' the last one used.
    ''' </summary>
    Private Function StartMainWindow() As MainForm
        Dim dbPath As String = Path.Combine(_Folder, "tools.tpt")
        DB4.Instance.OpenNew(dbPath)
        Dim dbSettings As New DatabaseSettings
        dbSettings.Title = "Tools test database"
        dbSettings.Save()
        DB4.Instance.Close()
        [Global].applicationSettings.Item("LAST_USED_DATABASE_PATH") = dbPath
        [Global].applicationSettings.Item("OPEN_LAST_DATABASE_ON_STARTUP") = True

        ' As Sub Main does, errors that reach the message loop are caught; here they are written
        ' to the test's output instead of the error warning, so a failure elsewhere in the window
        ' shows without stopping the job under test.
        AddHandler Application.ThreadException, AddressOf WriteThreadException
        Dim mainWindow As New MainForm
        mainWindow.Show()
        Dim giveUp As Date = Date.Now.AddSeconds(30)
        While Not DataManager.Instance.Opened AndAlso Date.Now < giveUp
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.IsTrue(DataManager.Instance.Opened, "the main window opened the test database")
        Return mainWindow
    End Function

    Private Shared Sub WriteThreadException(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        TestContext.Progress.WriteLine("Error in the main window: " & e.Exception.ToString)
    End Sub

    <SetUp()> _
    Public Sub MakeFolder()
        _Folder = Path.Combine(Path.GetTempPath(), "tp-tools-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(_Folder)
        Options.Load()
        _SavedSettings = CType(SettingsTable().Clone(), Hashtable)
        ' As Sub Main leaves it for the trial: no licence is installed.
        GlobalVariables.IsLicensed = False
    End Sub

    <TearDown()> _
    Public Sub CleanUp()
        If Not _Service Is Nothing Then
            Try
                _Service.Kill()
                _Service.WaitForExit(5000)
            Catch ex As Exception
            End Try
            _Service = Nothing
        End If
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Nothing)
        RemoveHandler Application.ThreadException, AddressOf WriteThreadException
        DB4.Instance.Close()

        Dim table As Hashtable = SettingsTable()
        table.Clear()
        For Each key As Object In _SavedSettings.Keys
            table(key) = _SavedSettings(key)
        Next
        [Global].applicationSettings.Save()
        Options.Load()
        OptionsManager.LookAndFeelChangedHandler(CType(CInt([Global].applicationSettings.DefaultItem("LOOK_AND_FEEL", 0)), eLookAndFeel))
        Try
            Directory.Delete(_Folder, True)
        Catch ex As Exception
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Job 67: Tools > Options (the tool bar's Options). OK writes every page's settings; they
    ''' take effect in the managers and Options, they are in the settings file the next start
    ''' reads, the dialog shows them again, and "Run on Windows Startup" writes (and, unchecked,
    ''' removes) the Run value in Mono's registry.
    ''' </summary>
    <Test()> _
    Public Sub OptionsAreWrittenReadBackAndRunOnStartupIsInTheRegistry()
        Dim mainWindow As MainForm = StartMainWindow()
        Try
            Using closer As New DialogCloser(Function(f)
                                                  Dim frm As ApplicationOptions = TryCast(f, ApplicationOptions)
                                                  If frm Is Nothing Then Return False
                                                  frm.chkStartup.Checked = True
                                                  frm.chkShowErrors.Checked = False
                                                  frm.chkAutoCheckVersion.Checked = False
                                                  frm.chkDatabaseOpenOnStartup.Checked = False
                                                  frm.chkShrink.Checked = True
                                                  frm.chkConfirmFolderDelete.Checked = False
                                                  frm.chkShowSubFolderTasks.Checked = True
                                                  frm.chkCheckChildTasks.Checked = True
                                                  frm.chkDoubleClickEditing.Checked = True
                                                  frm.chkOverdueTask.Checked = False
                                                  frm.chkProcessReminders.Checked = False
                                                  frm.chkDisplayTaskCount.Checked = False
                                                  frm.chkHideNoTaskFolders.Checked = True
                                                  frm.cmdOK.PerformClick()
                                                  Return True
                                              End Function)
                mainWindow.buttonOptions.PerformClick()
                CollectionAssert.Contains(closer.Seen, "ApplicationOptions")
            End Using

            Dim run As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
            Assert.AreEqual([Global].appInfo.CurrentApplicationPath, CStr(run.GetValue("TaskPilot")), "the Run value names the program")
            Assert.IsFalse(GlobalVariables.ProjectMGR.ConfirmDelete)
            Assert.IsFalse(GlobalVariables.TaskMGR.FlagOverdue)
            Assert.IsTrue(GlobalVariables.TaskMGR.InlineEditing)

            ' The next start reads the file the program saves on closing.
            [Global].applicationSettings.Save()
            Dim nextStart As AppSettings = AppSettings.LoadState()
            Assert.IsFalse(CBool(nextStart.DefaultItem("SHOW_ALL_ERRORS", True)))
            Assert.IsFalse(CBool(nextStart.DefaultItem("AUTO_CHECK_VERSION", True)))
            Assert.IsFalse(CBool(nextStart.DefaultItem("OPEN_LAST_DATABASE_ON_STARTUP", True)))
            Assert.IsTrue(CBool(nextStart.DefaultItem("DATABASE_SHRINK_ON_CLOSE", False)))
            Assert.IsFalse(CBool(nextStart.DefaultItem("ASK_BEFORE_DELETE_FOLDER", True)))
            Assert.IsTrue(CBool(nextStart.DefaultItem("INLINE_EDIT_TASKS", False)))
            Assert.IsFalse(CBool(nextStart.DefaultItem("FLAG_OVERDUE_TASKS", True)))
            Options.Load()
            Assert.IsFalse(Options.SHOW_REMINDERS)
            Assert.IsTrue(Options.SHOW_ALL_CHILD_TASKS)
            Assert.IsTrue(Options.CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED)
            Assert.IsFalse(Options.SHOW_FOLDER_TASK_COUNT)
            Assert.IsTrue(Options.SHOW_FOLDER_TASK_HIDE_EMPTY_FOLDERS)

            ' Opened again, the dialog shows what was kept; unchecking the start-up box removes the value.
            Dim shown As New List(Of Boolean)
            Using closer As New DialogCloser(Function(f)
                                                  Dim frm As ApplicationOptions = TryCast(f, ApplicationOptions)
                                                  If frm Is Nothing Then Return False
                                                  shown.AddRange(New Boolean() {frm.chkStartup.Checked, frm.chkShowErrors.Checked, frm.chkShrink.Checked, frm.chkProcessReminders.Checked})
                                                  frm.chkStartup.Checked = False
                                                  frm.cmdOK.PerformClick()
                                                  Return True
                                              End Function)
                mainWindow.buttonOptions.PerformClick()
            End Using
            CollectionAssert.AreEqual(New Boolean() {True, False, True, False}, shown)
            run = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
            Assert.IsNull(run.GetValue("TaskPilot"))
        Finally
            mainWindow.Close()
            mainWindow.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Job 67: "Show full Folder path" decides whether the task list's Folder column shows where
    ''' the task's folder sits or its name alone. Appearance > Tasks offers the styles shipped
    ''' beside the program: the one chosen shows in the preview and, applied, in the task list, and
    ''' is chosen again the next time the options open.
    ''' </summary>
    <Test()> _
    Public Sub FullFolderPathAndTaskStylesTakeEffect()
        Dim mainWindow As MainForm = StartMainWindow()
        Try
            Dim tree As ProjectTree = mainWindow.projectTree1
            tree.NewRoot()
            tree.treeList1.CloseEditor()
            tree.SelectedProject.Name = "Work"
            tree.NewSubfolder()
            tree.treeList1.CloseEditor()
            Dim q3 As Project = tree.SelectedProject
            q3.Name = "Q3"
            Dim t As New Task
            t.Name = "Plan"
            t.Created = Date.Now
            t.FolderUID = q3.UID
            q3.Tasks.AddExisting(t)
            t.Save()
            Dim list As TaskTreeList = mainWindow.WorkArea1.taskTreeList1
            list.LoadFolder(q3)

            Dim frm As ApplicationOptions
            For Each full As Boolean In New Boolean() {False, True}
                frm = New ApplicationOptions
                frm.Show()
                frm.chkFullFolderPath.Checked = full
                frm.cmdOK.PerformClick()
                frm.Dispose()
                Assert.AreEqual(If(full, "Work > Q3", "Q3"), list.treeList1.Nodes(0).GetDisplayText(list.treeListFolder))
            Next

            frm = ShowTasksAppearance()
            CollectionAssert.AreEqual(New String() {"Blue", "Default"}, frm.listStyles.Items)
            frm.listStyles.SelectedItem = "Blue"
            Assert.AreEqual(Drawing.Color.AliceBlue, frm.treeListTaskStyles.Appearance.Row.BackColor)
            frm.cmdApplyStyle.PerformClick()
            frm.cmdOK.PerformClick()
            frm.Dispose()
            Assert.AreEqual(Drawing.Color.AliceBlue, list.treeList1.Appearance.Row.BackColor, "the task list takes the style")
            frm = ShowTasksAppearance()
            Assert.AreEqual("Blue", frm.listStyles.SelectedItem)
            Assert.AreEqual(0, frm.listStyles.TopIndex, "the list shows its styles from the first")
            Assert.AreEqual(Drawing.Color.AliceBlue, frm.treeListTaskStyles.Appearance.Row.BackColor)
            frm.listStyles.SelectedItem = "Default"
            Assert.AreEqual(Drawing.SystemColors.Window, frm.treeListTaskStyles.Appearance.Row.BackColor)
            frm.Dispose()
        Finally
            mainWindow.Close()
            mainWindow.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The options, on Appearance > Tasks picked in the navigation bar.
    ''' </summary>
    Private Shared Function ShowTasksAppearance() As ApplicationOptions
        Dim frm As New ApplicationOptions
        frm.Show()
        For Each group As TreeNode In frm.NavBarControl1.Nodes
            For Each node As TreeNode In group.Nodes
                If CType(node.Tag, DevExpress.XtraNavBar.NavBarItemLink).Item Is frm.navAppearanceTasks Then frm.NavBarControl1.SelectedNode = node
            Next
        Next
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.NavBarControl1, New Object() {New KeyEventArgs(Keys.Enter)})
        Assert.IsTrue(frm.cmdApplyStyle.Visible, "the Tasks page is shown")
        Return frm
    End Function

    ''' <summary>
    ''' Job 68: a skin picked in the options reaches the main window, every open form and the
    ''' plug-ins, Cancel takes it back, OK keeps it for the next start; View > Toolbar Captions
    ''' shows or hides the captions of the system tool bar and is kept.
    ''' </summary>
    <Test()> _
    Public Sub SkinReachesFormsAndPlugInsAndToolbarCaptionsToggle()
        Dim mainWindow As MainForm = StartMainWindow()
        Try
            Dim about As New About
            Dim frm As New ApplicationOptions
            frm.Show()
            frm.cboLookAndFeel.SelectedIndex = eLookAndFeel.Coffee
            Assert.AreEqual("Coffee", mainWindow.LookAndFeel.SkinName)
            Assert.AreEqual("Coffee", mainWindow.barAndDockingController1.LookAndFeel.SkinName)
            Assert.AreEqual("Coffee", about.LookAndFeel.SkinName)
            Assert.Greater(GlobalVariables.Plugins.Count, 0, "the plug-ins are loaded")
            ' The shipped plug-ins are controls with a look-and-feel; test plug-ins loaded from the
            ' test assembly are not.
            For Each plugin As Object In GlobalVariables.Plugins
                If TypeOf plugin Is DevExpress.XtraEditors.XtraUserControl Then Assert.AreEqual("Coffee", plugin.LookAndFeel.SkinName, plugin.GetType.Name)
            Next
            frm.cmdClose.PerformClick()
            frm.Dispose()
            Assert.AreNotEqual("Coffee", about.LookAndFeel.SkinName, "Cancel puts the style back")

            frm = New ApplicationOptions
            frm.Show()
            frm.cboLookAndFeel.SelectedIndex = eLookAndFeel.Stardust
            frm.cmdOK.PerformClick()
            frm.Dispose()
            Assert.AreEqual("Stardust", New About().LookAndFeel.SkinName, "a form made later takes the style")
            [Global].applicationSettings.Save()
            Assert.AreEqual(CInt(eLookAndFeel.Stardust), CInt(AppSettings.LoadState().DefaultItem("LOOK_AND_FEEL", 0)))
            about.Dispose()

            ' View > Toolbar Captions.
            mainWindow.btnToolbarCaptions.Checked = True
            For Each info As DevExpress.XtraBars.LinkPersistInfo In mainWindow.barSystem.LinksPersistInfo
                Assert.AreEqual(DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph, info.Item.PaintStyle, info.Item.Name)
            Next
            mainWindow.btnToolbarCaptions.Checked = False
            Dim withoutCaption As Integer = 0
            For Each info As DevExpress.XtraBars.LinkPersistInfo In mainWindow.barSystem.LinksPersistInfo
                If info.Item.PaintStyle <> DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph Then withoutCaption += 1
            Next
            Assert.Greater(withoutCaption, 0, "the buttons without a designer caption show their glyph alone")
            Assert.IsFalse(CBool([Global].applicationSettings.Item("SHOW_TOOLBAR_CAPTIONS")))
        Finally
            mainWindow.Close()
            mainWindow.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Job 69: Tools > Get Custom Icons. The image picked in the file dialog is copied into the
    ''' custom icons, which the icon pickers offer from then on.
    ''' </summary>
    <Test()> _
    Public Sub CustomIconsPickedAreOfferedByThePickers()
        Dim icon As String = Path.Combine(_Folder, "tools-" & Guid.NewGuid.ToString("N") & ".png")
        Using bmp As New Drawing.Bitmap(16, 16)
            bmp.SetPixel(3, 3, Drawing.Color.Red)
            bmp.Save(icon, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim before As Integer = Images.GetCustomIcons().Count

        ' The file dialog is answered as a user would: the file's folder, its name typed in, then Open.
        Using answers As New DialogAnswers
            answers.AddFile(icon)
            answers.AddOK()
            Images.CustomizeIcons()
            CollectionAssert.IsEmpty(answers.Errors)
            Assert.AreEqual(0, answers.Pending, "the icons added are reported")
        End Using

        Try
            Assert.AreEqual(before + 1, Images.GetCustomIcons().Count, "the pickers offer the new icon")
        Finally
            For Each file As String In Directory.GetFiles([Global].appInfo.CurrentDirectory, Path.GetFileName(icon), SearchOption.AllDirectories)
                IO.File.Delete(file)
            Next
        End Try
    End Sub

    ''' <summary>
    ''' Job 70: Help > Learn About > Tasks opens the help file that HelpManager names at the
    ''' topic, through the help viewer Mono runs (here a script that notes what it was given).
    ''' Contents, Index and Search go through the same dispatcher to Help.ShowHelp.
    ''' </summary>
    <Test()> _
    Public Sub HelpTopicOpensTheHelpFile()
        Dim notes As String = Path.Combine(_Folder, "opened.txt")
        Dim viewer As String = Path.Combine(_Folder, "viewer.sh")
        File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "echo ""$@"" >> """ & notes & """" & vbLf)
        Process.Start("chmod", "+x """ & viewer & """").WaitForExit()
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)

        ' A message box (Mono's, when no viewer can be run) is answered rather than left waiting.
        Using closer As New DialogCloser(AddressOf AnswerOK)
            Dim mainWindow As MainForm = StartMainWindow()
            Try
                mainWindow.menuInfoTasks.PerformClick()
                Assert.IsTrue(WaitForText(notes, HelpManager.HelpPath & "::/Tasks.htm"), "the help file opens at the Tasks topic")
                mainWindow.BarButtonItem15.PerformClick()
                mainWindow.BarButtonItem14.PerformClick()
                mainWindow.BarButtonItem34.PerformClick()
            Finally
                mainWindow.Close()
                mainWindow.Dispose()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Job 71: Help > Application Demo runs the demo wizard page by page to Finish.
    ''' </summary>
    <Test()> _
    Public Sub DemoWizardRunsPageByPageToFinish()
        Dim demo As New DemoWizard
        demo.Show()
        Dim buttons As New Dictionary(Of String, Button)
        Dim pending As New Stack(Of Control)
        pending.Push(demo.wizard1)
        While pending.Count > 0
            For Each c As Control In pending.Pop().Controls
                If TypeOf c Is Button Then buttons(c.Text.Replace("&", "")) = CType(c, Button)
                pending.Push(c)
            Next
        End While
        Dim nextButton As Button = buttons("Next >")
        Dim shown As Integer = 1
        While nextButton.Enabled AndAlso shown < 100
            nextButton.PerformClick()
            shown += 1
        End While
        Assert.AreEqual(demo.wizard1.Pages.Count, shown, "every page is shown once")
        Assert.IsTrue(buttons("Finish").Enabled)
        buttons("Finish").PerformClick()
        Assert.IsTrue(demo.IsDisposed OrElse Not demo.Visible, "Finish closes the demo")
        demo.Dispose()
    End Sub

    ''' <summary>
    ''' Job 72: Help > About shows the version and the trial; Help > Version History shows the
    ''' history file shipped beside the program.
    ''' </summary>
    <Test()> _
    Public Sub AboutShowsTrialAndVersionHistoryLoads()
        Dim about As New About
        about.Show()
        StringAssert.Contains([Global].appInfo.Version, about.lblVersion.Text)
        StringAssert.Contains("TRIAL", about.lblVersion.Text)
        Assert.AreEqual("Serial No.: Trial", about.lblSerialNo.Text)
        about.Dispose()

        Dim history As New ChangeHistory
        history.Show()
        Dim giveUp As Date = Date.Now.AddSeconds(10)
        While history.textControl1.Text.Length = 0 AndAlso Date.Now < giveUp
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        StringAssert.Contains("TaskPilot Version History", history.textControl1.Text)
        StringAssert.Contains("Version " & [Global].appInfo.Version, history.textControl1.Text)
        history.Dispose()
    End Sub

    ''' <summary>
    ''' Job 73: Check for Update asks the local web service for the latest version on offer (its
    ''' version.txt) and tells the user whether it is newer than the running one; with the service
    ''' gone it says it cannot check.
    ''' </summary>
    <Test()> _
    Public Sub UpdateCheckComparesTheOfferedVersionWithTheRunningOne()
        Dim port As Integer = StartLocalService()
        [Global].applicationSettings.Item("SUPPORT_SERVICE_URL") = "http://localhost:" & port & "/TaskPilotWS/taskpilot.asmx"
        Dim offered As String = Path.Combine(_Folder, "version.txt")
        Using closer As New DialogCloser(AddressOf AnswerOK)
            File.WriteAllText(offered, "99.0" & vbLf)
            Assert.IsTrue(New Updater().CheckForUpdate(False), "a newer version is found")
            File.WriteAllText(offered, [Global].appInfo.Version)
            Assert.IsFalse(New Updater().CheckForUpdate(True), "the running version is the latest")
            _Service.Kill()
            _Service.WaitForExit(5000)
            Assert.IsFalse(New Updater().CheckForUpdate(True), "no service, no update")
            Assert.AreEqual(3, closer.Seen.Count, "each check told the user")
        End Using
    End Sub

    ''' <summary>
    ''' Job 74: the tool bar's Enter Registration Key (btnActivate, as Help > Enter Registration
    ''' Key) opens RegForm, which refuses a made-up key, so the purchase and activation items stay
    ''' offered; and the trial count-down that Sub Main shows ends in expiry once the days in use
    ''' pass the trial's 31.
    ''' </summary>
    <Test()> _
    Public Sub RegistrationRefusesAMadeUpKeyAndTheTrialExpires()
        GlobalVariables.evalMon = New Licensing.EvaluationMonitor("ToolsAndHelpTests-" & Guid.NewGuid.ToString("N"))
        GlobalVariables.Applicense = Nothing
        [Global].applicationSettings.Item("REGISTRATION_DAYS_IN_USE") = 0
        [Global].applicationSettings.Item("TRIAL_EXPIRED") = False

        Dim mainWindow As MainForm = StartMainWindow()
        Try
            Dim daysLeft As String = Nothing
            Dim refusal As String = Nothing
            Dim activated As Boolean = True
            Using closer As New DialogCloser(Function(f)
                                                  Dim reg As RegForm = TryCast(f, RegForm)
                                                  If reg Is Nothing Then Return False
                                                  daysLeft = reg.lblDaysLeft.Text
                                                  For Each c As Control In reg.Controls
                                                      If TypeOf c Is DevExpress.XtraEditors.TextEdit Then c.Text = "AB" & CStr(c.Tag).PadLeft(2, "0"c)
                                                  Next
                                                  reg.cmdActivate.PerformClick()
                                                  activated = reg.IsActivated
                                                  If reg.grpFailed.Visible Then refusal = reg.lblFailed.Text
                                                  reg.cmdClose.PerformClick()
                                                  Return True
                                              End Function)
                mainWindow.btnActivate.PerformClick()
                CollectionAssert.Contains(closer.Seen, "RegForm")
            End Using
            StringAssert.Contains("left", daysLeft)
            Assert.IsFalse(activated, "a made-up key does not activate")
            StringAssert.StartsWith("Invalid Key", refusal)
            Assert.IsNull(GlobalVariables.Applicense)
            Assert.IsFalse(GlobalVariables.IsLicensed)
            Assert.AreNotEqual(DevExpress.XtraBars.BarItemVisibility.Never, mainWindow.btnActivate.Visibility)
            Assert.AreNotEqual(DevExpress.XtraBars.BarItemVisibility.Never, mainWindow.menuPurchase.Visibility)
        Finally
            mainWindow.Close()
            mainWindow.Dispose()
        End Try

        ' 40 days in use: past the trial.
        [Global].applicationSettings.Item("REGISTRATION_DAYS_IN_USE") = 40
        Dim frm As New RegForm
        frm.Show()
        Assert.AreEqual("TRIAL PERIOD HAS EXPIRED", frm.lblDaysLeft.Text)
        Assert.IsFalse(frm.cmdCancel.Enabled, "the trial cannot be continued")
        Assert.IsTrue(CBool([Global].applicationSettings.Item("TRIAL_EXPIRED")))
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Job 75: manual activation refuses a made-up key and a made-up unlock code, and the licence
    ''' service refuses to free another activation (UnlockCurrentLicense).
    ''' </summary>
    <Test()> _
    Public Sub ManualActivationAndUnlockAreRefused()
        Dim port As Integer = StartLocalService()
        [Global].applicationSettings.Item("LICENSE_SERVICE_URL") = "http://localhost:" & port & "/TaskPilotWS/License.asmx"
        GlobalVariables.Applicense = Nothing

        Using closer As New DialogCloser(AddressOf AnswerOK)
            Dim manual As New ManualActivationEditor
            manual.Show()
            manual.txtKey.Text = "ABCD-EFGH-IJKL-MNOP-QRST-UVWX-YZ12-3456-7890-ABCD-EFGH-IJKL"
            manual.cmdGenKey.PerformClick()
            Assert.IsFalse(manual.cmdCopyHardwareKey.Enabled, "no hardware key for an invalid licence key")
            manual.txtReturnKey.Text = "made-up unlock code"
            manual.cmdActivate.PerformClick()
            Assert.IsFalse(manual.IsActivated)
            Assert.IsNull(GlobalVariables.Applicense)
            manual.Dispose()
            Assert.AreEqual(2, closer.Seen.Count, "both refusals are shown")
        End Using

        Dim unlock As New UnlockCurrentLicense
        unlock.ComputerInfo("Computer Name: other%%%%Computer Mfr: other", Guid.NewGuid)
        unlock.Show()
        unlock.cmdActivate.PerformClick()
        Assert.IsFalse(unlock.Unlocked, "the licence service frees no activation")
        Assert.AreNotEqual(DialogResult.OK, unlock.DialogResult)
        unlock.Dispose()
    End Sub

    ''' <summary>
    ''' Job 76: Customer Feedback (the tool bar's button, as Help > Customer Feedback) sends the
    ''' message through the support service and keeps it in the program's store (listed by
    ''' FeedbackItems); an error the user chooses to send from the error warning reaches the same
    ''' service.
    ''' </summary>
    <Test()> _
    Public Sub TextMessagingResultsAreReadInTheServicesNamespace()
        ' The reply's elements are in the one namespace of the service, which its result enums carry.
        Dim reply As String = "<SMSResults xmlns:s=""http://www.taskservice.example/TaskPilotWS/TextMessaging""><s:ResponseCode>3</s:ResponseCode><s:SendMessageResults>MessageSentAsRegisteredUser</s:SendMessageResults></SMSResults>"
        Dim results As TaskPilot.TaskPilotTextMessaging.SMSResults = CType(New Xml.Serialization.XmlSerializer(GetType(TaskPilot.TaskPilotTextMessaging.SMSResults)).Deserialize(New StringReader(reply)), TaskPilot.TaskPilotTextMessaging.SMSResults)
        Assert.AreEqual(3, results.ResponseCode)
        Assert.AreEqual(TaskPilot.TaskPilotTextMessaging.SMSSendTextMessageResults.MessageSentAsRegisteredUser, results.SendMessageResults)
    End Sub

    <Test()> _
    Public Sub FeedbackAndErrorReportsReachTheServiceAndAreKept()
        Dim port As Integer = StartLocalService()
        [Global].applicationSettings.Item("SUPPORT_SERVICE_URL") = "http://localhost:" & port & "/TaskPilotWS/taskpilot.asmx"
        [Global].applicationSettings.Item("SHOW_ALL_ERRORS") = True
        AppDB4.Instance.Open()
        Dim before As Integer = AppDB4.Instance.GetItems(GetType(FeedbackItem)).Count
        Dim text As String = "Feedback " & Guid.NewGuid.ToString("N")

        Using closer As New DialogCloser(AddressOf AnswerOK)
            Dim filler As New Timer
            filler.Interval = 300
            AddHandler filler.Tick, Sub(sender As Object, e As EventArgs)
                                        For Each f As Form In Application.OpenForms
                                            Dim frm As CustomerSupport = TryCast(f, CustomerSupport)
                                            If Not frm Is Nothing AndAlso frm.Visible AndAlso frm.txtFeedback.Text.Length = 0 Then
                                                filler.Stop()
                                                frm.txtFirstName.Text = "Ada"
                                                frm.txtEmail.Text = "ada@example.org"
                                                frm.txtFeedback.Text = text
                                                frm.cmdOK.PerformClick()
                                                Exit For
                                            End If
                                        Next
                                    End Sub
            Dim mainWindow As MainForm = StartMainWindow()
            filler.Start()
            Try
                mainWindow.btnFeedback.PerformClick()
                ' The support form's "view earlier feedback" list shows the kept message.
                Dim list As New FeedbackItems
                list.Show()
                Assert.AreEqual(before + 1, list.gridView1.RowCount, "FeedbackItems lists the kept message")
                list.Dispose()
            Finally
                mainWindow.Close()
                mainWindow.Dispose()
            End Try
            filler.Dispose()
            CollectionAssert.Contains(closer.Seen, "Notifier", "the sent message is confirmed")
        End Using
        Assert.IsTrue(WaitForText(Path.Combine(_Folder, "feedback.log"), text), "the service stored the feedback")

        Using closer As New DialogCloser(Function(f)
                                              Dim warning As ExceptionWarning = TryCast(f, ExceptionWarning)
                                              If warning Is Nothing Then Return False
                                              warning.chkSend.Checked = True
                                              warning.Close()
                                              Return True
                                          End Function)
            Exceptions.Instance.PublishError(New InvalidOperationException(text & " error"))
            CollectionAssert.Contains(closer.Seen, "ExceptionWarning")
        End Using
        Assert.IsTrue(WaitForText(Path.Combine(_Folder, "exceptions.log"), text & " error"), "the service stored the error report")
    End Sub

End Class
