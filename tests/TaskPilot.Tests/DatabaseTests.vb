Imports System.IO
Imports System.Windows.Forms
Imports TaskPilot

''' <summary>
''' Answers the modal windows a command opens, in the order they are expected: a WinForms timer
''' ticks inside the dialog's own message loop, finds the next expected window among the open
''' modal forms (one that is not closing already; the program's non-modal "please wait" message is
''' left alone) and acts on it as a user would (fills a box, presses a button). File dialogs get a path
''' typed into their file-name box and their Save or Open button pressed.
''' </summary>
Friend Class DialogAnswers
    Implements IDisposable

    Private Class Answer
        Public Match As Func(Of Form, Boolean)
        Public Act As Action(Of Form)
    End Class

    Private ReadOnly _Timer As New Timer
    Private ReadOnly _Pending As New Queue
    ''' <summary>Exceptions thrown while answering; a test asserts there are none.</summary>
    Public ReadOnly Errors As New ArrayList

    Public Sub New()
        _Timer.Interval = 100
        AddHandler _Timer.Tick, AddressOf Tick
        _Timer.Start()
    End Sub

    Public Sub Add(Of T As Form)(ByVal act As Action(Of T))
        Dim a As New Answer
        a.Match = Function(f As Form) TypeOf f Is T
        a.Act = Sub(f As Form) act(CType(CObj(f), T))
        _Pending.Enqueue(a)
    End Sub

    ''' <summary>The next open or save file dialog gets this path and its Save/Open button.</summary>
    Public Sub AddFile(ByVal path As String)
        Dim a As New Answer
        a.Match = Function(f As Form) f.GetType().DeclaringType Is GetType(CommonDialog)
        a.Act = Sub(f As Form) AnswerFileDialog(f, path)
        _Pending.Enqueue(a)
    End Sub

    ''' <summary>The next message of the program (Notifier) is answered with its OK (or Yes) button.</summary>
    Public Sub AddOK()
        Add(Of Notifier)(Sub(n) DialogAnswers.Press(n.cmdOK))
    End Sub

    ''' <summary>
    ''' A mouse click on the button: its Click (and the DialogResult it gives its form). PerformClick
    ''' is not used because it does nothing for buttons that take no focus (AllowFocus False).
    ''' </summary>
    Public Shared Sub Press(ByVal button As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(button, New Object() {EventArgs.Empty})
    End Sub

    Public ReadOnly Property Pending() As Integer
        Get
            Return _Pending.Count
        End Get
    End Property

    Private Shared Sub AnswerFileDialog(ByVal f As Form, ByVal path As String)
        ' The dialog first goes to the file's folder, as a user browsing there does: the folder it
        ' remembers from an earlier run may be gone, and Mono's dialog refuses to save from there.
        For Each c As Control In f.Controls
            If c.GetType().Name = "MWFFileView" Then
                c.GetType().GetMethod("ChangeDirectory", New Type() {GetType(Object), GetType(String)}).Invoke(c, New Object() {Nothing, IO.Path.GetDirectoryName(path)})
            End If
        Next
        For Each c As Control In f.Controls
            If c.GetType() Is GetType(ComboBox) AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then c.Text = path
        Next
        For Each c As Control In f.Controls
            If TypeOf c Is Button AndAlso (c.Text = "Save" OrElse c.Text = "Open") Then
                Press(c)
                Exit For
            End If
        Next
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        If _Pending.Count = 0 Then Exit Sub
        Dim a As Answer = CType(_Pending.Peek(), Answer)
        Dim forms As New ArrayList
        For Each f As Form In Application.OpenForms
            forms.Add(f)
        Next
        For Each f As Form In forms
            If f.Visible AndAlso f.Modal AndAlso f.DialogResult = DialogResult.None AndAlso a.Match(f) Then
                _Pending.Dequeue()
                ' Posted to the form rather than run in the tick: an answer that opens another
                ' dialog (a button whose handler shows a file dialog or a message) then waits in
                ' that dialog's message loop, where the timer, no longer inside its tick, answers it.
                Dim target As Form = f
                Dim answerToRun As Answer = a
                target.BeginInvoke(New MethodInvoker(Sub()
                                                         Try
                                                             answerToRun.Act(target)
                                                         Catch ex As Exception
                                                             Errors.Add(ex)
                                                         End Try
                                                     End Sub))
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _Timer.Stop()
        _Timer.Dispose()
    End Sub
End Class

''' <summary>
''' Databases made for the tests through the program's own store (DB4): a folder, a task in it and
''' the settings, in a folder of their own under the temporary folder.
''' </summary>
Friend Class DatabaseFixture

    Public ReadOnly Folder As String

    Public Sub New()
        Folder = Path.Combine(Path.GetTempPath(), "DatabaseTests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
    End Sub

    Public Function PathOf(ByVal name As String) As String
        Return Path.Combine(Folder, name)
    End Function

    ''' <summary>
    ''' A closed database with one folder holding one task, and its settings. Returns the task's UID.
    ''' </summary>
    Public Function MakeDatabase(ByVal file As String, ByVal title As String, ByVal folderName As String, ByVal taskName As String, Optional ByVal password As String = Nothing, Optional ByVal version As Decimal = 0D) As String
        DB4.Instance.OpenNew(file)
        Dim dbSettings As New DatabaseSettings
        dbSettings.Title = title
        dbSettings.Description = title & " (description)"
        If password IsNot Nothing Then
            dbSettings.Password = password
            dbSettings.HasPassword = True
        End If
        If version <> 0D Then dbSettings.Version = version
        dbSettings.Save()
        Dim folder As New Project
        folder.Name = folderName
        DB4.Instance.Save(folder)
        Dim t As Task = NewTask(taskName, folder.UID)
        DB4.Instance.Save(t)
        DB4.Instance.Close()
        Return t.UID
    End Function

    Public Shared Function NewTask(ByVal name As String, ByVal folderUID As String) As Task
        Dim t As New Task
        t.LoadingExisting = True
        t.Name = name
        t.FolderUID = folderUID
        t.LoadingExisting = False
        Return t
    End Function

    ''' <summary>A category (owner, status) stored in the open database, which the lists read anew.</summary>
    Public Shared Function StoredCategory(ByVal title As String, Optional ByVal catType As eCategoryType = eCategoryType.Category, Optional ByVal position As Integer = 0) As Category
        Dim c As New Category
        c.UID = Guid.NewGuid().ToString()
        c.Title = title
        c.CatType = catType
        c.Position = position
        DB4.Instance.Save(c)
        CategoryManager.Reset()
        Return c
    End Function

    ''' <summary>The names of the tasks stored in the file, read by opening it on its own.</summary>
    Public Shared Function TaskNames(ByVal file As String) As ArrayList
        Dim names As New ArrayList
        DB4.Instance.Open(file)
        For Each t As Task In DB4.Instance.GetItems(GetType(Task))
            names.Add(t.Name)
        Next
        DB4.Instance.Close()
        names.Sort()
        Return names
    End Function

    ''' <summary>The settings stored in the file, read as the sample list reads them.</summary>
    Public Shared Function SettingsOf(ByVal file As String) As DatabaseSettings
        Return DB4.Instance.GetDBSettings(file)
    End Function

    ''' <summary>Closes whatever the program has open and removes the test's files.</summary>
    Public Sub CleanUp()
        ' The message the program shows while it works ("Shrinking database...please wait") is taken
        ' down at once: Helper.HideMessage would hide it from a pool thread (System.Timers.Timer),
        ' which can hang Mono's window system while the next test shows its dialogs.
        Helper.HideCurrentMessageNow()
        Dim left As New ArrayList
        For Each f As Form In Application.OpenForms
            If TypeOf f Is Notifier Then left.Add(f)
        Next
        For Each f As Form In left
            f.Close()
        Next
        If DataManager.Instance.Opened Then DataManager.Instance.CloseDatabase()
        DB4.Instance.Close()
        GlobalVariables.DBSettings = Nothing
        GlobalVariables.DBPath = Nothing
        GlobalVariables.DBName = Nothing
        Options.DB_BACKUP_FOLDER_PATH = ""
        Options.DATABASE_SHRINK_ON_CLOSE = False
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub

    ''' <summary>The task list filling the window, which is shown.</summary>
    Public Shared Function ShowList(ByVal window As Form) As TaskTreeList
        Dim list As New TaskTreeList
        list.Dock = DockStyle.Fill
        window.Controls.Add(list)
        window.Show()
        Return list
    End Function

    ''' <summary>The list's Calendar tab, once the list has moved into the Tree View tab beside it.</summary>
    Public Shared Sub ShowCalendar(ByVal list As TaskTreeList)
        Dim waited As Date = Date.Now
        Do While (list.tabMain.Parent Is Nothing OrElse Not list.tabMain.Visible) AndAlso Date.Now < waited.AddSeconds(10)
            Application.DoEvents()
            System.Threading.Thread.Sleep(20)
        Loop
        list.tabMain.SelectedTabPage = list.tabCalendar
        Application.DoEvents()
    End Sub

    ''' <summary>Closes the list's window and the database a test made, and removes its file.</summary>
    Public Shared Sub RemoveWindowAndDatabase(ByVal window As Form, ByVal databasePath As String)
        If window IsNot Nothing Then
            window.Close()
            window.Dispose()
        End If
        DB4.Instance.Close()
        Try
            If File.Exists(databasePath) Then File.Delete(databasePath)
        Catch ex As IOException
        End Try
    End Sub

    ''' <summary>Lets pending window messages run, e.g. the dialogs' timers, for a while.</summary>
    Public Shared Sub Pump(ByVal milliseconds As Integer)
        Dim giveUp As DateTime = DateTime.Now.AddMilliseconds(milliseconds)
        While DateTime.Now < giveUp
            Application.DoEvents()
            System.Threading.Thread.Sleep(10)
        End While
    End Sub
End Class

''' <summary>
''' The database jobs of the File menu (JOBS.md section A, jobs 1-14), each driven through the path
''' the program takes: DataManager with its dialogs answered as a user answers them, the dialogs'
''' own buttons, and MainForm where the job starts there. Needs a display (xvfb-run).
''' </summary>
<TestFixture(), Apartment(System.Threading.ApartmentState.STA)> _
Public Class DatabaseJobTests

    Private _Data As DatabaseFixture

    <SetUp()> _
    Public Sub MakeFolder()
        _Data = New DatabaseFixture
        Options.DB_BACKUP_ENABLED = False
        Options.DATABASE_SHRINK_ON_CLOSE = False
    End Sub

    <TearDown()> _
    Public Sub RemoveFolder()
        _Data.CleanUp()
    End Sub

    ''' <summary>Opens a file through DataManager as File > Open does once the file is chosen.</summary>
    Private Sub OpenThroughDataManager(ByVal file As String)
        DataManager.Instance.OpenDatabase(file)
        Assert.IsTrue(DataManager.Instance.Opened, "the database did not open")
    End Sub

    ''' <summary>
    ''' The "please wait" message closes itself 3 s after it shows; the next open shows a new one,
    ''' which its end takes down on the window thread.
    ''' </summary>
    <Test()> _
    Public Sub Job02_TheWaitMessageOfTheNextOpenIsTakenDown()
        Helper.ShowMessage("Opening database......Please Wait.", CType(128, MessageBoxIcon), True)
        Helper.HideMessage()
        Dim until As DateTime = DateTime.Now.AddSeconds(1)
        While DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        ' The message closes itself (its 3 s timer) or the user closes it.
        For Each f As Form In New ArrayList(Application.OpenForms)
            If TypeOf f Is Notifier Then f.Close()
        Next
        Helper.ShowMessage("Opening database......Please Wait.", CType(128, MessageBoxIcon), True)
        Dim shown As Notifier = Nothing
        For Each f As Form In Application.OpenForms
            If TypeOf f Is Notifier Then shown = CType(f, Notifier)
        Next
        Assert.IsNotNull(shown)
        Dim hideThread As Integer = -1
        AddHandler shown.VisibleChanged, Sub() hideThread = Threading.Thread.CurrentThread.ManagedThreadId
        Helper.HideMessage()
        until = DateTime.Now.AddSeconds(2)
        While DateTime.Now < until AndAlso shown.Visible
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.IsFalse(shown.Visible, "the wait message was taken down")
        Assert.AreEqual(Threading.Thread.CurrentThread.ManagedThreadId, hideThread, "hidden on the window thread")
    End Sub

    ' ---- 1. New database, blank and from a template ------------------------------------------

    <Test()> _
    Public Sub Job01_NewDatabaseFromTemplateHasTheTemplatesFoldersAndTasks()
        Dim template As String = _Data.PathOf("Projects.tpt")
        _Data.MakeDatabase(template, "Template", "Template folder", "Template task")

        ' DataManager.NewDatabase after the NewDBType dialog: the new file, then the template copied in.
        Dim newFile As String = _Data.PathOf("FromTemplate.tpt")
        DB4.Instance.OpenNew(newFile)
        GlobalVariables.DBSettings = New DatabaseSettings
        Assert.IsTrue(DB4.Instance.ReplicateSynchronizeBoth(template, eSyncType.Full, True))
        GlobalVariables.DBSettings.Save()
        DB4.Instance.Close()

        Dim blankFile As String = _Data.PathOf("Blank.tpt")
        DB4.Instance.OpenNew(blankFile)
        DB4.Instance.Close()

        CollectionAssert.AreEqual(New String() {"Template task"}, DatabaseFixture.TaskNames(newFile))
        CollectionAssert.IsEmpty(DatabaseFixture.TaskNames(blankFile))
        CollectionAssert.AreEqual(New String() {"Template task"}, DatabaseFixture.TaskNames(template))
    End Sub

    ' ---- 2. Open, with the password prompt and the upgrade in CleanDB -----------------------

    <Test()> _
    Public Sub Job02_OpenAsksThePasswordAndUpgradesAnOldFile()
        Dim file As String = _Data.PathOf("Old.tpt")
        _Data.MakeDatabase(file, "Old database", "Folder", "Kept task", "secret", 2.3D)
        DB4.Instance.Open(file)
        Dim def As New CategoryListDef
        def.Key = "UserList"
        def.SortType = eCategoryListSortType.User
        DB4.Instance.Save(def)
        DB4.Instance.Close()

        Using answers As New DialogAnswers
            answers.Add(Of DatabasePassword)(Sub(d)
                                                 d.txtPassword.Text = "secret"
                                                 DialogAnswers.Press(d.cmdOK)
                                             End Sub)
            OpenThroughDataManager(file)
            Assert.AreEqual(0, answers.Pending, "no password was asked")
            CollectionAssert.IsEmpty(answers.Errors)
        End Using

        Assert.AreEqual([Global].appInfo.VersionMajorMinor, GlobalVariables.DBSettings.Version)
        Assert.AreEqual("Old database", GlobalVariables.DBSettings.Title)
        Dim names As New ArrayList
        For Each t As Task In DB4.Instance.GetItems(GetType(Task))
            names.Add(t.Name)
        Next
        CollectionAssert.AreEqual(New String() {"Kept task"}, names)

        ' The rebuilt file keeps the list definition, and once the settings are saved (as opening
        ' another database does) it holds one settings object, of the program's version.
        DataManager.Instance.SaveAll()
        DB4.Instance.Close()
        DB4.Instance.Open(file)
        Dim settings() As Object = DB4.Instance.GetItems(GetType(DatabaseSettings))
        Dim defs() As Object = DB4.Instance.GetItems(GetType(CategoryListDef))
        DB4.Instance.Close()
        Assert.AreEqual(1, defs.Length, "list definitions in the file")
        Assert.AreEqual(eCategoryListSortType.User, CType(defs(0), CategoryListDef).SortType)
        Assert.AreEqual(1, settings.Length, "settings objects in the file")
        Assert.AreEqual([Global].appInfo.VersionMajorMinor, CType(settings(0), DatabaseSettings).Version)
    End Sub

    <Test()> _
    Public Sub Job02_AWrongPasswordLeavesTheDatabaseClosed()
        Dim file As String = _Data.PathOf("Locked.tpt")
        _Data.MakeDatabase(file, "Locked", "Folder", "Task", "secret")

        Using answers As New DialogAnswers
            answers.Add(Of DatabasePassword)(Sub(d)
                                                 d.txtPassword.Text = "guess"
                                                 DialogAnswers.Press(d.cmdOK)
                                             End Sub)
            DataManager.Instance.OpenDatabase(file)
        End Using
        Assert.IsFalse(DataManager.Instance.Opened)
        Assert.IsTrue(DB4.Instance.Closed)
        ' A file that is no database is refused before it is opened (File > Open).
        Dim foreign As String = _Data.PathOf("Foreign.tpt")
        System.IO.File.WriteAllText(foreign, "not a database")
        Assert.IsFalse(DB4.Instance.OpenTest(foreign))
    End Sub

    ''' <summary>
    ''' Job 3: after a wrong password at the start, the recent-list entry (DataManager.OpenDatabase)
    ''' asks again, and the right one opens the database.
    ''' </summary>
    <Test()> _
    Public Sub Job03_TheRecentEntryAsksAgainAfterAWrongPasswordAtTheStart()
        Dim file As String = _Data.PathOf("CopyA.tpt")
        _Data.MakeDatabase(file, "CopyA", "Folder", "Task", "secret")
        [Global].applicationSettings("LAST_USED_DATABASE_PATH") = file
        [Global].applicationSettings("LAST_USED_DATABASE_NAME") = "CopyA"

        Using answers As New DialogAnswers
            For Each typed As String In New String() {"guess", "secret"}
                Dim password As String = typed
                answers.Add(Of DatabasePassword)(Sub(d)
                                                     d.txtPassword.Text = password
                                                     DialogAnswers.Press(d.cmdOK)
                                                 End Sub)
            Next
            DataManager.Instance.OpenLastDatabase(Nothing)
            Assert.IsFalse(DataManager.Instance.Opened)
            OpenThroughDataManager(file)
        End Using
    End Sub

    <Test()> _
    Public Sub Job02_OpeningACurrentFileKeepsWhatSyncDoesNotCarry()
        ' A file of the program's own version is not rebuilt on open: objects that replication does
        ' not carry (here a category list definition) stay. This needs the program's version
        ' (AssemblyVersion) to be that of its file format, 2.44 or more.
        Dim file As String = _Data.PathOf("Current.tpt")
        _Data.MakeDatabase(file, "Current", "Folder", "Task")
        DB4.Instance.Open(file)
        Dim def As New CategoryListDef
        DB4.Instance.Save(def)
        DB4.Instance.Close()

        OpenThroughDataManager(file)
        Assert.GreaterOrEqual([Global].appInfo.VersionMajorMinor, 2.44D, "the program's version makes every open rebuild the file")
        Assert.AreEqual(1, DB4.Instance.GetItems(GetType(CategoryListDef)).Length)
        ' Also where the decimal separator is a comma.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Assert.AreEqual(2.44D, [Global].appInfo.VersionMajorMinor)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    ''' <summary>
    ''' The program's own store (feedback items) on a file it cannot open, locked, is kept as it is,
    ''' not replaced by an empty one.
    ''' </summary>
    <Test()> _
    Public Sub TheProgramsStoreOnALockedFileIsKept()
        Dim file As String = [Global].appInfo.Path & "TaskPilot.tpa"
        AppDB4.Instance.Open()
        AppDB4.Instance.Close()
        Dim before() As Byte = System.IO.File.ReadAllBytes(file)
        Try
            Using New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.None)
                AppDB4.Instance.Open()
            End Using
            CollectionAssert.AreEqual(before, System.IO.File.ReadAllBytes(file), "the file was replaced")
        Finally
            AppDB4.Instance.Open()
        End Try
    End Sub

    ' ---- 4. Open Sample ----------------------------------------------------------------------

    <Test()> _
    Public Sub Job04_ASampleIsListedWithItsDescriptionAndOpens()
        Dim sample As String = _Data.PathOf("Sample.tpt")
        _Data.MakeDatabase(sample, "Sample", "Sample folder", "Sample task")

        ' OpenSample reads each sample's description without opening it as the current database.
        Dim settings As DatabaseSettings = DatabaseFixture.SettingsOf(sample)
        Assert.IsNotNull(settings)
        Assert.AreEqual("Sample (description)", settings.Description)
        Assert.IsTrue(DB4.Instance.Closed)

        OpenThroughDataManager(sample)
        Assert.AreEqual(sample, GlobalVariables.DBPath)
        Assert.AreEqual("Sample", GlobalVariables.DBName)
    End Sub

    ' ---- 6. Close, shrinking the file --------------------------------------------------------

    <Test()> _
    Public Sub Job06_CloseShrinksTheFileAndKeepsItsData()
        Dim file As String = _Data.PathOf("Shrink.tpt")
        _Data.MakeDatabase(file, "Shrink", "Folder", "Task")
        OpenThroughDataManager(file)
        Options.DATABASE_SHRINK_ON_CLOSE = True

        ' MainForm.CloseDatabase: DataManager.SaveAll, DataManager.CloseDatabase, DB4.Close.
        DataManager.Instance.SaveAll()
        DataManager.Instance.CloseDatabase()
        DB4.Instance.Close()

        Assert.IsFalse(DataManager.Instance.Opened)
        Assert.IsTrue(DB4.Instance.Closed)
        Assert.IsFalse(System.IO.File.Exists(file & ".bak"), "the defragment's copy was left beside the file")
        CollectionAssert.AreEqual(New String() {"Task"}, DatabaseFixture.TaskNames(file))
    End Sub

    ' ---- 7. Properties -----------------------------------------------------------------------

    <Test()> _
    Public Sub Job07_PropertiesKeepsTitleDescriptionAndDefaultIcon()
        Dim file As String = _Data.PathOf("Props.tpt")
        _Data.MakeDatabase(file, "Before", "Folder", "Task")
        OpenThroughDataManager(file)
        Using answers As New DialogAnswers
            answers.Add(Of DBProperties)(Sub(d) DialogAnswers.Press(d.cmdCancel))
            DataManager.Instance.Properties(Nothing)
            Assert.AreEqual(0, answers.Pending, "the properties dialog did not open")
        End Using
        Assert.IsFalse(GlobalVariables.CancelReminderPopup, "Cancel left the reminders held back")

        Dim icon As New Bitmap(16, 16)
        icon.SetPixel(3, 4, Color.Red)
        Using answers As New DialogAnswers
            answers.Add(Of DBProperties)(Sub(d)
                                             d.txtTitle.Text = "After"
                                             d.txtDescription.Text = "New description"
                                             d.chkTaskDefault.Checked = False
                                             d.picTaskDefault.Image = icon
                                             DialogAnswers.Press(d.cmdOK)
                                         End Sub)
            DataManager.Instance.Properties(Nothing)
            Assert.AreEqual(0, answers.Pending, "the properties dialog did not open")
            CollectionAssert.IsEmpty(answers.Errors)
        End Using
        DataManager.Instance.CloseDatabase()
        DB4.Instance.Close()

        Dim stored As DatabaseSettings = DatabaseFixture.SettingsOf(file)
        Assert.AreEqual("After", stored.Title)
        Assert.AreEqual("New description", stored.Description)
        Assert.IsNotNull(stored.DefaultTaskImage)
        Assert.AreEqual(Color.Red.ToArgb(), CType(stored.DefaultTaskImage, Bitmap).GetPixel(3, 4).ToArgb())
        Assert.IsNull(stored.DefaultFolderImage)
    End Sub

    ' ---- 9. Synchronize, the three directions ------------------------------------------------

    <Test()> _
    Public Sub Job09_SyncDialogChoosesTheDirectionAndReplicationCarriesTasks()
        Dim current As String = _Data.PathOf("Current.tpt")
        Dim remote As String = _Data.PathOf("Remote.tpt")
        _Data.MakeDatabase(current, "Current", "Folder", "Shared task")
        System.IO.File.Copy(current, remote)

        ' A task of each side only.
        DB4.Instance.Open(remote)
        DB4.Instance.Save(DatabaseFixture.NewTask("Remote task", Nothing))
        DB4.Instance.Close()
        OpenThroughDataManager(current)
        DB4.Instance.Save(DatabaseFixture.NewTask("Current task", Nothing))

        ' The Sync dialog's three buttons.
        Dim chosen As New ArrayList
        Using answers As New DialogAnswers
            answers.Add(Of SyncDB)(Sub(d) DialogAnswers.Press(d.cmdUpdateRemote))
            answers.Add(Of SyncDB)(Sub(d) DialogAnswers.Press(d.cmdUpdateCurrent))
            answers.Add(Of SyncDB)(Sub(d) DialogAnswers.Press(d.cmdFullSync))
            For i As Integer = 1 To 3
                chosen.Add(DataManager.Instance.Synch(Nothing))
            Next
            CollectionAssert.IsEmpty(answers.Errors)
        End Using
        CollectionAssert.AreEqual(New Object() {eSyncType.CurrentToRemote, eSyncType.RemoteToCurrent, eSyncType.Full}, chosen)

        ' Remote to current: the current gets the remote's task.
        DataManager.Instance.SaveAll()
        Assert.IsTrue(DB4.Instance.ReplicateSynchronizeBoth(remote, eSyncType.RemoteToCurrent, True))
        DB4.Instance.CleanDB()
        CollectionAssert.AreEqual(New String() {"Current task", "Remote task", "Shared task"}, NamesInOpenDatabase())

        ' Current to remote: what the current gains after that sync reaches the remote, the current stays
        ' as it was. (The one-way sync counts the current's older tasks as replicated.)
        DB4.Instance.Save(DatabaseFixture.NewTask("Later task", Nothing))
        Assert.IsTrue(DB4.Instance.ReplicateSynchronizeBoth(remote, eSyncType.CurrentToRemote, True))
        CollectionAssert.AreEqual(New String() {"Current task", "Later task", "Remote task", "Shared task"}, NamesInOpenDatabase())
        DataManager.Instance.CloseDatabase()
        DB4.Instance.Close()
        CollectionAssert.AreEqual(New String() {"Later task", "Remote task", "Shared task"}, DatabaseFixture.TaskNames(remote))

        ' Both ways: a new task of each side reaches the other.
        DB4.Instance.Open(remote)
        DB4.Instance.Save(DatabaseFixture.NewTask("Remote later", Nothing))
        DB4.Instance.Close()
        OpenThroughDataManager(current)
        DB4.Instance.Save(DatabaseFixture.NewTask("Current later", Nothing))
        Assert.IsTrue(DB4.Instance.ReplicateSynchronizeBoth(remote, eSyncType.Full, True))
        CollectionAssert.AreEqual(New String() {"Current later", "Current task", "Later task", "Remote later", "Remote task", "Shared task"}, NamesInOpenDatabase())
        DataManager.Instance.CloseDatabase()
        DB4.Instance.Close()
        CollectionAssert.AreEqual(New String() {"Current later", "Later task", "Remote later", "Remote task", "Shared task"}, DatabaseFixture.TaskNames(remote))
    End Sub

    Friend Shared Function NamesInOpenDatabase() As ArrayList
        Dim names As New ArrayList
        For Each t As Task In DB4.Instance.GetItems(GetType(Task))
            names.Add(t.Name)
        Next
        names.Sort()
        Return names
    End Function

    ' ---- 10. Backup settings and the periodic backup -----------------------------------------

    <Test()> _
    Public Sub Job10_BackupSettingsAreKeptAndBackupsRotate()
        Dim file As String = _Data.PathOf("Backed.tpt")
        _Data.MakeDatabase(file, "Backed", "Folder", "Task")
        Dim backups As String = _Data.PathOf("Backups")
        Directory.CreateDirectory(backups)

        ' The dialog's OK writes the settings and the live options.
        Using answers As New DialogAnswers
            answers.Add(Of BackupRestore)(Sub(d)
                                              d.chkEnable.Checked = True
                                              d.txtLocation.Text = backups
                                              d.cboBackup.SelectedIndex = 0
                                              d.numBackups.Value = 2
                                              DialogAnswers.Press(d.cmdOK)
                                          End Sub)
            DataManager.Instance.BackupRestore()
            Assert.AreEqual(0, answers.Pending, "the backup dialog did not open")
            CollectionAssert.IsEmpty(answers.Errors)
        End Using
        Assert.IsTrue(Options.DB_BACKUP_ENABLED)
        Assert.AreEqual(backups, Options.DB_BACKUP_FOLDER_PATH)
        Assert.AreEqual(5, Options.DB_BACKUP_INTERVAL)
        Assert.AreEqual(2, Options.DB_BACKUP_COUNT)
        Assert.AreEqual(backups, CStr([Global].applicationSettings("DB_BACKUP_FOLDER_PATH")))

        ' The timer's backups (tmrDBBackup calls DataManager.Backup): three, of which two are kept.
        OpenThroughDataManager(file)
        For i As Integer = 1 To 3
            Assert.IsNotNull(DataManager.Instance.Backup())
        Next
        Dim setFolder As String = Path.Combine(backups, "Backed")
        Dim kept As New ArrayList
        For Each f As String In Directory.GetFiles(setFolder)
            kept.Add(Path.GetFileName(f))
        Next
        kept.Sort()
        CollectionAssert.AreEqual(New String() {"00000001.bak", "00000002.bak"}, kept)
        CollectionAssert.AreEqual(New String() {"Task"}, DatabaseFixture.TaskNames(Path.Combine(setFolder, "00000002.bak")))
    End Sub

    ' ---- 11. Backup now ----------------------------------------------------------------------

    <Test()> _
    Public Sub Job11_BackupNowWritesACopyThatOpens()
        Dim file As String = _Data.PathOf("Now.tpt")
        _Data.MakeDatabase(file, "Now", "Folder", "Task")
        OpenThroughDataManager(file)
        Dim copy As String = _Data.PathOf("NowCopy.tpt")

        Using answers As New DialogAnswers
            answers.Add(Of BackupRestore)(Sub(d) DialogAnswers.Press(d.cmdBackupNow))
            answers.AddFile(copy)
            answers.AddOK()
            answers.Add(Of BackupRestore)(Sub(d) DialogAnswers.Press(d.cmdCancel))
            DataManager.Instance.BackupRestore()
            CollectionAssert.IsEmpty(answers.Errors)
        End Using

        Assert.IsTrue(System.IO.File.Exists(copy))
        DataManager.Instance.CloseDatabase()
        DB4.Instance.Close()
        CollectionAssert.AreEqual(New String() {"Task"}, DatabaseFixture.TaskNames(copy))
    End Sub

    ' ---- 12. Restore to current, restore as new, delete a backup set -------------------------

    <Test()> _
    Public Sub Job12_RestoreToCurrentHandsTheBackupOnAndRestoreAsNewOpensACopy()
        Dim file As String = _Data.PathOf("Restore.tpt")
        _Data.MakeDatabase(file, "Restore", "Folder", "Task")
        Dim backups As String = _Data.PathOf("Backups")
        Options.DB_BACKUP_FOLDER_PATH = backups
        Options.DB_BACKUP_ENABLED = True
        Options.DB_BACKUP_COUNT = 5
        [Global].applicationSettings("DB_BACKUP_FOLDER_PATH") = backups
        [Global].applicationSettings("DB_BACKUP_ENABLED") = True
        Directory.CreateDirectory(backups)
        OpenThroughDataManager(file)
        Dim backup As String = DataManager.Instance.Backup()
        Assert.IsNotNull(backup)
        DB4.Instance.Save(DatabaseFixture.NewTask("After the backup", Nothing))

        ' Restore to Current: the dialog names the backup, DataManager raises RestoreDatabase.
        Dim restorePath As String = Nothing
        Dim handler As DataManager.RestoreDatabaseEventHandler = Sub(p As String) restorePath = p
        AddHandler DataManager.RestoreDatabase, handler
        Try
            Using answers As New DialogAnswers
                answers.Add(Of BackupRestore)(Sub(d)
                                                  FocusBackup(d, backup)
                                                  DialogAnswers.Press(d.cmdRestoreToCurrent)
                                              End Sub)
                answers.AddOK()
                DataManager.Instance.BackupRestore()
                CollectionAssert.IsEmpty(answers.Errors)
            End Using
        Finally
            RemoveHandler DataManager.RestoreDatabase, handler
        End Try
        Assert.AreEqual(Path.GetFullPath(backup), Path.GetFullPath(restorePath))

        ' Restore As New: a copy of the backup, opened as the current database.
        Dim restored As String = _Data.PathOf("Restored.tpt")
        Using answers As New DialogAnswers
            answers.Add(Of BackupRestore)(Sub(d)
                                              FocusBackup(d, backup)
                                              DialogAnswers.Press(d.cmdRestoreAsNew)
                                          End Sub)
            answers.AddOK()
            answers.AddFile(restored)
            DataManager.Instance.BackupRestore()
            CollectionAssert.IsEmpty(answers.Errors)
        End Using
        Assert.AreEqual(restored, GlobalVariables.DBPath)
        CollectionAssert.AreEqual(New String() {"Task"}, NamesInOpenDatabase())

        ' Delete Backup Set removes the database's whole backup folder.
        Using answers As New DialogAnswers
            answers.Add(Of BackupRestore)(Sub(d)
                                              FocusBackup(d, backup)
                                              DialogAnswers.Press(d.cmdDeleteBackupSet)
                                          End Sub)
            answers.AddOK()
            answers.Add(Of BackupRestore)(Sub(d) DialogAnswers.Press(d.cmdCancel))
            DataManager.Instance.BackupRestore()
            CollectionAssert.IsEmpty(answers.Errors)
        End Using
        Assert.IsFalse(Directory.Exists(Path.GetDirectoryName(backup)))
    End Sub

    ''' <summary>Focuses the grid row of the given backup file, as a click on it does.</summary>
    Private Shared Sub FocusBackup(ByVal d As BackupRestore, ByVal backup As String)
        For handle As Integer = 0 To d.gridView1.RowCount - 1
            Dim ri As RestoreItem = TryCast(d.gridView1.GetRow(handle), RestoreItem)
            If ri IsNot Nothing AndAlso Path.GetFullPath(ri.Path) = Path.GetFullPath(backup) Then
                d.gridView1.FocusedRowHandle = handle
                Exit Sub
            End If
        Next
        Assert.Fail("the backup is not listed: " & backup)
    End Sub

    ' ---- 13. Task report ---------------------------------------------------------------------

    <Test()> _
    Public Sub Job13_TaskReportPreviewsTheTasks()
        Dim file As String = _Data.PathOf("Report.tpt")
        _Data.MakeDatabase(file, "Report", "Folder", "Task")
        OpenThroughDataManager(file)

        Dim folder As New Project
        folder.Name = "Report folder"
        Dim items As New ArrayList
        For i As Integer = 0 To 1
            Dim item As New TaskReportItem
            item.Task = DatabaseFixture.NewTask("Report task " & i, folder.UID)
            item.Level = i
            items.Add(item)
        Next
        Dim before As Integer = Application.OpenForms.Count
        ReportManager.Instance.ShowTaskReport(items, folder)
        DatabaseFixture.Pump(300)
        Dim preview As Form = Nothing
        For Each f As Form In Application.OpenForms
            If f.Text.Contains("Report folder") Then preview = f
        Next
        Assert.IsNotNull(preview, "no preview window")
        Assert.IsTrue(preview.Visible)
        preview.Close()
    End Sub

End Class

''' <summary>
''' The jobs that start in the main window: New Database and Save As through its file dialog, the
''' password popup, Save As Template, the restore handler and File > Export/Import.
''' </summary>
<TestFixture(), Apartment(System.Threading.ApartmentState.STA)> _
Public Class DatabaseMainWindowTests

    Private _Data As DatabaseFixture
    Private _Window As MainForm

    <SetUp()> _
    Public Sub MakeWindow()
        _Data = New DatabaseFixture
        Options.DB_BACKUP_ENABLED = False
        Options.DATABASE_SHRINK_ON_CLOSE = False
        ' A last database that is there but not to be reopened: the start leaves the window without
        ' a database and shows no first-run screen.
        Dim last As String = _Data.PathOf("Last.tpt")
        _Data.MakeDatabase(last, "Last", "Folder", "Task")
        [Global].applicationSettings("OPEN_LAST_DATABASE_ON_STARTUP") = False
        [Global].applicationSettings("LAST_USED_DATABASE_PATH") = last
        _Window = New MainForm
        _Window.Show()
        DatabaseFixture.Pump(500)
    End Sub

    <TearDown()> _
    Public Sub CloseWindow()
        [Global].applicationSettings("DB_BACKUP_ENABLED") = False
        Try
            _Window.Close()
            _Window.Dispose()
        Finally
            _Data.CleanUp()
        End Try
    End Sub

    Private Sub Click(ByVal item As DevExpress.XtraBars.BarItem)
        item.PerformClick()
        DatabaseFixture.Pump(100)
    End Sub

    <Test()> _
    Public Sub Job01_NewDatabaseFromATemplateThroughTheMainWindow()
        ' A template in <app>\Templates, as Save As Template leaves it.
        Dim templates As String = Path.Combine([Global].appInfo.CurrentDirectory, "Templates")
        Directory.CreateDirectory(templates)
        Dim templateName As String = "DatabaseTests-" & Guid.NewGuid().ToString("N")
        Dim template As String = Path.Combine(templates, templateName & ".tpt")
        _Data.MakeDatabase(template, "Template", "Template folder", "Template task")
        Dim file As String = _Data.PathOf("New.tpt")
        Try
            Using answers As New DialogAnswers
                answers.AddFile(file)
                answers.Add(Of NewDBType)(Sub(d)
                                              d.radioType.SelectedIndex = eNewDBType.Template
                                              d.listTemplates.SelectedItem = templateName
                                              DialogAnswers.Press(d.cmdOK)
                                          End Sub)
                _Window.NewDatabase()
                CollectionAssert.IsEmpty(answers.Errors)
            End Using
            Assert.IsTrue(DataManager.Instance.Opened)
            Assert.AreEqual(file, DB4.Instance.FileName)
            StringAssert.Contains("New", _Window.Text)
            Dim names As New ArrayList
            For Each t As Task In DB4.Instance.GetItems(GetType(Task))
                names.Add(t.Name)
            Next
            CollectionAssert.AreEqual(New String() {"Template task"}, names)
        Finally
            If System.IO.File.Exists(template) Then System.IO.File.Delete(template)
        End Try
    End Sub

    ''' <summary>
    ''' Jobs 1 and 2: a database without folders, opened while another one's tasks are listed,
    ''' lists none of them.
    ''' </summary>
    <Test()> _
    Public Sub Job02_ADatabaseWithoutFoldersListsNoTaskOfTheLastOne()
        Dim empty As String = _Data.PathOf("Empty.tpt")
        DB4.Instance.OpenNew(empty)
        DB4.Instance.Close()
        _Window.OpenDatabase(_Data.PathOf("Last.tpt"))
        Dim list As TaskTreeList = _Window.WorkArea1.taskTreeList1
        Assert.AreEqual(1, list.Tasks.Count)
        _Window.OpenDatabase(empty)
        Assert.IsTrue(list.Tasks Is Nothing OrElse list.Tasks.Count = 0)
    End Sub

    ''' <summary>
    ''' Job 45: the notes typed for the task shown when a database opens are kept.
    ''' </summary>
    <Test()> _
    Public Sub Job45_TheFirstNoteTypedAfterOpeningIsKept()
        _Window.OpenDatabase(_Data.PathOf("Last.tpt"))
        Dim list As TaskTreeList = _Window.WorkArea1.taskTreeList1
        list.textEditorNotes.textControl1.Text = "Typed"
        list.SaveDetails()
        Assert.AreEqual("Typed", list.SelectedTask.Notes)
    End Sub

    ''' <summary>
    ''' Jobs 1 and 2: a note typed just before File > Open goes into the database it was typed for,
    ''' and not into the one opened.
    ''' </summary>
    <Test()> _
    Public Sub Job02_ANoteTypedBeforeOpenStaysInItsDatabase()
        Dim other As String = _Data.PathOf("Other.tpt")
        _Data.MakeDatabase(other, "Other", "Folder", "Other task")
        _Window.OpenDatabase(_Data.PathOf("Last.tpt"))
        _Window.WorkArea1.taskTreeList1.textEditorNotes.textControl1.Text = "Typed"
        Using answers As New DialogAnswers
            answers.AddFile(other)
            Click(_Window.openFile)
        End Using
        CollectionAssert.AreEqual(New String() {"Other task"}, DatabaseJobTests.NamesInOpenDatabase())
        Assert.AreEqual("Typed", NotesIn(_Data.PathOf("Last.tpt")))
    End Sub

    ''' <summary>
    ''' Job 6: File > Close Database with a note just typed keeps the note and closes: no name in
    ''' the title, the tool bar disabled, nothing to reopen at the next start.
    ''' </summary>
    <Test()> _
    Public Sub Job06_CloseDatabaseKeepsTheNoteJustTypedAndCloses()
        _Window.OpenDatabase(_Data.PathOf("Last.tpt"))
        _Window.WorkArea1.taskTreeList1.textEditorNotes.textControl1.Text = "Typed"
        Click(_Window.menuCloseDatabase)
        StringAssert.DoesNotContain("[", _Window.Text)
        Assert.IsTrue(DB4.Instance.Closed)
        Assert.IsFalse(_Window.btnProperties.Enabled)
        Assert.AreEqual(String.Empty, [Global].applicationSettings("LAST_USED_DATABASE_PATH"))
        Assert.AreEqual("Typed", NotesIn(_Data.PathOf("Last.tpt")))
    End Sub

    ''' <summary>The notes of the one task stored in the file.</summary>
    Private Shared Function NotesIn(ByVal file As String) As String
        DB4.Instance.Open(file)
        Return CType(DB4.Instance.GetItems(GetType(Task))(0), Task).Notes
    End Function

    ''' <summary>
    ''' Job 41: Go to on a task of All Tasks shows its folder with that task focused, not the one
    ''' focused there last.
    ''' </summary>
    <Test()> _
    Public Sub Job41_GoToFromAllTasksFocusesTheTaskInItsFolder()
        _Window.OpenDatabase(_Data.PathOf("Last.tpt"))
        Dim list As TaskTreeList = _Window.WorkArea1.taskTreeList1
        Dim folder As IFolder = list.CurrentFolder
        Dim target As Task = list.SelectedTask
        list.QuickAdd("Another task", Nothing, False)
        For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In _Window.systemTree1.treeList1.Nodes
            If CStr(n.GetValue(0)) = "All Tasks" Then _Window.systemTree1.treeList1.FocusedNode = n
        Next
        list.FocusTask(target)
        list.popupGoTo.PerformClick()
        Assert.AreSame(folder, list.CurrentFolder)
        Assert.AreEqual(target.UID, list.SelectedTask.UID)
    End Sub

    ''' <summary>
    ''' Job 36: the percent set on a subtask rolls up to its parent and grandparent, which keep it
    ''' in the file.
    ''' </summary>
    <Test()> _
    Public Sub Job36_TheParentsKeepTheRolledUpPercent()
        _Window.OpenDatabase(_Data.PathOf("Last.tpt"))
        Dim list As TaskTreeList = _Window.WorkArea1.taskTreeList1
        Dim top As Task = list.SelectedTask
        Dim parent As Task = list.QuickAdd("Parent", Nothing, True)
        list.QuickAdd("Child", Nothing, True)
        Click(list.menuPercent50)
        DataManager.Instance.CloseDatabase()
        DB4.Instance.Open(_Data.PathOf("Last.tpt"))
        Assert.AreEqual(50, DB4.Instance.GetTask(parent.UID).Percent)
        Assert.AreEqual(50, DB4.Instance.GetTask(top.UID).Percent)
    End Sub

    ''' <summary>
    ''' The folder panels come back at the width they were left at: kept on close (SaveLayout),
    ''' put back by the next window (RestoreLayout).
    ''' </summary>
    <Test()> _
    Public Sub FolderPanelsComeBackAtTheWidthTheyWereLeftAt()
        DataManager.Instance.OpenDatabase(_Data.PathOf("Last.tpt"))
        DatabaseFixture.Pump(200)
        _Window.panelContainer1.Width = 300
        _Window.Close()
        _Window.Dispose()
        _Window = New MainForm
        _Window.Show()
        DatabaseFixture.Pump(500)
        Assert.AreEqual(300, _Window.panelContainer1.Width)
    End Sub

    <Test()> _
    Public Sub Job05_SaveAsWorksOnTheCopyAndSaveAsTemplateKeepsTheDatabase()
        Dim file As String = _Data.PathOf("Original.tpt")
        _Data.MakeDatabase(file, "Original", "Folder", "Task")
        _Window.OpenDatabase(file)
        Assert.IsTrue(DataManager.Instance.Opened)

        Dim copy As String = _Data.PathOf("Copy.tpt")
        Using answers As New DialogAnswers
            answers.AddFile(copy)
            DataManager.Instance.SaveAs(_Window)
            CollectionAssert.IsEmpty(answers.Errors)
        End Using
        Assert.AreEqual(copy, DB4.Instance.FileName)
        Assert.AreEqual(copy, GlobalVariables.DBPath)
        ' A change after Save As goes to the copy, into its one settings object.
        GlobalVariables.DBSettings.Title = "Copy title"
        DataManager.Instance.SaveAll()
        Assert.AreEqual(1, DB4.Instance.GetItems(GetType(DatabaseSettings)).Length)

        Dim templates As String = Path.Combine([Global].appInfo.CurrentDirectory, "Templates")
        Directory.CreateDirectory(templates)
        Dim template As String = Path.Combine(templates, "Copy.tpt")
        Try
            Using answers As New DialogAnswers
                answers.AddOK()
                answers.AddOK()
                DataManager.Instance.SaveAsTemplate(_Window)
                CollectionAssert.IsEmpty(answers.Errors)
            End Using
            Assert.IsTrue(System.IO.File.Exists(template))
            ' The database is open again after the copy, and work in it is stored.
            Assert.IsFalse(DB4.Instance.Closed)
            DB4.Instance.Save(DatabaseFixture.NewTask("After template", Nothing))
            Assert.AreEqual(1, DB4.Instance.GetItems(GetType(DatabaseSettings)).Length)
            Dim templateSettings As DatabaseSettings = DatabaseFixture.SettingsOf(template)
            Assert.IsNotNull(templateSettings, "the template is no database")
            Assert.AreEqual("Copy title", templateSettings.Title)
        Finally
            If System.IO.File.Exists(template) Then System.IO.File.Delete(template)
        End Try
    End Sub

    ''' <summary>
    ''' Save As whose copy fails (a name too long for the file system) tells so, and the work goes
    ''' on in the database, open again.
    ''' </summary>
    <Test()> _
    Public Sub Job05_SaveAsWhoseCopyFailsKeepsTheDatabaseOpen()
        Dim file As String = _Data.PathOf("Last.tpt")
        _Window.OpenDatabase(file)
        Using answers As New DialogAnswers
            answers.AddFile(_Data.PathOf(New String("x"c, 300) & ".tpt"))
            answers.AddOK()
            DataManager.Instance.SaveAs(_Window)
            Assert.AreEqual(0, answers.Pending, "no failure message")
        End Using
        Assert.IsFalse(DB4.Instance.Closed, "the database was left closed")
        Assert.AreEqual(file, DB4.Instance.FileName)
        CollectionAssert.AreEqual(New String() {"Task"}, DatabaseJobTests.NamesInOpenDatabase())
    End Sub

    <Test()> _
    Public Sub Job08_PasswordPopupAssignsChangesAndRemoves()
        Dim file As String = _Data.PathOf("Password.tpt")
        _Data.MakeDatabase(file, "Password", "Folder", "Task")
        _Window.OpenDatabase(file)

        Using answers As New DialogAnswers
            answers.AddOK()
            _Window.txtPassword.Text = " first "
            _Window.txtPasswordVerify.Text = "first"
            DialogAnswers.Press(_Window.cmdSavePassword)
            Assert.AreEqual("first", GlobalVariables.DBSettings.Password)
            Assert.IsTrue(GlobalVariables.DBSettings.HasPassword)

            answers.AddOK()
            _Window.txtChangePasswordCurrent.Text = "first"
            _Window.txtChangePasswordNewPassword.Text = "second"
            _Window.txtChangePasswordNewPasswordVerify.Text = "second"
            DialogAnswers.Press(_Window.cmdSaveChangePassword)
            Assert.AreEqual("second", GlobalVariables.DBSettings.Password)
            CollectionAssert.IsEmpty(answers.Errors)
        End Using

        ' Stored in the file at once.
        Assert.AreEqual("second", DB4.Instance.GetDatabaseSettings().Password)

        Using answers As New DialogAnswers
            answers.AddOK()
            _Window.txtCurrentPassword.Text = "second"
            DialogAnswers.Press(_Window.cmdRemovePasswordConfirmed)
            CollectionAssert.IsEmpty(answers.Errors)
        End Using
        Assert.IsFalse(GlobalVariables.DBSettings.HasPassword)
        Assert.IsFalse(DB4.Instance.GetDatabaseSettings().HasPassword)
    End Sub

    <Test()> _
    Public Sub Job12_RestoreHandlerPutsTheBackupInPlaceAndReopens()
        Dim file As String = _Data.PathOf("Restore.tpt")
        _Data.MakeDatabase(file, "Restore", "Folder", "Task")
        Dim backup As String = _Data.PathOf("Backup.bak")
        _Window.OpenDatabase(file)
        DB4.Instance.Backup(backup)
        DB4.Instance.Save(DatabaseFixture.NewTask("After the backup", Nothing))
        DataManager.Instance.SaveAll()

        ' What DataManager.BackupRestore raises after Restore to Current.
        Dim handler As Reflection.MethodInfo = GetType(MainForm).GetMethod("RestoreDatabaseHandler", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        handler.Invoke(_Window, New Object() {backup})

        Assert.IsTrue(DataManager.Instance.Opened)
        Assert.AreEqual(file, DB4.Instance.FileName)
        Dim names As New ArrayList
        For Each t As Task In DB4.Instance.GetItems(GetType(Task))
            names.Add(t.Name)
        Next
        CollectionAssert.AreEqual(New String() {"Task"}, names)
    End Sub

    <Test()> _
    Public Sub Job14_FileExportAndImportAreTheOutlookExportAndImport()
        Dim exported As Integer, imported As Integer
        Dim onExport As TasksExportOutlookEventHandler = Sub() exported += 1
        Dim onImport As TasksImportOutlookEventHandler = Sub() imported += 1
        AddHandler MainForm.TasksExportOutlook, onExport
        AddHandler MainForm.TasksImportOutlook, onImport
        Try
            Click(_Window.BarButtonItem11)
            Click(_Window.BarButtonItem12)
        Finally
            RemoveHandler MainForm.TasksExportOutlook, onExport
            RemoveHandler MainForm.TasksImportOutlook, onImport
        End Try
        Assert.AreEqual(1, exported)
        Assert.AreEqual(1, imported)
        Assert.AreEqual(DevExpress.XtraBars.BarItemVisibility.Always, _Window.BarButtonItem11.Visibility)
    End Sub

    ''' <summary>
    ''' The database of that name opened in the window with backups on, as File > Backup/Restore's
    ''' OK leaves them (in the settings, which every form reads into the options as it is made), and
    ''' one backup made (File > Backup/Restore's or the start's), which starts the count. Returns
    ''' the folder of the database's backups.
    ''' </summary>
    Private Function OpenWithBackups(ByVal name As String, ByVal interval As Integer, ByVal count As Integer) As String
        Dim file As String = _Data.PathOf(name & ".tpt")
        _Data.MakeDatabase(file, name, "Folder", "Task")
        Dim backups As String = _Data.PathOf("Backups")
        Directory.CreateDirectory(backups)
        [Global].applicationSettings("DB_BACKUP_FOLDER_PATH") = backups
        [Global].applicationSettings("DB_BACKUP_ENABLED") = True
        [Global].applicationSettings("DB_BACKUP_INTERVAL") = interval
        [Global].applicationSettings("DB_BACKUP_COUNT") = count
        Options.Load()
        _Window.OpenDatabase(file)
        Assert.IsNotNull(DataManager.Instance.Backup())
        Return Path.Combine(backups, name)
    End Function

    ''' <summary>
    ''' The backup timer (tmrDBBackup) backs a change up only once the interval has passed since the
    ''' last backup.
    ''' </summary>
    <Test()> _
    Public Sub Job10_TheTimerBacksAChangeUpWhenTheIntervalHasPassed()
        Dim setFolder As String = OpenWithBackups("Timed", 2, 5)

        Dim tick As Reflection.MethodInfo = GetType(MainForm).GetMethod("tmrDBBackup_Elapsed", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        DB4.Instance.Save(DatabaseFixture.NewTask("Changed", Nothing))
        tick.Invoke(_Window, New Object() {Nothing, Nothing})
        Assert.AreEqual(1, Directory.GetFiles(setFolder).Length, "a change was backed up before the interval passed")
        ' Two minutes pass: the timer sees the minute change twice.
        For minute As Integer = 1 To 2
            GlobalVariables.DB_CurrentBackupMinute = -1
            tick.Invoke(_Window, New Object() {Nothing, Nothing})
        Next
        Assert.AreEqual(2, Directory.GetFiles(setFolder).Length, "no backup when the interval had passed")
    End Sub

    ''' <summary>
    ''' A number typed into File > Backup/Restore's Max. backups after another typed one is the one
    ''' OK keeps: keys as a user types them (5, Tab, back, all chosen, 4).
    ''' </summary>
    <Test()> _
    Public Sub Job10_MaxBackupsKeepsTheLastNumberTyped()
        OpenWithBackups("Typed", 30, 1)
        Using answers As New DialogAnswers
            answers.Add(Of BackupRestore)(Sub(d) FolderTests.TypeOnTheKeyboard(d.numBackups, Sub() DialogAnswers.Press(d.cmdOK), "Control_L+a", "5", "Tab", "Shift_L+Tab", "Control_L+a", "4"))
            Click(_Window.menuBackupRestore)
            CollectionAssert.IsEmpty(answers.Errors)
        End Using
        Assert.AreEqual(4, Options.DB_BACKUP_COUNT)
    End Sub

    ''' <summary>
    ''' Restore to Current of the only backup (one kept, the default) brings its tasks back; a
    ''' backup that fails to open leaves the database as it was, open again.
    ''' </summary>
    <Test()> _
    Public Sub Job12_RestoreOfTheOnlyBackupWorksAndAFailureReopens()
        Dim setFolder As String = OpenWithBackups("Only", 30, 1)
        DB4.Instance.Save(DatabaseFixture.NewTask("After the backup", Nothing))
        Dim handler As Reflection.MethodInfo = GetType(MainForm).GetMethod("RestoreDatabaseHandler", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

        Using answers As New DialogAnswers
            answers.AddOK()
            handler.Invoke(_Window, New Object() {Directory.GetFiles(setFolder)(0)})
            Assert.AreEqual(1, answers.Pending, "the restore failed")
        End Using
        Assert.IsTrue(DataManager.Instance.Opened, "the restored database is not open")
        CollectionAssert.AreEqual(New String() {"Task"}, DatabaseJobTests.NamesInOpenDatabase())

        ' A backup that is no database: the message, then the database as it was, open.
        DB4.Instance.Save(DatabaseFixture.NewTask("Kept", Nothing))
        Dim broken As String = Directory.GetFiles(setFolder)(0)
        System.IO.File.WriteAllText(broken, "no database")
        Using answers As New DialogAnswers
            answers.AddOK()
            handler.Invoke(_Window, New Object() {broken})
            Assert.AreEqual(0, answers.Pending, "no failure message")
        End Using
        Assert.IsTrue(DataManager.Instance.Opened, "the database was not opened again")
        Assert.AreEqual(_Data.PathOf("Only.tpt"), DB4.Instance.FileName)
        CollectionAssert.AreEqual(New String() {"Kept", "Task"}, DatabaseJobTests.NamesInOpenDatabase())
    End Sub

    ''' <summary>File > Print (as Ctrl+P and the main tool bar's Print) previews the task list shown.</summary>
    <Test()> _
    Public Sub Job13_FilePrintPreviewsTheListShown()
        Dim file As String = _Data.PathOf("Print.tpt")
        _Data.MakeDatabase(file, "Print", "Printed folder", "Printed task")
        _Window.OpenDatabase(file)
        Dim folder As Project = CType(DB4.Instance.GetItems(GetType(Project))(0), Project)
        Dim tree As DevExpress.XtraTreeList.TreeList = _Window.projectTree1.treeList1
        tree.FocusedNode = tree.FindNodeByKeyID(folder.UID)
        DatabaseFixture.Pump(200)

        Click(_Window.menuReportsTasksSimple)
        Dim preview As Form = Nothing
        For Each f As Form In Application.OpenForms
            If f.Text.Contains("Printed folder") AndAlso f.Visible Then preview = f
        Next
        Assert.IsNotNull(preview, "no preview")
        preview.Close()
    End Sub

End Class
