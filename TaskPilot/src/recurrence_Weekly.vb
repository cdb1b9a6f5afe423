''' <summary>
''' A user control for editing a weekly recurrence, in one of two modes: weekday checkboxes with an
''' interval spinner under optEveryXdays, or a regenerate option with its own interval under
''' optRegen. SetWeeklyInfo copies a WeeklyRecurring into the controls, WeeklyInfo writes the
''' controls back into that same object, and CanSave checks the choice before saving. Editing a
''' spinner or ticking a weekday selects the matching option, and toggling optRegen raises
''' RegenNewTaskChanged. The shared _Loading flag starts True and is cleared on Load, so changes
''' made by code before then do not switch options or raise events.
''' </summary>
Public Class recurrence_Weekly
    Inherits DevExpress.XtraEditors.XtraUserControl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Because _Loading is still True here, ticking today's box does not also select
        ' optEveryXdays through the checkbox handler.
        If System.AppDomain.CurrentDomain.FriendlyName.ToUpper <> "DEFAULTDOMAIN" Then
            Select Case DateTime.Now.DayOfWeek
                Case DayOfWeek.Friday
                    chkFriday.Checked = True
                Case DayOfWeek.Monday
                    chkMonday.Checked = True
                Case DayOfWeek.Saturday
                    chkSaturday.Checked = True
                Case DayOfWeek.Sunday
                    chkSunday.Checked = True
                Case DayOfWeek.Thursday
                    chkThursday.Checked = True
                Case DayOfWeek.Tuesday
                    chkTuesday.Checked = True
                Case DayOfWeek.Wednesday
                    chkWednesday.Checked = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the regenerate option is selected, or as soon as any weekday is ticked.
    ''' </summary>
    Public Function CanSave() As Boolean
        ' Regenerate mode needs no weekday, so it passes even with every box cleared.
        If optRegen.Checked Then Return True
        If chkFriday.Checked Then Return True
        If chkMonday.Checked Then Return True
        If chkSaturday.Checked Then Return True
        If chkSunday.Checked Then Return True
        If chkThursday.Checked Then Return True
        If chkTuesday.Checked Then Return True
        If chkWednesday.Checked Then Return True

        ' This cast requires the hosting form to be a BaseForm. After the warning the function
        ' reaches its end without a Return, so it yields the Boolean default, False.
        CType(Me.FindForm, BaseForm).ShowMessageDialog("You must select at least one day of the week.", "Recurring Item Invalid", MessageBoxIcon.Warning, MessageBoxButtons.OK, False, False, False, Nothing, False)

    End Function

    ''' <summary>
    ''' Holds the instance passed to SetWeeklyInfo. WeeklyInfo edits and returns this same object
    ''' rather than a copy.
    ''' </summary>
    Private _Weekly As WeeklyRecurring
    Public Sub SetWeeklyInfo(ByVal value As WeeklyRecurring)
        _Weekly = value
        If Not value Is Nothing Then
            With _Weekly
                ' Suppresses the change handlers, so loading values into the spinners and
                ' checkboxes does not flip the selected option.
                _Loading = True
                If .IsXamountOfDays Then
                    optEveryXdays.Checked = True
                End If
                If .IsRegenNewTask Then
                    optRegen.Checked = True
                End If
                ' A zero or negative interval leaves the spinner at whatever value it already
                ' shows. The same applies to the regenerate interval below.
                If .Interval > 0 Then
                    numEvery.Value = .Interval
                End If
                If .RegenNewTaskInterval > 0 Then
                    numRegen.Value = .RegenNewTaskInterval
                End If
                chkFriday.Checked = .Friday
                chkMonday.Checked = .Monday
                chkSaturday.Checked = .Saturday
                chkSunday.Checked = .Sunday
                chkThursday.Checked = .Thursday
                chkTuesday.Checked = .Tuesday
                chkWednesday.Checked = .Wednesday
                _Loading = False
            End With
        Else
            ' _Loading is not raised on this branch, so after Load these changes run the checkbox
            ' handler and select optEveryXdays.
            chkFriday.Checked = False
            chkMonday.Checked = False
            chkSaturday.Checked = False
            chkSunday.Checked = False
            chkThursday.Checked = False
            chkTuesday.Checked = False
            chkWednesday.Checked = False
            With DateTime.Now
                Select Case .DayOfWeek
                    Case DayOfWeek.Friday
                        chkFriday.Checked = True
                    Case DayOfWeek.Monday
                        chkMonday.Checked = True
                    Case DayOfWeek.Saturday
                        chkSaturday.Checked = True
                    Case DayOfWeek.Sunday
                        chkSunday.Checked = True
                    Case DayOfWeek.Thursday
                        chkThursday.Checked = True
                    Case DayOfWeek.Tuesday
                        chkTuesday.Checked = True
                    Case DayOfWeek.Wednesday
                        chkWednesday.Checked = True
                End Select
            End With
        End If
    End Sub

    Public ReadOnly Property WeeklyInfo() As WeeklyRecurring
        Get
            ' Created lazily when SetWeeklyInfo was never given an object.
            If _Weekly Is Nothing Then _Weekly = New WeeklyRecurring
            With _Weekly
                ' Example: optEveryXdays selected, numEvery at 2, only Monday ticked gives
                ' Interval 2, IsXamountOfDays True, RegenNewTaskInterval 0, Monday True and the
                ' other days False. If neither option is checked, the object comes back unchanged.
                If optEveryXdays.Checked Then
                    .Interval = numEvery.Value
                    .IsRegenNewTask = False
                    .IsXamountOfDays = True
                    .RegenNewTaskInterval = 0
                    .Monday = chkMonday.Checked
                    .Tuesday = chkTuesday.Checked
                    .Wednesday = chkWednesday.Checked
                    .Thursday = chkThursday.Checked
                    .Friday = chkFriday.Checked
                    .Saturday = chkSaturday.Checked
                    .Sunday = chkSunday.Checked
                End If
                ' Regenerate mode clears Interval and all seven weekdays, so values from the other
                ' mode are not kept.
                If optRegen.Checked Then
                    .Interval = 0
                    .IsRegenNewTask = True
                    .IsXamountOfDays = False
                    .RegenNewTaskInterval = numRegen.Value
                    .Monday = False
                    .Tuesday = False
                    .Wednesday = False
                    .Thursday = False
                    .Friday = False
                    .Saturday = False
                    .Sunday = False
                End If
            End With
            Return _Weekly
        End Get
    End Property
    
    ''' <summary>
    ''' Lets the host re-read the current regenerate state on demand, for example after
    ''' SetWeeklyInfo set optRegen while the event was suppressed.
    ''' </summary>
    Public Sub RaiseRegenEvents()
        RaiseEvent RegenNewTaskChanged(optRegen.Checked)

    End Sub
    Public Event RegenNewTaskChanged(ByVal [checked] As Boolean)
    ''' <summary>
    ''' Starts True and stays so until Load, which covers the constructor's default weekday
    ''' selection.
    ''' </summary>
    Private _Loading As Boolean = True

    ''' <summary>
    ''' Any user edit to a spinner selects that spinner's option.
    ''' </summary>
    Private Sub numRegen_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numRegen.EditValueChanged
        If _Loading Then Exit Sub
        optRegen.Checked = True
    End Sub
    Private Sub numEvery_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numEvery.EditValueChanged
        If _Loading Then Exit Sub
        optEveryXdays.Checked = True
    End Sub

    ''' <summary>
    ''' A single handler serves all seven weekday checkboxes.
    ''' </summary>
    Private Sub chkSunday_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkThursday.CheckedChanged, chkTuesday.CheckedChanged, chkSunday.CheckedChanged, chkSaturday.CheckedChanged, chkMonday.CheckedChanged, chkFriday.CheckedChanged, chkWednesday.CheckedChanged
        If _Loading Then Exit Sub
        optEveryXdays.Checked = True
    End Sub

    ''' <summary>
    ''' Ends the initial suppression, so user edits from here on switch options and raise events.
    ''' </summary>
    Private Sub recurrence_Weekly_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _Loading = False
    End Sub

    ''' <summary>
    ''' Fires both when the option is checked and when it is unchecked, passing the new state.
    ''' </summary>
    Private Sub optRegen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRegen.CheckedChanged
        If _Loading Then Exit Sub
        RaiseEvent RegenNewTaskChanged(optRegen.Checked)
    End Sub

End Class
