Imports System.Reflection

''' <summary>
''' What the task list's bars and Calendar tab and the folder tree's icon popup show a user (jobs
''' 23, 38, 39 and 52): the icon pickers' popups show the whole picker, the tool bar's Category
''' combo lists the categories of a database opened after the list was made and assigns the one
''' picked, and the calendar shows each all-day task of a day, leaves out or compresses the month
''' view's weekend as its check boxes say, and shows a new day count at once. The task list sits
''' on a shown window (xvfb-run); the calendar is read as a user reads it, by clicking along it
''' and seeing what each click selects.
''' </summary>
<TestFixture(), Apartment(System.Threading.ApartmentState.STA)> _
Public Class BarsAndCalendarTests

    Private _DatabasePath As String
    Private _Window As System.Windows.Forms.Form
    Private _Tree As Global.TaskPilot.ProjectTree
    Private _List As Global.TaskPilot.TaskTreeList

#Region " Set up "

    ''' <summary>
    ''' An empty database, the task list on a shown window, and a folder tree.
    ''' </summary>
    <SetUp()> _
    Public Sub MakeDatabaseAndWindow()
        _DatabasePath = IO.Path.Combine(IO.Path.GetTempPath(), "BarsAndCalendarTests-" & Guid.NewGuid().ToString("N") & ".tpt")
        Global.TaskPilot.DB4.Instance.OpenNew(_DatabasePath)
        Global.TaskPilot.GlobalVariables.DBSettings = New Global.TaskPilot.DatabaseSettings
        Global.TaskPilot.FilterManager.Instance.Clear()
        Global.TaskPilot.CategoryManager.Reset()

        _Window = New System.Windows.Forms.Form
        _Window.Size = New System.Drawing.Size(1000, 700)
        _List = DatabaseFixture.ShowList(_Window)
        ' The folder tree stays off the window: its Load wants the main form.
        _Tree = New Global.TaskPilot.ProjectTree
        System.Windows.Forms.Application.DoEvents()
    End Sub

    <TearDown()> _
    Public Sub RemoveDatabase()
        If _Tree IsNot Nothing Then _Tree.Dispose()
        DatabaseFixture.RemoveWindowAndDatabase(_Window, _DatabasePath)
        Global.TaskPilot.CategoryManager.Reset()
    End Sub

    ''' <summary>
    ''' A stored task of the master list with a start date, shown in the list.
    ''' </summary>
    Private Function StoredTask(ByVal name As String, ByVal start As Date) As Global.TaskPilot.Task
        Dim t As New Global.TaskPilot.Task
        t.LoadingExisting = True
        t.Name = name
        t.Created = start
        t.StartDate = start
        t.LoadingExisting = False
        Global.TaskPilot.DB4.Instance.Save(t)
        Return t
    End Function

    ''' <summary>
    ''' The task list's Calendar tab on the master list, once the list has moved into its tabs.
    ''' </summary>
    Private Sub ShowCalendar()
        _List.LoadFolder(New Global.TaskPilot.SpecialProject(Nothing, "Master List", QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Unassigned))
        DatabaseFixture.ShowCalendar(_List)
    End Sub

    ''' <summary>
    ''' What left clicks on the calendar select, clicking every 6 pixels across and down within the
    ''' bounds given: the subjects of the appointments hit and the days of the cells hit (a click
    ''' beside every cell leaves the selection as it was).
    ''' </summary>
    Private Sub ClickAlong(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer, ByVal subjects As ArrayList, ByVal days As ArrayList)
        Dim cal As DevExpress.XtraScheduler.SchedulerControl = _List.cal
        cal.Refresh()
        Dim mouseDown As MethodInfo = GetType(System.Windows.Forms.Control).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic)
        For y As Integer = Math.Max(1, top) To Math.Min(bottom, cal.Height - 2) Step 6
            For x As Integer = Math.Max(1, left) To Math.Min(right, cal.Width - 2) Step 6
                Dim before As Object = cal.SelectedInterval
                mouseDown.Invoke(cal, New Object() {New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, x, y, 0)})
                If cal.SelectedAppointments.Count > 0 Then
                    If Not subjects.Contains(cal.SelectedAppointments(0).Subject) Then subjects.Add(cal.SelectedAppointments(0).Subject)
                ElseIf cal.SelectedInterval IsNot before AndAlso Not days.Contains(cal.SelectedInterval.Start.Date) Then
                    days.Add(cal.SelectedInterval.Start.Date)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' The days of the week of the cells that clicks within the bounds reach.
    ''' </summary>
    Private Function WeekdaysAlong(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer) As ArrayList
        Dim days As New ArrayList
        ClickAlong(left, top, right, bottom, New ArrayList, days)
        Dim list As New ArrayList
        For Each d As Date In days
            If Not list.Contains(d.DayOfWeek) Then list.Add(d.DayOfWeek)
        Next
        list.Sort()
        Return list
    End Function

    ''' <summary>
    ''' The editor that a tool bar among the control's children shows for the bar item of this hint.
    ''' </summary>
    Private Shared Function ShownCombo(ByVal parent As System.Windows.Forms.Control, ByVal hint As String) As System.Windows.Forms.ComboBox
        For Each c As System.Windows.Forms.Control In parent.Controls
            Dim strip As System.Windows.Forms.ToolStrip = TryCast(c, System.Windows.Forms.ToolStrip)
            If strip IsNot Nothing Then
                For Each i As System.Windows.Forms.ToolStripItem In strip.Items
                    If TypeOf i Is System.Windows.Forms.ToolStripControlHost AndAlso i.ToolTipText = hint Then Return CType(CType(i, System.Windows.Forms.ToolStripControlHost).Control, System.Windows.Forms.ComboBox)
                Next
            End If
            Dim found As System.Windows.Forms.ComboBox = ShownCombo(c, hint)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

#End Region

    ''' <summary>
    ''' Jobs 23 and 38: Change Icon of the folder tree and of the task list opens a popup that
    ''' shows the whole icon picker, not the strip of its designer size.
    ''' </summary>
    <Test()> _
    Public Sub Job23_38_IconPopupsShowTheWholePicker()
        For Each pair As Object() In New Object()() {New Object() {_Tree.changeIconMenu, _Tree.iconPicker2, "changeIconMenu"}, New Object() {_List.menuChangeIcon, _List.iconPicker1, "menuChangeIcon"}}
            Dim item As DevExpress.XtraBars.BarButtonItem = CType(pair(0), DevExpress.XtraBars.BarButtonItem)
            Dim picker As System.Windows.Forms.Control = CType(pair(1), System.Windows.Forms.Control)
            ' What a click on the menu entry does.
            item.DropDownControl.ShowPopup(item.Manager, _Window.PointToScreen(New System.Drawing.Point(250, 50)))
            System.Windows.Forms.Application.DoEvents()
            Dim popup As System.Windows.Forms.Form = picker.FindForm()
            Assert.AreNotSame(_Window, popup, CStr(pair(2)) & " opens a popup of its own")
            Dim shown As System.Drawing.Rectangle = popup.RectangleToClient(picker.RectangleToScreen(picker.ClientRectangle))
            Assert.IsTrue(popup.ClientRectangle.Contains(shown), CStr(pair(2)) & ": the picker " & shown.ToString() & " lies within the popup " & popup.ClientRectangle.ToString())
            item.DropDownControl.HidePopup()
        Next
    End Sub

    ''' <summary>
    ''' Job 39: the tool bar's Category combo lists the categories of a database opened after the
    ''' list was made, the one picked in it is the focused task's category, and its Apply button
    ''' gives it to every selected task.
    ''' </summary>
    <Test()> _
    Public Sub Job39_ToolbarComboListsAndAssignsTheCategories()
        Dim errands As Global.TaskPilot.Category = DatabaseFixture.StoredCategory("Errands")
        StoredTask("Task", Date.Today)
        StoredTask("Second", Date.Today)
        _List.DatabaseChanged(True)
        _List.LoadFolder(New Global.TaskPilot.SpecialProject(Nothing, "Master List", QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Unassigned))
        Dim first As Global.TaskPilot.Task = Nothing, second As Global.TaskPilot.Task = Nothing
        For Each t As Global.TaskPilot.Task In _List.Tasks
            If t.Name = "Task" Then first = t Else second = t
        Next
        _List.FocusTask(first)
        System.Windows.Forms.Application.DoEvents()

        ' The combo the tool bar shows for the item.
        Dim combo As System.Windows.Forms.ComboBox = ShownCombo(_List, "Category Combo")
        Assert.IsNotNull(combo, "the tool bar shows the Category combo")
        Dim texts As New ArrayList
        For Each o As Object In combo.Items
            texts.Add(o.ToString())
        Next
        Assert.AreEqual("-None-, Errands, Custom...", String.Join(", ", CType(texts.ToArray(GetType(String)), String())))

        combo.SelectedIndex = texts.IndexOf("Errands")
        Assert.AreEqual(errands.UID, first.CategoryUID)
        Assert.IsNull(second.CategoryUID)

        ' The combo's Apply button gives its value to every selected task.
        _List.treeList1.Selection.Add(_List.treeList1.FindNodeByKeyID(first.UID))
        _List.treeList1.Selection.Add(_List.treeList1.FindNodeByKeyID(second.UID))
        For Each b As System.Windows.Forms.Control In combo.Controls
            If b.Text = "Apply" Then GetType(System.Windows.Forms.Button).GetMethod("OnClick", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).Invoke(b, New Object() {EventArgs.Empty})
        Next
        Assert.AreEqual(errands.UID, second.CategoryUID, "Apply gives the selected tasks the category")
    End Sub

    ''' <summary>
    ''' Job 52: two all-day tasks of one day are both in the day view, each where a click reaches
    ''' it; a new day count shows that many days at once.
    ''' </summary>
    <Test()> _
    Public Sub Job52_DayViewShowsEachTaskOfADayAndANewDayCountAtOnce()
        StoredTask("First", Date.Today)
        StoredTask("Second", Date.Today)
        ShowCalendar()
        _List.cboCalViewType.SelectedIndex = 0
        _List.cal.GoToToday()
        Dim subjects As New ArrayList
        ClickAlong(0, 0, Integer.MaxValue, 120, subjects, New ArrayList)
        subjects.Sort()
        Assert.AreEqual("First, Second", String.Join(", ", CType(subjects.ToArray(GetType(String)), String())))

        _List.spinDaysCount.Value = 3
        Dim days As New ArrayList
        ClickAlong(0, 150, Integer.MaxValue, 150, New ArrayList, days)
        Assert.AreEqual(3, days.Count, "the day view shows three days")
    End Sub

    ''' <summary>
    ''' Job 52: the month view shows the seven days of a week side by side; Compress Weekend puts
    ''' Sunday beneath Saturday; without Show Weekend only the work days show.
    ''' </summary>
    <Test()> _
    Public Sub Job52_MonthViewFollowsTheWeekendOptions()
        ShowCalendar()
        _List.chkShowWeekend.Checked = True
        _List.chkCompressWeekEnd.Checked = True
        _List.chkCompressWeekEnd.Checked = False
        _List.cboCalViewType.SelectedIndex = 2
        Dim wide As Integer = Integer.MaxValue
        Assert.AreEqual(7, WeekdaysAlong(0, 25, wide, 25).Count, "a week's seven days side by side")

        _List.chkCompressWeekEnd.Checked = True
        Assert.AreEqual(6, WeekdaysAlong(0, 25, wide, 25).Count, "six columns")
        Assert.AreEqual(New DayOfWeek() {DayOfWeek.Sunday, DayOfWeek.Saturday}, WeekdaysAlong(_List.cal.Width - 10, 0, _List.cal.Width - 10, wide).ToArray(), "the last column holds Saturday and Sunday")

        _List.chkShowWeekend.Checked = False
        Assert.AreEqual(New DayOfWeek() {DayOfWeek.Monday, DayOfWeek.Tuesday, DayOfWeek.Wednesday, DayOfWeek.Thursday, DayOfWeek.Friday}, WeekdaysAlong(0, 0, wide, wide).ToArray(), "only the work days")
    End Sub

End Class
