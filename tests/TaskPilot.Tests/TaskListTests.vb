''' <summary>
''' The task jobs of the task list and the Task Editor (jobs 28-41, 45, 51 and 53), each driven
''' through the program's own handlers on a database made in the test. The list sits on a shown
''' window, so the tests need a display (xvfb-run). Tasks of the master list (no folder) keep the
''' tests free of folders; each result is read back from the database after it is closed and
''' opened again.
''' </summary>
<TestFixture(), Apartment(System.Threading.ApartmentState.STA)> _
Public Class TaskListTests

    Private _DatabasePath As String
    Private _Window As System.Windows.Forms.Form
    Private _List As Global.TaskPilot.TaskTreeList
    Private _Tasks As Global.TaskPilot.TaskCollection

#Region " Set up "

    <SetUp()> _
    Public Sub MakeDatabaseAndList()
        _DatabasePath = IO.Path.Combine(IO.Path.GetTempPath(), "TaskListTests-" & Guid.NewGuid().ToString("N") & ".tpt")
        Global.TaskPilot.DB4.Instance.OpenNew(_DatabasePath)
        ' The settings are set as the database opening sets them.
        Global.TaskPilot.GlobalVariables.DBSettings = New Global.TaskPilot.DatabaseSettings
        Global.TaskPilot.Options.CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED = False
        Global.TaskPilot.Options.CHECK_PARENT_TASK_WHEN_ALL_CHILDREN_TASKS_ARE_COMPLETED = False
        Global.TaskPilot.FilterManager.Instance.Clear()

        _Window = New System.Windows.Forms.Form
        _Window.Size = New System.Drawing.Size(900, 600)
        _List = DatabaseFixture.ShowList(_Window)
        _Tasks = New Global.TaskPilot.TaskCollection
        _List.BindTasks(_Tasks)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    <TearDown()> _
    Public Sub RemoveDatabase()
        DatabaseFixture.RemoveWindowAndDatabase(_Window, _DatabasePath)
    End Sub

    ''' <summary>
    ''' A stored task of the master list, shown in the list.
    ''' </summary>
    Private Function AddTask(ByVal name As String, Optional ByVal parent As Global.TaskPilot.Task = Nothing) As Global.TaskPilot.Task
        Dim t As New Global.TaskPilot.Task
        t.Name = name
        t.Created = Date.Now
        If parent IsNot Nothing Then t.ParentUID = parent.UID
        _Tasks.AddExisting(t)
        t.Save()
        Return t
    End Function

    ''' <summary>
    ''' The task as the database holds it after the file is closed and opened again.
    ''' </summary>
    Private Function Stored(ByVal t As Global.TaskPilot.Task) As Global.TaskPilot.Task
        Global.TaskPilot.DB4.Instance.Close()
        Global.TaskPilot.DB4.Instance.Open(_DatabasePath)
        Return Global.TaskPilot.DB4.Instance.GetTask(t.UID)
    End Function

    ''' <summary>
    ''' A control or bar item of the list or editor, by its field name.
    ''' </summary>
    Private Shared Function Member(ByVal owner As Object, ByVal name As String) As Object
        Dim flags As System.Reflection.BindingFlags = System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Public
        Dim p As System.Reflection.PropertyInfo = owner.GetType().GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(owner, Nothing)
        Return owner.GetType().GetField(name, flags).GetValue(owner)
    End Function

    Private Shared Function ToRtf(ByVal text As String) As String
        Using box As New System.Windows.Forms.RichTextBox
            box.Text = text
            Return box.Rtf
        End Using
    End Function

    Private Sub Click(ByVal itemName As String)
        Dim item As Object = Member(_List, itemName)
        item.PerformClick()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub Focus(ByVal t As Global.TaskPilot.Task)
        _List.FocusTask(t)
        System.Windows.Forms.Application.DoEvents()
    End Sub

