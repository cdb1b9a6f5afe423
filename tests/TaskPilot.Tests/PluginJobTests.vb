Imports System.Reflection
Imports System.Xml.Linq

''' <summary>
''' The journal and links plug-ins inside the program (jobs 61 to 66, and the removal of what they
''' keep under a deleted folder or task). MainForm loads them as it starts (LoadPlugins over the
''' DLLs beside the program, this test library among them, whose RecorderPlugin is written against
''' the contract alone); a database made in the test is opened through DataManager and its folders
''' are chosen in the main window's folder tree, so the plug-ins hear of them through WorkArea.
''' Results are read back through IMainApplication.GetItems after the database is closed and opened
''' again.
''' </summary>
<TestFixture(), Apartment(System.Threading.ApartmentState.STA)> _
Public Class PluginJobTests

    ''' <summary>
    ''' Shared by all test instances and only ever incremented, so each Outlook.xml written in one
    ''' run gets a later write time than the one before.
    ''' </summary>
    Private Shared _StoreCount As Integer
    Private _Folder As String
    Private _DatabasePath As String
    Private _ConfigHome As String
    Private _BackupEnabled As Boolean
    Private _ConfirmDelete As Boolean
    ''' <summary>
    ''' The window under test. SetUp makes it, TearDown disposes it, and every helper below reaches
    ''' the program through it.
    ''' </summary>
    Private _Window As Global.TaskPilot.MainForm
    ''' <summary>
    ''' Plug-ins this window's load appended to the global list. TearDown removes exactly these, so
    ''' earlier entries in that list are left alone.
    ''' </summary>
    Private _Added As New ArrayList
    Private _Journal As TPJournal.TPJournalList
    Private _Links As TPLinks.TPLinksGrid
    Private _Recorder As RecorderPlugin

#Region " Set up "

    <SetUp()> _
    Public Sub MakeDatabaseAndWindow()
        ' A fresh folder per test under the temp path, named with a GUID, holds the database, the
        ' config home and any files the tests link.
        _Folder = IO.Path.Combine(IO.Path.GetTempPath(), "PluginJobTests-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(_Folder)
        ' The Outlook stand-in keeps its file under the user's application data folder.
        _ConfigHome = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        ' The previous value was kept in _ConfigHome so TearDown can put it back. The Outlook test
        ' later writes its Outlook.xml under this config folder.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", IO.Path.Combine(_Folder, "config"))

        _DatabasePath = IO.Path.Combine(_Folder, "plugins.tpt")
        ' The database is made and closed here, then opened again through DataManager in OpenLast,
        ' so it is opened the same way the program opens one at start.
        Global.TaskPilot.DB4.Instance.OpenNew(_DatabasePath)
        Dim dbSettings As New Global.TaskPilot.DatabaseSettings
        dbSettings.Title = "Plug-in test database"
        dbSettings.Save()
        Global.TaskPilot.DB4.Instance.Close()

        ' The backup and delete-confirmation options are saved before being turned off, so no
        ' prompt or backup interrupts the tests, and TearDown restores them.
        _BackupEnabled = Global.TaskPilot.Options.DB_BACKUP_ENABLED
        _ConfirmDelete = Global.TaskPilot.ProjectManager.Instance.ConfirmDelete
        Global.TaskPilot.Options.DB_BACKUP_ENABLED = False
        Global.TaskPilot.ProjectManager.Instance.ConfirmDelete = False
        Dim appSettings As Global.TaskPilot.AppSettings = Global.TaskPilot.Settings.Values()
        ' Turned off so a folder renamed in NewFolder shows no message box that would block the
        ' test.
        appSettings("SHOW_RENAME_FOLDER_MESSAGE") = False

        ' The window loads every plug-in of the program's folder; those it added are this test's.
        Dim before As Integer = Global.TaskPilot.GlobalVariables.Plugins.Count
        ' Making the window loads the plug-ins, and it becomes the global MainUI they are bound
        ' to.
        _Window = New Global.TaskPilot.MainForm
        Global.TaskPilot.GlobalVariables.MainUI = _Window
        ' The tabs are laid out as on screen, so switching them is heard and the timeline has room.
        _Window.WorkArea1.Size = New System.Drawing.Size(1000, 600)
        ' Reading Handle forces the tab control's native window to be created. The variable is not
        ' used again.
        Dim created As IntPtr = _Window.WorkArea1.tabWorkArea.Handle
        ' Only indexes from the earlier count onwards are this window's plug-ins. With 3 plug-ins
        ' already listed and 6 after, indexes 3 to 5 are kept.
        For i As Integer = before To Global.TaskPilot.GlobalVariables.Plugins.Count - 1
            Dim plugin As Object = Global.TaskPilot.GlobalVariables.Plugins(i)
            _Added.Add(plugin)
            If TypeOf plugin Is TPJournal.TPJournalList Then _Journal = CType(plugin, TPJournal.TPJournalList)
            If TypeOf plugin Is TPLinks.TPLinksGrid Then _Links = CType(plugin, TPLinks.TPLinksGrid)
            If TypeOf plugin Is RecorderPlugin Then _Recorder = CType(plugin, RecorderPlugin)
        Next
        ' The database is opened after the plug-ins are loaded, so the recorder logs LoadPlugin
        ' before DatabaseOpened.
        OpenLast()
    End Sub

    <TearDown()> _
    Public Sub RemoveWindowAndDatabase()
        ' A test that already closed the database, such as the recorder test, skips this close.
        If Global.TaskPilot.DataManager.Instance.Opened Then Global.TaskPilot.DataManager.Instance.CloseDatabase()
        Global.TaskPilot.DB4.Instance.Close()
        ' OpenForms is copied first, because disposing a form removes it from that collection
        ' while it is being enumerated.
        For Each f As System.Windows.Forms.Form In New ArrayList(System.Windows.Forms.Application.OpenForms)
            If TypeOf f Is TPJournal.JournalEditor Then f.Dispose()
        Next
        ' Disposing the window alone does not remove its plug-ins from the global list. The loop
        ' below does that.
        _Window.Dispose()
        ' The disposed window's plug-ins hear no more of later databases.
        For Each plugin As Object In _Added
            Global.TaskPilot.GlobalVariables.Plugins.Remove(plugin)
        Next
        Global.TaskPilot.Options.DB_BACKUP_ENABLED = _BackupEnabled
        Global.TaskPilot.ProjectManager.Instance.ConfirmDelete = _ConfirmDelete
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", _ConfigHome)
        ' A folder still held open is left in the temp path rather than failing the test.
        Try
            IO.Directory.Delete(_Folder, True)
        Catch ex As IO.IOException
        End Try
    End Sub

    ''' <summary>
    ''' A control, bar item or field of a plug-in or form, by its field name.
    ''' </summary>
    Private Shared Function Member(ByVal owner As Object, ByVal name As String) As Object
        ' Public and non-public instance members are both searched, because controls and bar items
        ' are usually private designer fields.
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        ' A property of that name is tried first, then a field. If neither exists, GetField
        ' returns Nothing and GetValue throws, so the name must match a member.
        Dim p As PropertyInfo = owner.GetType().GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(owner, Nothing)
        Return owner.GetType().GetField(name, flags).GetValue(owner)
    End Function

    Private Shared Sub Invoke(ByVal owner As Object, ByVal name As String, ByVal ParamArray args() As Object)
        ' GetMethod looks the method up by name alone, so the name must not be overloaded, and
        ' args must match its parameters in order.
        owner.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(owner, args)
    End Sub

    Private Shared Sub Click(ByVal owner As Object, ByVal itemName As String)
        ' PerformClick raises the bar item's click as a user's click would, so the plug-in's own
        ' handler runs.
        CType(Member(owner, itemName), DevExpress.XtraBars.BarItem).PerformClick()
    End Sub

    ''' <summary>
    ''' What the grid gets when files, a web address or an Outlook selection are dropped on it.
    ''' </summary>
    Private Shared Sub Drop(ByVal grid As TPLinks.TPLinksGrid, ByVal data As System.Windows.Forms.DataObject)
        ' The grid's DragDrop handler is called directly with the grid as sender, with no drag
        ' loop. Key state and point are 0, and both allowed and chosen effect are Link.
        Invoke(grid, "GridControl1_DragDrop", grid, New System.Windows.Forms.DragEventArgs(data, 0, 0, 0, System.Windows.Forms.DragDropEffects.Link, System.Windows.Forms.DragDropEffects.Link))
    End Sub

    Private ReadOnly Property Host() As QUAVELOR.TaskPilotPlugin.IMainApplication
        Get
            ' The window is returned as IMainApplication, so the tests save and read through the
            ' same contract the plug-ins use.
            Return _Window
        End Get
    End Property

    ''' <summary>
    ''' A root folder made with the folder tree's New Folder, named; the tree shows it.
    ''' </summary>
    Private Function NewFolder(ByVal name As String) As Global.TaskPilot.Project
        Dim tree As Global.TaskPilot.ProjectTree = _Window.projectTree1
        ' NewRoot adds a folder and leaves it focused in edit mode. CloseEditor ends the edit, so
        ' the focused node's record is the new folder before it is renamed.
        tree.NewRoot()
        tree.treeList1.CloseEditor()
        Dim folder As Global.TaskPilot.Project = CType(tree.treeList1.GetDataRecordByNode(tree.treeList1.FocusedNode), Global.TaskPilot.Project)
        folder.Name = name
        ' The name is set on the record after the edit closes and then saved, so it is what later
        ' reads see.
        folder.Save()
        Return folder
    End Function

    ''' <summary>
    ''' Chooses the folder in the folder tree, as a click does.
    ''' </summary>
    Private Sub Choose(ByVal folderUID As String)
        Dim tree As DevExpress.XtraTreeList.TreeList = _Window.projectTree1.treeList1
        ' Clearing the focus first makes the next assignment a real change, even when the folder
        ' is already focused, for example after Reopen.
        tree.FocusedNode = Nothing
        tree.FocusedNode = tree.FindNodeByKeyID(folderUID)
        ' Checks that the focus change reached ProjectManager. The plug-ins hear of the folder
        ' through that path.
        Assert.AreEqual(folderUID, Global.TaskPilot.ProjectManager.Instance.CurrentProject.ID)
    End Sub

    ''' <summary>
    ''' Opens the test's database as the start does: the last one used.
    ''' </summary>
    Private Sub OpenLast()
        Dim appSettings As Global.TaskPilot.AppSettings = Global.TaskPilot.Settings.Values()
        ' Both the path and the file name without extension are written, since OpenLastDatabase
        ' reads the last used database from these settings.
        appSettings("LAST_USED_DATABASE_PATH") = _DatabasePath
        appSettings("LAST_USED_DATABASE_NAME") = IO.Path.GetFileNameWithoutExtension(_DatabasePath)
        Global.TaskPilot.DataManager.Instance.OpenLastDatabase(Nothing)
    End Sub

    ''' <summary>
    ''' Closes the database and opens it again, as the next start does.
    ''' </summary>
    Private Sub Reopen()
        ' Closing and reopening discards what is held in memory, so Stored afterwards reads what
        ' was really saved to the file.
        Global.TaskPilot.DataManager.Instance.CloseDatabase()
        OpenLast()
    End Sub

    Private Function Stored(ByVal itemType As Type, ByVal parentUID As String) As Object()
        Dim filter As New QUAVELOR.TaskPilotPlugin.FilterItem
        ' Items are matched by their _ParentUID member equal to the given folder or task UID,
        ' through the host's GetItems.
        filter.PrivateMemberName = "_ParentUID"
        filter.Value = parentUID
        Return Host.GetItems(itemType, filter)
    End Function

    Private Function SaveJournal(ByVal subject As String, ByVal start As Date, ByVal parentUID As String) As TPJournal.JournalItem
        Dim j As New TPJournal.JournalItem
        j.Subject = subject
        j.EntryType = "Note"
        j.StartTime = start
        ' Duration and StopTime agree with StartTime: a 9:00 start is saved with a 10:00 stop and
        ' one hour.
        j.Duration = New TimeSpan(1, 0, 0)
        j.StopTime = start.AddHours(1)
        j.ParentUID = parentUID
        Host.Save(j)
        Return j
    End Function

    Private Function SaveLink(ByVal path As String, ByVal parentUID As String) As TPLinks.LinkItem
        Dim l As New TPLinks.LinkItem
        l.Name = path
        l.LinkType = TPLinks.eLinkType.File
        l.ParentUID = parentUID
        ' Saved through the host, as a plug-in would save it, not through the links grid.
        Host.Save(l)
        Return l
    End Function

    Private Function TimeLine() As Janus.Windows.TimeLine.TimeLine
        ' The journal plug-in's private timeLine1 field, read through Member.
        Return CType(Member(_Journal, "timeLine1"), Janus.Windows.TimeLine.TimeLine)
    End Function

    Private Shared Function Snapshot(ByVal c As System.Windows.Forms.Control) As String
        ' The control is drawn off screen into a bitmap of its own size and stored as PNG in
        ' base64, so two drawings can be compared as strings.
        Using b As New System.Drawing.Bitmap(c.Width, c.Height), s As New IO.MemoryStream
            c.DrawToBitmap(b, New System.Drawing.Rectangle(0, 0, c.Width, c.Height))
            b.Save(s, System.Drawing.Imaging.ImageFormat.Png)
            Return Convert.ToBase64String(s.ToArray())
        End Using
    End Function

    Private Function OpenJournalEditor() As TPJournal.JournalEditor
        For Each f As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
            ' Only a visible editor is returned, so an editor hidden by an earlier OK is skipped.
            ' With none visible the result is Nothing.
            If TypeOf f Is TPJournal.JournalEditor AndAlso f.Visible Then Return CType(f, TPJournal.JournalEditor)
        Next
        Return Nothing
    End Function

#End Region

    ''' <summary>
    ''' Job 66 (and 60): a plug-in written against the contract alone is loaded with the program's
    ''' window as host, gets a tab beside the journal and links tabs and an item in the system tree,
    ''' and hears of the database, the chosen folder, its tab, the style and a deleted folder.
    ''' </summary>
    <Test()> _
    Public Sub APluginOfTheContractIsLoadedAndToldWhatHappens()
        Assert.IsNotNull(_Journal, "the journal plug-in was not loaded")
        Assert.IsNotNull(_Links, "the links plug-in was not loaded")
        Assert.IsNotNull(_Recorder, "the contract's plug-in was not loaded")
        ' The recorder kept the mainApplication it was given in LoadPlugin, and that must be the
        ' window itself.
        Assert.AreSame(_Window, _Recorder.Host)
        Dim tabs As DevExpress.XtraTab.XtraTabControl = _Window.WorkArea1.tabWorkArea
        ' The program puts the plug-in's TabControl into a tab page of the work area, captioned
        ' with its TabName.
        Dim page As DevExpress.XtraTab.XtraTabPage = CType(_Recorder.TabControl.Parent, DevExpress.XtraTab.XtraTabPage)
        Assert.AreSame(tabs, page.Parent)
        Assert.AreEqual("Recorder", page.Text)
        Assert.AreEqual("Journal", _Journal.Parent.Text)
        Assert.AreEqual("Links", _Links.Parent.Text)

        Dim folder As Global.TaskPilot.Project = NewFolder("Garden")
        Choose(folder.UID)
        ' Selecting the recorder's page and then the Tasks tab should log TabHasFocus with the
        ' chosen folder's ID, then TabLostFocus.
        tabs.SelectedTabPage = page
        tabs.SelectedTabPage = _Window.WorkArea1.tabTasks
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In _Window.systemTree1.treeList1.Nodes
            ' The item is found by its first column text, which is the recorder's Title
            ' "Recorded".
            If CStr(n.GetValue(0)) = "Recorded" Then node = n
        Next
        Assert.IsNotNull(node, "no system tree item for the plug-in")
        ' Focusing the plug-in's system tree item should bring its tab forward and log
        ' FolderChanged with ITEM_ID.
        _Window.systemTree1.treeList1.FocusedNode = node
        Assert.AreSame(page, tabs.SelectedTabPage, "choosing its item did not bring its tab forward")
        ' A style change reaches both built-in and contract plug-ins. The journal's skin name is
        ' checked here, and the recorder logs it.
        Global.TaskPilot.OptionsManager.LookAndFeelChangedHandler(Global.TaskPilot.eLookAndFeel.Coffee)
        Assert.AreEqual("Coffee", _Journal.LookAndFeel.SkinName)
        Choose(folder.UID)
        ' ConfirmDelete was turned off in SetUp, so the delete asks nothing and the recorder hears
        ' ParentItemDeleting with the folder's UID.
        _Window.projectTree1.DeleteFolder()
        Global.TaskPilot.DataManager.Instance.CloseDatabase()

        ' IsSubsetOf checks only that each call was logged, not the order or how many times.
        CollectionAssert.IsSubsetOf(New String() {"LoadPlugin", "BarManagerController", "DatabaseOpened", _
            "FolderChanged " & folder.UID, "TabHasFocus " & folder.UID, "TabLostFocus", _
            "FolderChanged " & RecorderPlugin.ITEM_ID, "LookAndFeel Coffee", "ParentItemDeleting " & folder.UID, _
            "DatabaseClosed"}, _Recorder.Calls)
        ' The order is checked for this one pair: focus must come before losing it.
        Assert.Less(_Recorder.Calls.IndexOf("TabHasFocus " & folder.UID), _Recorder.Calls.IndexOf("TabLostFocus"))
    End Sub

    ''' <summary>
    ''' Job 61: the journal's New opens the editor; its entry is saved through the host under the
    ''' chosen folder, with the typed duration, and an edit of it is saved as well.
    ''' </summary>
    <Test()> _
    Public Sub JournalEntryFromTheEditorIsSavedUnderTheFolder()
        Dim folder As Global.TaskPilot.Project = NewFolder("Garden")
        Choose(folder.UID)
        ' The journal's New bar item should open a JournalEditor.
        Click(_Journal, "btnJournalItem")
        Dim editor As TPJournal.JournalEditor = OpenJournalEditor()
        Assert.IsNotNull(editor, "New did not open the editor")
        CType(Member(editor, "txtSubject"), System.Windows.Forms.Control).Text = "Called the nursery"
        CType(Member(editor, "txtCompany"), System.Windows.Forms.Control).Text = "Green Ltd"
        CType(Member(editor, "txtDescription"), System.Windows.Forms.Control).Text = "Seedlings on Friday"
        CType(Member(editor, "cboEntryType"), System.Windows.Forms.Control).Text = "Meeting"
        ' With a 9:30 start and "2 hrs", the saved entry must stop at 11:30 with a two hour
        ' duration, as asserted after Reopen.
        CType(Member(editor, "dtStart"), DevExpress.XtraEditors.DateEdit).DateTime = New Date(2026, 3, 2)
        CType(Member(editor, "cboDuration"), System.Windows.Forms.Control).Text = "2 hrs"
        ' A time that does not parse keeps the editor open and adds nothing; put right, OK adds it.
        Dim time As System.Windows.Forms.Control = CType(Member(editor, "cboTime"), System.Windows.Forms.Control)
        time.Text = "abc"
        ' OK with an unparsable time must leave the editor shown and put nothing on the timeline.
        CType(Member(editor, "cmdOK"), System.Windows.Forms.Button).PerformClick()
        Assert.IsTrue(editor.Visible)
        Assert.AreEqual(0, TimeLine().Items.Count)
        ' ToShortTimeString writes the time in the current culture's format, which the editor then
        ' parses.
        time.Text = New Date(2026, 3, 2, 9, 30, 0).ToShortTimeString()
        CType(Member(editor, "cmdOK"), System.Windows.Forms.Button).PerformClick()
        Assert.IsFalse(editor.Visible)
        ' One item on the timeline shows the entry was saved and shown under the chosen folder.
        Assert.AreEqual(1, TimeLine().Items.Count)

        ' A double click on the entry opens the editor on it; a bad time changes nothing of it.
        Dim entry As TPJournal.JournalItem = CType(TimeLine().Items(0).DataRow, TPJournal.JournalItem)
        ' EditJournalItem is what the double click runs. Invoking it opens a visible editor filled
        ' from the entry.
        Invoke(_Journal, "EditJournalItem", entry)
        editor = OpenJournalEditor()
        Assert.AreEqual("Called the nursery", CType(Member(editor, "txtSubject"), System.Windows.Forms.Control).Text)
        CType(Member(editor, "txtSubject"), System.Windows.Forms.Control).Text = "Called the nursery back"
        time = CType(Member(editor, "cboTime"), System.Windows.Forms.Control)
        ' The time shown is kept so it can be put back after the bad value is tried.
        Dim shown As String = time.Text
        time.Text = "abc"
        CType(Member(editor, "cmdOK"), System.Windows.Forms.Button).PerformClick()
        ' After the rejected OK the entry in memory still has its old subject, so the editor
        ' writes nothing into it until the time parses.
        Assert.AreEqual("Called the nursery", entry.Subject)
        time.Text = shown
        ' With the time restored, OK saves the new subject. After Reopen it is the one entry under
        ' the folder.
        CType(Member(editor, "cmdOK"), System.Windows.Forms.Button).PerformClick()

        Reopen()
        Dim entries() As Object = Stored(GetType(TPJournal.JournalItem), folder.UID)
        Assert.AreEqual(1, entries.Length)
        entry = CType(entries(0), TPJournal.JournalItem)
        Assert.AreEqual("Called the nursery back", entry.Subject)
        Assert.AreEqual("Green Ltd", entry.Company)
        ' The description box is stored as the entry's Notes.
        Assert.AreEqual("Seedlings on Friday", entry.Notes)
        Assert.AreEqual("Meeting", entry.EntryType)
        Assert.AreEqual(New Date(2026, 3, 2, 9, 30, 0), entry.StartTime)
        Assert.AreEqual(New Date(2026, 3, 2, 11, 30, 0), entry.StopTime)
        Assert.AreEqual(New TimeSpan(2, 0, 0), entry.Duration)
    End Sub

    ''' <summary>
    ''' Job 62: the timeline shows the chosen folder's entries only, changes its view, goes to the
    ''' first and last entry, saves an entry dragged to a later time and deletes one.
    ''' </summary>
    <Test()> _
    Public Sub JournalTimelineShowsMovesAndDeletesTheFolderEntries()
        Dim garden As Global.TaskPilot.Project = NewFolder("Garden")
        Dim house As Global.TaskPilot.Project = NewFolder("House")
        Dim created As IntPtr
        Dim early As TPJournal.JournalItem = SaveJournal("Dug the beds", New Date(2026, 3, 2, 9, 0, 0), garden.UID)
        Dim late As TPJournal.JournalItem = SaveJournal("Sowed beans", New Date(2026, 3, 4, 10, 0, 0), garden.UID)
        ' This entry belongs to House, so the timeline must show only Garden's two.
        SaveJournal("Painted the door", New Date(2026, 3, 3, 9, 0, 0), house.UID)
        Choose(garden.UID)
        ' The journal tab is brought forward as a user would bring it, before the timeline is
        ' read.
        _Window.WorkArea1.tabWorkArea.SelectedTabPage = CType(_Journal.Parent, DevExpress.XtraTab.XtraTabPage)
        Dim tl As Janus.Windows.TimeLine.TimeLine = TimeLine()
        ' Reading Handle creates the timeline's native window, so it lays out and can be drawn by
        ' Snapshot. The value is not used.
        created = tl.Handle
        Assert.AreEqual(2, tl.Items.Count)

        Click(_Journal, "btnDay")
        ' Day view shows hours in the bottom tier, and Month view shows day numbers in the format
        ' "dd".
        Assert.AreEqual(Janus.Windows.TimeLine.TimeLineInterval.Hours, tl.BottomTier.Interval)
        Click(_Journal, "btnMonth")
        Assert.AreEqual("dd", tl.BottomTier.CustomFormat)
        ' The later entry, at 10:00 two days after the first, becomes current.
        Click(_Journal, "btnMoveLast")
        Assert.AreEqual(late.UID, CType(tl.CurrentItem.DataRow, TPJournal.JournalItem).UID)
        Click(_Journal, "btnToday")
        Assert.AreEqual(Date.Today, tl.FirstDate)
        ' The bar item's field name is used as it stands. The earliest entry becomes current.
        Click(_Journal, "btmMoveFirst")
        Dim item As Janus.Windows.TimeLine.TimeLineItem = tl.CurrentItem
        Assert.AreEqual(early.UID, CType(item.DataRow, TPJournal.JournalItem).UID)
        ' With NoHighlight the timeline, without focus, draws its selected entry as an unselected one.
        tl.HideSelection = Janus.Windows.TimeLine.HideSelection.NoHighlight
        Dim selected As String = Snapshot(tl)
        tl.CurrentItem = Nothing
        ' Equal drawings with and without a current item show that no highlight was drawn for it.
        Assert.IsTrue(selected = Snapshot(tl), "the selected entry was highlighted")


        ' Delete removes the entry chosen on the timeline.
        For Each i As Janus.Windows.TimeLine.TimeLineItem In tl.Items
            ' The later entry is made current by UID, because Delete acts on the timeline's
            ' current item.
            If CType(i.DataRow, TPJournal.JournalItem).UID = late.UID Then tl.CurrentItem = i
        Next
        Click(_Journal, "btnDelete")
        Assert.AreEqual(1, tl.Items.Count)

        Reopen()
        Dim entries() As Object = Stored(GetType(TPJournal.JournalItem), garden.UID)
        Assert.AreEqual(1, entries.Length)
        Dim kept As TPJournal.JournalItem = CType(entries(0), TPJournal.JournalItem)
        Assert.AreEqual(early.UID, kept.UID)
        ' Only Garden's entry was deleted. House's entry is untouched.
        Assert.AreEqual(1, Stored(GetType(TPJournal.JournalItem), house.UID).Length)
    End Sub

    ''' <summary>
    ''' Job 63: a file and a folder dropped on the Links tab and a web address saved from its Web
    ''' drop-down are stored under the chosen folder.
    ''' </summary>
    <Test()> _
    Public Sub LinksToFilesFoldersAndWebPagesAreSavedUnderTheFolder()
        Dim file As String = IO.Path.Combine(_Folder, "plan.txt")
        IO.File.WriteAllText(file, "beans, peas")
        Dim photos As String = IO.Path.Combine(_Folder, "photos")
        IO.Directory.CreateDirectory(photos)
        Dim folder As Global.TaskPilot.Project = NewFolder("Garden")
        Choose(folder.UID)
        ' The Add Link item is enabled once a folder is chosen.
        Assert.IsTrue(CType(Member(_Links, "btnAddLink"), DevExpress.XtraBars.BarItem).Enabled)

        ' One drop of two paths should give two links: a File for the text file and a Folder for
        ' the directory.
        Drop(_Links, New System.Windows.Forms.DataObject(System.Windows.Forms.DataFormats.FileDrop, New String() {file, photos}))
        Click(_Links, "btnAddLink")
        CType(Member(_Links, "editURL"), System.Windows.Forms.Control).Text = "http://seeds.example/beans"
        CType(Member(_Links, "txtDescription"), System.Windows.Forms.Control).Text = "Seed shop"
        ' The Web drop-down's save handler is invoked directly with the URL and description filled
        ' in.
        Invoke(_Links, "cmdSave_Click", _Links, EventArgs.Empty)
        Assert.AreEqual(3, CType(Member(_Links, "viewMain"), DevExpress.XtraGrid.Views.Grid.GridView).RowCount)

        Reopen()
        Dim byName As New Hashtable
        ' Links are keyed by Name. Three keys show three links with distinct names: the two paths
        ' and the URL.
        For Each l As TPLinks.LinkItem In Stored(GetType(TPLinks.LinkItem), folder.UID)
            byName(l.Name) = l
        Next
        Assert.AreEqual(3, byName.Count)
        ' LinkType is cast back to eLinkType for the comparison, since it is compared here as the
        ' enum.
        Assert.AreEqual(TPLinks.eLinkType.File, CType(CType(byName(file), TPLinks.LinkItem).LinkType, TPLinks.eLinkType))
        Assert.AreEqual(TPLinks.eLinkType.Folder, CType(CType(byName(photos), TPLinks.LinkItem).LinkType, TPLinks.eLinkType))
        Dim web As TPLinks.LinkItem = CType(byName("http://seeds.example/beans"), TPLinks.LinkItem)
        Assert.AreEqual(TPLinks.eLinkType.Internet, CType(web.LinkType, TPLinks.eLinkType))
        Assert.AreEqual("Seed shop", web.Description)
    End Sub

    ''' <summary>
    ''' Job 64: the mail selected in Outlook, dragged onto the Links tab, is linked by its subject
    ''' and entry ID under the chosen folder.
    ''' </summary>
    <Test()> _
    Public Sub OutlookMailDroppedOnTheLinksIsLinkedByItsEntryID()
        ' Under the config home that SetUp pointed XDG_CONFIG_HOME to.
        Dim path As String = IO.Path.Combine(IO.Path.Combine(IO.Path.Combine(_Folder, "config"), "Outlook"), "Outlook.xml")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        ' A current Inbox with two mails, only the first marked Selected, so exactly one link is
        ' expected, for "Seed order".
        Dim doc As New XDocument(New XElement("Outlook", _
            New XElement("Folder", New XAttribute("Name", "Personal Folders"), New XAttribute("Type", "olMailItem"), _
                New XElement("Folder", New XAttribute("Name", "Inbox"), New XAttribute("Type", "olMailItem"), New XAttribute("Current", "true"), _
                    New XElement("Item", New XAttribute("Class", "MailItem"), New XAttribute("EntryID", "MAIL-SEEDS-1"), New XAttribute("Selected", "true"), _
                        New XElement("Subject", "Seed order"), New XElement("Body", "Two packets")), _
                    New XElement("Item", New XAttribute("Class", "MailItem"), New XAttribute("EntryID", "MAIL-OTHER-2"), _
                        New XElement("Subject", "Newsletter"))))))
        doc.Save(path)
        _StoreCount += 1
        ' Each written file gets a distinct write time, a fixed base plus one minute per write in
        ' this run.
        IO.File.SetLastWriteTimeUtc(path, New Date(2002, 1, 1).AddMinutes(_StoreCount))
        Dim folder As Global.TaskPilot.Project = NewFolder("Garden")
        Choose(folder.UID)

        ' The drop carries only a one-byte stream under this format name. The mail linked is the
        ' selection read from Outlook.xml, not the dropped data.
        Drop(_Links, New System.Windows.Forms.DataObject("RenPrivateMessages", New IO.MemoryStream(New Byte() {0})))

        Reopen()
        Dim links() As Object = Stored(GetType(TPLinks.LinkItem), folder.UID)
        Assert.AreEqual(1, links.Length)
        Dim link As TPLinks.LinkItem = CType(links(0), TPLinks.LinkItem)
        Assert.AreEqual("Seed order", link.Name)
        ' The mail's EntryID is kept as the link's ExternalID, and its subject as the Name.
        Assert.AreEqual("MAIL-SEEDS-1", link.ExternalID)
        Assert.AreEqual(TPLinks.eLinkType.OutlookMessage, CType(link.LinkType, TPLinks.eLinkType))
    End Sub

    ''' <summary>
    ''' Job 65: a link edited in the File drop-down is saved, the description line is kept as the
    ''' plug-in's setting, Copy File puts the file on the clipboard and Delete removes the link.
    ''' </summary>
    <Test()> _
    Public Sub LinkIsEditedCopiedAndDeleted()
        Dim plan As String = IO.Path.Combine(_Folder, "plan.txt")
        Dim planB As String = IO.Path.Combine(_Folder, "plan-b.txt")
        IO.File.WriteAllText(plan, "beans")
        IO.File.WriteAllText(planB, "peas")
        Dim folder As Global.TaskPilot.Project = NewFolder("Garden")
        NewFolder("House")
        ' The link is saved through the host before the folder is chosen, so choosing loads it as
        ' the grid's single row.
        SaveLink(plan, folder.UID)
        Choose(folder.UID)
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(Member(_Links, "viewMain"), DevExpress.XtraGrid.Views.Grid.GridView)
        Assert.AreEqual(1, view.RowCount)
        ' Focusing row 0 gives Edit, Copy and Delete the link to act on.
        view.FocusedRowHandle = 0

        Click(_Links, "btnEditLink")
        Assert.AreEqual(plan, CType(Member(_Links, "editFile"), System.Windows.Forms.Control).Text)
        CType(Member(_Links, "editFile"), System.Windows.Forms.Control).Text = planB
        CType(Member(_Links, "txtDescriptionFile"), System.Windows.Forms.Control).Text = "The other plan"
        ' The File drop-down's save handler is invoked directly, replacing the path with
        ' plan-b.txt and adding a description.
        Invoke(_Links, "cmdSaveFileLink_Click", _Links, EventArgs.Empty)

        Dim preview As Boolean = view.OptionsView.ShowPreview
        ' Toggling the description line flips the grid's preview, and the new value is stored as
        ' the plug-in's SHOW_PREVIEW setting, read back through the host.
        Click(_Links, "menuDescriptionLine")
        Assert.AreEqual(Not preview, CBool(Host.GetItem(_Links, "SHOW_PREVIEW")))

        view.FocusedRowHandle = 0
        Click(_Links, "btnCopy")
        ' The clipboard's FileDrop data holds the edited path, so Copy used the saved edit.
        Dim copied() As String = CType(System.Windows.Forms.Clipboard.GetDataObject().GetData(System.Windows.Forms.DataFormats.FileDrop), String())
        Assert.AreEqual(New String() {planB}, copied)

        ' Grouped by Type, a focused group row holds no link: there is nothing to edit or delete.
        CType(Member(_Links, "colLinkType"), DevExpress.XtraGrid.Columns.GridColumn).GroupIndex = 0
        view.FocusedRowHandle = view.GetVisibleRowHandle(0)
        Assert.IsTrue(view.IsGroupRow(view.FocusedRowHandle))
        Assert.IsFalse(CType(Member(_Links, "btnDelete"), DevExpress.XtraBars.BarItem).Enabled)

        Reopen()
        ' After Reopen the single stored link has the edited path and description.
        Dim link As TPLinks.LinkItem = CType(Stored(GetType(TPLinks.LinkItem), folder.UID)(0), TPLinks.LinkItem)
        Assert.AreEqual(planB, link.Name)
        Assert.AreEqual("The other plan", link.Description)

        ' The folder is chosen again after Reopen so the grid reloads. The view object is the same
        ' one as before.
        Choose(folder.UID)
        view.FocusedRowHandle = 0
        ' Delete removes the focused link from the grid, and after Reopen from the database too.
        Click(_Links, "btnDelete")
        Assert.AreEqual(0, view.RowCount)
        Reopen()
        Assert.AreEqual(0, Stored(GetType(TPLinks.LinkItem), folder.UID).Length)
        ' The setting is put back to its value before the toggle, so later tests start with the
        ' same description line.
        Host.GetItem(_Links, "SHOW_PREVIEW") = preview
    End Sub

    ''' <summary>
    ''' The plug-ins read their entries and links through the data service they are given, which
    ''' need not be their host.
    ''' </summary>
    <Test()> _
    Public Sub PluginsReadThroughTheDataServiceTheyAreGiven()
        Dim folder As Global.TaskPilot.Project = NewFolder("Garden")
        SaveJournal("Dug the beds", New Date(2026, 3, 2, 9, 0, 0), folder.UID)
        SaveLink(IO.Path.Combine(_Folder, "plan.txt"), folder.UID)
        Dim journal As New TPJournal.TPJournalList
        Dim links As New TPLinks.TPLinksGrid
        Try
            ' No host, look-and-feel or Outlook manager is given. The only way in to the items is
            ' the DB4 data service.
            journal.LoadPlugin(Nothing, _Folder, Global.TaskPilot.DB4.Instance, Nothing, Nothing)
            links.LoadPlugin(Nothing, _Folder, Global.TaskPilot.DB4.Instance, Nothing, Nothing)
            ' FolderChanged loads the folder's items from that service, one entry and one link
            ' here.
            journal.FolderChanged(folder)
            links.FolderChanged(folder)
            Assert.AreEqual(1, journal.ItemCount)
            Assert.AreEqual(1, links.ItemCount)
        Finally
            journal.Dispose()
            links.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The caption of the journal editor shows its children again on Expanded, also after it was
    ''' collapsed before it was shown, or twice.
    ''' </summary>
    <Test()> _
    Public Sub CaptionShowsItsChildrenAgainWhenExpanded()
        Dim form As New System.Windows.Forms.Form
        Dim caption As New TPJournal.FormCaption
        Dim child As New System.Windows.Forms.Label
        caption.Dock = System.Windows.Forms.DockStyle.Top
        caption.Controls.Add(child)
        form.Controls.Add(caption)
        Try
            ' Collapsing and expanding before the form is shown must still leave the child visible
            ' once shown.
            caption.CollapsedMode = Global.TaskPilot.CollapsePosition.Collapsed
            caption.CollapsedMode = Global.TaskPilot.CollapsePosition.Expanded
            form.Show()
            Assert.IsTrue(child.Visible, "collapsed before it was shown")
            ' Collapsing twice in a row must not stop a single Expanded from showing the child
            ' again.
            caption.CollapsedMode = Global.TaskPilot.CollapsePosition.Collapsed
            caption.CollapsedMode = Global.TaskPilot.CollapsePosition.Collapsed
            caption.CollapsedMode = Global.TaskPilot.CollapsePosition.Expanded
            Assert.IsTrue(child.Visible, "collapsed twice")
        Finally
            form.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The links tab under the task list and the Task Editor's links tab keep links under the task;
    ''' deleting a folder drops its journal entries and links (ParentItemDeleting), deleting a task
    ''' its links.
    ''' </summary>
    <Test()> _
    Public Sub TaskLinksAreKeptAndEverythingGoesWithItsFolderOrTask()
        Dim file As String = IO.Path.Combine(_Folder, "plan.txt")
        IO.File.WriteAllText(file, "beans")
        Dim garden As Global.TaskPilot.Project = NewFolder("Garden")
        Dim house As Global.TaskPilot.Project = NewFolder("House")
        Dim t As New Global.TaskPilot.Task
        t.Name = "Sow beans"
        ' The task is made under House. Its links are kept under its own UID, not the folder's.
        Global.TaskPilot.TaskManager.Instance.QuickTask(t, Nothing, house)
        SaveJournal("Dug the beds", New Date(2026, 3, 2, 9, 0, 0), garden.UID)
        SaveLink(file, garden.UID)
        SaveJournal("Painted the door", New Date(2026, 3, 3, 9, 0, 0), house.UID)

        Choose(house.UID)
        Dim list As Global.TaskPilot.TaskTreeList = _Window.WorkArea1.taskTreeList1
        list.treeList1.FocusedNode = Nothing
        ' Focus is cleared first so focusing the first node, the task, is a real change the links
        ' grid under the list hears.
        list.treeList1.FocusedNode = list.treeList1.Nodes(0)
        Dim listLinks As TPLinks.TPLinksGrid = CType(Member(list, "tPLinksGrid1"), TPLinks.TPLinksGrid)
        ' A file dropped on the task list's links grid is stored under the task.
        Drop(listLinks, New System.Windows.Forms.DataObject(System.Windows.Forms.DataFormats.FileDrop, New String() {file}))
        Assert.AreEqual(1, Stored(GetType(TPLinks.LinkItem), t.UID).Length)

        Dim editor As New Global.TaskPilot.TaskEditor
        Try
            editor.LoadTask(t)
            Dim editorLinks As TPLinks.TPLinksGrid = CType(Member(editor, "tPLinksGrid1"), TPLinks.TPLinksGrid)
            ' The whole test folder is dropped as a second link. The editor's grid shows it beside
            ' the file link saved from the task list.
            Drop(editorLinks, New System.Windows.Forms.DataObject(System.Windows.Forms.DataFormats.FileDrop, New String() {_Folder}))
            Assert.AreEqual(2, CType(Member(editorLinks, "viewMain"), DevExpress.XtraGrid.Views.Grid.GridView).RowCount)
        Finally
            editor.Dispose()
        End Try
        Assert.AreEqual(2, Stored(GetType(TPLinks.LinkItem), t.UID).Length)

        Choose(garden.UID)
        ' Deleting Garden should remove its journal entry and link through ParentItemDeleting, and
        ' deleting the task should remove its two links.
        _Window.projectTree1.DeleteFolder()
        Global.TaskPilot.TaskManager.Instance.Delete(t)

        Reopen()
        Assert.AreEqual(0, Stored(GetType(TPJournal.JournalItem), garden.UID).Length)
        Assert.AreEqual(0, Stored(GetType(TPLinks.LinkItem), garden.UID).Length)
        Assert.AreEqual(0, Stored(GetType(TPLinks.LinkItem), t.UID).Length)
        ' House's entry survives, so deletion only removed what was under the deleted folder and
        ' task.
        Assert.AreEqual(1, Stored(GetType(TPJournal.JournalItem), house.UID).Length)
    End Sub

#Region " RecorderPlugin "

    ''' <summary>
    ''' A plug-in written against the contract alone: it shows a label in its tab, offers one system
    ''' tree item and writes down every call of its host. The program loads it from this library.
    ''' </summary>
    Public Class RecorderPlugin
        Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin, QUAVELOR.TaskPilotPlugin.ITreeItem

        ''' <summary>
        ''' Serves as both the plug-in's key, parsed as a GUID, and its tree item's ID. Choosing
        ''' that item logs FolderChanged with it.
        ''' </summary>
        Public Const ITEM_ID As String = "7D1E40B2-0000-4000-8000-00000000000A"
        ''' <summary>
        ''' Each contract call adds one string in call order. The tests match these strings exactly.
        ''' </summary>
        Public Calls As New ArrayList
        Public Host As QUAVELOR.TaskPilotPlugin.IMainApplication
        ''' <summary>
        ''' The label is what the program puts into the plug-in's tab page.
        ''' </summary>
        Private _Tab As New System.Windows.Forms.Label

        Public Event ItemUpdated(ByVal item As Object) Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.ItemUpdated
        Public Event ItemCountChanged(ByVal sender As QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin, ByVal count As Integer) Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.ItemCountChanged
        Public Event ItemDeleted(ByVal item As Object) Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.ItemDeleted
        Public Event ItemAdded(ByVal item As Object) Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.ItemAdded

        Private Shared Function Key(ByVal folder As QUAVELOR.TaskPilotPlugin.IProjectFolder) As String
            ' A call with no folder is logged with "-" in place of the ID.
            If folder Is Nothing Then Return "-"
            Return folder.ID
        End Function

        Public Sub LoadPlugin(ByVal mainApplication As QUAVELOR.TaskPilotPlugin.IMainApplication, ByVal pluginFolderPath As String, ByVal data As QUAVELOR.TaskPilotPlugin.ITaskPilotData, ByVal lookAndFeel As QUAVELOR.TaskPilotPlugin.TaskLookAndFeel, ByVal OutlookManager As QUAVELOR.TaskPilotPlugin.IOutlookManager) Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.LoadPlugin
            ' Kept so the test can check that the host passed in is the main window.
            Host = mainApplication
            Calls.Add("LoadPlugin")
        End Sub
        Public ReadOnly Property TabName() As String Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.TabName
            Get
                Return "Recorder"
            End Get
        End Property
        Public ReadOnly Property TabControl() As System.Windows.Forms.Control Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.TabControl
            Get
                Return _Tab
            End Get
        End Property
        Public ReadOnly Property TabImage() As System.Drawing.Image Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.TabImage
            Get
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property [Namespace]() As String Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.Namespace
            Get
                Return "Recorder"
            End Get
        End Property
        Public ReadOnly Property SystemTreeItems() As QUAVELOR.TaskPilotPlugin.ITreeItem() Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.SystemTreeItems
            Get
                ' The plug-in is its own single system tree item.
                Return New QUAVELOR.TaskPilotPlugin.ITreeItem() {Me}
            End Get
        End Property
        Public ReadOnly Property PluginKey() As Guid Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.PluginKey
            Get
                Return New Guid(ITEM_ID)
            End Get
        End Property
        Public ReadOnly Property ItemCount() As Integer Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.ItemCount
            Get
                Return 0
            End Get
        End Property
        Public Sub DatabaseOpened() Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.DatabaseOpened
            Calls.Add("DatabaseOpened")
        End Sub
        Public Sub DatabaseClosed() Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.DatabaseClosed
            Calls.Add("DatabaseClosed")
        End Sub
        Public Sub TabHasFocus(ByVal folder As QUAVELOR.TaskPilotPlugin.IProjectFolder) Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.TabHasFocus
            Calls.Add("TabHasFocus " & Key(folder))
        End Sub
        Public Sub TabLostFocus() Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.TabLostFocus
            Calls.Add("TabLostFocus")
        End Sub
        Public Sub FolderChanged(ByVal folder As QUAVELOR.TaskPilotPlugin.IProjectFolder) Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.FolderChanged
            Calls.Add("FolderChanged " & Key(folder))
        End Sub
        Public Sub ParentItemDeleting(ByVal key As String) Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.ParentItemDeleting
            Calls.Add("ParentItemDeleting " & key)
        End Sub
        Public Sub BarManagerController(ByVal bar As DevExpress.XtraBars.BarAndDockingController, ByVal toolTip As DevExpress.Utils.ToolTipController) Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.BarManagerController
            Calls.Add("BarManagerController")
        End Sub
        Public Sub LookAndFeelChangedHandler(ByVal lookAndFeel As QUAVELOR.TaskPilotPlugin.TaskLookAndFeel) Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.LookAndFeelChangedHandler
            ' The skin name is logged, so choosing the Coffee style logs "LookAndFeel Coffee".
            Calls.Add("LookAndFeel " & lookAndFeel.SkinName)
        End Sub

        Public ReadOnly Property IsActionFolder() As Boolean Implements QUAVELOR.TaskPilotPlugin.ITreeItem.IsActionFolder
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property ParentKey() As String Implements QUAVELOR.TaskPilotPlugin.ITreeItem.ParentKey
            Get
                ' With no parent key, the item is found among the system tree's top-level nodes in
                ' the test.
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property ID() As String Implements QUAVELOR.TaskPilotPlugin.ITreeItem.ID
            Get
                Return ITEM_ID
            End Get
        End Property
        Public ReadOnly Property Title() As String Implements QUAVELOR.TaskPilotPlugin.ITreeItem.Title
            Get
                ' The test finds the system tree node by this text.
                Return "Recorded"
            End Get
        End Property
        Public ReadOnly Property CustomImage() As System.Drawing.Image Implements QUAVELOR.TaskPilotPlugin.ITreeItem.CustomImage
            Get
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property SortOrder() As Integer Implements QUAVELOR.TaskPilotPlugin.ITreeItem.SortOrder
            Get
                Return 0
            End Get
        End Property
    End Class

#End Region

End Class
