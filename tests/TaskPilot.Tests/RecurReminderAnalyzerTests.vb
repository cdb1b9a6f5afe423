''' <summary>
''' Jobs 42-44 driven through the program's own screens and handlers on a database made in the
''' test: the recurrence a task gets in RecurrenceEditor (opened from the Task Editor), the next
''' occurrence made when a recurring task is completed or from the task list's menu, the reminders
''' that are due (TaskManager.CheckReminders, the popup of the main window's tmrReminder and its
''' snooze, dismiss and open), and the importance analyzer (TaskSorter) run from the task list.
''' Results are read back from the database after it is closed and opened again. The screens need
''' a display (xvfb-run). The patterns' own dates are RecurrenceTests' part.
''' </summary>
<TestFixture(), Apartment(System.Threading.ApartmentState.STA)> _
Public Class RecurReminderAnalyzerTests

    Private _DatabasePath As String
    Private _Window As System.Windows.Forms.Form
    Private _CheckChildren, _CheckParent, _ShowReminders As Boolean

#Region " Set up "

    <SetUp()> _
    Public Sub MakeDatabase()
        _CheckChildren = Options.CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED
        _CheckParent = Options.CHECK_PARENT_TASK_WHEN_ALL_CHILDREN_TASKS_ARE_COMPLETED
        _ShowReminders = Options.SHOW_REMINDERS
        Options.CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED = False
        Options.CHECK_PARENT_TASK_WHEN_ALL_CHILDREN_TASKS_ARE_COMPLETED = False

        _DatabasePath = IO.Path.Combine(IO.Path.GetTempPath(), "RecurReminderAnalyzerTests-" & Guid.NewGuid().ToString("N") & ".tpt")
        DB4.Instance.OpenNew(_DatabasePath)
        GlobalVariables.DBSettings = New DatabaseSettings
        GlobalVariables.ReminderItems.Clear()
        GlobalVariables.CancelReminderPopup = False
        FilterManager.Instance.Clear()
    End Sub

    <TearDown()> _
    Public Sub RemoveDatabase()
        Options.CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED = _CheckChildren
        Options.CHECK_PARENT_TASK_WHEN_ALL_CHILDREN_TASKS_ARE_COMPLETED = _CheckParent
        Options.SHOW_REMINDERS = _ShowReminders
        GlobalVariables.ReminderItems.Clear()
        If _Window IsNot Nothing Then
            _Window.Close()
            _Window.Dispose()
            _Window = Nothing
        End If
        DB4.Instance.Close()
        Try
            If IO.File.Exists(_DatabasePath) Then IO.File.Delete(_DatabasePath)
        Catch ex As IO.IOException
        End Try
    End Sub

#End Region

#Region " Helpers "

    ''' <summary>
    ''' A stored task of the master list, filled as a loaded one so that nothing reaches a list
    ''' before the workspace reads it.
    ''' </summary>
    Private Function StoredTask(ByVal name As String, ByVal due As Date, ByVal reminder As Date) As Task
        Dim t As New Task
        t.LoadingExisting = True
        t.Name = name
        t.DueDate = due
        t.Reminder = reminder
        t.Created = Date.Now
        t.RowID = GlobalVariables.DBSettings.NewRowID
        t.LoadingExisting = False
        DB4.Instance.Save(t)
        Return t
    End Function

    ''' <summary>
    ''' The database closed and opened again, so what follows is read from the file.
    ''' </summary>
    Private Sub Reopen()
        DB4.Instance.Close()
        DB4.Instance.Open(_DatabasePath)
    End Sub

    Private Function MasterList() As TaskCollection
        Return WSManager.Instance.ActiveWorkspace.UnassignedTasks
    End Function

    Private Function FindByName(ByVal tasks As IEnumerable, ByVal name As String) As ArrayList
        Dim found As New ArrayList
        For Each t As Task In tasks
            If t.Name = name Then found.Add(t)
        Next
        Return found
    End Function

    ''' <summary>
    ''' A control of a form or user control, by its field name.
    ''' </summary>
    Private Shared Function Member(ByVal owner As Object, ByVal name As String) As Object
        Dim flags As System.Reflection.BindingFlags = System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Public
        Dim p As System.Reflection.PropertyInfo = owner.GetType().GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(owner, Nothing)
        Return owner.GetType().GetField(name, flags).GetValue(owner)
    End Function

    Private Shared Function OpenForm(Of T As System.Windows.Forms.Form)() As T
        For Each f As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
            If TypeOf f Is T AndAlso f.Visible Then Return CType(f, T)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Runs the step on the message loop of a modal dialog that the action opens; the step is
    ''' called again until it returns True (the dialog was found and handled).
    ''' </summary>
    Private Shared Sub WhileModal(ByVal action As Action, ByVal stepInDialog As Func(Of Boolean))
        Dim timer As New System.Windows.Forms.Timer
        timer.Interval = 50
        Dim failure As Exception = Nothing
        Dim giveUp As DateTime = DateTime.Now.AddSeconds(30)
        Dim before As New ArrayList
        For Each f As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
            before.Add(f)
        Next
        ' A step that fails, or a dialog that never comes, closes what the action opened, so the
        ' test fails instead of waiting on a modal dialog.
        Dim closeOpened As Action = Sub()
                                        timer.Stop()
                                        For Each f As System.Windows.Forms.Form In New ArrayList(System.Windows.Forms.Application.OpenForms)
                                            If Not before.Contains(f) AndAlso f.Modal Then f.Close()
                                        Next
                                    End Sub
        AddHandler timer.Tick, Sub()
                                   Try
                                       If stepInDialog() Then timer.Stop()
                                   Catch ex As Exception
                                       failure = ex
                                       closeOpened()
                                   End Try
                                   If DateTime.Now > giveUp Then
                                       If failure Is Nothing Then failure = New TimeoutException("the dialog did not come or did not close")
                                       closeOpened()
                                   End If
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        If failure IsNot Nothing Then Throw New Exception("in the dialog: " & failure.Message, failure)
    End Sub

    ''' <summary>
    ''' A button of the wizard's button bar, by its text.
    ''' </summary>
    Private Shared Function WizardButton(ByVal parent As System.Windows.Forms.Control, ByVal text As String) As System.Windows.Forms.Button
        For Each c As System.Windows.Forms.Control In parent.Controls
            Dim b As System.Windows.Forms.Button = TryCast(c, System.Windows.Forms.Button)
            If b IsNot Nothing AndAlso b.Text = text Then Return b
            Dim inner As System.Windows.Forms.Button = WizardButton(c, text)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    Private Function ShowList(ByVal tasks As TaskCollection) As TaskTreeList
        _Window = New System.Windows.Forms.Form
        _Window.Size = New System.Drawing.Size(900, 600)
        Dim list As TaskTreeList = DatabaseFixture.ShowList(_Window)
        list.BindTasks(tasks)
        System.Windows.Forms.Application.DoEvents()
        Return list
    End Function

