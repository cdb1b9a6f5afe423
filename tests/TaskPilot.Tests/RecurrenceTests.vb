''' <summary>
''' The recurrence engine of TaskManager: the next occurrence of each pattern of RecurringInfo, the
''' end of a recurrence (after its occurrences, past its end date), and the named-date functions
''' RecurrenceEditor uses. Tasks are made in memory; no database is needed.
''' </summary>
<TestFixture()> _
Public Class RecurrenceTests

#Region " Helpers "

    Private Function Manager() As TaskManager
        Return TaskManager.Instance
    End Function

    ''' <summary>
    ''' A task due on the given date (09:30), recurring as info says, with no end.
    ''' </summary>
    Private Function RecurringTask(ByVal due As Date, ByVal info As RecurringInfo) As Task
        Dim t As New Task
        t.Name = "Water the plants"
        ' due.Date drops any time of day before 9.5 hours are added, so every task starts at
        ' 09:30. NextDue compares only the date part, so this time never decides an assertion.
        t.DueDate = due.Date.AddHours(9.5)
        t.RecurrenceInfo = info
        Return t
    End Function

    ''' <summary>
    ''' Every pattern starts with Range = NoEndDate, so a recurrence ends only where a test sets
    ''' Range itself, as EndsPastTheEndDate does.
    ''' </summary>
    Private Function Info(ByVal type As eRecurrenceType) As RecurringInfo
        Dim r As New RecurringInfo
        r.RecurrenceType = type
        r.Range = eRecurrenceRange.NoEndDate
        Return r
    End Function

    Private Function Daily(ByVal d As DailyRecurring) As RecurringInfo
        Dim r As RecurringInfo = Info(eRecurrenceType.Daily)
        r.Daily = d
        Return r
    End Function

    ''' <summary>
    ''' IsXamountOfDays selects the checked-days mode, unlike IsRegenNewTask in
    ''' WeeklyRegeneratedCountsWeeksFromTheCompletion. Each listed day only sets its flag to True,
    ''' so a repeated day changes nothing, and an empty list leaves no day checked.
    ''' </summary>
    Private Function Weekly(ByVal interval As Integer, ByVal ParamArray days() As DayOfWeek) As RecurringInfo
        Dim w As New WeeklyRecurring
        w.IsXamountOfDays = True
        w.Interval = interval
        For Each d As DayOfWeek In days
            Select Case d
                Case DayOfWeek.Sunday : w.Sunday = True
                Case DayOfWeek.Monday : w.Monday = True
                Case DayOfWeek.Tuesday : w.Tuesday = True
                Case DayOfWeek.Wednesday : w.Wednesday = True
                Case DayOfWeek.Thursday : w.Thursday = True
                Case DayOfWeek.Friday : w.Friday = True
                Case DayOfWeek.Saturday : w.Saturday = True
            End Select
        Next
        Dim r As RecurringInfo = Info(eRecurrenceType.Weekly)
        r.Weekly = w
        Return r
    End Function

    ''' <summary>
    ''' The IsNotNull check makes an ended recurrence fail with a message rather than a
    ''' NullReferenceException on n.DueDate. Only the date is returned, so the 09:30 time and any
    ''' completion time drop out of comparisons.
    ''' </summary>
    Private Function NextDue(ByVal t As Task) As Date
        Dim n As Task = Manager.GetNextRecurringTask(t)
        Assert.IsNotNull(n, "the recurrence ended")
        Return n.DueDate.Date
    End Function

    ''' <summary>
    ''' The completion date is set as a loaded value, so only the date counts, not the check-box
    ''' rules that a user's completion runs.
    ''' </summary>
    Private Sub CompletedOn(ByVal t As Task, ByVal d As Date)
        ' LoadingExisting is set back to False afterwards so the task is not left flagged as
        ' loading.
        t.LoadingExisting = True
        t.Completed = d
        t.LoadingExisting = False
    End Sub

#End Region

