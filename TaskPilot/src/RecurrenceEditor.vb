''' <summary>
''' Edits a task's recurrence pattern in a dialog and writes the result into a RecurringInfo object.
''' The caller passes the existing pattern and a default start date through LoadRecurrence before
''' the form loads; the Load handler then copies them into the controls. One of four stacked daily,
''' weekly, monthly or yearly panels is visible at a time, chosen by the recurrence-type option. On
''' OK the end date is checked against the start date, the chosen panel's settings are copied into
''' the object, and the start date is moved forward to the first date that fits the pattern. The
''' caller reads the result from RecurrenceInfoItem, and Remove closes with DialogResult.Abort.
''' </summary>
Public Class RecurrenceEditor

#Region "Variables"

    ''' <summary>
    ''' True until the Load handler finishes, so the end-date and occurrence-count change handlers
    ''' do not switch the range option while the controls are being filled.
    ''' </summary>
    Private _Loading As Boolean = True

    ''' <summary>
    ''' The pattern being edited, or Nothing for a new one. OK changes this object in place, so a
    ''' caller that passed its own instance sees the changes.
    ''' </summary>
    Private _RecurInfo As RecurringInfo

    ''' <summary>
    ''' Start date from LoadRecurrence, used only when no pattern was passed; DateTime.MinValue
    ''' means none was given.
    ''' </summary>
    Private _startDate As DateTime

#End Region

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Both pickers default to today so the date checks in OK and the two-month default end
        ' date always have a value.
        dtEndBy.EditValue = DateTime.Today.Date
        dtStartDate.EditValue = DateTime.Today.Date

        ' The four pattern panels share the daily panel's bounds so they overlap exactly, and
        ' SetPanel only has to toggle Visible.
        recurrence_Monthly1.Location = recurrence_Daily1.Location
        recurrence_Monthly1.Size = recurrence_Daily1.Size
        recurrence_Weekly1.Location = recurrence_Daily1.Location
        recurrence_Weekly1.Size = recurrence_Daily1.Size
        recurrence_Yearly1.Location = recurrence_Daily1.Location
        recurrence_Yearly1.Size = recurrence_Daily1.Size

    End Sub

    ''' <summary>
    ''' Must be called before the form is shown, because the Load handler reads both fields set
    ''' here.
    ''' </summary>
    Public Sub LoadRecurrence(ByVal recurInfo As RecurringInfo, ByVal startDate As DateTime)

        _startDate = startDate

        ' With no pattern, or one whose type is NotSet, there is nothing to remove, so the Remove
        ' button is disabled.
        If recurInfo Is Nothing Then
            cmdRemove.Enabled = False
            Return
        End If

        _RecurInfo = recurInfo

        If recurInfo.RecurrenceType = eRecurrenceType.NotSet Then
            cmdRemove.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Moves forward one day at a time until the date falls Monday to Friday, so at most two steps
    ''' are taken. A Saturday becomes the following Monday and a weekday is returned unchanged. Only
    ''' the date part is returned.
    ''' </summary>
    Private Function GetFirsWeekday(ByVal inComingDate As DateTime) As DateTime
        Dim ret As DateTime
        ret = inComingDate

        While ret.DayOfWeek <> DayOfWeek.Monday _
                AndAlso ret.DayOfWeek <> DayOfWeek.Tuesday _
                AndAlso ret.DayOfWeek <> DayOfWeek.Wednesday _
                AndAlso ret.DayOfWeek <> DayOfWeek.Thursday _
                AndAlso ret.DayOfWeek <> DayOfWeek.Friday
            ret = ret.AddDays(1)
        End While

        Return ret.Date
    End Function

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        ' First step: when the range ends by a date, check that the pattern can produce an
        ' occurrence before that date. Each failure shows a warning, focuses the end date and
        ' returns, so the dialog stays open and nothing is written.
        Select Case optRecurrenceType.EditValue

            Case eRecurrenceType.Daily
                If optEndBy.Checked Then
                    Dim dailyInfo As DailyRecurring
                    dailyInfo = Me.recurrence_Daily1.DailyInfo

                    ' For every-weekday patterns the first real occurrence is the first weekday.
                    ' For example, a Saturday start with an end date on the next day gives Monday,
                    ' which is after the end, so the range is rejected.
                    If dailyInfo.EveryWeekday Then
                        Dim firstWeekday As DateTime
                        firstWeekday = GetFirsWeekday(CDate(dtStartDate.EditValue))
                        If firstWeekday.Date > CDate(dtEndBy.EditValue).Date Then
                            ShowMessageDialog( _
                                "The Start and End dates do not contain any weekdays.", _
                                "Invalid Recurring Values", MessageBoxIcon.Warning, MessageBoxButtons.OK, False, False, False, Nothing, False)
                            dtEndBy.Focus()
                            Return
                        End If
                    Else
                        If CDate(dtStartDate.EditValue).Date > CDate(dtEndBy.EditValue).Date Then
                            ShowMessageDialog( _
                                "The Start and End dates are invalid.", _
                                "Invalid Recurring Values", MessageBoxIcon.Warning, MessageBoxButtons.OK, False, False, False, Nothing, False)
                            dtEndBy.Focus()
                            Return
                        End If
                    End If
                End If

            Case eRecurrenceType.Weekly
                ' The weekly panel performs its own check; when it refuses, the dialog simply
                ' stays open.
                If Not recurrence_Weekly1.CanSave Then
                    Return
                End If
                Dim weeklyInfo As WeeklyRecurring
                weeklyInfo = Me.recurrence_Weekly1.WeeklyInfo


                If optEndBy.Checked Then

                    If weeklyInfo.IsXamountOfDays Then

                        Dim nextDAy As DateTime
                        ' Finds the next selected weekday at the chosen interval from the start
                        ' date; if it lies after the end date, no occurrence falls in the range.
                        nextDAy = GlobalVariables.TaskMGR.GetNextDayForSelectedDaysOfWeek(weeklyInfo, CDate(dtStartDate.EditValue).Date, weeklyInfo.Interval)

                        If nextDAy.Date > CDate(dtEndBy.EditValue).Date Then
                            ShowMessageDialog( _
                                "There are no days selected that fall in the date range selected.", _
                                "Invalid Recurring Values", MessageBoxIcon.Warning, MessageBoxButtons.OK, False, False, False, Nothing, False)
                            dtEndBy.Focus()
                            Return
                        End If
                    End If

                    If CDate(dtStartDate.EditValue).Date > CDate(dtEndBy.EditValue).Date Then
                        ShowMessageDialog( _
                            "The Start and End dates are invalid.", _
                            "Invalid Recurring Values", MessageBoxIcon.Warning, MessageBoxButtons.OK, False, False, False, Nothing, False)
                        dtEndBy.Focus()
                        Return
                    End If

                End If

            Case eRecurrenceType.Monthly
                If optEndBy.Checked Then

                    If CDate(dtStartDate.EditValue).Date > CDate(dtEndBy.EditValue).Date Then
                        ShowMessageDialog( _
                            "The Start and End dates are invalid.", _
                            "Invalid Recurring Values", MessageBoxIcon.Warning, MessageBoxButtons.OK, False, False, False, Nothing, False)
                        dtEndBy.Focus()
                        Return
                    End If

                End If

            Case eRecurrenceType.Yearly
                If optEndBy.Checked Then
                    If CDate(dtStartDate.EditValue).Date > CDate(dtEndBy.EditValue).Date Then
                        ShowMessageDialog( _
                        "The Start and End dates are invalid.", _
                        "Invalid Recurring Values", MessageBoxIcon.Warning, MessageBoxButtons.OK, False, False, False, Nothing, False)
                        dtEndBy.Focus()
                        Return
                    End If
                End If

        End Select

        ' A new pattern is created only here, and its starting occurrence count is taken from the
        ' count box whatever range is chosen.
        If _RecurInfo Is Nothing Then
            _RecurInfo = New RecurringInfo
            _RecurInfo.StartingOccurrences = Convert.ToInt32(Me.numEndAfterOccurrencesCount.Value)
        End If


        With Me._RecurInfo

            'autogen childTasks
            .AutoGenChildrenOnCompletion = chkAutoGen.Checked

            'RecurrenceStartDate
            .StartDate = dtStartDate.DateTime.Date

            'RecurrenceRange

            If optEndAfter.Checked Then
                ' Only the end-by branch writes EndDate, so the other ranges keep any end date
                ' already stored in the object.
                .Range = eRecurrenceRange.NumberOfOccurences
                .Occurences = Convert.ToInt32(numEndAfterOccurrencesCount.Value)

            ElseIf optEndBy.Checked Then
                .Range = eRecurrenceRange.EndByDate
                .EndDate = dtEndBy.DateTime


            ElseIf optNoEndDate.Checked Then
                .Range = eRecurrenceRange.NoEndDate
            End If

            ' The option's value is stored as the type. Every other sub-pattern is set to Nothing,
            ' so only the one matching the type is filled.
            .RecurrenceType = CInt(optRecurrenceType.EditValue)
            Select Case .RecurrenceType

                Case eRecurrenceType.Daily
                    .Daily = Me.recurrence_Daily1.DailyInfo
                    .Weekly = Nothing
                    .Yearly = Nothing
                    .Monthly = Nothing
                    ' An every-weekday pattern moves its start off a weekend with the same rule
                    ' used in the check above.
                    If .Daily.EveryWeekday Then
                        .StartDate = GetFirsWeekday(CDate(dtStartDate.EditValue))
                    End If

                Case eRecurrenceType.Weekly
                    .Weekly = Me.recurrence_Weekly1.WeeklyInfo
                    .Daily = Nothing
                    .Monthly = Nothing
                    .Yearly = Nothing
                    ' Unless the panel is in regenerate mode, the start date moves forward day by
                    ' day to the first weekday ticked in the pattern. For example, a Wednesday
                    ' start with only Friday ticked moves two days, to Friday.
                    If Not .Weekly.IsRegenNewTask Then
                        While True
                            Select Case .StartDate.DayOfWeek
                                Case DayOfWeek.Sunday
                                    If .Weekly.Sunday Then
                                        Exit While
                                    Else
                                        .StartDate = .StartDate.AddDays(1)
                                    End If
                                Case DayOfWeek.Monday
                                    If .Weekly.Monday Then
                                        Exit While
                                    Else
                                        .StartDate = .StartDate.AddDays(1)
                                    End If
                                Case DayOfWeek.Tuesday
                                    If .Weekly.Tuesday Then
                                        Exit While
                                    Else
                                        .StartDate = .StartDate.AddDays(1)
                                    End If

                                Case DayOfWeek.Wednesday
                                    If .Weekly.Wednesday Then
                                        Exit While
                                    Else
                                        .StartDate = .StartDate.AddDays(1)
                                    End If

                                Case DayOfWeek.Thursday
                                    If .Weekly.Thursday Then
                                        Exit While
                                    Else
                                        .StartDate = .StartDate.AddDays(1)
                                    End If

                                Case DayOfWeek.Friday
                                    If .Weekly.Friday Then
                                        Exit While
                                    Else
                                        .StartDate = .StartDate.AddDays(1)
                                    End If

                                Case DayOfWeek.Saturday
                                    If .Weekly.Saturday Then
                                        Exit While
                                    Else
                                        .StartDate = .StartDate.AddDays(1)
                                    End If

                            End Select
                        End While

                    End If

                Case eRecurrenceType.Monthly
                    .Monthly = Me.recurrence_Monthly1.MonthlyInfo
                    .Weekly = Nothing
                    .Daily = Nothing
                    .Yearly = Nothing
                    ' For a fixed day of the month, the start moves forward day by day until the
                    ' day number matches. For example, a start on the 20th with day 5 lands on the
                    ' 5th of the next month.
                    If .Monthly.IsDayNumber Then
                        While True
                            If .StartDate.Day = .Monthly.DayNumber Then
                                Exit While
                            Else
                                .StartDate = .StartDate.AddDays(1)
                            End If
                        End While

                    ElseIf .Monthly.IsNamedDate Then
                        ' The named date is first looked up with a last argument of 0; if that
                        ' lies before the chosen start, it is looked up again with 1. The
                        ' plus-or-minus day offset is applied only after that choice.
                        .StartDate = GlobalVariables.TaskMGR.GetMonthlyDateByNamedDate(dtStartDate.DateTime.Date, .Monthly.NamedDateValue, .Monthly.NamedDateIncrement, 0)
                        If .StartDate.Date < dtStartDate.DateTime.Date Then
                            .StartDate = GlobalVariables.TaskMGR.GetMonthlyDateByNamedDate(dtStartDate.DateTime.Date, .Monthly.NamedDateValue, .Monthly.NamedDateIncrement, 1)
                        End If
                        .StartDate = .StartDate.AddDays(.Monthly.PlusMinusDays)
                    End If
                Case eRecurrenceType.Yearly
                    .Yearly = Me.recurrence_Yearly1.YearlyInfo
                    .Daily = Nothing
                    .Monthly = Nothing
                    .Weekly = Nothing

                    If .Yearly.IsMonth Then
                        ' The day number is taken from Interval and clamped to the month's length.
                        ' For example, 31 in February of a non-leap year gives the 28th. If that
                        ' date lies before the chosen start, the same month and day of the next
                        ' year is used.
                        .StartDate = New Date(dtStartDate.DateTime.Year, .Yearly.MonthNumber, Math.Min(.Yearly.Interval, Date.DaysInMonth(dtStartDate.DateTime.Year, .Yearly.MonthNumber)))
                        If .StartDate < Me.dtStartDate.DateTime.Date Then
                            .StartDate = New Date(dtStartDate.DateTime.Year + 1, .Yearly.MonthNumber, Math.Min(.Yearly.Interval, Date.DaysInMonth(dtStartDate.DateTime.Year + 1, .Yearly.MonthNumber)))
                        End If
                    ElseIf .Yearly.IsNamedDate Then
                        ' The lookup starts from one year before the chosen start; if that result
                        ' lies before the start, it is redone from the start date itself.
                        .StartDate = GlobalVariables.TaskMGR.GetYearlyDateByNamedDate(dtStartDate.DateTime.Date.AddYears(-1), .Yearly.NamedDateValue, .Yearly.NamedDateIncrement, .Yearly.MonthNumber)
                        If .StartDate.Date < Me.dtStartDate.DateTime.Date Then
                            .StartDate = GlobalVariables.TaskMGR.GetYearlyDateByNamedDate(dtStartDate.DateTime.Date, .Yearly.NamedDateValue, .Yearly.NamedDateIncrement, .Yearly.MonthNumber)
                        End If

                    End If
            End Select
        End With

        ' Setting the result before closing tells the caller the object was written; the early
        ' returns above never reach this line.
        Me.DialogResult = DialogResult.OK

        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes without touching the pattern, so nothing is saved.
    ''' </summary>
    Private Sub borderControl1_CloseButtonClicked() Handles borderControl1.CloseButtonClicked
        Me.Close()
    End Sub


    ''' <summary>
    ''' The option's value is passed on as the recurrence type, so the panel follows the selection.
    ''' </summary>
    Private Sub optRecurrenceType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRecurrenceType.SelectedIndexChanged
        SetPanel(CInt(optRecurrenceType.EditValue))

    End Sub
    ''' <summary>
    ''' Shows only the panel for the type. The visible panel raises its regenerate event so the
    ''' end-by controls match its current setting. A value matching none of the cases changes
    ''' nothing.
    ''' </summary>
    Private Sub SetPanel(ByVal index As eRecurrenceType)

        Select Case index
            Case eRecurrenceType.Daily
                recurrence_Daily1.Visible = True
                Me.recurrence_Daily1.RaiseRegenEvents()

                recurrence_Weekly1.Visible = False
                recurrence_Monthly1.Visible = False
                recurrence_Yearly1.Visible = False

            Case eRecurrenceType.Weekly
                recurrence_Daily1.Visible = False
                recurrence_Weekly1.Visible = True
                Me.recurrence_Weekly1.RaiseRegenEvents()

                recurrence_Monthly1.Visible = False
                recurrence_Yearly1.Visible = False

            Case eRecurrenceType.Monthly
                recurrence_Daily1.Visible = False
                recurrence_Weekly1.Visible = False
                recurrence_Monthly1.Visible = True
                Me.recurrence_Monthly1.RaiseRegenEvents()

                recurrence_Yearly1.Visible = False
            Case eRecurrenceType.Yearly
                recurrence_Daily1.Visible = False
                recurrence_Weekly1.Visible = False
                recurrence_Monthly1.Visible = False
                recurrence_Yearly1.Visible = True
                Me.recurrence_Yearly1.RaiseRegenEvents()
        End Select
    End Sub

    ''' <summary>
    ''' Once loading is over, editing the occurrence count selects the end-after-occurrences range.
    ''' </summary>
    Private Sub numEndAfterOccurrencesCount_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numEndAfterOccurrencesCount.EditValueChanged
        If _Loading Then
            Return
        End If
        optEndAfter.Checked = True

    End Sub

    ''' <summary>
    ''' Once loading is over, changing the end date selects the end-by-date range.
    ''' </summary>
    Private Sub dtEndBy_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtEndBy.EditValueChanged
        If _Loading Then
            Return
        End If
        optEndBy.Checked = True

    End Sub

    ''' <summary>
    ''' The pattern written by OK, or whatever LoadRecurrence received if OK was never pressed.
    ''' </summary>
    Public ReadOnly Property RecurrenceInfoItem() As RecurringInfo
        Get
            Return _RecurInfo
        End Get
    End Property

    Private Sub RecurrenceEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If _RecurInfo IsNot Nothing Then


            chkAutoGen.Checked = _RecurInfo.AutoGenChildrenOnCompletion


            ' The matching panel is filled before the type is selected, so the panel change that
            ' follows raises its regenerate event from the loaded settings.
            Select Case _RecurInfo.RecurrenceType

                Case eRecurrenceType.Daily
                    Me.recurrence_Daily1.SetDailyInfo(_RecurInfo.Daily)

                Case eRecurrenceType.Weekly
                    Me.recurrence_Weekly1.SetWeeklyInfo(_RecurInfo.Weekly)

                Case eRecurrenceType.Monthly
                    Me.recurrence_Monthly1.SetMonthlyInfo(_RecurInfo.Monthly)

                Case eRecurrenceType.Yearly
                    Me.recurrence_Yearly1.SetYearlyInfo(_RecurInfo.Yearly)


            End Select
            ' The option index is one less than the type's value; NotSet selects the first option.
            If _RecurInfo.RecurrenceType = eRecurrenceType.NotSet Then
                optRecurrenceType.SelectedIndex = 0
            Else
                optRecurrenceType.SelectedIndex = _RecurInfo.RecurrenceType - 1
            End If

            dtStartDate.EditValue = _RecurInfo.StartDate

            Select Case _RecurInfo.Range
                Case eRecurrenceRange.NoEndDate
                    optNoEndDate.Checked = True

                Case eRecurrenceRange.EndByDate
                    optEndBy.Checked = True

                Case eRecurrenceRange.NumberOfOccurences
                    ' A stored count of zero or less leaves the count box at its current value.
                    If _RecurInfo.Occurences > 0 Then
                        numEndAfterOccurrencesCount.Value = _RecurInfo.Occurences
                    End If
                    optEndAfter.Checked = True

            End Select

            ' A DateTime compared with Nothing tests for its default value. With no stored end
            ' date, the end defaults to two months after the start; the range option chosen above
            ' is not changed, because _Loading is still True.
            If _RecurInfo.EndDate <> Nothing Then
                dtEndBy.EditValue = _RecurInfo.EndDate
            Else
                dtEndBy.EditValue = CDate(dtStartDate.EditValue).AddMonths(2)
            End If

        Else
            ' With no pattern, the passed start date replaces today only when one was given.
            If _startDate <> DateTime.MinValue Then
                dtStartDate.EditValue = _startDate
            End If
            dtEndBy.EditValue = CDate(dtStartDate.EditValue).AddMonths(2)
        End If


        ' Cleared last, so the change handlers ignore every value set above.
        _Loading = False
    End Sub


    ''' <summary>
    ''' Shared by all four panels. When regenerate mode is on, the end-by range cannot be used, so a
    ''' selected end-by range switches to no end date before both end-by controls are disabled.
    ''' </summary>
    Private Sub recurrence_Daily1_RegenNewTaskChanged(ByVal Checked As Boolean) Handles recurrence_Daily1.RegenNewTaskChanged, recurrence_Monthly1.RegenNewTaskChanged, recurrence_Weekly1.RegenNewTaskChanged, recurrence_Yearly1.RegenNewTaskChanged
        Select Case Checked
            Case True
                If optEndBy.Checked Then
                    optNoEndDate.Checked = True
                End If

                optEndBy.Enabled = False
                dtEndBy.Enabled = False

            Case False
                optEndBy.Enabled = True
                dtEndBy.Enabled = True
        End Select
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        ' Abort tells the caller to remove the recurrence; _RecurInfo is left unchanged.
        Me.DialogResult = DialogResult.Abort
        Me.Close()
    End Sub

End Class
