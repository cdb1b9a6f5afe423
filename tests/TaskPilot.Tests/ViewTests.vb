''' <summary>
''' The views of the task list (jobs 46-50 and 52): all tasks, the Master List, the due-date
''' views, completed and uncompleted, a date range, the owner, status and priority folders of the
''' system tree and the calendar tab. Each view is loaded through the task list's own LoadFolder,
''' which runs DB4's query for the folder's type, on nine tasks made in the test with different
''' due, start, completion and creation dates, priorities, owners and statuses; each list must
''' hold exactly the tasks that match. On the same list: the quick-add box (job 29) and Create
''' Next Recurring Task in a view (job 43). The list sits on a shown window (xvfb-run).
''' </summary>
<TestFixture(), Apartment(System.Threading.ApartmentState.STA)> _
Public Class ViewTests

    Private _DatabasePath As String
    Private _Window As System.Windows.Forms.Form
    Private _List As TaskTreeList
    Private _Folder As Project
    Private _Ann, _Bob, _Waiting As Category

#Region " Set up "

    ''' <summary>
    ''' A folder "Work" with seven tasks and the Master List with two. Today's task is due at the
    ''' day's last second, so it is not yet past due whenever the test runs.
    ''' </summary>
    <SetUp()> _
    Public Sub MakeDatabaseAndList()
        Dim today As Date = Date.Today

        ' Named before the file opens, as the workspace tests do.
        _Folder = New Project
        _Folder.Name = "Work"

        _DatabasePath = IO.Path.Combine(IO.Path.GetTempPath(), "ViewTests-" & Guid.NewGuid().ToString("N") & ".tpt")
        DB4.Instance.OpenNew(_DatabasePath)
        GlobalVariables.DBSettings = New DatabaseSettings
        FilterManager.Instance.Clear()
        DB4.Instance.Save(_Folder)

        _Ann = DatabaseFixture.StoredCategory("Ann", eCategoryType.Owner)
        _Bob = DatabaseFixture.StoredCategory("Bob", eCategoryType.Owner)
        _Waiting = DatabaseFixture.StoredCategory("Waiting", eCategoryType.Status)

        StoredTask("Due today", _Folder.UID, today.AddDays(1).AddSeconds(-1), Date.MinValue, today.AddDays(-10), 3, owner:=_Ann)
        StoredTask("Due in 3 days", _Folder.UID, today.AddDays(3).AddHours(12), Date.MinValue, today.AddDays(-3), 2, status:=_Waiting, start:=today)
        StoredTask("Due in 20 days", _Folder.UID, today.AddDays(20), Date.MinValue, today, 1, owner:=_Bob)
        StoredTask("Due in 40 days", _Folder.UID, today.AddDays(40), Date.MinValue, today.AddDays(-40), 4)
        StoredTask("Overdue", _Folder.UID, today.AddDays(-2), Date.MinValue, today.AddDays(-20), 3, status:=_Waiting)
        StoredTask("Done late", _Folder.UID, today.AddDays(-5), today.AddDays(-1), today.AddDays(-30), 3, start:=today.AddDays(-6))
        StoredTask("Done on time", Nothing, today, today, today.AddDays(-2), 0)
        StoredTask("Loose", Nothing, Date.MinValue, Date.MinValue, today.AddDays(-1), 0, owner:=_Ann)
        StoredTask("Loose due soon", Nothing, today.AddDays(1), Date.MinValue, today.AddDays(-5), 2)

        _Window = New System.Windows.Forms.Form
        _Window.Size = New System.Drawing.Size(900, 600)
        _List = DatabaseFixture.ShowList(_Window)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    <TearDown()> _
    Public Sub RemoveDatabase()
        DatabaseFixture.RemoveWindowAndDatabase(_Window, _DatabasePath)
        CategoryManager.Reset()
    End Sub

    ''' <summary>
    ''' A stored task, filled as a loaded one so that no completion rule or list event runs;
    ''' a completion date makes it a checked task.
    ''' </summary>
    Private Function StoredTask(ByVal name As String, ByVal folderUID As String, ByVal due As Date, ByVal completed As Date, ByVal created As Date, ByVal priority As Integer, _
                                Optional ByVal owner As Category = Nothing, Optional ByVal status As Category = Nothing, Optional ByVal start As Date = Nothing) As Task
        Dim t As New Task
        t.LoadingExisting = True
        t.Name = name
        t.FolderUID = folderUID
        t.DueDate = due
        t.Completed = completed
        t.Checked = completed <> Date.MinValue
        t.Created = created
        t.Priority = priority
        t.StartDate = start
        If owner IsNot Nothing Then t.Owner = owner.UID
        If status IsNot Nothing Then t.Status = status.UID
        t.LoadingExisting = False
        DB4.Instance.Save(t)
        Return t
    End Function

    ''' <summary>
    ''' The names of the tasks the list shows for a system folder of this type, sorted.
    ''' </summary>
    Private Function Listed(ByVal folderType As QUAVELOR.TaskPilotPlugin.eSpecialFolderType, Optional ByVal id As String = Nothing) As String
        _List.LoadFolder(New SpecialProject(id, "View", folderType))
        Return Names(_List.Tasks)
    End Function

    Private Shared Function Names(ByVal tasks As IEnumerable) As String
        Dim list As New ArrayList
        For Each t As Task In tasks
            list.Add(t.Name)
        Next
        list.Sort()
        Return String.Join(", ", CType(list.ToArray(GetType(String)), String()))
    End Function