#Region " Daily "

    <Test()> _
    Public Sub DailyEveryWeekdaySkipsTheWeekend()
        Dim d As New DailyRecurring
        d.EveryWeekday = True
        ' Friday 13 March 2026 is followed by Monday 16 March.
        Assert.AreEqual(#3/16/2026#, NextDue(RecurringTask(#3/13/2026#, Daily(d))))
    End Sub

    <Test()> _
    Public Sub DailyRegeneratedCountsFromTheCompletion()
        Dim d As New DailyRecurring
        ' In regenerate mode the interval counts from the completion: 20 March plus 2 days is 22
        ' March, whatever the original due date of 10 March.
        d.IsRegenNewTask = True
        d.RegenNewTaskInterval = 2
        Dim t As Task = RecurringTask(#3/10/2026#, Daily(d))
        CompletedOn(t, #3/20/2026 4:00:00 PM#)
        Assert.AreEqual(#3/22/2026#, NextDue(t))
    End Sub

#End Region

#Region " Weekly "

    <Test()> _
    Public Sub WeeklyOnCheckedDaysEveryTwoWeeks()
        Dim r As RecurringInfo = Weekly(2, DayOfWeek.Monday, DayOfWeek.Thursday)
        ' Monday 2 March goes to Thursday of the same week; Thursday 5 March to Monday two weeks on.
        Assert.AreEqual(#3/5/2026#, NextDue(RecurringTask(#3/2/2026#, r)))
        Assert.AreEqual(#3/16/2026#, NextDue(RecurringTask(#3/5/2026#, r)))
    End Sub

    <Test()> _
    Public Sub WeeklyFromSaturdayGoesToTheNextWeek()
        Assert.AreEqual(#3/14/2026#, NextDue(RecurringTask(#3/7/2026#, Weekly(1, DayOfWeek.Saturday))))
    End Sub

    <Test()> _
    Public Sub WeeklyRegeneratedCountsWeeksFromTheCompletion()
        Dim w As New WeeklyRecurring
        w.IsRegenNewTask = True
        ' One week after the completion on Wednesday 4 March is 11 March; the due date of Monday 2
        ' March plays no part.
        w.RegenNewTaskInterval = 1
        Dim r As RecurringInfo = Info(eRecurrenceType.Weekly)
        r.Weekly = w
        Dim t As Task = RecurringTask(#3/2/2026#, r)
        CompletedOn(t, #3/4/2026#)
        Assert.AreEqual(#3/11/2026#, NextDue(t))
    End Sub

    <Test()> _
    Public Sub NextDayForSelectedDaysOfWeek()
        ' Only the day flags of the built RecurringInfo are used here; the interval passed to the
        ' call is the third argument.
        Dim monFri As WeeklyRecurring = Weekly(1, DayOfWeek.Monday, DayOfWeek.Friday).Weekly
        ' On or after the date, within its week.
        Assert.AreEqual(#3/2/2026#, Manager.GetNextDayForSelectedDaysOfWeek(monFri, #3/2/2026#, 1))
        Assert.AreEqual(#3/6/2026#, Manager.GetNextDayForSelectedDaysOfWeek(monFri, #3/4/2026#, 1))
        ' None left in the week of Saturday 7 March: the week two weeks on.
        Dim monday As WeeklyRecurring = Weekly(2, DayOfWeek.Monday).Weekly
        Assert.AreEqual(#3/16/2026#, Manager.GetNextDayForSelectedDaysOfWeek(monday, #3/7/2026#, 2))
    End Sub

#End Region

#Region " Monthly "

    <Test()> _
    Public Sub MonthlyDayNumberFallsOnTheLastDayOfShortMonths()
        Dim m As New MonthlyRecurring
        ' DayNumber 31 is kept from the pattern, not from the due date. From 31 January it falls
        ' to 28 February, the last day of that month. From 28 February it goes back to 31 March,
        ' not to 28 March.
        m.IsDayNumber = True
        m.DayNumber = 31
        m.Interval = 1
        Dim r As RecurringInfo = Info(eRecurrenceType.Monthly)
        r.Monthly = m
        Assert.AreEqual(#2/28/2026#, NextDue(RecurringTask(#1/31/2026#, r)))
        Assert.AreEqual(#3/31/2026#, NextDue(RecurringTask(#2/28/2026#, r)))
    End Sub

    <Test()> _
    Public Sub MonthlyNamedDateEveryTwoMonths()
        Dim m As New MonthlyRecurring
        m.IsNamedDate = True
        m.NamedDateIncrement = eRecurrenceNamedDateIncrement.Second
        m.NamedDateValue = eRecurrenceNamedDateValue.Tuesday
        m.Interval = 2
        Dim r As RecurringInfo = Info(eRecurrenceType.Monthly)
        r.Monthly = m
        ' The second Tuesday of March 2026, then of May 2026.
        Assert.AreEqual(#5/12/2026#, NextDue(RecurringTask(#3/10/2026#, r)))
    End Sub

    <Test()> _
    Public Sub MonthlyNamedDateMovedByDays()
        Dim m As New MonthlyRecurring
        ' Last weekday plus PlusMinusDays, one month on. The due date of 1 February is itself
        ' January's occurrence, so the next one is taken from February.
        m.IsNamedDate = True
        m.NamedDateIncrement = eRecurrenceNamedDateIncrement.Last
        m.NamedDateValue = eRecurrenceNamedDateValue.Weekday
        m.Interval = 1
        m.PlusMinusDays = 2
        Dim r As RecurringInfo = Info(eRecurrenceType.Monthly)
        r.Monthly = m
        ' Two days after the last weekday of January (Friday 30th) is 1 February; of February
        ' (Friday 27th), 1 March.
        Assert.AreEqual(#3/1/2026#, NextDue(RecurringTask(#2/1/2026#, r)))
    End Sub

    <Test()> _
    Public Sub MonthlyRegeneratedCountsMonthsFromTheCompletion()
        Dim m As New MonthlyRecurring
        ' One month after the completion on 20 March is 20 April; the due date of 10 March is not
        ' used.
        m.IsRegenNewTask = True
        m.RegenNewTaskInterval = 1
        Dim r As RecurringInfo = Info(eRecurrenceType.Monthly)
        r.Monthly = m
        Dim t As Task = RecurringTask(#3/10/2026#, r)
        CompletedOn(t, #3/20/2026#)
        Assert.AreEqual(#4/20/2026#, NextDue(t))
    End Sub

    <Test()> _
    Public Sub MonthlyDateByNamedDate()
        ' Each call starts from 20 March 2026. The weekend days of March are Sunday 1, Saturday 7
        ' and Sunday 8, so the third is the 8th. The first weekday is Monday 2 and the fourth day
        ' is the 4th. With a last argument of 1 the result moves one month on: April's Fridays are
        ' the 3rd, 10th, 17th and 24th, so the last is 24 April.
        Assert.AreEqual(#3/8/2026#, Manager.GetMonthlyDateByNamedDate(#3/20/2026#, eRecurrenceNamedDateValue.Weekend_day, eRecurrenceNamedDateIncrement.Third, 0))
        Assert.AreEqual(#3/2/2026#, Manager.GetMonthlyDateByNamedDate(#3/20/2026#, eRecurrenceNamedDateValue.Weekday, eRecurrenceNamedDateIncrement.First, 0))
        Assert.AreEqual(#3/4/2026#, Manager.GetMonthlyDateByNamedDate(#3/20/2026#, eRecurrenceNamedDateValue.Day, eRecurrenceNamedDateIncrement.Fourth, 0))
        Assert.AreEqual(#4/24/2026#, Manager.GetMonthlyDateByNamedDate(#3/20/2026#, eRecurrenceNamedDateValue.Friday, eRecurrenceNamedDateIncrement.Last, 1))
    End Sub

#End Region

#Region " Yearly "

    <Test()> _
    Public Sub YearlyDayOfMonth()
        Dim y As New YearlyRecurring
        ' The test sets MonthNumber 2 and Interval 29 and starts on 29 February 2024. It expects
        ' 28 February 2025, the last day of that February, because 2025 has no 29th.
        y.IsMonth = True
        y.MonthNumber = 2
        y.Interval = 29
        Dim r As RecurringInfo = Info(eRecurrenceType.Yearly)
        r.Yearly = y
        Assert.AreEqual(#2/28/2025#, NextDue(RecurringTask(#2/29/2024#, r)))
    End Sub

    <Test()> _
    Public Sub YearlyNamedDate()
        Dim y As New YearlyRecurring
        y.IsNamedDate = True
        ' 7 September 2026 is the first Monday of that September, since the 1st is a Tuesday. A
        ' year on, 1 September 2027 is a Wednesday, so the first Monday is the 6th. No Interval is
        ' set on this pattern.
        y.MonthNumber = 9
        y.NamedDateIncrement = eRecurrenceNamedDateIncrement.First
        y.NamedDateValue = eRecurrenceNamedDateValue.Monday
        Dim r As RecurringInfo = Info(eRecurrenceType.Yearly)
        r.Yearly = y
        Assert.AreEqual(#9/6/2027#, NextDue(RecurringTask(#9/7/2026#, r)))
    End Sub

    <Test()> _
    Public Sub YearlyRegeneratedCountsYearsFromTheCompletion()
        Dim y As New YearlyRecurring
        ' One year after the completion on 20 March 2026 is 20 March 2027; the due date of 10
        ' March is not used.
        y.IsRegenNewTask = True
        y.RegenNewTaskInterval = 1
        Dim r As RecurringInfo = Info(eRecurrenceType.Yearly)
        r.Yearly = y
        Dim t As Task = RecurringTask(#3/10/2026#, r)
        CompletedOn(t, #3/20/2026#)
        Assert.AreEqual(#3/20/2027#, NextDue(t))
    End Sub

    <Test()> _
    Public Sub YearlyDateByNamedDateIsInTheFollowingYear()
        ' Even from March, which is before November, the tests expect the following year. 1
        ' November 2027 is a Monday, so its Thursdays are the 4th, 11th, 18th and 25th, and the
        ' fourth is 25 November.
        Assert.AreEqual(#11/25/2027#, Manager.GetYearlyDateByNamedDate(#3/20/2026#, eRecurrenceNamedDateValue.Thursday, eRecurrenceNamedDateIncrement.Fourth, 11))
    End Sub

#End Region

#Region " Range "

    <Test()> _
    Public Sub EndsPastTheEndDate()
        Dim d As New DailyRecurring
        d.IsXamountOfDays = True
        ' Every 7 days from 10 March gives 17 March, which is on or before the end date of 20
        ' March, so a task is returned. The next would be 24 March, past the end date, so Nothing
        ' is expected.
        d.Interval = 7
        Dim r As RecurringInfo = Daily(d)
        r.Range = eRecurrenceRange.EndByDate
        r.EndDate = #3/20/2026#

        ' GetNextRecurringTask is called directly rather than through NextDue, because the second
        ' call must be allowed to return Nothing.
        Dim second As Task = Manager.GetNextRecurringTask(RecurringTask(#3/10/2026#, r))
        Assert.AreEqual(#3/17/2026#, second.DueDate.Date)
        Assert.IsNull(Manager.GetNextRecurringTask(second))
    End Sub

#End Region

End Class