#End Region

    ''' <summary>Job 28: a new task and a new subtask filled in and saved in the Task Editor.</summary>
    <Test()> _
    Public Sub Job28_NewTaskAndSubtaskThroughTheTaskEditor()
        Dim parent As Global.TaskPilot.Task = AddTask("Parent")
        Focus(parent)
        Dim subTask As Global.TaskPilot.Task = _List.CreateTask(True)
        Assert.AreEqual(parent.UID, subTask.ParentUID)
        Dim editor As New Global.TaskPilot.TaskEditor
        Try
            editor.LoadTask(subTask)
            Member(editor, "txtSubject").Text = "Written in the editor"
            editor.Save()
        Finally
            editor.Dispose()
        End Try
        Dim s As Global.TaskPilot.Task = Stored(subTask)
        Assert.IsNotNull(s)
        Assert.AreEqual("Written in the editor", s.Name)
        Assert.AreEqual(parent.UID, s.ParentUID)
        Assert.IsFalse(s.IsNew)
    End Sub

    ''' <summary>Job 29: quick add with a due date.</summary>
    <Test()> _
    Public Sub Job29_QuickAddAddsATaskWithItsDueDate()
        Dim due As Date = Date.Today.AddDays(3)
        Dim t As Global.TaskPilot.Task = _List.QuickAdd("  Typed in the box  ", due, False)
        Assert.IsNotNull(t)
        Assert.AreEqual(1, _Tasks.Count)
        Assert.AreSame(t, _List.SelectedTask)
        Dim s As Global.TaskPilot.Task = Stored(t)
        Assert.AreEqual("Typed in the box", s.Name)
        Assert.AreEqual(due, s.DueDate)
        Assert.IsNull(_List.QuickAdd("   ", Nothing, False))
    End Sub

    ''' <summary>Job 30: every field of the Task Editor reaches the stored task.</summary>
    <Test()> _
    Public Sub Job30_TaskEditorSavesItsFields()
        Dim t As Global.TaskPilot.Task = AddTask("Before")
        Dim editor As New Global.TaskPilot.TaskEditor
        Try
            editor.LoadTask(t)
            Member(editor, "txtSubject").Text = "After"
            Member(editor, "cboPriority").EditValue = 3
            Member(editor, "cboImportance").EditValue = "B"
            Member(editor, "spinPercent").EditValue = CDec(40)
            Member(editor, "dtStart").EditValue = Date.Today
            Member(editor, "popupContainerEditDueDate").EditValue = Date.Today.AddDays(1).ToString("ddd d MMM yyyy")
            editor.Save()
        Finally
            editor.Dispose()
        End Try
        Dim s As Global.TaskPilot.Task = Stored(t)
        Assert.AreEqual("After", s.Name)
        Assert.AreEqual(3, s.Priority)
        Assert.AreEqual("B", s.Importance)
        Assert.AreEqual(40, s.Percent)
        Assert.AreEqual(Date.Today, s.StartDate.Date)
        Assert.AreEqual(Date.Today.AddDays(1), s.DueDate.Date)
    End Sub

    ''' <summary>Job 31: with in-place editing on, a cell typed in the list is stored.</summary>
    <Test()> _
    Public Sub Job31_InPlaceEditingWritesTheCell()
        Dim t As Global.TaskPilot.Task = AddTask("Old name")
        Focus(t)
        Dim tree As Object = _List.treeList1
        tree.FocusedColumn = tree.Columns.ColumnByFieldName("Name")
        _List.InPlaceEditing = False
        tree.ShowEditor()
        Assert.IsNull(tree.ActiveEditor, "editing is off")
        _List.InPlaceEditing = True
        tree.ShowEditor()
        Assert.IsNotNull(tree.ActiveEditor, "editing is on")
        tree.ActiveEditor.EditValue = "New name"
        tree.CloseEditor()
        Assert.AreEqual("New name", Stored(t).Name)
    End Sub

    ''' <summary>Job 32: complete and reopen, with the option that completes the subtasks.</summary>
    <Test()> _
    Public Sub Job32_CompleteAndUncompleteWithTheOptions()
        Dim parent As Global.TaskPilot.Task = AddTask("Parent")
        Dim child As Global.TaskPilot.Task = AddTask("Child", parent)
        Global.TaskPilot.Options.CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED = True
        Focus(parent)
        Click("menuCompletedToday")
        Assert.IsTrue(parent.Checked)
        Assert.IsTrue(child.Checked)
        Assert.AreEqual(100, parent.Percent)
        Assert.AreNotEqual(Date.MinValue, parent.Completed)
        Click("menuUncomplete")
        Assert.IsFalse(parent.Checked)
        Assert.AreEqual(Date.MinValue, parent.Completed)
        Dim s As Global.TaskPilot.Task = Stored(child)
        Assert.IsTrue(s.Checked)
    End Sub

    ''' <summary>Job 33: deleting a task deletes its subtasks.</summary>
    <Test()> _
    Public Sub Job33_DeleteRemovesTheTaskAndItsSubtasks()
        Dim parent As Global.TaskPilot.Task = AddTask("Parent")
        Dim child As Global.TaskPilot.Task = AddTask("Child", parent)
        Dim other As Global.TaskPilot.Task = AddTask("Other")
        Focus(parent)
        _List.DeleteSelectedTasks(False)
        Assert.AreEqual(1, _Tasks.Count)
        Assert.AreEqual(0, _Tasks.IndexOf(other))
        Assert.IsNull(Stored(parent))
        Assert.IsNull(Global.TaskPilot.DB4.Instance.GetTask(child.UID))
    End Sub

    ''' <summary>Job 34: Move Right makes a subtask of the task above; Move Left undoes it.</summary>
    <Test()> _
    Public Sub Job34_IndentAndOutdent()
        Dim first As Global.TaskPilot.Task = AddTask("First")
        Dim second As Global.TaskPilot.Task = AddTask("Second")
        Focus(second)
        Click("menuIndent")
        Assert.AreEqual(first.UID, second.ParentUID)
        Focus(second)
        Click("menuOutdent")
        Assert.IsNull(second.ParentUID)
        Focus(second)
        Click("tbtnLevelDown")
        Assert.AreEqual(first.UID, Stored(second).ParentUID)
    End Sub

    ''' <summary>Job 35: raise, lower and set the priority.</summary>
    <Test()> _
    Public Sub Job35_RaiseLowerAndSetPriority()
        Dim t As Global.TaskPilot.Task = AddTask("Task")
        Focus(t)
        Click("btnRaisePriority")
        Click("btnRaisePriority")
        Assert.AreEqual(2, t.Priority)
        Click("menuLowerPriority")
        Assert.AreEqual(1, t.Priority)
        Click("menuSetPriorityUrgent")
        Assert.AreEqual(4, t.Priority)
        Click("btnRaisePriority")
        Assert.AreEqual(4, Stored(t).Priority, "Urgent is the highest")
    End Sub

    ''' <summary>Job 36: percent up, down and set; 100% completes the task.</summary>
    <Test()> _
    Public Sub Job36_PercentCompleteUpDownAndSet()
        Dim t As Global.TaskPilot.Task = AddTask("Task")
        Focus(t)
        Click("menuPercentUp")
        Assert.AreEqual(10, t.Percent)
        Click("btnPercentDown")
        Assert.AreEqual(0, t.Percent)
        Click("menuPercent50")
        Assert.AreEqual(50, t.Percent)
        Click("menuPercent100")
        Assert.IsTrue(t.Checked)
        Dim s As Global.TaskPilot.Task = Stored(t)
        Assert.AreEqual(100, s.Percent)
        Assert.IsTrue(s.Checked)
    End Sub

    ''' <summary>
    ''' Jobs 36 and 31: a % typed in the list's cell keeps to 0-100: 150 completes the task as 100
    ''' does, and -5 gives 0.
    ''' </summary>
    <Test()> _
    Public Sub Job36_Job31_ATypedPercentKeepsTo0To100()
        Dim t As Global.TaskPilot.Task = AddTask("Task")
        Focus(t)
        _List.InPlaceEditing = True
        Dim tree As Object = _List.treeList1
        tree.FocusedColumn = tree.Columns.ColumnByFieldName("Percent")
        For Each typed As String In New String() {"150", "-5"}
            tree.ShowEditor()
            tree.ActiveEditor.EditValue = typed
            tree.CloseEditor()
            If typed = "150" Then Assert.IsTrue(t.Checked, "150 does not complete the task")
            Assert.AreEqual(If(typed = "150", 100, 0), t.Percent)
        Next
    End Sub

    ''' <summary>Job 37: the due date quick picks and None.</summary>
    <Test()> _
    Public Sub Job37_DueDateQuickPicks()
        Dim t As Global.TaskPilot.Task = AddTask("Task")
        Focus(t)
        Click("popupDueTomorrow")
        Assert.AreEqual(Date.Today.AddDays(1), t.DueDate)
        Click("popupDueLastDayOfThisYear")
        Assert.AreEqual(New Date(Date.Today.Year, 12, 31), t.DueDate)
        Click("popupDueUpcomingFriday")
        Assert.AreEqual(DayOfWeek.Friday, t.DueDate.DayOfWeek)
        Assert.IsTrue(t.DueDate > Date.Today AndAlso t.DueDate <= Date.Today.AddDays(7))
        Assert.AreEqual(t.DueDate, Stored(t).DueDate)
        Focus(t)
        Click("menuDueDateNone")
        Assert.AreEqual(Date.MinValue, t.DueDate)
        ' No due date shows as an empty cell.
        Dim tree As DevExpress.XtraTreeList.TreeList = CType(Member(_List, "treeList1"), DevExpress.XtraTreeList.TreeList)
        Assert.AreEqual("", tree.FocusedNode.GetDisplayText("DueDate"))
    End Sub

    ''' <summary>Job 38: bold, italic, colours, and clearing them.</summary>
    <Test()> _
    Public Sub Job38_FormattingAndClearFormatting()
        Dim t As Global.TaskPilot.Task = AddTask("Task")
        Focus(t)
        Click("menuGridBold")
        Click("menuGridItalic")
        _List.SetBackColor(System.Drawing.Color.Yellow)
        _List.SetForeColor(System.Drawing.Color.Blue)
        Dim s As Global.TaskPilot.Task = Stored(t)
        Assert.IsTrue(s.Bold)
        Assert.IsTrue(s.Italic)
        Assert.AreEqual(System.Drawing.Color.Yellow.ToArgb, s.BackColorValue)
        Assert.AreEqual(System.Drawing.Color.Blue.ToArgb, s.ForeColorValue)
        Focus(t)
        Click("menuGridClearFormatting")
        Assert.IsFalse(t.Bold)
        Assert.IsFalse(t.Italic)
        Assert.AreEqual(0, t.BackColorValue)
    End Sub

    ''' <summary>Job 39: category, owner and status from the tool bar combos.</summary>
    <Test()> _
    Public Sub Job39_CategoryOwnerAndStatus()
        Dim t As Global.TaskPilot.Task = AddTask("Task")
        Focus(t)
        Member(_List, "btnCategoryCombo").EditValue = "CATEGORY-UID"
        Member(_List, "btnOwnerCombo").EditValue = "OWNER-UID"
        Member(_List, "btnStatusCombo").EditValue = "STATUS-UID"
        Dim s As Global.TaskPilot.Task = Stored(t)
        Assert.AreEqual("CATEGORY-UID", s.CategoryUID)
        Assert.AreEqual("OWNER-UID", s.Owner)
        Assert.AreEqual("STATUS-UID", s.Status)
        Focus(t)
        Member(_List, "btnOwnerCombo").EditValue = -999
        Assert.IsNull(t.Owner, "-None- clears the owner")
    End Sub

    ''' <summary>Job 40: a task dropped on another becomes its subtask.</summary>
    <Test()> _
    Public Sub Job40_DragMakesASubtask()
        Dim target As Global.TaskPilot.Task = AddTask("Target")
        Dim dragged As Global.TaskPilot.Task = AddTask("Dragged")
        Dim tree As Object = _List.treeList1
        Dim node As Object = tree.FindNodeByKeyID(dragged.UID)
        tree.MoveNode(node, tree.FindNodeByKeyID(target.UID))
        Dim args As Object = Activator.CreateInstance(node.GetType().Assembly.GetType("DevExpress.XtraTreeList.NodeEventArgs"), New Object() {node})
        _List.GetType().GetMethod("treeList1_AfterDragNode", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).Invoke(_List, New Object() {tree, args})
        Assert.AreEqual(target.UID, Stored(dragged).ParentUID)
    End Sub

    ''' <summary>Job 41: select all, collapse and expand all, expand subtasks, refresh, go to.</summary>
    <Test()> _
    Public Sub Job41_NavigateTheTree()
        Dim parent As Global.TaskPilot.Task = AddTask("Parent")
        Dim child As Global.TaskPilot.Task = AddTask("Child", parent)
        AddTask("Grandchild", child)
        Click("menuSelectAll")
        Assert.AreEqual(3, _List.SelectedTasks.Count)
        _List.CollapseAll()
        Assert.IsFalse(_List.treeList1.FindNodeByKeyID(parent.UID).Expanded)
        Focus(parent)
        Click("menuGridExpandAllSubTasks")
        Assert.IsTrue(_List.treeList1.FindNodeByKeyID(child.UID).Expanded)
        Assert.IsTrue(child.Expanded)
        _List.RefreshList()
        Assert.AreSame(parent, _List.SelectedTask, "refresh keeps the focused task")
        ' The folder is written as a loaded task holds it, so no folder list is looked up.
        parent.LoadingExisting = True
        parent.FolderUID = "FOLDER-UID"
        parent.LoadingExisting = False
        Dim found As String = Nothing
        Dim handler As New Global.TaskPilot.ProjectManager.FindFolderEventHandler(Sub(uid As String) found = uid)
        AddHandler Global.TaskPilot.ProjectManager.FindFolder, handler
        Try
            Click("popupGoTo")
        Finally
            RemoveHandler Global.TaskPilot.ProjectManager.FindFolder, handler
        End Try
        Assert.AreEqual("FOLDER-UID", found)
    End Sub

    ''' <summary>Job 45: notes and description from the detail tabs; hiding and showing a tab.</summary>
    <Test()> _
    Public Sub Job45_NotesAndDescriptionTabs()
        Dim t As Global.TaskPilot.Task = AddTask("Task")
        Focus(t)
        Dim notes As Object = Member(_List, "textEditorNotes")
        notes.Rtf = ToRtf("Call the printer shop")
        notes.HasChanged = True
        Dim description As Object = Member(_List, "textEditorDescription")
        description.Rtf = ToRtf("Ask for two quotes")
        description.HasChanged = True
        _List.SaveDetails()
        Dim s As Global.TaskPilot.Task = Stored(t)
        StringAssert.Contains("Call the printer shop", s.Notes)
        StringAssert.Contains("Ask for two quotes", s.Description)
        Assert.IsNotNull(s.RTFNotes)

        Dim tab As Object = Member(_List, "tabAttachments")
        _List.SetDetailTabVisible(tab, False)
        Assert.IsFalse(_List.IsDetailTabVisible(tab))
        _List.SetDetailTabVisible(tab, True)
        Assert.IsTrue(_List.IsDetailTabVisible(tab))
    End Sub

    ''' <summary>
    ''' Job 45: a note typed at its end in the Notes tab three times, each edit saved by going to
    ''' another task, keeps its text with no line feed added.
    ''' </summary>
    <Test()> _
    Public Sub Job45_ANoteEditedThreeTimesGetsNoTrailingLineFeed()
        Dim t As Global.TaskPilot.Task = AddTask("Task")
        Dim other As Global.TaskPilot.Task = AddTask("Other")
        Dim box As System.Windows.Forms.RichTextBox = Member(Member(_List, "textEditorNotes"), "textControl1")
        For Each typed As String In New String() {"Call", " the", " shop"}
            Focus(t)
            box.SelectionStart = box.TextLength
            box.SelectedText = typed
            Focus(other)
        Next
        Assert.AreEqual("Call the shop", Stored(t).Notes)
    End Sub

    ''' <summary>
    ''' Job 38: the icon chosen for a task is drawn in its Subject cell; Clear Formatting goes back
    ''' to the default icon.
    ''' </summary>
    <Test()> _
    Public Sub Job38_TheTaskIconIsDrawnInTheSubjectCell()
        Dim t As Global.TaskPilot.Task = AddTask("Task")
        Focus(t)
        Dim icon As New System.Drawing.Bitmap(16, 16)
        Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(icon)
            g.Clear(System.Drawing.Color.Red)
        End Using
        _List.GetType().GetMethod("iconPicker1_ImageSelected", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).Invoke(_List, New Object() {icon})
        Dim tree As DevExpress.XtraTreeList.TreeList = _List.treeList1
        Assert.AreSame(tree.Columns.ColumnByFieldName("Name"), tree.CalcHitInfo(RedPixel(tree)).Column)
        Focus(t)
        Click("menuGridClearFormatting")
        Assert.IsNull(Stored(t).CustomImage)
        Assert.AreEqual(New System.Drawing.Point(-1, -1), RedPixel(tree))
    End Sub

    ''' <summary>
    ''' The first pure red pixel of the control as it paints itself, or (-1, -1).
    ''' </summary>
    Private Shared Function RedPixel(ByVal c As System.Windows.Forms.Control) As System.Drawing.Point
        Using shot As New System.Drawing.Bitmap(c.Width, c.Height)
            c.DrawToBitmap(shot, New System.Drawing.Rectangle(0, 0, c.Width, c.Height))
            For y As Integer = 0 To c.Height - 1
                For x As Integer = 0 To c.Width - 1
                    If shot.GetPixel(x, y).ToArgb = System.Drawing.Color.Red.ToArgb Then Return New System.Drawing.Point(x, y)
                Next
            Next
        End Using
        Return New System.Drawing.Point(-1, -1)
    End Function

    ''' <summary>
    ''' Job 30: with in-place editing off, a double-click on a task opens the Task Editor; with it
    ''' on, the double-click edits the cell and opens no editor.
    ''' </summary>
    <Test()> _
    Public Sub Job30_DoubleClickOpensTheTaskEditorWhenInPlaceEditingIsOff()
        Dim t As Global.TaskPilot.Task = AddTask("Task")
        Focus(t)
        Dim tree As DevExpress.XtraTreeList.TreeList = _List.treeList1
        System.Windows.Forms.Cursor.Position = tree.PointToScreen(New System.Drawing.Point(tree.Width \ 2, 28))
        Assert.AreSame(tree.FocusedNode, tree.CalcHitInfo(tree.PointToClient(System.Windows.Forms.Cursor.Position)).Node)
        Dim opened As Integer = 0
        Dim timer As New System.Windows.Forms.Timer
        timer.Interval = 50
        AddHandler timer.Tick, Sub()
                                   For Each f As System.Windows.Forms.Form In New ArrayList(System.Windows.Forms.Application.OpenForms)
                                       If TypeOf f Is Global.TaskPilot.TaskEditor AndAlso f.Visible Then
                                           opened += 1
                                           f.Close()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Dim doubleClick As System.Reflection.MethodInfo = _List.GetType().GetMethod("treeList1_DoubleClick", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
        Try
            _List.InPlaceEditing = False
            doubleClick.Invoke(_List, New Object() {tree, EventArgs.Empty})
            Assert.AreEqual(1, opened, "in-place editing off")
            _List.InPlaceEditing = True
            doubleClick.Invoke(_List, New Object() {tree, EventArgs.Empty})
            Assert.AreEqual(1, opened, "in-place editing on")
        Finally
            timer.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Job 45: View > Task Notes hides the selected Notes tab and shows it again at the selected
    ''' tab's index: its page shows, and what is typed there is the task's note.
    ''' </summary>
    <Test()> _
    Public Sub Job45_ATabShownAgainShowsItsPage()
        Dim t As Global.TaskPilot.Task = AddTask("Task")
        Focus(t)
        Dim tab As Object = Member(_List, "tabNotes")
        Dim hide As System.Reflection.MethodInfo = _List.GetType().GetMethod("TaskTabNotesChangeVisibilityHandler", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
        Assert.AreSame(tab, Member(_List, "tabTaskDetails").SelectedTabPage)
        hide.Invoke(_List, Nothing)
        Assert.IsTrue(CType(Member(_List, "tabDescription"), System.Windows.Forms.Control).Visible, "the tab that took the place")
        hide.Invoke(_List, Nothing)
        Assert.AreSame(tab, Member(_List, "tabTaskDetails").SelectedTabPage)
        Dim notes As System.Windows.Forms.Control = CType(Member(_List, "textEditorNotes"), System.Windows.Forms.Control)
        Assert.IsTrue(notes.Visible, "the page shown again")
        Assert.IsTrue(notes.CanFocus)
    End Sub

    ''' <summary>Job 51: the filter keeps tasks of one priority or one completion state.</summary>
    <Test()> _
    Public Sub Job51_FilterByPriorityAndCompletion()
        Dim high As Global.TaskPilot.Task = AddTask("High")
        high.Priority = 3
        Dim low As Global.TaskPilot.Task = AddTask("Low")
        low.Priority = 1
        Dim manager As Global.TaskPilot.FilterManager = Global.TaskPilot.FilterManager.Instance
        Try
            manager.Filter.Priority = Global.TaskPilot.ePriority.High
            _List.BindTasks(_Tasks)
            Assert.IsNotNull(_List.treeList1.FindNodeByKeyID(high.UID))
            Assert.IsNull(_List.treeList1.FindNodeByKeyID(low.UID))
            manager.Clear()
            manager.Filter.Completed = Global.TaskPilot.eCompleted.Completed
            Focus(Nothing)
            _List.BindTasks(_Tasks)
            Assert.IsNull(_List.treeList1.FindNodeByKeyID(high.UID))
        Finally
            _List.ClearFilter()
        End Try
        Assert.IsNotNull(_List.treeList1.FindNodeByKeyID(low.UID))
        Assert.IsFalse(manager.FilterIsApplied)
    End Sub

    ''' <summary>
    ''' Job 51: on a narrow list the Filter box sits in the tool bar's overflow; once its drop-down
    ''' has been opened and closed there, Escape closes the overflow as it does otherwise.
    ''' </summary>
    <Test()> _
    Public Sub Job51_TheOverflowClosesAfterTheFilterDropDown()
        Click("btnShowFilter")
        Dim host As System.Windows.Forms.ToolStripControlHost = Nothing
        Dim controls As New Queue(Of System.Windows.Forms.Control)
        controls.Enqueue(_List)
        Do While controls.Count > 0
            Dim c As System.Windows.Forms.Control = controls.Dequeue()
            For Each child As System.Windows.Forms.Control In c.Controls
                controls.Enqueue(child)
            Next
            If TypeOf c Is System.Windows.Forms.ToolStrip Then
                For Each i As System.Windows.Forms.ToolStripItem In CType(c, System.Windows.Forms.ToolStrip).Items
                    If TypeOf i Is System.Windows.Forms.ToolStripControlHost AndAlso TypeOf CType(i, System.Windows.Forms.ToolStripControlHost).Control Is DevExpress.XtraEditors.PopupContainerEdit Then host = CType(i, System.Windows.Forms.ToolStripControlHost)
                Next
            End If
        Loop
        Dim overflow As System.Windows.Forms.ToolStripDropDown = host.Owner.OverflowButton.DropDown
        host.Owner.OverflowButton.ShowDropDown()
        System.Windows.Forms.Application.DoEvents()
        Assert.AreSame(overflow, host.Control.Parent, "the Filter box is not in the overflow")

        Dim edit As DevExpress.XtraEditors.PopupContainerEdit = CType(host.Control, DevExpress.XtraEditors.PopupContainerEdit)
        edit.ShowPopup()
        System.Windows.Forms.Application.DoEvents()
        DialogAnswers.Press(CType(Member(_List, "cmdCancelFilter"), System.Windows.Forms.Control))
        System.Windows.Forms.Application.DoEvents()
        Dim escape As System.Windows.Forms.Message = System.Windows.Forms.Message.Create(edit.Handle, &H100, New IntPtr(System.Windows.Forms.Keys.Escape), IntPtr.Zero)
        edit.PreProcessMessage(escape)
        Assert.IsFalse(overflow.Visible, "the overflow stays open")
    End Sub

    ''' <summary>Job 53: hide, rename and sort columns; the layout is kept in the database.</summary>
    <Test()> _
    Public Sub Job53_ColumnsKeepTheirLayout()
        Dim view As New Global.TaskPilot.SpecialProject
        view.SpecialFoldterType = QUAVELOR.TaskPilotPlugin.eSpecialFolderType.AllTasks
        _List.LoadFolder(view)
        Dim tree As Object = _List.treeList1
        _List.SetColumnVisible(tree.Columns.ColumnByFieldName("Priority"), False)
        _List.RenameColumn(tree.Columns.ColumnByFieldName("DueDate"), "Deadline")
        _List.SortColumn(tree.Columns.ColumnByFieldName("Name"), System.Windows.Forms.SortOrder.Descending)
        Global.TaskPilot.ProjectManager.Instance.ResetColumnPrefsCollection()

        Dim other As New Global.TaskPilot.TaskTreeList
        Try
            other.LoadFolder(view)
            Dim otherTree As Object = other.treeList1
            Assert.IsFalse(otherTree.Columns.ColumnByFieldName("Priority").Visible)
            Assert.AreEqual("Deadline", otherTree.Columns.ColumnByFieldName("DueDate").Caption)
            Assert.AreEqual(System.Windows.Forms.SortOrder.Descending, otherTree.Columns.ColumnByFieldName("Name").SortOrder)
        Finally
            other.Dispose()
        End Try
    End Sub

End Class