#End Region

    ''' <summary>Job 46: All Tasks lists every task of the database.</summary>
    <Test()> _
    Public Sub Job46_AllTasks()
        Assert.AreEqual("Done late, Done on time, Due in 20 days, Due in 3 days, Due in 40 days, Due today, Loose, Loose due soon, Overdue", _
            Listed(QUAVELOR.TaskPilotPlugin.eSpecialFolderType.AllTasks))
    End Sub

    ''' <summary>Job 46: the Master List lists the tasks of no folder.</summary>
    <Test()> _
    Public Sub Job46_MasterList()
        Assert.AreEqual("Done on time, Loose, Loose due soon", Listed(QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Unassigned))
    End Sub

    ''' <summary>Job 47: Today's Tasks lists the open tasks due today, not the completed one.</summary>
    <Test()> _
    Public Sub Job47_DueToday()
        Assert.AreEqual("Due today", Listed(QUAVELOR.TaskPilotPlugin.eSpecialFolderType.DueDate_Today))
    End Sub

    ''' <summary>Job 47: Next 7 Days lists the open tasks due from today to the sixth day on.</summary>
    <Test()> _
    Public Sub Job47_Next7Days()
        Assert.AreEqual("Due in 3 days, Due today, Loose due soon", Listed(QUAVELOR.TaskPilotPlugin.eSpecialFolderType.DueDate_ThisWeek))
    End Sub

    ''' <summary>Job 47: Next 30 Days reaches the task due in 20 days, not the one in 40.</summary>
    <Test()> _
    Public Sub Job47_Next30Days()
        Assert.AreEqual("Due in 20 days, Due in 3 days, Due today, Loose due soon", Listed(QUAVELOR.TaskPilotPlugin.eSpecialFolderType.DueDate_ThisMonth))
    End Sub

    ''' <summary>Job 47: Past Due lists the open tasks whose due time has passed.</summary>
    <Test()> _
    Public Sub Job47_PastDue()
        Assert.AreEqual("Overdue", Listed(QUAVELOR.TaskPilotPlugin.eSpecialFolderType.DueDate_PastDue))
    End Sub

    ''' <summary>Job 48: Completed Tasks lists the checked tasks of every folder.</summary>
    <Test()> _
    Public Sub Job48_Completed()
        Assert.AreEqual("Done late, Done on time", Listed(QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Completed))
    End Sub

    ''' <summary>Job 48: Uncompleted Tasks lists the open ones, with or without a due date.</summary>
    <Test()> _
    Public Sub Job48_Uncompleted()
        Assert.AreEqual("Due in 20 days, Due in 3 days, Due in 40 days, Due today, Loose, Loose due soon, Overdue", _
            Listed(QUAVELOR.TaskPilotPlugin.eSpecialFolderType.UnCompleted))
    End Sub

    ''' <summary>
    ''' Job 49: the Date Range panel lists the tasks due, completed or created on the days picked,
    ''' and marks in its navigator the days that have tasks of the chosen date type.
    ''' </summary>
    <Test()> _
    Public Sub Job49_DateRangeByDueCompletedAndCreatedDate()
        Dim today As Date = Date.Today
        _List.ShowDateRange(True)

        _List.cboDateType.SelectedIndex = 0
        ' The navigator marks the due dates of the six open tasks that have one; the range is
        ' picked backwards, from its last day.
        Assert.AreEqual(6, _List._ReminderStorage.Appointments.Count)
        _List.ViewDateRange(today.AddDays(3), today.AddDays(-5))
        Assert.AreEqual("Due in 3 days, Due today, Loose due soon, Overdue", Names(_List.Tasks))

        _List.cboDateType.SelectedIndex = 1
        Assert.AreEqual(2, _List._ReminderStorage.Appointments.Count)
        _List.ViewDateRange(today.AddDays(-1), today.AddDays(-1))
        Assert.AreEqual("Done late", Names(_List.Tasks))

        _List.cboDateType.SelectedIndex = 2
        _List.ViewDateRange(today.AddDays(-3), today)
        Assert.AreEqual("Done on time, Due in 20 days, Due in 3 days, Loose", Names(_List.Tasks))

        _List.ShowDateRange(False)
        Assert.AreNotEqual(DevExpress.XtraBars.Docking.DockVisibility.Visible, _List.dockDateRange.Visibility)
    End Sub

    ''' <summary>
    ''' Job 49: the Date Range navigator draws its days in the list's font; only days with tasks are
    ''' bold, and after paging its arrows past the months shown and back every day with a task in
    ''' them is (the neighbouring months' grey days are not counted in).
    ''' </summary>
    <Test()> _
    Public Sub Job49_OnlyTheDaysWithTasksAreBold()
        _List.ShowDateRange(True)
        _List.cboDateType.SelectedIndex = 0
        Assert.IsFalse(_List.dateNavigator1.Font.Bold, "every day of the navigator is bold")

        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim months As DevExpress.XtraEditors.Calendar.CalendarCollection = CType(_List.dateNavigator1.GetType().GetProperty("Calendars", flags).GetValue(_List.dateNavigator1, Nothing), DevExpress.XtraEditors.Calendar.CalendarCollection)
        For i As Integer = 1 To 2 * months.Count
            FolderTests.ClickArrow(_List.dateNavigator1, i <= months.Count)
        Next
        Dim due As New List(Of Date)
        For Each a As DevExpress.XtraScheduler.Appointment In _List._ReminderStorage.Appointments.Items
            due.Add(a.Start.Date)
        Next
        For Each month As DevExpress.XtraEditors.Calendar.CalendarObjectInfoArgs In months
            For Each cell As DevExpress.XtraScheduler.Drawing.DateNavigatorDayNumberCellInfo In month.DayCells
                Assert.IsTrue(cell.Bold OrElse Not cell.IsActive OrElse Not due.Contains(cell.Date), "a day with a task is not bold: " & cell.Date.ToShortDateString)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Job 49: after the navigator's arrows, View lists the days they selected: a day picked and
    ''' then ►, and a week dragged and then ◄.
    ''' </summary>
    <Test()> _
    Public Sub Job49_ViewListsTheDaysTheArrowsSelect()
        _List.ShowDateRange(True)
        Dim navigator As DevExpress.XtraScheduler.DateNavigator = _List.dateNavigator1
        Dim day As Date = Date.Today
        Dim first As Date = day.AddDays(-((7 + day.DayOfWeek - navigator.FirstDayOfWeek) Mod 7))
        For Each pick As Date() In New Date()() {New Date() {day, day}, New Date() {first, first.AddDays(6)}}
            FolderTests.PickDay(navigator, pick(0), pick(1))
            FolderTests.ClickArrow(navigator, pick(0) = day)
            DialogAnswers.Press(_List.cmdViewTasksByDateRange)
            Dim shown As Date() = New Date() {navigator.Selection(0), navigator.Selection(navigator.Selection.Count - 1)}
            Assert.AreEqual(If(pick(0) = day, day.AddMonths(1), first.AddMonths(-1)), shown(0))
            CollectionAssert.AreEqual(shown, New Date() {_List.CurrentFolder.StartDate, _List.CurrentFolder.EndDate.Date})
        Next
    End Sub

    ''' <summary>
    ''' Job 50: the system folders of an owner and of a status list that owner's or status's
    ''' tasks, whatever their folder; a priority folder lists the tasks of that priority.
    ''' </summary>
    <Test()> _
    Public Sub Job50_OwnerStatusAndPriorityFolders()
        Assert.AreEqual("Due today, Loose", Listed(QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Owner, _Ann.UID))
        Assert.AreEqual("Due in 20 days", Listed(QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Owner, _Bob.UID))
        Assert.AreEqual("Due in 3 days, Overdue", Listed(QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Status, _Waiting.UID))
        Assert.AreEqual("Done late, Due today, Overdue", Listed(QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Priority_High))
        Assert.AreEqual("Due in 40 days", Listed(QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Priority_Urgent))
        Assert.AreEqual("Due in 20 days", Listed(QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Priority_Low))
    End Sub

    ''' <summary>
    ''' Job 52: the Calendar tab shows the listed tasks that have a start date as appointments from
    ''' it to their completion (an open task on its start day), in the view chosen in its combo.
    ''' </summary>
    <Test()> _
    Public Sub Job52_CalendarShowsTasksFromStartToCompletion()
        Dim today As Date = Date.Today
        _List.LoadFolder(_Folder)
        DatabaseFixture.ShowCalendar(_List)

        Dim storage As DevExpress.XtraScheduler.SchedulerStorage = _List.calStorage
        Assert.AreEqual("Done late, Due in 3 days", Subjects(storage.Appointments.Items))
        Assert.AreEqual("Due in 3 days", Subjects(storage.GetAppointments(today, today.AddDays(1))))
        Assert.AreEqual("Done late", Subjects(storage.GetAppointments(today.AddDays(-3), today.AddDays(-2))))
        Assert.AreEqual("", Subjects(storage.GetAppointments(today.AddDays(4), today.AddDays(60))))

        _List.cboCalViewType.SelectedIndex = 2
        Assert.AreEqual(DevExpress.XtraScheduler.SchedulerViewType.Month, _List.cal.ActiveViewType)
        _List.cboCalViewType.SelectedIndex = 0
        Assert.AreEqual(DevExpress.XtraScheduler.SchedulerViewType.Day, _List.cal.ActiveViewType)

        ' A folder chosen while the calendar is shown replaces its appointments. The Master List's
        ' tasks have no start date, so none is drawn, not even the completed one.
        _List.LoadFolder(New SpecialProject(Nothing, "Master List", QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Unassigned))
        Assert.AreEqual("", Subjects(storage.Appointments.Items))
    End Sub

    ''' <summary>
    ''' Job 52: the tasks that the calendar cannot place, having no start date, are listed under
    ''' Unspecified Tasks beside it.
    ''' </summary>
    <Test()> _
    Public Sub Job52_CalendarListsTheTasksItCannotPlace()
        _List.LoadFolder(_Folder)
        DatabaseFixture.ShowCalendar(_List)
        Assert.AreEqual("Due in 20 days, Due in 40 days, Due today, Overdue", Unspecified())

        ' Given a start date, a task leaves the list for its day when the calendar is shown again.
        For Each t As Task In _List.Tasks
            If t.Name = "Overdue" Then t.StartDate = Date.Today.AddDays(9)
        Next
        _List.tabMain.SelectedTabPage = _List.tabTreeView
        DatabaseFixture.ShowCalendar(_List)
        Assert.AreEqual("Due in 20 days, Due in 40 days, Due today", Unspecified())
        Assert.AreEqual("Overdue", Subjects(_List.calStorage.GetAppointments(Date.Today.AddDays(9), Date.Today.AddDays(10))))
    End Sub

    ''' <summary>
    ''' The names listed under Unspecified Tasks, sorted.
    ''' </summary>
    Private Function Unspecified() As String
        Dim shown As New ArrayList
        For Each c As System.Windows.Forms.Control In _List.groupControl1.Controls
            Dim box As System.Windows.Forms.ListBox = TryCast(c, System.Windows.Forms.ListBox)
            If box IsNot Nothing AndAlso box.Visible Then
                For Each item As Object In box.Items
                    shown.Add(box.GetItemText(item))
                Next
            End If
        Next
        shown.Sort()
        Return String.Join(", ", CType(shown.ToArray(GetType(String)), String()))
    End Function

    ''' <summary>
    ''' Job 52: the month view's Show Weekend and Compress Weekend boxes say what the view does.
    ''' </summary>
    <Test()> _
    Public Sub Job52_WeekendBoxesAgreeWithTheMonthView()
        DatabaseFixture.ShowCalendar(_List)
        _List.cboCalViewType.SelectedIndex = 2
        Assert.AreEqual(_List.cal.Views.MonthView.ShowWeekend, _List.chkShowWeekend.Checked, "Show Weekend")
        Assert.AreEqual(_List.cal.Views.MonthView.CompressWeekend, _List.chkCompressWeekEnd.Checked, "Compress Weekend")
    End Sub

    ''' <summary>
    ''' Types a subject into the quick-add box and presses Enter there.
    ''' </summary>
    Private Sub QuickAddByKeyboard(ByVal subject As String)
        _List.txtQuickAdd.AppendText(subject)
        GetType(System.Windows.Forms.Control).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(_List.txtQuickAdd, New Object() {New System.Windows.Forms.KeyPressEventArgs(ChrW(13))})
    End Sub

    ''' <summary>
    ''' Job 29: the list reloaded (a database opened) while a dialog has the keyboard puts the hint
    ''' back into the quick-add box; when the box has the keyboard again, what is typed there is
    ''' the new task's whole subject.
    ''' </summary>
    <Test()> _
    Public Sub Job29_QuickAddHintNeverJoinsTheSubject()
        _List.LoadFolder(_Folder)
        _List.txtQuickAdd.Focus()
        System.Windows.Forms.Application.DoEvents()
        Dim dialog As New System.Windows.Forms.Form
        Dim field As New System.Windows.Forms.TextBox
        dialog.Controls.Add(field)
        Try
            dialog.Show()
            field.Focus()
            System.Windows.Forms.Application.DoEvents()
            _List.LoadFolder(_Folder)
        Finally
            dialog.Dispose()
        End Try
        _List.txtQuickAdd.Focus()
        System.Windows.Forms.Application.DoEvents()
        QuickAddByKeyboard("Exit task")
        Assert.AreEqual("Exit task", _List.SelectedTask.Name)
    End Sub

    ''' <summary>
    ''' Job 29: a quick-added task makes the folder tree draw its folders' task counts again, as the Task
    ''' Editor's save of a new task does.
    ''' </summary>
    <Test()> _
    Public Sub Job29_QuickAddRedrawsTheFolderCounts()
        Dim tree As New ProjectTree
        Try
            ' The tree has its window, as on screen.
            Dim created As IntPtr = tree.treeList1.Handle
            _List.LoadFolder(_Folder)
            _List.txtQuickAdd.Focus()
            System.Windows.Forms.Application.DoEvents()
            Dim redrawn As Boolean = False
            AddHandler tree.treeList1.Invalidated, Sub(sender As Object, e As System.Windows.Forms.InvalidateEventArgs) redrawn = True
            QuickAddByKeyboard("Added in the box")
            Assert.AreEqual("Added in the box", _List.SelectedTask.Name)
            Assert.IsTrue(redrawn, "the folder tree draws its counts again")
        Finally
            tree.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Job 43: Create Next Recurring Task while All Tasks is shown lists the new occurrence in it.
    ''' </summary>
    <Test()> _
    Public Sub Job43_NextRecurringTaskShowsInTheShownView()
        Dim t As Task = StoredTask("Water the plants", _Folder.UID, Date.Today.AddDays(2), Date.MinValue, Date.Today, 0)
        Dim info As New RecurringInfo
        info.RecurrenceType = eRecurrenceType.Daily
        info.Range = eRecurrenceRange.NoEndDate
        info.StartDate = Date.Today.AddDays(2)
        info.Daily = New DailyRecurring
        info.Daily.IsXamountOfDays = True
        info.Daily.Interval = 7
        t.RecurrenceInfo = info
        t.Save()
        _List.LoadFolder(New SpecialProject(Nothing, "All Tasks", QUAVELOR.TaskPilotPlugin.eSpecialFolderType.AllTasks))
        For Each x As Task In _List.Tasks
            If x.Name = "Water the plants" Then _List.FocusTask(x)
        Next
        System.Windows.Forms.Application.DoEvents()
        _List.popupCreateNextRecurringTask.PerformClick()
        Dim listed As Integer = 0
        For Each x As Task In _List.Tasks
            If x.Name = "Water the plants" Then listed += 1
        Next
        Assert.AreEqual(2, listed)
    End Sub

    ''' <summary>
    ''' The subjects (task names) of the appointments, sorted.
    ''' </summary>
    Private Shared Function Subjects(ByVal appointments As IEnumerable) As String
        Dim list As New ArrayList
        For Each a As DevExpress.XtraScheduler.Appointment In appointments
            list.Add(a.Subject)
        Next
        list.Sort()
        Return String.Join(", ", CType(list.ToArray(GetType(String)), String()))
    End Function

End Class