#End Region

#Region " Job 43: recurrence "

    ''' <summary>
    ''' Weekly on Fridays every two weeks, ending after five occurrences, chosen in the editor's
    ''' controls: OK hands on that pattern, with its start moved from a Wednesday to the Friday.
    ''' </summary>
    <Test()> _
    Public Sub Job43_RecurrenceEditorMakesTheWeeklyPattern()
        Dim wednesday As Date = New Date(2026, 12, 16)
        Dim frm As New RecurrenceEditor
        Try
            frm.LoadRecurrence(Nothing, wednesday)
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            Assert.IsFalse(frm.cmdRemove.Enabled, "a new recurrence has nothing to remove")

            frm.optRecurrenceType.EditValue = CInt(eRecurrenceType.Weekly)
            System.Windows.Forms.Application.DoEvents()
            Assert.IsTrue(frm.recurrence_Weekly1.Visible)
            Assert.IsFalse(frm.recurrence_Daily1.Visible)

            Dim weekly As recurrence_Weekly = frm.recurrence_Weekly1
            For Each day As String In New String() {"chkSunday", "chkMonday", "chkTuesday", "chkWednesday", "chkThursday", "chkSaturday"}
                Member(weekly, day).Checked = False
            Next
            Member(weekly, "chkFriday").Checked = True
            Member(weekly, "numEvery").Value = 2D
            frm.numEndAfterOccurrencesCount.Value = 5D
            Assert.IsTrue(frm.optEndAfter.Checked, "typing a count chooses End after")

            frm.cmdOK.PerformClick()
            System.Windows.Forms.Application.DoEvents()

            Assert.AreEqual(System.Windows.Forms.DialogResult.OK, frm.DialogResult)
            Dim info As RecurringInfo = frm.RecurrenceInfoItem
            Assert.IsNotNull(info)
            Assert.AreEqual(eRecurrenceType.Weekly, info.RecurrenceType)
            Assert.AreEqual(eRecurrenceRange.NumberOfOccurences, info.Range)
            Assert.AreEqual(5, info.Occurences)
            Assert.AreEqual(5, info.StartingOccurrences)
            Assert.IsNull(info.Daily)
            Assert.IsTrue(info.Weekly.Friday)
            Assert.IsFalse(info.Weekly.Wednesday)
            Assert.AreEqual(2, info.Weekly.Interval)
            Assert.AreEqual(wednesday.AddDays(2), info.StartDate)
        Finally
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The monthly and yearly panels: "the second Tuesday of every month" from the 1st of December
    ''' 2026 (a Tuesday) starts on the 8th; "every 10 March" from mid-December starts next year.
    ''' </summary>
    <Test()> _
    Public Sub Job43_RecurrenceEditorMakesTheMonthlyAndYearlyPatterns()
        Dim frm As New RecurrenceEditor
        Try
            frm.LoadRecurrence(Nothing, New Date(2026, 12, 1))
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            frm.optRecurrenceType.EditValue = CInt(eRecurrenceType.Monthly)
            Dim monthly As recurrence_Monthly = frm.recurrence_Monthly1
            Member(monthly, "optNamedDate").Checked = True
            Member(monthly, "cboNamedIncrement").SelectedIndex = CInt(eRecurrenceNamedDateIncrement.Second)
            Member(monthly, "cboNamedDateValue").SelectedIndex = CInt(eRecurrenceNamedDateValue.Tuesday)
            Member(monthly, "numNamedDate").Value = 1D
            frm.optNoEndDate.Checked = True
            frm.cmdOK.PerformClick()
            Dim info As RecurringInfo = frm.RecurrenceInfoItem
            Assert.AreEqual(eRecurrenceType.Monthly, info.RecurrenceType)
            Assert.AreEqual(eRecurrenceRange.NoEndDate, info.Range)
            Assert.IsTrue(info.Monthly.IsNamedDate)
            Assert.AreEqual(eRecurrenceNamedDateIncrement.Second, info.Monthly.NamedDateIncrement)
            Assert.AreEqual(eRecurrenceNamedDateValue.Tuesday, info.Monthly.NamedDateValue)
            Assert.AreEqual(New Date(2026, 12, 8), info.StartDate)
        Finally
            frm.Dispose()
        End Try

        frm = New RecurrenceEditor
        Try
            frm.LoadRecurrence(Nothing, New Date(2026, 12, 15))
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            frm.optRecurrenceType.EditValue = CInt(eRecurrenceType.Yearly)
            Dim yearly As recurrence_Yearly = frm.recurrence_Yearly1
            Member(yearly, "optEvery").Checked = True
            Member(yearly, "cboEveryMonthy").SelectedIndex = 2
            Member(yearly, "numEveryDay").Value = 10D
            frm.cmdOK.PerformClick()
            Dim info As RecurringInfo = frm.RecurrenceInfoItem
            Assert.AreEqual(eRecurrenceType.Yearly, info.RecurrenceType)
            Assert.IsTrue(info.Yearly.IsMonth)
            Assert.AreEqual(3, info.Yearly.MonthNumber)
            Assert.AreEqual(New Date(2027, 3, 10), info.StartDate)
            Assert.IsNull(info.Monthly)
        Finally
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A weekly pattern that makes the next task two weeks after completion keeps no weekdays; opened
    ''' again and confirmed, it is taken as it stands, with no call to tick a day.
    ''' </summary>
    <Test()> _
    Public Sub Job43_RecurrenceEditorTakesAWeeklyRegenerationAgain()
        Dim info As New RecurringInfo
        info.RecurrenceType = eRecurrenceType.Weekly
        info.Range = eRecurrenceRange.NoEndDate
        info.StartDate = New Date(2026, 12, 16)
        info.Weekly = New WeeklyRecurring
        info.Weekly.IsRegenNewTask = True
        info.Weekly.RegenNewTaskInterval = 2

        Dim frm As New RecurrenceEditor
        Try
            frm.LoadRecurrence(info, info.StartDate)
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            Using answers As New DialogAnswers
                ' A warning, if one comes, is answered so that the test fails instead of waiting.
                answers.AddOK()
                frm.cmdOK.PerformClick()
                System.Windows.Forms.Application.DoEvents()
                Assert.AreEqual(1, answers.Pending, "OK asked for a weekday")
            End Using
            Assert.AreEqual(System.Windows.Forms.DialogResult.OK, frm.DialogResult)
            Assert.IsTrue(info.Weekly.IsRegenNewTask)
            Assert.AreEqual(2, info.Weekly.RegenNewTaskInterval)
        Finally
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The yearly day follows the month of a stored pattern: "every 10 April" lets the day go up to
    ''' the 30th only, and "every 29 February" (kept in a leap year) still opens on the yearly pattern.
    ''' </summary>
    <Test()> _
    Public Sub Job43_RecurrenceEditorKeepsTheYearlyDayInItsMonth()
        Dim info As New RecurringInfo
        info.RecurrenceType = eRecurrenceType.Yearly
        info.Range = eRecurrenceRange.NoEndDate
        info.StartDate = New Date(2027, 4, 10)
        info.Yearly = New YearlyRecurring
        info.Yearly.IsMonth = True
        info.Yearly.MonthNumber = 4
        info.Yearly.Interval = 10

        Dim frm As New RecurrenceEditor
        Try
            frm.LoadRecurrence(info, info.StartDate)
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            Assert.AreEqual(30D, Member(frm.recurrence_Yearly1, "numEveryDay").Properties.MaxValue)
        Finally
            frm.Dispose()
        End Try

        info.StartDate = New Date(2028, 2, 29)
        info.Yearly.MonthNumber = 2
        info.Yearly.Interval = 29
        frm = New RecurrenceEditor
        Try
            frm.LoadRecurrence(info, info.StartDate)
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            Assert.IsTrue(frm.recurrence_Yearly1.Visible, "the stored pattern did not load")
            frm.cmdOK.PerformClick()
            Assert.AreEqual(eRecurrenceType.Yearly, info.RecurrenceType)
            Assert.AreEqual(2, info.Yearly.MonthNumber)
        Finally
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' An End by date before the start is refused (the dialog stays open); Remove answers Abort.
    ''' </summary>
    <Test()> _
    Public Sub Job43_RecurrenceEditorRefusesABadEndAndRemoves()
        Dim info As New RecurringInfo
        info.RecurrenceType = eRecurrenceType.Monthly
        info.Range = eRecurrenceRange.NoEndDate
        info.StartDate = New Date(2026, 12, 5)
        info.Monthly = New MonthlyRecurring
        info.Monthly.IsDayNumber = True
        info.Monthly.DayNumber = 5
        info.Monthly.Interval = 1

        Dim frm As New RecurrenceEditor
        Try
            frm.LoadRecurrence(info, info.StartDate)
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            Assert.IsTrue(frm.cmdRemove.Enabled)
            Assert.IsTrue(frm.recurrence_Monthly1.Visible)
            Assert.IsTrue(frm.optNoEndDate.Checked)

            Dim dialogs As Integer = 0
            WhileModal(Sub()
                           frm.dtEndBy.EditValue = info.StartDate.AddDays(-3)
                           frm.cmdOK.PerformClick()
                       End Sub,
                       Function()
                           For Each f As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
                               If f IsNot frm AndAlso f.Visible AndAlso f.Modal Then
                                   dialogs += 1
                                   f.Close()
                                   Return True
                               End If
                           Next
                           Return False
                       End Function)
            Assert.AreEqual(1, dialogs, "the warning was shown")
            Assert.AreEqual(eRecurrenceRange.NoEndDate, info.Range, "a refused OK changes nothing")
            Assert.IsTrue(frm.Visible)

            frm.cmdRemove.PerformClick()
            Assert.AreEqual(System.Windows.Forms.DialogResult.Abort, frm.DialogResult)
        Finally
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The Task Editor's Recurrence button opens RecurrenceEditor; every three days until an end
    ''' date is stored with the task and read back after the database is opened again.
    ''' </summary>
    <Test()> _
    Public Sub Job43_TaskEditorStoresTheRecurrence()
        Dim due As Date = Date.Today.AddDays(1).AddHours(9)
        Dim t As Task = StoredTask("Water the plants", due, Date.MinValue)
        Dim endBy As Date = Date.Today.AddDays(30)
        Dim editor As New TaskEditor
        Try
            editor.LoadTask(t)
            editor.Show()
            System.Windows.Forms.Application.DoEvents()
            WhileModal(Sub() editor.cmdRecurrence.PerformClick(),
                       Function()
                           Dim frm As RecurrenceEditor = OpenForm(Of RecurrenceEditor)()
                           If frm Is Nothing Then Return False
                           Assert.AreEqual(due.Date, CDate(frm.dtStartDate.EditValue).Date, "the recurrence starts on the due date")
                           frm.optRecurrenceType.EditValue = CInt(eRecurrenceType.Daily)
                           Member(frm.recurrence_Daily1, "optEveryXdays").Checked = True
                           Member(frm.recurrence_Daily1, "numEvery").Value = 3D
                           frm.dtEndBy.EditValue = endBy
                           Assert.IsTrue(frm.optEndBy.Checked, "a date chooses End by")
                           frm.cmdOK.PerformClick()
                           Return True
                       End Function)
            Assert.IsTrue(editor.IsRecurring)
            editor.Save()
        Finally
            editor.Dispose()
        End Try

        Reopen()
        Dim s As Task = DB4.Instance.GetTask(t.UID)
        Assert.IsTrue(s.IsRecurring)
        Assert.IsNotNull(s.RecurrenceInfo)
        Assert.AreEqual(eRecurrenceType.Daily, s.RecurrenceInfo.RecurrenceType)
        Assert.AreEqual(eRecurrenceRange.EndByDate, s.RecurrenceInfo.Range)
        Assert.AreEqual(endBy, s.RecurrenceInfo.EndDate.Date)
        Assert.IsTrue(s.RecurrenceInfo.Daily.IsXamountOfDays)
        Assert.AreEqual(3, s.RecurrenceInfo.Daily.Interval)
    End Sub

    ''' <summary>
    ''' Checking a recurring task off completes it and stores its next occurrence in the same list,
    ''' two days on; the recurrence ends after its three occurrences.
    ''' </summary>
    <Test()> _
    Public Sub Job43_CompletingARecurringTaskStoresTheNextUntilTheEnd()
        Dim due As Date = New Date(2026, 12, 15, 9, 30, 0)
        Dim t As Task = StoredTask("Feed the cat", due, due.AddHours(-1))
        Dim info As New RecurringInfo
        info.RecurrenceType = eRecurrenceType.Daily
        info.Range = eRecurrenceRange.NumberOfOccurences
        info.Occurences = 3
        info.StartingOccurrences = 3
        info.StartDate = due.Date
        info.Daily = New DailyRecurring
        info.Daily.IsXamountOfDays = True
        info.Daily.Interval = 2
        t.RecurrenceInfo = info
        t.Save()
        Reopen()

        For occurrence As Integer = 1 To 3
            Dim open As Task = Nothing
            For Each x As Task In FindByName(MasterList(), "Feed the cat")
                If Not x.Checked Then open = x
            Next
            Assert.IsNotNull(open, "occurrence " & occurrence)
            Assert.AreEqual(due.AddDays(2 * (occurrence - 1)), open.DueDate)
            Assert.AreEqual(4 - occurrence, open.RecurrenceInfo.Occurences)
            open.Checked = True
            open.Save()
            Reopen()
        Next

        Dim all As ArrayList = FindByName(MasterList(), "Feed the cat")
        Assert.AreEqual(3, all.Count, "no fourth occurrence")
        For Each x As Task In all
            Assert.IsTrue(x.Checked)
            Assert.AreNotEqual(Date.MinValue, x.Completed)
        Next
        ' The reminder moved with each occurrence.
        Dim dues As New ArrayList
        For Each x As Task In all
            Assert.AreEqual(x.DueDate.AddHours(-1), x.Reminder)
            dues.Add(x.DueDate)
        Next
        Assert.Contains(due.AddDays(4), dues)
    End Sub

    ''' <summary>
    ''' The task list's Recurrence › Create Next Recurring Task adds the next occurrence without
    ''' completing the task.
    ''' </summary>
    <Test()> _
    Public Sub Job43_CreateNextRecurringTaskFromTheMenu()
        Dim due As Date = New Date(2026, 12, 18, 8, 0, 0)
        Dim t As Task = StoredTask("Pay the rent", due, Date.MinValue)
        Dim info As New RecurringInfo
        info.RecurrenceType = eRecurrenceType.Monthly
        info.Range = eRecurrenceRange.NoEndDate
        info.StartDate = due.Date
        info.Monthly = New MonthlyRecurring
        info.Monthly.IsDayNumber = True
        info.Monthly.DayNumber = 18
        info.Monthly.Interval = 1
        t.RecurrenceInfo = info
        t.Save()
        Reopen()

        Dim tasks As TaskCollection = MasterList()
        Dim list As TaskTreeList = ShowList(tasks)
        Dim rent As Task = CType(FindByName(tasks, "Pay the rent")(0), Task)
        list.FocusTask(rent)
        System.Windows.Forms.Application.DoEvents()
        Member(list, "popupCreateNextRecurringTask").PerformClick()
        System.Windows.Forms.Application.DoEvents()

        Assert.AreEqual(2, FindByName(tasks, "Pay the rent").Count, "the new occurrence is in the list")
        Assert.IsFalse(rent.Checked)
        Reopen()
        Dim stored As ArrayList = FindByName(MasterList(), "Pay the rent")
        Assert.AreEqual(2, stored.Count)
        Dim dues As New ArrayList
        For Each x As Task In stored
            Assert.IsFalse(x.Checked)
            Assert.IsTrue(x.IsRecurring)
            dues.Add(x.DueDate)
        Next
        Assert.Contains(due, dues)
        Assert.Contains(due.AddMonths(1), dues)
    End Sub

#End Region

#Region " Job 44: reminders "

    ''' <summary>
    ''' Of a due reminder, a later one, one already offered and a task without one, only the due
    ''' one is selected; it is marked shown in the file, so the next check offers nothing.
    ''' </summary>
    <Test()> _
    Public Sub Job44_CheckRemindersSelectsTheDueTasksOnce()
        Dim now As Date = Date.Now
        Dim due As Task = StoredTask("Call the dentist", now.AddDays(1), now.AddMinutes(-1))
        StoredTask("Later", now.AddDays(1), now.AddHours(1))
        Dim shown As Task = StoredTask("Shown before", now.AddDays(1), now.AddHours(-2))
        shown.ReminderShown = True
        DB4.Instance.Save(shown)
        StoredTask("No reminder", now.AddDays(1), Date.MinValue)
        Reopen()

        Dim raised As New ArrayList
        Dim handler As New TaskManager.AddTaskReminderEventHandler(Sub(tasks As ArrayList) raised.AddRange(tasks))
        AddHandler TaskManager.AddTaskReminder, handler
        Try
            Dim first As ArrayList = TaskManager.Instance.CheckReminders(Date.Now)
            Assert.AreEqual(1, first.Count)
            Assert.AreEqual(due.UID, CType(first(0), Task).UID)
            Assert.AreEqual(1, raised.Count, "an open popup hears of it")
            Assert.AreEqual(0, TaskManager.Instance.CheckReminders(Date.Now).Count)
        Finally
            RemoveHandler TaskManager.AddTaskReminder, handler
        End Try

        Reopen()
        Assert.IsTrue(DB4.Instance.GetTask(due.UID).ReminderShown)
        Assert.AreEqual(0, TaskManager.Instance.CheckReminders(Date.Now).Count)
    End Sub

    ''' <summary>
    ''' The popup lists the tasks it is given and those an open popup hears of; snooze sends a
    ''' preset, a typed span or a typed number of months; dismiss and open take an item out, and
    ''' the popup closes with its last item.
    ''' </summary>
    <Test()> _
    Public Sub Job44_PopupSnoozesDismissesAndOpens()
        Dim reminder As Date = New Date(2026, 12, 15, 8, 0, 0)
        Dim names As String() = {"One", "Two", "Three", "Four", "Five"}
        Dim tasks As New ArrayList
        For Each n As String In names
            tasks.Add(StoredTask(n, reminder.AddDays(1), reminder))
        Next

        Dim spans As New ArrayList
        Dim dates As New ArrayList
        Dim keys As New ArrayList
        Dim popup As New TaskReminderPopup
        AddHandler popup.SnoozeTask, Sub(span As TimeSpan, ByRef key As String)
                                         spans.Add(span)
                                         keys.Add(key)
                                     End Sub
        AddHandler popup.SnoozeTaskReminderDate, Sub(d As Date, ByRef key As String)
                                                     dates.Add(d)
                                                     keys.Add(key)
                                                 End Sub
        Try
            popup.LoadReminders(New ArrayList(tasks.GetRange(0, 4)))
            popup.Show()
            System.Windows.Forms.Application.DoEvents()
            Assert.AreEqual(4, popup.taskList.Items.Count)
            ' A reminder that comes due while the popup is open joins its list.
            Dim late As New ArrayList
            late.Add(tasks(4))
            TaskManager_RaiseAddTaskReminder(late)
            Assert.AreEqual(5, popup.taskList.Items.Count)
            Assert.AreEqual(5, GlobalVariables.ReminderItems.Count)

            popup.taskList.SelectedIndex = 0
            popup.cboReminder.Text = "15 minutes"
            popup.cmdSnooze.PerformClick()
            popup.taskList.SelectedIndex = 0
            popup.cboReminder.Text = "2 hours"
            popup.cmdSnooze.PerformClick()
            popup.taskList.SelectedIndex = 0
            popup.cboReminder.Text = "3 mo"
            popup.cmdSnooze.PerformClick()
            Assert.AreEqual(New TimeSpan(0, 15, 0), spans(0))
            Assert.AreEqual(New TimeSpan(2, 0, 0), spans(1))
            Assert.AreEqual(reminder.AddMonths(3), dates(0))
            Assert.AreEqual(CType(tasks(0), Task).UID, keys(0))
            Assert.AreEqual(CType(tasks(1), Task).UID, keys(1))
            Assert.AreEqual(CType(tasks(2), Task).UID, keys(2))
            Assert.AreEqual(2, popup.taskList.Items.Count)

            popup.taskList.SelectedIndex = 0
            popup.cmdCancel.PerformClick()
            Assert.AreEqual(1, popup.taskList.Items.Count, "dismissed")
            Assert.IsTrue(popup.Visible)

            ' Open Task with no reminder selected (Ctrl+click took the selection off) does nothing.
            popup.taskList.ClearSelected()
            popup.cmdEdit.PerformClick()
            Assert.AreEqual(1, popup.taskList.Items.Count, "nothing to open")
            Assert.IsTrue(popup.Visible)

            popup.taskList.SelectedIndex = 0
            popup.cmdEdit.PerformClick()
            System.Windows.Forms.Application.DoEvents()
            Assert.AreSame(tasks(4), popup.TaskToEdit)
            Assert.AreEqual(0, GlobalVariables.ReminderItems.Count)
            Assert.IsFalse(popup.Visible, "closed with its last item")
        Finally
            popup.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A popup closed on reminders it neither dismissed nor snoozed leaves them in the reminder
    ''' list; the next popup lists them beside the new ones, and dismissing them all closes it.
    ''' </summary>
    <Test()> _
    Public Sub Job44_ReminderLeftOpenIsListedAgain()
        Dim reminder As Date = Date.Now.AddMinutes(-5)
        Dim first As New ArrayList
        first.Add(StoredTask("Left open", Date.Today.AddDays(1), reminder))
        Dim popup As New TaskReminderPopup
        popup.LoadReminders(first)
        popup.Show()
        System.Windows.Forms.Application.DoEvents()
        popup.Close()
        popup.Dispose()
        Assert.AreEqual(1, GlobalVariables.ReminderItems.Count)

        Dim second As New ArrayList
        second.Add(StoredTask("New one", Date.Today.AddDays(1), reminder))
        popup = New TaskReminderPopup
        Try
            popup.LoadReminders(second)
            popup.Show()
            System.Windows.Forms.Application.DoEvents()
            Dim listed As New ArrayList
            For Each item As Object In popup.taskList.Items
                listed.Add(item.ToString)
            Next
            Assert.AreEqual(2, listed.Count)
            Assert.Contains("Left open", listed)
            Assert.Contains("New one", listed)

            popup.cmdDismissAll.PerformClick()
            System.Windows.Forms.Application.DoEvents()
            Assert.AreEqual(0, GlobalVariables.ReminderItems.Count)
            Assert.AreEqual(0, popup.taskList.Items.Count)
        Finally
            popup.Dispose()
        End Try
    End Sub

    Private Shared Sub TaskManager_RaiseAddTaskReminder(ByVal tasks As ArrayList)
        Dim field As System.Reflection.FieldInfo = GetType(TaskManager).GetField("AddTaskReminderEvent", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.NonPublic)
        Dim d As [Delegate] = CType(field.GetValue(Nothing), [Delegate])
        If d IsNot Nothing Then d.DynamicInvoke(tasks)
    End Sub

    ''' <summary>
    ''' The main window's reminder timer: a reminder that has come pops up listing its task; a
    ''' snooze stores the new time; when it comes again, Open takes the task to the Task Editor.
    ''' The reminders survive the database being opened again.
    ''' </summary>
    <Test()> _
    Public Sub Job44_ReminderPopsUpFromTheMainWindow()
        Options.SHOW_REMINDERS = True
        Dim t As Task = StoredTask("Send the invoice", Date.Today.AddDays(1), Date.Now.AddSeconds(-5))
        DB4.Instance.Close()
        Dim appSettings As AppSettings = Settings.Values()
        appSettings("LAST_USED_DATABASE_PATH") = _DatabasePath
        appSettings("LAST_USED_DATABASE_NAME") = IO.Path.GetFileNameWithoutExtension(_DatabasePath)
        appSettings("OPEN_LAST_DATABASE_ON_STARTUP") = True

        Dim mainWindow As New MainForm
        Try
            mainWindow.Show()
            ' The start opens the last database from its timer (StartTests' part); the menu's
            ' Open Last Database does the same when the start has not come to it yet.
            Dim giveUp As DateTime = DateTime.Now.AddSeconds(3)
            While Not DataManager.Instance.Opened AndAlso DateTime.Now < giveUp
                System.Windows.Forms.Application.DoEvents()
                System.Threading.Thread.Sleep(20)
            End While
            If Not DataManager.Instance.Opened Then DataManager.Instance.OpenLastDatabase(Nothing)
            ' The window settles (its lists take their places) before the first tick, as it does
            ' long before a reminder is due.
            Dim settle As DateTime = DateTime.Now.AddSeconds(1)
            While DateTime.Now < settle
                System.Windows.Forms.Application.DoEvents()
                System.Threading.Thread.Sleep(20)
            End While
            Assert.IsTrue(DataManager.Instance.Opened)
            Assert.AreEqual(_DatabasePath, DB4.Instance.FileName)
            Dim tick As System.Reflection.MethodInfo = GetType(MainForm).GetMethod("tmrReminder_Elapsed", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)

            ' First round: the popup lists the task; snooze it by half an hour.
            Dim listed As New ArrayList
            Dim snoozedAt As Date
            WhileModal(Sub() tick.Invoke(mainWindow, New Object() {Nothing, Nothing}),
                       Function()
                           Dim popup As TaskReminderPopup = OpenForm(Of TaskReminderPopup)()
                           If popup Is Nothing Then Return False
                           For Each item As Object In popup.taskList.Items
                               listed.Add(item.ToString)
                           Next
                           popup.taskList.SelectedIndex = 0
                           popup.cboReminder.Text = "30 minutes"
                           snoozedAt = Date.Now
                           popup.cmdSnooze.PerformClick()
                           If popup.Visible Then Throw New AssertionException("the popup stayed open after its last reminder was snoozed")
                           Return True
                       End Function)
            Assert.AreEqual(1, listed.Count)
            Assert.AreEqual("Send the invoice", listed(0))
            Dim stored As Task = DB4.Instance.GetTask(t.UID)
            Assert.IsFalse(stored.ReminderShown)
            Assert.That(stored.Reminder, [Is].InRange(snoozedAt.AddMinutes(29), snoozedAt.AddMinutes(31)))

            ' Nothing is due now, so the next tick shows nothing.
            Dim opened As Boolean = False
            WhileModal(Sub() tick.Invoke(mainWindow, New Object() {Nothing, Nothing}),
                       Function()
                           If OpenForm(Of TaskReminderPopup)() IsNot Nothing Then
                               opened = True
                               OpenForm(Of TaskReminderPopup)().Close()
                           End If
                           Return True
                       End Function)
            Assert.IsFalse(opened)

            ' Second round: due again; Open takes it to the Task Editor.
            stored.Reminder = Date.Now.AddSeconds(-1)
            DB4.Instance.Save(stored)
            Dim edited As Task = Nothing
            WhileModal(Sub() tick.Invoke(mainWindow, New Object() {Nothing, Nothing}),
                       Function()
                           Dim editor As TaskEditor = OpenForm(Of TaskEditor)()
                           If editor IsNot Nothing Then
                               edited = editor.CurrentTask
                               editor.cmdCancel.PerformClick()
                               Return True
                           End If
                           Dim popup As TaskReminderPopup = OpenForm(Of TaskReminderPopup)()
                           If popup IsNot Nothing AndAlso popup.taskList.Items.Count > 0 Then
                               popup.taskList.SelectedIndex = 0
                               popup.cmdEdit.PerformClick()
                           End If
                           Return False
                       End Function)
            Assert.IsNotNull(edited, "the Task Editor opened")
            Assert.AreEqual(t.UID, edited.UID)
        Finally
            mainWindow.Close()
            mainWindow.Dispose()
        End Try

        DB4.Instance.Open(_DatabasePath)
        Assert.IsTrue(DB4.Instance.GetTask(t.UID).ReminderShown, "offered once")
    End Sub

#End Region

#Region " Job 42: importance analyzer "

    ''' <summary>
    ''' The analyzer run from the task list: the user goes past the first page, ranks the three
    ''' pairs, and Finish writes importance A, B and C by rank; the list is then sorted by it.
    ''' </summary>
    <Test()> _
    Public Sub Job42_AnalyzerRanksThePairsAndSetsImportance()
        StoredTask("Mow the lawn", Date.MinValue, Date.MinValue)
        StoredTask("Read a book", Date.MinValue, Date.MinValue)
        StoredTask("Fix the roof", Date.MinValue, Date.MinValue)
        Reopen()
        Dim tasks As TaskCollection = MasterList()
        Dim list As TaskTreeList = ShowList(tasks)

        Dim pairs As New ArrayList
        Dim stepNo As Integer = 0
        WhileModal(Sub() Member(list, "btnPrioritize").PerformClick(),
                   Function()
                       Dim frm As TaskSorter = OpenForm(Of TaskSorter)()
                       If frm Is Nothing Then Return False
                       Assert.AreEqual(3, frm.listCurrent.Items.Count)
                       Assert.AreEqual(ActiproSoftware.Wizard.WizardButtonEnabledDefault.True, frm.pageStart.NextButtonEnabled, "two or more tasks let the user go on")
                       Dim nextButton As System.Windows.Forms.Button = WizardButton(frm.wizard1, "Next >")
                       Assert.IsTrue(nextButton.Enabled)
                       nextButton.PerformClick()
                       Assert.IsTrue(frm.pageProcess.Visible)
                       frm.cmdStart.PerformClick()
                       ' The roof beats everything, the lawn beats the book.
                       While frm.cmdTop.Enabled
                           Dim top As String = frm.lblTop.Text
                           Dim bottom As String = frm.lblBottom.Text
                           pairs.Add(top & "/" & bottom)
                           If top = "Fix the roof" OrElse (top = "Mow the lawn" AndAlso bottom = "Read a book") Then
                               frm.cmdTop.PerformClick()
                           Else
                               frm.cmdBottom.PerformClick()
                           End If
                       End While
                       Assert.IsTrue(nextButton.Enabled, "the last pair leads on to the last page")
                       nextButton.PerformClick()
                       Assert.IsTrue(frm.pageEnd.Visible)
                       Assert.AreEqual("Fix the roof", frm.listFixed.Items(0).ToString)
                       WizardButton(frm.wizard1, "Finish").PerformClick()
                       Return True
                   End Function)
        Assert.AreEqual(3, pairs.Count, "each pair once")

        Dim column As DevExpress.XtraTreeList.Columns.TreeListColumn = CType(Member(list, "treeListIimportance"), DevExpress.XtraTreeList.Columns.TreeListColumn)
        Assert.AreEqual(System.Windows.Forms.SortOrder.Ascending, column.SortOrder)

        Reopen()
        Dim stored As TaskCollection = MasterList()
        Assert.AreEqual("A", CType(FindByName(stored, "Fix the roof")(0), Task).Importance)
        Assert.AreEqual("B", CType(FindByName(stored, "Mow the lawn")(0), Task).Importance)
        Assert.AreEqual("C", CType(FindByName(stored, "Read a book")(0), Task).Importance)
    End Sub

    ''' <summary>
    ''' Cancel leaves the importance as it was.
    ''' </summary>
    <Test()> _
    Public Sub Job42_CancelSavesNothing()
        For Each n As String In New String() {"One", "Two", "Three"}
            StoredTask(n, Date.MinValue, Date.MinValue)
        Next
        Reopen()
        Dim tasks As TaskCollection = MasterList()
        Dim list As TaskTreeList = ShowList(tasks)
        WhileModal(Sub() Member(list, "btnPrioritize").PerformClick(),
                   Function()
                       Dim frm As TaskSorter = OpenForm(Of TaskSorter)()
                       If frm Is Nothing Then Return False
                       WizardButton(frm.wizard1, "Next >").PerformClick()
                       frm.cmdStart.PerformClick()
                       frm.cmdTop.PerformClick()
                       WizardButton(frm.wizard1, "Cancel").PerformClick()
                       Return True
                   End Function)
        Reopen()
        For Each x As Task In MasterList()
            Assert.IsNull(x.Importance)
        Next
    End Sub

#End Region

End Class
