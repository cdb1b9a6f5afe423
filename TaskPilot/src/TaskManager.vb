Imports QUAVELOR.TaskPilotPlugin

''' <summary>
''' The task side of the program: the task lists of the folders, editing, quick adding and deleting
''' of tasks, the completion rules (check box, percent, subtasks and parents), the recurrence
''' engine that makes a recurring task's next occurrence, the reminders that are due, and the task
''' list options kept in the application settings.
''' </summary>
Public Class TaskManager

    Private Shared _TaskManager As TaskManager

    ''' <summary>
    ''' The task list of each folder, keyed by folder UID, for the workspace in _Workspace. A new
    ''' workspace (another database) empties it, since its lists hold the objects of the old one.
    ''' </summary>
    Private _TaskCollections As New Hashtable
    Private _Workspace As Workspace

    ''' <summary>
    ''' The tasks whose check box change is being carried out; a change that comes back to one of
    ''' them (completing a task checks it) is not carried out twice.
    ''' </summary>
    Private _CheckChanging As New ArrayList
    ''' <summary>
    ''' The way a check change is being passed on: down to the subtasks or up to the parent. A
    ''' change passed on goes on only the same way, so unchecking a subtask unchecks its parent but
    ''' not, through the parent, the subtask's brothers.
    ''' </summary>
    Private _Cascade As eCascade = eCascade.None

    Private Enum eCascade
        None
        Down
        Up
    End Enum

#Region " Events "

    ''' <summary>
    ''' A task joined a folder's list or the Master List and was stored (quick add, a new task
    ''' saved in the editor, a recurring task's next occurrence); the folder counts change.
    ''' </summary>
    Public Shared Event TaskAdded(ByVal item As Task)
    ''' <summary>
    ''' Tasks were deleted, or a due date or reminder changed, so the task counts of the folders
    ''' and date views must be counted again.
    ''' </summary>
    Public Shared Event RefreshProjectCounter()
    ''' <summary>
    ''' A task was checked or unchecked (completed or reopened).
    ''' </summary>
    Public Shared Event TaskCheckedChanged(ByVal item As Task)
    ''' <summary>
    ''' The task editor stored its values into the task.
    ''' </summary>
    Public Shared Event TaskUpdatedFromEditForm(ByVal item As Task)
    ''' <summary>
    ''' Tasks whose reminder time has come; an open reminder popup adds them to its list.
    ''' </summary>
    Public Shared Event AddTaskReminder(ByVal tasks As ArrayList)

#End Region

#Region " Singleton "

    Public Shared Function Instance() As TaskManager
        If _TaskManager Is Nothing Then
            _TaskManager = New TaskManager
        End If

        Return _TaskManager
    End Function

    ''' <summary>
    ''' The workspace manager is made with this one: GlobalVariables makes the TaskManager before
    ''' any window, so the workspace follows a database change before the windows read it.
    ''' </summary>
    Private Sub New()
        'private constructor for singleton pattern
        WSManager.Instance()
    End Sub

#End Region

