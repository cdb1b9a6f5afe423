Imports System.Reflection

''' <summary>
''' The folder jobs of the folder tree (jobs 16, 18, 19, 20 and 26) and the system folders (jobs
''' 46, 50 and 60), each driven through ProjectTree, SystemTree and ProjectManager as the program
''' joins them, on a database made in the test and opened through DataManager. The folders are read
''' back from the database after it is closed and opened again.
''' </summary>
<TestFixture(), Apartment(System.Threading.ApartmentState.STA)> _
Public Class FolderTests

    Private _DatabasePath As String
    Private _Tree As Global.TaskPilot.ProjectTree
    ''' <summary>
    ''' The options the tests turn off, given back afterwards.
    ''' </summary>
    Private _BackupEnabled As Boolean
    Private _ConfirmDelete As Boolean

#Region " Set up "

    ''' <summary>
    ''' A new database in user-defined folder order, and a folder tree that shows it once
    ''' DataManager has opened it.
    ''' </summary>
    <SetUp()> _
    Public Sub MakeDatabaseAndTree()
        _DatabasePath = IO.Path.Combine(IO.Path.GetTempPath(), "FolderTests-" & Guid.NewGuid().ToString("N") & ".tpt")
        Global.TaskPilot.DB4.Instance.OpenNew(_DatabasePath)
        Dim dbSettings As New Global.TaskPilot.DatabaseSettings
        dbSettings.Title = "Folder test database"
        dbSettings.ProjectSortType = Global.TaskPilot.eProjectSortType.UserDefined
        dbSettings.Save()
        Global.TaskPilot.DB4.Instance.Close()

        _BackupEnabled = Global.TaskPilot.Options.DB_BACKUP_ENABLED
        _ConfirmDelete = Global.TaskPilot.ProjectManager.Instance.ConfirmDelete
        Global.TaskPilot.Options.DB_BACKUP_ENABLED = False
        Global.TaskPilot.ProjectManager.Instance.ConfirmDelete = False
        Dim appSettings As Global.TaskPilot.AppSettings = Global.TaskPilot.Settings.Values()
        appSettings("SHOW_RENAME_FOLDER_MESSAGE") = False

        _Tree = New Global.TaskPilot.ProjectTree
        _Tree.Size = New System.Drawing.Size(300, 400)
        Global.TaskPilot.DataManager.Instance.OpenDatabase(_DatabasePath)
    End Sub

    <TearDown()> _
    Public Sub RemoveDatabase()
        If Global.TaskPilot.DataManager.Instance.Opened Then Global.TaskPilot.DataManager.Instance.CloseDatabase()
        Global.TaskPilot.DB4.Instance.Close()
        If _Tree IsNot Nothing Then _Tree.Dispose()
        Global.TaskPilot.Options.DB_BACKUP_ENABLED = _BackupEnabled
        Global.TaskPilot.ProjectManager.Instance.ConfirmDelete = _ConfirmDelete
        Try
            If IO.File.Exists(_DatabasePath) Then IO.File.Delete(_DatabasePath)
        Catch ex As IO.IOException
        End Try
    End Sub

    ''' <summary>
    ''' A bar item or control of the tree, by its field name.
    ''' </summary>
    Private Shared Function Member(ByVal owner As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim p As PropertyInfo = owner.GetType().GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(owner, Nothing)
        Return owner.GetType().GetField(name, flags).GetValue(owner)
    End Function

    Private Sub Click(ByVal itemName As String)
        CType(Member(_Tree, itemName), DevExpress.XtraBars.BarItem).PerformClick()
    End Sub

    ''' <summary>
    ''' The folder shown by the focused node.
    ''' </summary>
    Private Function FocusedFolder() As Global.TaskPilot.Project
        Return CType(_Tree.treeList1.GetDataRecordByNode(_Tree.treeList1.FocusedNode), Global.TaskPilot.Project)
    End Function

    Private Sub Focus(ByVal folder As Global.TaskPilot.Project)
        _Tree.treeList1.FocusedNode = _Tree.treeList1.FindNodeByKeyID(folder.UID)
        Assert.AreSame(folder, FocusedFolder())
    End Sub

    ''' <summary>
    ''' A stored root folder, made as the tree's New Folder makes it, then named.
    ''' </summary>
    Private Function NewRootFolder(ByVal name As String) As Global.TaskPilot.Project
        _Tree.NewRoot()
        _Tree.treeList1.CloseEditor()
        Dim folder As Global.TaskPilot.Project = FocusedFolder()
        folder.Name = name
        folder.Save()
        Return folder
    End Function

    ''' <summary>
    ''' The folders as the database holds them after the file is closed and opened again, by UID.
    ''' </summary>
    Private Function StoredFolders() As Hashtable
        Dim folders As New Hashtable
        Global.TaskPilot.DataManager.Instance.CloseDatabase()
        Global.TaskPilot.DB4.Instance.Open(_DatabasePath)
        For Each folder As Global.TaskPilot.Project In Global.TaskPilot.DB4.Instance.GetAllProjects()
            folders(folder.UID) = folder
        Next
        Return folders
    End Function

#End Region

#Region " Folder tree "

    <Test()> _
    Public Sub NewFolderAndSubfolderAreStoredUnderTheirParent()
        _Tree.NewRoot()
        Dim root As Global.TaskPilot.Project = FocusedFolder()
        Assert.IsNotNull(root)
        Assert.AreEqual("New Folder", root.Name)
        Assert.IsNull(root.ParentUID)
        Assert.AreSame(root, _Tree.SelectedProject)

        _Tree.NewSubfolder()
        Dim child As Global.TaskPilot.Project = FocusedFolder()
        Assert.AreNotSame(root, child)
        Assert.AreEqual(root.UID, child.ParentUID)
        Assert.AreEqual("Folders: 2", CType(Member(_Tree, "statFolderCount"), DevExpress.XtraBars.BarStaticItem).Caption)

        Dim stored As Hashtable = StoredFolders()
        Assert.AreEqual(2, stored.Count)
        Assert.IsNull(CType(stored(root.UID), Global.TaskPilot.Project).ParentUID)
        Assert.AreEqual(root.UID, CType(stored(child.UID), Global.TaskPilot.Project).ParentUID)
    End Sub

    <Test()> _
    Public Sub RenameInPlaceStoresTheNewName()
        Dim folder As Global.TaskPilot.Project = NewRootFolder("Before")
        Focus(folder)

        Click("menuRename")
        Assert.IsNotNull(_Tree.treeList1.ActiveEditor, "the name editor did not open")
        _Tree.treeList1.ActiveEditor.EditValue = "After"
        _Tree.treeList1.CloseEditor()

        Assert.AreEqual("After", folder.Name)
        Assert.AreEqual("After", CType(StoredFolders()(folder.UID), Global.TaskPilot.Project).Name)
    End Sub

    <Test()> _
    Public Sub DeleteFolderRemovesItsSubfoldersAndTasks()
        Dim keep As Global.TaskPilot.Project = NewRootFolder("Keep")
        Dim folder As Global.TaskPilot.Project = NewRootFolder("Delete")
        _Tree.NewSubfolder()
        _Tree.treeList1.CloseEditor()
        Dim child As Global.TaskPilot.Project = FocusedFolder()

        Dim t As New Global.TaskPilot.Task
        t.Name = "Task of the folder"
        t.Created = Date.Now
        t.FolderUID = folder.UID
        folder.Tasks.AddExisting(t)
        t.Save()

        Focus(folder)
        Click("menuDelete")

        Assert.IsNull(_Tree.treeList1.FindNodeByKeyID(folder.UID))
        Assert.IsNull(_Tree.treeList1.FindNodeByKeyID(child.UID))
        Assert.AreSame(keep, FocusedFolder())

        Dim stored As Hashtable = StoredFolders()
        Assert.AreEqual(1, stored.Count)
        Assert.IsTrue(stored.ContainsKey(keep.UID))
        Assert.IsNull(Global.TaskPilot.DB4.Instance.GetTask(t.UID))
    End Sub

    <Test()> _
    Public Sub MoveRightThenLeftChangesTheParent()
        Dim first As Global.TaskPilot.Project = NewRootFolder("First")
        Dim second As Global.TaskPilot.Project = NewRootFolder("Second")
        Dim third As Global.TaskPilot.Project = NewRootFolder("Third")

        ' Move Right: Second goes under First, the folder above it.
        Focus(second)
        Click("menuMoveRight")
        Assert.AreEqual(first.UID, second.ParentUID)
        Assert.AreSame(second, FocusedFolder())

        ' Move Left: Second comes back to root level, right after First.
        Click("menuMoveLeft")
        Assert.IsNull(second.ParentUID)
        Assert.AreEqual(first.Index + 1, second.Index)
        Assert.Greater(third.Index, second.Index)

        ' Folders > Move Right (FoldersOutdent) does the same as the folder menu's Move Right.
        _Tree.ShiftRight()
        Assert.AreEqual(first.UID, second.ParentUID)

        Dim stored As Hashtable = StoredFolders()
        Assert.AreEqual(first.UID, CType(stored(second.UID), Global.TaskPilot.Project).ParentUID)
        Assert.IsNull(CType(stored(third.UID), Global.TaskPilot.Project).ParentUID)
    End Sub

    <Test()> _
    Public Sub MoveUpAndDownSwapTheOrder()
        Dim first As Global.TaskPilot.Project = NewRootFolder("First")
        Dim second As Global.TaskPilot.Project = NewRootFolder("Second")
        Dim third As Global.TaskPilot.Project = NewRootFolder("Third")

        Focus(third)
        Click("menuMoveUp")
        Assert.Less(third.Index, second.Index)
        Assert.AreEqual(1, _Tree.treeList1.GetNodeIndex(_Tree.treeList1.FocusedNode))

        Focus(first)
        Click("menuMoveDown")
        Assert.Less(third.Index, first.Index)

        Dim stored As Hashtable = StoredFolders()
        Dim order As New ArrayList
        For Each uid As String In New String() {first.UID, second.UID, third.UID}
            order.Add(CType(stored(uid), Global.TaskPilot.Project).Index)
        Next
        ' Stored order: Third, First, Second.
        Assert.Less(CInt(order(2)), CInt(order(0)))
        Assert.Less(CInt(order(0)), CInt(order(1)))
    End Sub

    ''' <summary>
    ''' Copy and Paste of the folder menu copy a folder with its subfolders and their tasks under
    ''' the focused folder; Favorite Item marks the folder.
    ''' </summary>
    <Test()> _
    Public Sub CopyAndPasteAFolderWithItsSubfoldersAndTasks()
        Dim source As Global.TaskPilot.Project = NewRootFolder("Source")
        _Tree.NewSubfolder()
        _Tree.treeList1.CloseEditor()
        Dim sourceChild As Global.TaskPilot.Project = FocusedFolder()
        Dim target As Global.TaskPilot.Project = NewRootFolder("Target")

        Dim t As New Global.TaskPilot.Task
        t.Name = "Task of the source"
        t.Created = Date.Now
        t.FolderUID = source.UID
        source.Tasks.AddExisting(t)
        t.Save()

        Focus(source)
        Click("menuCopyFolder")
        Click("popupFavorite")
        Assert.IsTrue(source.IsFavorite)
        Focus(target)
        Click("menuPasteFolder")

        Dim copy As Global.TaskPilot.Project = FocusedFolder()
        Assert.AreNotSame(source, copy)
        Assert.AreEqual("Source", copy.Name)
        Assert.AreEqual(target.UID, copy.ParentUID)
        Assert.AreEqual(1, copy.Tasks.Count)
        Assert.AreEqual("Task of the source", copy.Tasks(0).Name)
        Assert.AreNotEqual(t.UID, copy.Tasks(0).UID)

        Dim stored As Hashtable = StoredFolders()
        Assert.AreEqual(5, stored.Count)
        Assert.IsTrue(CType(stored(source.UID), Global.TaskPilot.Project).IsFavorite)
        Dim copiedChildren As Integer
        For Each folder As Global.TaskPilot.Project In stored.Values
            If folder.ParentUID = copy.UID AndAlso folder.Name = sourceChild.Name Then copiedChildren += 1
        Next
        Assert.AreEqual(1, copiedChildren)
        Assert.AreEqual(1, Global.TaskPilot.DB4.Instance.GetTasks(copy.UID).Count)
    End Sub

#End Region

#Region " System folders "

    ''' <summary>
    ''' Selecting a system folder makes a never-saved special folder of its type the current
    ''' folder, and takes the selection from the folder tree.
    ''' </summary>
    <Test()> _
    Public Sub SelectingASystemFolderShowsItsView()
        Dim folder As Global.TaskPilot.Project = NewRootFolder("A folder")
        Focus(folder)
        Assert.AreSame(folder, Global.TaskPilot.ProjectManager.Instance.CurrentProject)

        Dim systemFolders As New Global.TaskPilot.SystemTree
        Try
            Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
            For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In systemFolders.treeList1.Nodes
                If CStr(n.GetValue(0)) = "All Tasks" Then node = n
            Next
            Assert.IsNotNull(node, "no All Tasks folder")

            ' As MainForm does: the explorer selected in tells the others.
            AddHandler systemFolders.ExplorerSelected, Sub(sender As System.Windows.Forms.Control) _Tree.RemoteItemSelected(sender)
            systemFolders.treeList1.FocusedNode = node

            Dim current As Global.TaskPilot.Project = Global.TaskPilot.ProjectManager.Instance.CurrentProject
            Assert.IsInstanceOf(Of Global.TaskPilot.SpecialProject)(current)
            Assert.AreEqual(QUAVELOR.TaskPilotPlugin.eSpecialFolderType.AllTasks, current.SpecialFoldterType)
            Assert.IsNull(_Tree.SelectedProject)
            Assert.IsNull(_Tree.treeList1.FocusedNode)

            ' A click on the folder shows it again.
            Focus(folder)
            Assert.AreSame(folder, Global.TaskPilot.ProjectManager.Instance.CurrentProject)
        Finally
            systemFolders.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A category's system folder lists the tasks of that category, whatever their folder.
    ''' </summary>
    <Test()> _
    Public Sub ACategoryFolderListsTheTasksOfTheCategory()
        Dim cat As Global.TaskPilot.Category = DatabaseFixture.StoredCategory("Home")

        Dim folder As Global.TaskPilot.Project = NewRootFolder("A folder")
        Dim inCategory As New Global.TaskPilot.Task
        inCategory.Name = "In the category"
        inCategory.Created = Date.Now
        inCategory.FolderUID = folder.UID
        inCategory.CategoryUID = cat.UID
        folder.Tasks.AddExisting(inCategory)
        inCategory.Save()
        Dim other As New Global.TaskPilot.Task
        other.Name = "In no category"
        other.Created = Date.Now
        other.FolderUID = folder.UID
        folder.Tasks.AddExisting(other)
        other.Save()

        Dim systemFolders As New Global.TaskPilot.SystemTree
        Try
            Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
            For Each group As DevExpress.XtraTreeList.Nodes.TreeListNode In systemFolders.treeList1.Nodes
                For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In group.Nodes
                    If CStr(n.GetValue(0)) = "Home" Then node = n
                Next
            Next
            Assert.IsNotNull(node, "no folder for the category")
            systemFolders.treeList1.FocusedNode = node

            Dim current As Global.TaskPilot.IFolder = Global.TaskPilot.ProjectManager.Instance.CurrentProject
            Assert.AreEqual(QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Category, current.SpecialFoldterType)
            Assert.AreEqual(cat.UID, current.ID)
            Dim listed As Global.TaskPilot.TaskCollection = current.ChildTasks
            Assert.AreEqual(1, listed.Count)
            Assert.AreSame(inCategory, listed(0))
        Finally
            systemFolders.Dispose()
        End Try
    End Sub


#End Region

#Region " Folder list properties "

    ''' <summary>
    ''' Jobs 22 and 24: in Folder List Properties, choosing the other sort order offers Apply, which
    ''' sorts the tree by it; a colour chosen in the drop-downs colours the tree and is kept.
    ''' </summary>
    <Test()> _
    Public Sub FolderListPropertiesTakeTheChosenSortAndColours()
        Dim appSettings As Global.TaskPilot.AppSettings = Global.TaskPilot.Settings.Values()
        Dim backColor As Object = appSettings.DefaultItem("FOLDERS_DATABASE_BACKCOLOR", System.Drawing.Color.Empty)
        Dim fontColor As Object = appSettings.DefaultItem("FOLDERS_PROJECTS_FONTCOLOR", System.Drawing.Color.Empty)
        Dim apply As DevExpress.XtraEditors.SimpleButton = CType(Member(_Tree, "cmdApplySorting"), DevExpress.XtraEditors.SimpleButton)
        Try
            CType(Member(_Tree, "optSortAlpha"), DevExpress.XtraEditors.CheckEdit).Checked = True
            Assert.IsTrue(apply.Enabled, "Apply is not offered")
            ' The popup is not on screen, so its button's click is raised as a click would.
            GetType(System.Windows.Forms.Button).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(apply, New Object() {EventArgs.Empty})
            Assert.AreEqual(Global.TaskPilot.eProjectSortType.Alpha, _Tree.SortType)

            CType(Member(_Tree, "colorPropFolders"), DevExpress.XtraEditors.ColorEdit).Color = System.Drawing.Color.Khaki
            CType(Member(_Tree, "colorFontColorProjects"), DevExpress.XtraEditors.ColorEdit).Color = System.Drawing.Color.Navy
            Assert.AreEqual(System.Drawing.Color.Khaki, _Tree.treeList1.Appearance.Empty.BackColor)
            Assert.AreEqual(System.Drawing.Color.Navy, _Tree.treeList1.Appearance.Row.ForeColor)
            Assert.AreEqual(System.Drawing.Color.Khaki, appSettings("FOLDERS_DATABASE_BACKCOLOR"))
            Assert.AreEqual(System.Drawing.Color.Navy, appSettings("FOLDERS_PROJECTS_FONTCOLOR"))
        Finally
            appSettings("FOLDERS_DATABASE_BACKCOLOR") = backColor
            appSettings("FOLDERS_PROJECTS_FONTCOLOR") = fontColor
        End Try
    End Sub

#End Region

#Region " Date Range panel "

    ''' <summary>
    ''' Job 49: a day picked in the Date Range panel's navigator, as the mouse picks it, lists the
    ''' tasks due that day at once.
    ''' </summary>
    <Test()> _
    Public Sub ADayPickedInTheDateRangePanelListsItsTasks()
        Dim folder As Global.TaskPilot.Project = NewRootFolder("Dated")
        For Each due As Date In New Date() {Date.Today, Date.Today.AddDays(1)}
            Dim t As New Global.TaskPilot.Task
            t.Name = "Due " & due.ToShortDateString
            t.Created = Date.Now
            t.DueDate = due
            t.FolderUID = folder.UID
            folder.Tasks.AddExisting(t)
            t.Save()
        Next

        Dim window As New System.Windows.Forms.Form
        window.Size = New System.Drawing.Size(900, 600)
        Dim list As Global.TaskPilot.TaskTreeList = DatabaseFixture.ShowList(window)
        Try
            list.ShowDateRange(True)
            System.Windows.Forms.Application.DoEvents()
            For Each day As Date In New Date() {Date.Today.AddDays(1), Date.Today}
                PickDay(list.dateNavigator1, day)
                Assert.IsNotNull(list.CurrentFolder, "the pick listed nothing")
                Assert.AreEqual(QUAVELOR.TaskPilotPlugin.eSpecialFolderType.DateRange_DueDate, list.CurrentFolder.SpecialFoldterType)
                Assert.AreEqual(1, list.Tasks.Count)
                Assert.AreEqual("Due " & day.ToShortDateString, list.Tasks(0).Name)
            Next
        Finally
            window.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A click on the navigator's cell of the day, or with a last day a drag from it to that day's.
    ''' </summary>
    Friend Shared Sub PickDay(ByVal navigator As DevExpress.XtraScheduler.DateNavigator, ByVal day As Date, Optional ByVal lastDay As Date = Nothing)
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        Dim cellAt As MethodInfo = GetType(DevExpress.XtraEditors.Controls.DateControl).GetMethod("CellAt", flags)
        Dim mouseOn As Func(Of Date, System.Windows.Forms.MouseEventArgs) = _
            Function(d As Date)
                For y As Integer = 0 To navigator.Height - 1 Step 3
                    For x As Integer = 0 To navigator.Width - 1 Step 3
                        Dim cell As Object = cellAt.Invoke(navigator, New Object() {New System.Drawing.Point(x, y)})
                        If cell IsNot Nothing AndAlso CDate(cell.GetType().GetProperty("Date").GetValue(cell, Nothing)) = d Then Return New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, x, y, 0)
                    Next
                Next
                Assert.Fail("the navigator shows no cell for " & d.ToShortDateString)
                Return Nothing
            End Function
        Dim click As System.Windows.Forms.MouseEventArgs = mouseOn(day)
        GetType(System.Windows.Forms.Control).GetMethod("OnMouseDown", flags).Invoke(navigator, New Object() {click})
        If lastDay <> Nothing Then
            click = mouseOn(lastDay)
            GetType(System.Windows.Forms.Control).GetMethod("OnMouseMove", flags).Invoke(navigator, New Object() {click})
        End If
        GetType(System.Windows.Forms.Control).GetMethod("OnMouseUp", flags).Invoke(navigator, New Object() {click})
    End Sub

    ''' <summary>A click on the calendar's ► (right) or ◄ (left).</summary>
    Friend Shared Sub ClickArrow(ByVal calendar As DevExpress.XtraEditors.Controls.DateControl, ByVal right As Boolean)
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        Dim months As DevExpress.XtraEditors.Calendar.CalendarCollection = CType(GetType(DevExpress.XtraEditors.Controls.DateControl).GetProperty("Calendars", flags).GetValue(calendar, Nothing), DevExpress.XtraEditors.Calendar.CalendarCollection)
        For Each month As DevExpress.XtraEditors.Calendar.CalendarObjectInfoArgs In months
            If If(right, month.ShowRightArrow, month.ShowLeftArrow) Then
                Dim arrow As System.Drawing.Rectangle = If(right, month.RightArrow, month.LeftArrow)
                GetType(System.Windows.Forms.Control).GetMethod("OnMouseDown", flags).Invoke(calendar, New Object() {New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, arrow.X + 2, arrow.Y + 2, 0)})
                Return
            End If
        Next
    End Sub

#End Region

#Region " Drag and drop "

    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal name As IntPtr) As IntPtr
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal display As IntPtr) As Integer
    Private Declare Function XFlush Lib "libX11.so.6" (ByVal display As IntPtr) As Integer
    Private Declare Function XTestFakeMotionEvent Lib "libXtst.so.6" (ByVal display As IntPtr, ByVal screen As Integer, ByVal x As Integer, ByVal y As Integer, ByVal delay As ULong) As Integer
    Private Declare Function XTestFakeButtonEvent Lib "libXtst.so.6" (ByVal display As IntPtr, ByVal button As UInteger, ByVal press As Integer, ByVal delay As ULong) As Integer
    Private Declare Function XTestFakeKeyEvent Lib "libXtst.so.6" (ByVal display As IntPtr, ByVal keycode As UInteger, ByVal press As Integer, ByVal delay As ULong) As Integer
    Private Declare Function XKeysymToKeycode Lib "libX11.so.6" (ByVal display As IntPtr, ByVal keysym As ULong) As Byte
    Private Declare Function XStringToKeysym Lib "libX11.so.6" (ByVal name As String) As ULong
    Private Const XK_Control_L As ULong = &HFFE3UL

    ''' <summary>
    ''' A user's drag with the X display's own mouse (and Ctrl key): pressed at the first point,
    ''' moved through the others and released at the last. The events come from another thread, as
    ''' the program runs the drag's loop on this one, which the test keeps turning until the drag
    ''' is done.
    ''' </summary>
    Private Shared Sub DragWithTheMouse(ByVal ctrl As Boolean, ByVal ParamArray points As System.Drawing.Point())
        Dim mouse As New Threading.Thread(Sub()
                                              Dim display As IntPtr = XOpenDisplay(IntPtr.Zero)
                                              Dim ctrlKey As UInteger = XKeysymToKeycode(display, XK_Control_L)
                                              If ctrl Then XTestFakeKeyEvent(display, ctrlKey, 1, 0)
                                              For i As Integer = 0 To points.Length - 1
                                                  XTestFakeMotionEvent(display, -1, points(i).X, points(i).Y, 0)
                                                  If i = 0 Then XTestFakeButtonEvent(display, 1, 1, 0)
                                                  XFlush(display)
                                                  Threading.Thread.Sleep(300)
                                              Next
                                              XTestFakeButtonEvent(display, 1, 0, 0)
                                              If ctrl Then XTestFakeKeyEvent(display, ctrlKey, 0, 0)
                                              XFlush(display)
                                              Threading.Thread.Sleep(300)
                                              XCloseDisplay(display)
                                          End Sub)
        mouse.Start()
        While mouse.IsAlive
            System.Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' A user's keys on the X display's own keyboard, typed into the control once clicked with
    ''' the mouse: each key as X names it, those joined by "+" held together ("Control_L+a"). They
    ''' come from another thread while the caller goes back to the window's loop, which takes them
    ''' as a user's (Tab moves on there, not in DoEvents); then the control runs the last step.
    ''' </summary>
    Friend Shared Sub TypeOnTheKeyboard(ByVal target As System.Windows.Forms.Control, ByVal thenDo As Action, ByVal ParamArray keys As String())
        Dim over As System.Drawing.Point = target.PointToScreen(New System.Drawing.Point(target.Width \ 2, target.Height \ 2))
        Dim keyboard As New Threading.Thread(Sub()
                                                 Dim display As IntPtr = XOpenDisplay(IntPtr.Zero)
                                                 XTestFakeMotionEvent(display, -1, over.X, over.Y, 0)
                                                 XTestFakeButtonEvent(display, 1, 1, 0)
                                                 XTestFakeButtonEvent(display, 1, 0, 0)
                                                 For Each key As String In keys
                                                     Dim names As String() = key.Split("+"c)
                                                     For Each name As String In names
                                                         XTestFakeKeyEvent(display, XKeysymToKeycode(display, XStringToKeysym(name)), 1, 0)
                                                     Next
                                                     Array.Reverse(names)
                                                     For Each name As String In names
                                                         XTestFakeKeyEvent(display, XKeysymToKeycode(display, XStringToKeysym(name)), 0, 0)
                                                     Next
                                                     XFlush(display)
                                                     Threading.Thread.Sleep(200)
                                                 Next
                                                 XCloseDisplay(display)
                                                 target.BeginInvoke(thenDo)
                                             End Sub)
        keyboard.Start()
    End Sub

    ''' <summary>
    ''' The middle of a node's row, on the screen.
    ''' </summary>
    Private Shared Function ScreenPointOf(ByVal tree As DevExpress.XtraTreeList.TreeList, ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode) As System.Drawing.Point
        For y As Integer = 0 To tree.Height - 1
            If tree.CalcHitInfo(New System.Drawing.Point(60, y)).Node Is node Then Return tree.PointToScreen(New System.Drawing.Point(60, y + 8))
        Next
        Throw New AssertionException("the node is not shown")
    End Function

    ''' <summary>
    ''' Job 40: the selected tasks dragged from the task list onto a folder of the folder tree, then
    ''' Move in the menu that comes up: they are stored in that folder. Dragged with Ctrl onto
    ''' another task in the list, a task becomes its subtask.
    ''' </summary>
    <Test()> _
    Public Sub Job40_SelectedTasksDraggedOntoAFolderMoveThere()
        Dim home As Global.TaskPilot.Project = NewRootFolder("Home")
        Dim work As Global.TaskPilot.Project = NewRootFolder("Work")
        Dim tasks As New ArrayList
        For Each name As String In New String() {"First", "Second"}
            Dim t As New Global.TaskPilot.Task
            t.Name = name
            t.Created = Date.Now
            t.FolderUID = home.UID
            home.Tasks.AddExisting(t)
            t.Save()
            tasks.Add(t)
        Next

        Dim window As New System.Windows.Forms.Form
        Dim list As New Global.TaskPilot.TaskTreeList
        Try
            window.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            window.Bounds = New System.Drawing.Rectangle(0, 0, 900, 500)
            list.Dock = System.Windows.Forms.DockStyle.Fill
            _Tree.Dock = System.Windows.Forms.DockStyle.Left
            window.Controls.Add(list)
            window.Controls.Add(_Tree)
            window.Show()
            list.LoadFolder(home)
            list.treeList1.Selection.Add(list.treeList1.Nodes)
            System.Windows.Forms.Application.DoEvents()

            Dim from As System.Drawing.Point = ScreenPointOf(list.treeList1, list.treeList1.FindNodeByKeyID(CType(tasks(1), Global.TaskPilot.Task).UID))
            Dim onto As System.Drawing.Point = ScreenPointOf(_Tree.treeList1, _Tree.treeList1.FindNodeByKeyID(work.UID))
            DragWithTheMouse(False, from, from + New System.Drawing.Size(0, 12), onto + New System.Drawing.Size(4, 0), onto)
            Click("menuMove")

            list.LoadFolder(work)
            System.Windows.Forms.Application.DoEvents()
            from = ScreenPointOf(list.treeList1, list.treeList1.FindNodeByKeyID(CType(tasks(1), Global.TaskPilot.Task).UID))
            onto = ScreenPointOf(list.treeList1, list.treeList1.FindNodeByKeyID(CType(tasks(0), Global.TaskPilot.Task).UID))
            DragWithTheMouse(True, from, from + New System.Drawing.Size(0, 12), onto + New System.Drawing.Size(0, 2), onto)
        Finally
            window.Controls.Remove(_Tree)
            window.Dispose()
        End Try

        StoredFolders()
        For Each t As Global.TaskPilot.Task In tasks
            Assert.AreEqual(work.UID, Global.TaskPilot.DB4.Instance.GetTask(t.UID).FolderUID, t.Name)
        Next
        Assert.AreEqual(CType(tasks(0), Global.TaskPilot.Task).UID, Global.TaskPilot.DB4.Instance.GetTask(CType(tasks(1), Global.TaskPilot.Task).UID).ParentUID)
    End Sub

#End Region

End Class