#Region " Shared handlers "

    ''' <summary>
    ''' Called by Task.Completed when a completion date is set (not while loading). A task with a
    ''' completion date is a completed task, so it is checked, which runs TaskItemCheckChanged (100%,
    ''' subtasks and parent as the options say). A task checked already stays as it is.
    ''' </summary>
    Public Shared Sub TaskCompletedDateSetHandler(ByVal item As Task)
        If Not item.Checked Then
            item.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Called by Task.Save when the due date or the reminder differs from the one last stored: the
    ''' task moves between the date views, whose counts are refreshed.
    ''' </summary>
    Public Shared Sub TaskChangedHandler()
        RaiseEvent RefreshProjectCounter()
    End Sub

#End Region

#Region " Task lists "

    ''' <summary>
    ''' The task list of a folder, read from the database (DB4.GetTasks) on first use and then kept,
    ''' so every view of the folder edits the same list. Its ProjectUID is the folder's UID, so a
    ''' task added to it (AddNew) joins the folder. With no database open an empty list is returned
    ''' and nothing is kept.
    ''' </summary>
    Public Function GetProjectTasks(ByVal folder As Project) As TaskCollection
        If folder Is Nothing Then Return Nothing

        Dim ws As Workspace = WSManager.Instance.ActiveWorkspace
        If ws Is Nothing Then
            Dim empty As New TaskCollection
            empty.ProjectUID = folder.UID
            Return empty
        End If
        If Not ws Is _Workspace Then
            _TaskCollections.Clear()
            _Workspace = ws
        End If

        Dim tc As TaskCollection = CType(_TaskCollections(folder.UID), TaskCollection)
        If tc Is Nothing Then
            tc = DB4.Instance.GetTasks(folder.UID)
            tc.ProjectUID = folder.UID
            tc.Parent = folder
            _TaskCollections(folder.UID) = tc
        End If
        Return tc
    End Function

    ''' <summary>
    ''' Forgets a folder's list (Project.ClearTasks, a deleted folder); the next GetProjectTasks
    ''' reads it from the database again.
    ''' </summary>
    Public Sub RemoveTaskCollection(ByVal projectUID As String)
        If projectUID Is Nothing Then Return
        _TaskCollections.Remove(projectUID)
    End Sub

    ''' <summary>
    ''' The list a task belongs to: its folder's, or the Master List for a task of no folder.
    ''' Nothing when no database is open or the folder is not in the workspace.
    ''' </summary>
    Friend Function GetTaskCollection(ByVal item As Task) As TaskCollection
        Dim ws As Workspace = WSManager.Instance.ActiveWorkspace
        If ws Is Nothing OrElse item Is Nothing Then Return Nothing

        If item.FolderUID Is Nothing OrElse item.FolderUID.Length = 0 OrElse item.FolderUID = GlobalVariables.UNASSIGNED_KEY Then
            Return ws.UnassignedTasks
        End If

        Dim prj As Project = ws.Projects.GetProject(item.FolderUID)
        If prj Is Nothing Then Return Nothing
        Return GetProjectTasks(prj)
    End Function

#End Region

#Region " Editing and adding "

    ''' <summary>
    ''' Opens the task editor on the task. The editor writes its values into the task, stores it
    ''' (adding a new task to its folder's list) and raises SaveTask, upon which the views hear of
    ''' it through TaskUpdatedFromEditForm. A new task that was stored is announced with TaskAdded.
    ''' </summary>
    Public Sub Edit(ByVal item As Task, ByVal owner As IWin32Window)
        If item Is Nothing Then Return

        Dim wasNew As Boolean = item.IsNew
        Dim frm As New TaskEditor
        AddHandler frm.SaveTask, AddressOf TaskSavedFromEditFormHandler
        Try
            frm.LoadTask(item)
            frm.ShowDialog(owner)
        Finally
            RemoveHandler frm.SaveTask, AddressOf TaskSavedFromEditFormHandler
            frm.Dispose()
        End Try

        ' Task.Save clears IsNew, so a new task still new was not saved (the editor was cancelled).
        If wasNew AndAlso Not item.IsNew Then
            RaiseEvent TaskAdded(item)
        End If
    End Sub

    Private Sub TaskSavedFromEditFormHandler(ByVal item As Task)
        RaiseEvent TaskUpdatedFromEditForm(item)
    End Sub

    ''' <summary>
    ''' Adds a task made elsewhere (an imported Outlook item) without the editor: to the folder's
    ''' list, or to the Master List when no normal folder is given, as a subtask of parentTask when
    ''' one is given, and stores it.
    ''' </summary>
    Public Sub QuickTask(ByVal item As Task, ByVal parentTask As Task, ByVal folder As Project)
        If item Is Nothing Then Return
        Dim ws As Workspace = WSManager.Instance.ActiveWorkspace
        If ws Is Nothing Then Return

        Dim tc As TaskCollection
        ' The task's setters would tell the list of a change to a task it does not hold yet.
        item.UpdatingValues = True
        If folder Is Nothing OrElse folder.SpecialFoldterType <> eSpecialFolderType.None Then
            tc = ws.UnassignedTasks
            item.FolderUID = Nothing
        Else
            tc = GetProjectTasks(folder)
            item.FolderUID = folder.UID
        End If
        If parentTask IsNot Nothing Then
            item.ParentUID = parentTask.UID
        End If
        If item.RowID = 0 AndAlso GlobalVariables.DBSettings IsNot Nothing Then
            item.RowID = GlobalVariables.DBSettings.NewRowID
        End If
        If item.Created Is Nothing Then
            item.Created = Date.Now
        End If
        item.IsNew = True
        item.UpdatingValues = False

        ' The list's insert averages the parent's percent with the new subtask.
        tc.AddExisting(item)
        item.Save()
        RaiseEvent TaskAdded(item)
    End Sub

#End Region

#Region " Deleting "

    ''' <summary>
    ''' Deletes a task from the database with its attachments and links. The task lists call this
    ''' for a task they remove while Deleting is set; the task is out of its list by then.
    ''' </summary>
    Public Sub Delete(ByVal item As Task)
        If item Is Nothing Then Return
        DeleteTask(item)
        RaiseEvent RefreshProjectCounter()
    End Sub

    ''' <summary>
    ''' Deletes every task of a folder that is being deleted (ProjectManager.Delete), with their
    ''' attachments and links, and forgets the folder's list.
    ''' </summary>
    Public Sub DeleteTasksByProjectUID(ByVal projectUID As String)
        If DB4.Instance.Closed Then Return

        Dim tasks As TaskCollection = DB4.Instance.GetTasks(projectUID)
        For Each t As Task In tasks
            DeleteTask(t)
        Next
        RemoveTaskCollection(projectUID)
        RaiseEvent RefreshProjectCounter()
    End Sub

    ''' <summary>
    ''' Attachments and links are keyed by the task's UID, so they go before the task itself.
    ''' </summary>
    Private Sub DeleteTask(ByVal item As Task)
        If DB4.Instance.Closed Then Return
        DocumentManager.Instance.DeleteTaskDocuments(item.UID)
        DB4.Instance.DeleteLinksByParentUID(item.UID)
        item.Delete()
    End Sub

#End Region

#Region " Completion and percent "

    ''' <summary>
    ''' Called by Task.Percent and Task.ParentUID (not while loading): the parent of the task takes
    ''' the average percent of its subtasks (TaskCollection.PercentChangedHandler). The parent's new
    ''' percent comes back here through its own setter, so the change rolls up to the top.
    ''' </summary>
    Public Sub TaskPercentageChangedHandler(ByVal item As Task)
        If item Is Nothing OrElse item.ParentUID Is Nothing Then Return
        Dim tc As TaskCollection = GetTaskCollection(item)
        If tc Is Nothing OrElse tc.Loading Then Return
        tc.PercentChangedHandler(item)
    End Sub

    ''' <summary>
    ''' Called by Task.Checked before the new value is stored, so the task still shows the old state
    ''' and the new one is its opposite. A checked task is 100% done and has a completion date (which
    ''' makes a recurring task's next occurrence); an unchecked one has neither. Then, as the
    ''' options say, the subtasks follow the task, and the parent is checked once all its subtasks
    ''' are, or unchecked with one of them. Subtasks and parents changed here are stored; the task
    ''' itself is stored by whoever changed it.
    ''' </summary>
    Public Sub TaskItemCheckChanged(ByVal item As Task)
        If item Is Nothing OrElse _CheckChanging.Contains(item) Then Return
        _CheckChanging.Add(item)
        Try
            Dim checking As Boolean = Not item.Checked

            If checking Then
                If item.Percent <> 100 Then item.Percent = 100
                If item.Completed = Date.MinValue Then item.Completed = Date.Now
            Else
                If item.Completed <> Date.MinValue Then item.Completed = Date.MinValue
                If item.Percent = 100 Then item.Percent = 0
            End If

            Dim ws As Workspace = WSManager.Instance.ActiveWorkspace
            If ws IsNot Nothing Then
                If _Cascade <> eCascade.Up AndAlso Options.CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED Then
                    Dim before As eCascade = _Cascade
                    _Cascade = eCascade.Down
                    Try
                        For Each child As Task In ws.GetChildTasks(item, False)
                            If child.Checked <> checking Then
                                child.Checked = checking
                                child.Save()
                            End If
                        Next
                    Finally
                        _Cascade = before
                    End Try
                End If

                If _Cascade <> eCascade.Down AndAlso Options.CHECK_PARENT_TASK_WHEN_ALL_CHILDREN_TASKS_ARE_COMPLETED AndAlso item.ParentUID IsNot Nothing Then
                    CheckParent(item, checking)
                End If
            End If

            RaiseEvent TaskCheckedChanged(item)
        Finally
            _CheckChanging.Remove(item)
        End Try
    End Sub

    ''' <summary>
    ''' The parent is checked when the last of its subtasks is checked, and unchecked when one of
    ''' them is unchecked. The subtask being changed still shows its old state, so it is counted
    ''' with its new one.
    ''' </summary>
    Private Sub CheckParent(ByVal item As Task, ByVal checking As Boolean)
        Dim tc As TaskCollection = GetTaskCollection(item)
        If tc Is Nothing Then Return

        Dim parent As Task = Nothing
        For Each t As Task In tc
            If t.UID = item.ParentUID Then
                parent = t
                Exit For
            End If
        Next
        If parent Is Nothing Then Return

        Dim parentChecked As Boolean = checking
        If checking Then
            For Each t As Task In tc
                If Not t Is item AndAlso t.ParentUID IsNot Nothing AndAlso t.ParentUID = parent.UID AndAlso Not t.Checked Then
                    parentChecked = False
                    Exit For
                End If
            Next
        End If

        If parent.Checked <> parentChecked Then
            Dim before As eCascade = _Cascade
            _Cascade = eCascade.Up
            Try
                parent.Checked = parentChecked
                parent.Save()
            Finally
                _Cascade = before
            End Try
        End If
    End Sub

#End Region

#Region " Reminders "

    ''' <summary>
    ''' The tasks whose reminder time has come by reminderDate and that were not offered yet
    ''' (DB4.GetReminderTasks). Each is marked shown and stored, so it is offered once; a snooze
    ''' clears the mark. They are raised with AddTaskReminder, so an open reminder popup lists them,
    ''' and returned for the popup that the caller opens when none is open. Nothing is selected
    ''' while no database is open.
    ''' </summary>
    Public Function CheckReminders(ByVal reminderDate As DateTime) As ArrayList
        Dim tasks As New ArrayList
        If DB4.Instance.Closed Then Return tasks

        Dim due As TaskCollection = DB4.Instance.GetReminderTasks(reminderDate)
        If due Is Nothing Then Return tasks

        For Each t As Task In due
            t.ReminderShown = True
            DB4.Instance.Save(t)
            tasks.Add(t)
        Next

        If tasks.Count <> 0 Then
            RaiseEvent AddTaskReminder(tasks)
        End If
        Return tasks
    End Function

#End Region

#Region " Recurrence "

    ''' <summary>
    ''' The next occurrence of a recurring task, or Nothing when the recurrence has ended: after the
    ''' last of its occurrences (Occurences counts down with each one) or past its end date. The
    ''' task stands for the occurrence on its due date (or, without one, on the recurrence's start
    ''' date). A regenerating pattern counts from the completion date instead, or from today for a
    ''' task not completed. The new task copies the task's subject, folder, parent, texts, category,
    ''' owner, status, priority and formatting; its due date keeps the time of day, and its start
    ''' date and reminder move with it. It is new, not done and not stored: the task raises
    ''' RecurringTaskCreated with it, and this manager then puts it in its list and stores it.
    ''' </summary>
    Public Function GetNextRecurringTask(ByVal item As Task) As Task
        If item Is Nothing OrElse item.RecurrenceInfo Is Nothing Then Return Nothing
        Dim info As RecurringInfo = item.RecurrenceInfo

        If info.Range = eRecurrenceRange.NumberOfOccurences AndAlso info.Occurences <= 1 Then Return Nothing

        Dim current As Date
        If item.DueDate <> Date.MinValue Then
            current = item.DueDate
        ElseIf info.StartDate <> Date.MinValue Then
            current = info.StartDate
        Else
            current = Date.Today
        End If

        Dim completedOn As Date = item.Completed
        If completedOn = Date.MinValue Then completedOn = Date.Now

        Dim nextDate As Date
        Select Case info.RecurrenceType
            Case eRecurrenceType.Daily
                If info.Daily Is Nothing Then Return Nothing
                nextDate = NextDailyDate(info.Daily, current.Date, completedOn.Date)
            Case eRecurrenceType.Weekly
                If info.Weekly Is Nothing Then Return Nothing
                nextDate = NextWeeklyDate(info.Weekly, current.Date, completedOn.Date)
            Case eRecurrenceType.Monthly
                If info.Monthly Is Nothing Then Return Nothing
                nextDate = NextMonthlyDate(info.Monthly, current.Date, completedOn.Date)
            Case eRecurrenceType.Yearly
                If info.Yearly Is Nothing Then Return Nothing
                nextDate = NextYearlyDate(info.Yearly, current.Date, completedOn.Date)
            Case Else
                Return Nothing
        End Select

        If info.Range = eRecurrenceRange.EndByDate AndAlso nextDate.Date > info.EndDate.Date Then Return Nothing

        Dim nextDue As Date = nextDate.Date
        If item.DueDate <> Date.MinValue Then nextDue = nextDue.Add(item.DueDate.TimeOfDay)
        Dim shift As TimeSpan = nextDue - current

        Dim nextInfo As RecurringInfo = CType(info.Clone(), RecurringInfo)
        nextInfo.StartDate = nextDue.Date
        If info.Range = eRecurrenceRange.NumberOfOccurences Then
            nextInfo.Occurences = info.Occurences - 1
        End If

        Dim newTask As New Task
        With newTask
            ' Filled as a loaded task, so no setter reaches a list or the manager's handlers.
            .LoadingExisting = True
            .Name = item.Name
            .FolderUID = item.FolderUID
            .ParentUID = item.ParentUID
            .Priority = item.Priority
            .Importance = item.Importance
            .CategoryUID = item.CategoryUID
            .Owner = item.Owner
            .Status = item.Status
            .Flag = item.Flag
            .Notes = item.Notes
            .RTFNotes = item.RTFNotes
            .Description = item.Description
            .RTFDescription = item.RTFDescription
            .Bold = item.Bold
            .Italic = item.Italic
            .ForeColorValue = item.ForeColorValue
            .BackColorValue = item.BackColorValue
            .CustomImage = item.CustomImage
            .ImageIndex = item.ImageIndex
            .DisableAutoRegenRecurring = item.DisableAutoRegenRecurring
            .DueDate = nextDue
            If item.StartDate <> Date.MinValue Then .StartDate = item.StartDate.Add(shift)
            If item.Reminder <> Date.MinValue Then .Reminder = item.Reminder.Add(shift)
            .ReminderShown = False
            .RecurrenceInfo = nextInfo
            .Created = Date.Now
            If GlobalVariables.DBSettings IsNot Nothing Then .RowID = GlobalVariables.DBSettings.NewRowID
            .IsNew = True
            .LoadingExisting = False
            ' Marked changed, without telling a list, so the first EndEdit or Save stores it.
            .UpdatingValues = True
            .Modified = CDate(.Created)
            .UpdatingValues = False
        End With

        item.RecurrenceGenerated = True
        JoinRecurringTaskList(item)
        Return newTask
    End Function

    ''' <summary>
    ''' The task raises RecurringTaskCreated for the occurrence made from it and for the copies of
    ''' its subtasks; each new task goes into its list and is stored. Removing first keeps a single
    ''' subscription however often a task recurs.
    ''' </summary>
    Private Sub JoinRecurringTaskList(ByVal item As Task)
        RemoveHandler item.RecurringTaskCreated, AddressOf RecurringTaskCreatedHandler
        AddHandler item.RecurringTaskCreated, AddressOf RecurringTaskCreatedHandler
    End Sub

    Private Sub RecurringTaskCreatedHandler(ByVal oldTask As Task, ByVal newTask As Task)
        Dim tc As TaskCollection = GetTaskCollection(newTask)
        If tc IsNot Nothing AndAlso tc.IndexOf(newTask) < 0 Then
            tc.RecurringTaskAddedHandler(oldTask, newTask)
        End If
        newTask.Save()
        RaiseEvent TaskAdded(newTask)
    End Sub

    ''' <summary>
    ''' Every Interval days, every weekday (Monday to Friday), or RegenNewTaskInterval days after
    ''' the completion.
    ''' </summary>
    Private Function NextDailyDate(ByVal daily As DailyRecurring, ByVal current As Date, ByVal completedOn As Date) As Date
        If daily.IsRegenNewTask Then
            Return completedOn.AddDays(AtLeastOne(daily.RegenNewTaskInterval))
        End If

        If daily.EveryWeekday Then
            Dim d As Date = current.AddDays(1)
            While d.DayOfWeek = DayOfWeek.Saturday OrElse d.DayOfWeek = DayOfWeek.Sunday
                d = d.AddDays(1)
            End While
            Return d
        End If

        Return current.AddDays(AtLeastOne(daily.Interval))
    End Function

    ''' <summary>
    ''' The next checked weekday: later in the same week, else in the week Interval weeks on; or
    ''' RegenNewTaskInterval weeks after the completion. A current date that is no checked day (a
    ''' due date moved by hand) goes to the first checked day after it, as RecurrenceEditor places
    ''' the first occurrence.
    ''' </summary>
    Private Function NextWeeklyDate(ByVal weekly As WeeklyRecurring, ByVal current As Date, ByVal completedOn As Date) As Date
        If weekly.IsRegenNewTask Then
            Return completedOn.AddDays(7 * AtLeastOne(weekly.RegenNewTaskInterval))
        End If

        Dim weeks As Integer = AtLeastOne(weekly.Interval)
        If Not IsSelectedDay(weekly, current) Then
            For i As Integer = 1 To 7
                If IsSelectedDay(weekly, current.AddDays(i)) Then Return current.AddDays(i)
            Next
            Return current.AddDays(7 * weeks)
        End If

        ' Saturday ends a week, so the search starts on the Sunday of the week Interval weeks on.
        If current.DayOfWeek = DayOfWeek.Saturday Then
            Return GetNextDayForSelectedDaysOfWeek(weekly, current.AddDays(1 + 7 * (weeks - 1)), weeks)
        End If
        Return GetNextDayForSelectedDaysOfWeek(weekly, current.AddDays(1), weeks)
    End Function

    ''' <summary>
    ''' The first checked weekday on or after startDate within startDate's week (weeks run Sunday
    ''' to Saturday); when none is left in that week, the first checked weekday of the week interval
    ''' weeks later. RecurrenceEditor compares it with the end date to find whether any occurrence
    ''' falls in the range. With no day checked the date interval weeks on is returned.
    ''' </summary>
    Public Function GetNextDayForSelectedDaysOfWeek(ByVal weekly As WeeklyRecurring, ByVal startDate As Date, ByVal interval As Integer) As Date
        Dim weeks As Integer = AtLeastOne(interval)
        Dim d As Date = startDate.Date
        Do
            If IsSelectedDay(weekly, d) Then Return d
            If d.DayOfWeek = DayOfWeek.Saturday Then Exit Do
            d = d.AddDays(1)
        Loop

        Dim sunday As Date = startDate.Date.AddDays(-CInt(startDate.DayOfWeek)).AddDays(7 * weeks)
        For i As Integer = 0 To 6
            If IsSelectedDay(weekly, sunday.AddDays(i)) Then Return sunday.AddDays(i)
        Next
        Return startDate.Date.AddDays(7 * weeks)
    End Function

    Private Function IsSelectedDay(ByVal weekly As WeeklyRecurring, ByVal d As Date) As Boolean
        Select Case d.DayOfWeek
            Case DayOfWeek.Sunday : Return weekly.Sunday
            Case DayOfWeek.Monday : Return weekly.Monday
            Case DayOfWeek.Tuesday : Return weekly.Tuesday
            Case DayOfWeek.Wednesday : Return weekly.Wednesday
            Case DayOfWeek.Thursday : Return weekly.Thursday
            Case DayOfWeek.Friday : Return weekly.Friday
            Case Else : Return weekly.Saturday
        End Select
    End Function

    ''' <summary>
    ''' Day DayNumber every Interval months (a day past the month's end falls on its last day), a
    ''' named date every Interval months moved by PlusMinusDays, or RegenNewTaskInterval months
    ''' after the completion. A current date off the pattern goes to the first date of the pattern
    ''' after it.
    ''' </summary>
    Private Function NextMonthlyDate(ByVal monthly As MonthlyRecurring, ByVal current As Date, ByVal completedOn As Date) As Date
        If monthly.IsRegenNewTask Then
            Return completedOn.AddMonths(AtLeastOne(monthly.RegenNewTaskInterval))
        End If

        Dim months As Integer = AtLeastOne(monthly.Interval)
        If monthly.IsNamedDate Then
            ' The named date is found from the date before its move by PlusMinusDays.
            Dim anchor As Date = current.AddDays(-monthly.PlusMinusDays)
            Dim inMonth As Date = GetMonthlyDateByNamedDate(anchor, monthly.NamedDateValue, monthly.NamedDateIncrement, 0)
            Dim named As Date
            If inMonth = anchor Then
                named = GetMonthlyDateByNamedDate(anchor, monthly.NamedDateValue, monthly.NamedDateIncrement, months)
            ElseIf inMonth > anchor Then
                named = inMonth
            Else
                named = GetMonthlyDateByNamedDate(anchor, monthly.NamedDateValue, monthly.NamedDateIncrement, 1)
            End If
            Return named.AddDays(monthly.PlusMinusDays)
        End If

        Dim day As Integer = monthly.DayNumber
        If day < 1 Then day = current.Day
        Dim thisMonth As Date = DayOfMonth(current.Year, current.Month, day)
        If thisMonth = current Then
            Dim first As Date = New Date(current.Year, current.Month, 1).AddMonths(months)
            Return DayOfMonth(first.Year, first.Month, day)
        ElseIf thisMonth > current Then
            Return thisMonth
        End If
        Dim following As Date = New Date(current.Year, current.Month, 1).AddMonths(1)
        Return DayOfMonth(following.Year, following.Month, day)
    End Function

    ''' <summary>
    ''' Every year on day Interval of month MonthNumber, on a named date of that month, or
    ''' RegenNewTaskInterval years after the completion: the first such date after the current one.
    ''' </summary>
    Private Function NextYearlyDate(ByVal yearly As YearlyRecurring, ByVal current As Date, ByVal completedOn As Date) As Date
        If yearly.IsRegenNewTask Then
            Return completedOn.AddYears(AtLeastOne(yearly.RegenNewTaskInterval))
        End If

        Dim month As Integer = yearly.MonthNumber
        If month < 1 OrElse month > 12 Then month = current.Month

        If yearly.IsNamedDate Then
            Dim inYear As Date = NamedDate(current.Year, month, yearly.NamedDateValue, yearly.NamedDateIncrement)
            If inYear > current Then Return inYear
            Return GetYearlyDateByNamedDate(current, yearly.NamedDateValue, yearly.NamedDateIncrement, month)
        End If

        Dim day As Integer = yearly.Interval
        If day < 1 Then day = current.Day
        Dim thisYear As Date = DayOfMonth(current.Year, month, day)
        If thisYear > current Then Return thisYear
        Return DayOfMonth(current.Year + 1, month, day)
    End Function

    ''' <summary>
    ''' The named date ("the second Tuesday", "the last weekday") of the month monthOffset months
    ''' after the month of the given date; offset 0 is that month itself.
    ''' </summary>
    Public Function GetMonthlyDateByNamedDate(ByVal dte As Date, ByVal value As eRecurrenceNamedDateValue, ByVal increment As eRecurrenceNamedDateIncrement, ByVal monthOffset As Integer) As Date
        Dim first As Date = New Date(dte.Year, dte.Month, 1).AddMonths(monthOffset)
        Return NamedDate(first.Year, first.Month, value, increment)
    End Function

    ''' <summary>
    ''' The named date in the given month (1 to 12) of the year after the given date's year: the
    ''' occurrence that follows one falling in the given date's year. RecurrenceEditor passes the
    ''' start date a year back for this year's date, and the start date itself for next year's.
    ''' </summary>
    Public Function GetYearlyDateByNamedDate(ByVal dte As Date, ByVal value As eRecurrenceNamedDateValue, ByVal increment As eRecurrenceNamedDateIncrement, ByVal month As Integer) As Date
        If month < 1 OrElse month > 12 Then month = dte.Month
        Return NamedDate(dte.Year + 1, month, value, increment)
    End Function

    ''' <summary>
    ''' The first to fourth, or the last, day of the month of the named kind: any day, a weekday
    ''' (Monday to Friday), a weekend day, or one day of the week (Sunday = 3 to Saturday = 9).
    ''' </summary>
    Private Function NamedDate(ByVal year As Integer, ByVal month As Integer, ByVal value As eRecurrenceNamedDateValue, ByVal increment As eRecurrenceNamedDateIncrement) As Date
        Dim first As New Date(year, month, 1)
        Dim last As Date = first.AddMonths(1).AddDays(-1)

        If increment = eRecurrenceNamedDateIncrement.Last Then
            Dim d As Date = last
            While d > first AndAlso Not IsNamedDay(d, value)
                d = d.AddDays(-1)
            End While
            Return d
        End If

        Dim wanted As Integer = CInt(increment) + 1
        If wanted < 1 OrElse wanted > 4 Then wanted = 1
        Dim found As Integer = 0
        Dim day As Date = first
        While day <= last
            If IsNamedDay(day, value) Then
                found += 1
                If found = wanted Then Return day
            End If
            day = day.AddDays(1)
        End While
        Return last
    End Function

    Private Function IsNamedDay(ByVal d As Date, ByVal value As eRecurrenceNamedDateValue) As Boolean
        Select Case value
            Case eRecurrenceNamedDateValue.Weekday
                Return d.DayOfWeek <> DayOfWeek.Saturday AndAlso d.DayOfWeek <> DayOfWeek.Sunday
            Case eRecurrenceNamedDateValue.Weekend_day
                Return d.DayOfWeek = DayOfWeek.Saturday OrElse d.DayOfWeek = DayOfWeek.Sunday
            Case eRecurrenceNamedDateValue.Sunday To eRecurrenceNamedDateValue.Saturday
                Return CInt(d.DayOfWeek) = CInt(value) - CInt(eRecurrenceNamedDateValue.Sunday)
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' The day of the month, or the month's last day for a day number past its end (31 in April
    ''' gives the 30th).
    ''' </summary>
    Private Function DayOfMonth(ByVal year As Integer, ByVal month As Integer, ByVal day As Integer) As Date
        Return New Date(year, month, Math.Min(day, Date.DaysInMonth(year, month)))
    End Function

    ''' <summary>
    ''' An interval of 0 (a pattern stored without one) means 1.
    ''' </summary>
    Private Function AtLeastOne(ByVal interval As Integer) As Integer
        If interval < 1 Then Return 1
        Return interval
    End Function

#End Region

#Region " Options "

    ''' <summary>
    ''' The task list layout (a file of the Layouts folder, without its extension).
    ''' </summary>
    Public Property AppearanceStyle() As String
        Get
            Return CStr([Global].applicationSettings.DefaultItem("TASK_TREE_STYLE", String.Empty))
        End Get
        Set(ByVal Value As String)
            [Global].applicationSettings.Item("TASK_TREE_STYLE") = Value
        End Set
    End Property

    Public Property AlternatingRows() As Boolean
        Get
            Return CBool([Global].applicationSettings.DefaultItem("USE_ALTERNATING_ROWS", True))
        End Get
        Set(ByVal Value As Boolean)
            [Global].applicationSettings.Item("USE_ALTERNATING_ROWS") = Value
        End Set
    End Property

    ''' <summary>
    ''' Tasks are edited in the cells of the task list.
    ''' </summary>
    Public Property InlineEditing() As Boolean
        Get
            Return CBool([Global].applicationSettings.DefaultItem("INLINE_EDIT_TASKS", False))
        End Get
        Set(ByVal Value As Boolean)
            [Global].applicationSettings.Item("INLINE_EDIT_TASKS") = Value
        End Set
    End Property

    ''' <summary>
    ''' Completed tasks are struck out, one of the actions of SetTaskCompletedActions.
    ''' </summary>
    Public Property LineOutChecked() As Boolean
        Get
            Return CBool([Global].applicationSettings.DefaultItem("LINE_OUT_CHECKED_ITEMS", True))
        End Get
        Set(ByVal Value As Boolean)
            [Global].applicationSettings.Item("LINE_OUT_CHECKED_ITEMS") = Value
        End Set
    End Property

    ''' <summary>
    ''' Completed tasks are shown in gray, one of the actions of SetTaskCompletedActions.
    ''' </summary>
    Public Property GrayChecked() As Boolean
        Get
            Return CBool([Global].applicationSettings.DefaultItem("GRAY_CHECKED_ITEMS", True))
        End Get
        Set(ByVal Value As Boolean)
            [Global].applicationSettings.Item("GRAY_CHECKED_ITEMS") = Value
        End Set
    End Property

    ''' <summary>
    ''' "Perform these actions when Task is checked as Completed": whether LineOutChecked and
    ''' GrayChecked apply.
    ''' </summary>
    Public Property SetTaskCompletedActions() As Boolean
        Get
            Return CBool([Global].applicationSettings.DefaultItem("PERFORM_TASK_COMPLETED_FUNCTIONS", True))
        End Get
        Set(ByVal Value As Boolean)
            [Global].applicationSettings.Item("PERFORM_TASK_COMPLETED_FUNCTIONS") = Value
        End Set
    End Property

    ''' <summary>
    ''' Overdue tasks are shown in red.
    ''' </summary>
    Public Property FlagOverdue() As Boolean
        Get
            Return CBool([Global].applicationSettings.DefaultItem("FLAG_OVERDUE_TASKS", True))
        End Get
        Set(ByVal Value As Boolean)
            [Global].applicationSettings.Item("FLAG_OVERDUE_TASKS") = Value
        End Set
    End Property

#End Region

End Class
