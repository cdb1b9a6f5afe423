' A DevExpress user control that edits a yearly recurrence through three option buttons: a fixed
' month and day, a named weekday occurrence in a month, or regenerating a new task after an
' interval. SetYearlyInfo copies a YearlyRecurring into the controls, and the YearlyInfo getter
' writes the controls back into that same object. The _Loading flag suppresses the change handlers
' while values are set from code. When a user edits any control, that control's option is
' selected, and toggling the regeneration option raises RegenNewTaskChanged.
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Controls

Public Class recurrence_Yearly
    Inherits DevExpress.XtraEditors.XtraUserControl
    Private _Yearly As YearlyRecurring
    ''' <summary>
    ''' Starts True so the defaults set in the constructor don't check any option. The Load handler
    ''' clears it.
    ''' </summary>
    Private _Loading As Boolean = True
    Public Event RegenNewTaskChanged(ByVal [checked] As Boolean)

    Public Sub New()
        InitializeComponent()
        ' Today's defaults apply only when the app domain's friendly name isn't DefaultDomain,
        ' compared in upper case. The month combo is set by index (March gives 2). The named-date
        ' combos are set by text, so they match only items spelled like the current culture's
        ' month name and the DayOfWeek name.
        If AppDomain.CurrentDomain.FriendlyName.ToUpper() <> "DEFAULTDOMAIN" Then
            cboEveryMonthy.SelectedIndex = Date.Now.Month - 1
            cboNamedDateMonth.Text = Date.Now.ToString("MMMM")
            cboNamedDateValue.Text = Date.Now.DayOfWeek.ToString
        End If
    End Sub

    Public ReadOnly Property YearlyInfo() As YearlyRecurring
        Get
            ' The object is created here only if SetYearlyInfo never supplied one. Otherwise the
            ' getter overwrites fields on the caller's own instance.
            If _Yearly Is Nothing Then _Yearly = New YearlyRecurring
            'Pass the control values back to the object...
            With _Yearly
                ' Each branch sets the mode flags so exactly one is true. If no option is checked,
                ' the object keeps its previous values.
                If optEvery.Checked Then
                    .Interval = numEveryDay.Value
                    .IsMonth = True
                    .IsNamedDate = False
                    .IsRegenNewTask = False
                    ' Converts the zero-based combo index to a one-based month: index 1 gives 2
                    ' (February).
                    .MonthNumber = cboEveryMonthy.SelectedIndex + 1
                End If

                If optNamedDate.Checked Then
                    .Interval = 0
                    .IsNamedDate = True
                    .IsMonth = False
                    .IsRegenNewTask = False
                    ' These are stored as raw combo indexes, and SetYearlyInfo writes them back
                    ' unchanged.
                    .NamedDateIncrement = cboNamedIncrement.SelectedIndex
                    .NamedDateValue = cboNamedDateValue.SelectedIndex
                    .MonthNumber = cboNamedDateMonth.SelectedIndex + 1
                End If

                ' Regeneration mode leaves MonthNumber and the named-date fields as they were.
                If optRegen.Checked Then
                    .IsMonth = False
                    .IsNamedDate = False
                    .IsRegenNewTask = True
                    .RegenNewTaskInterval = numRegen.Value
                    .Interval = 0

                End If
            End With
            Return _Yearly
        End Get
    End Property

    Public Sub SetYearlyInfo(ByVal value As YearlyRecurring)
        'Persist the reference to this object for later processing...
        _Yearly = value
        'Place all the property values into the controls...
        If Not value Is Nothing Then

            ' Turn off massive changes..
            _Loading = True

            '   turn the control values based on this info
            With _Yearly
                ' Options are checked in order, so if several flags are set, the later one
                ' (regeneration at the end) stays selected.
                If .IsMonth Then optEvery.Checked = True
                If .IsNamedDate Then optNamedDate.Checked = True

                cboNamedIncrement.SelectedIndex = .NamedDateIncrement
                cboNamedDateValue.SelectedIndex = .NamedDateValue

                ' MonthNumber 0 leaves both month combos as they are. For 3, both combos get index
                ' 2.
                If .MonthNumber > 0 Then
                    ' The month is set before the day, so the month handler updates the spinner's
                    ' maximum before the clamp below reads it.
                    cboEveryMonthy.SelectedIndex = .MonthNumber - 1
                    cboNamedDateMonth.SelectedIndex = .MonthNumber - 1

                End If

                ' Interval is 0 outside the fixed-date mode, which leaves the day spinner
                ' unchanged. A day past the month's last (29 February) shows as the last.
                If .Interval > 0 Then numEveryDay.Value = Math.Min(.Interval, numEveryDay.Properties.MaxValue)
                If .IsRegenNewTask Then optRegen.Checked = True
                ' An interval of 0 or less keeps the spinner's current value.
                If .RegenNewTaskInterval > 0 Then
                    numRegen.Value = .RegenNewTaskInterval
                End If
            End With

            ' This is reset even if SetYearlyInfo runs before Load. Load clears the flag again
            ' anyway.
            _Loading = False

        Else
            ' clear out the month and date to match the current month and date..
            cboEveryMonthy.SelectedIndex = Date.Now.Month - 1
            ' _Loading is not raised in this branch, so after Load any assignment that changes a
            ' value runs its handler and checks that control's option.
            cboNamedDateMonth.Text = Date.Now.ToString("MMMM")
            cboNamedDateValue.Text = Date.Now.DayOfWeek.ToString
            numEveryDay.Value = Date.Now.Day

        End If
    End Sub


    
    Private Sub recurrence_Yearly_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _Loading = False
    End Sub

    ''' <summary>
    ''' The maximum day follows the month's length, with February fixed at 28. This runs before the
    ''' _Loading check, so the limit also applies during loading.
    ''' </summary>
    Private Sub cboEveryMonthy_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEveryMonthy.SelectedIndexChanged
        ' Monthy reacted to...
        Select Case cboEveryMonthy.SelectedIndex
            Case 0  'January
                numEveryDay.Properties.MaxValue = 31
            Case 1  'February
                numEveryDay.Properties.MaxValue = 28
            Case 2  'March
                numEveryDay.Properties.MaxValue = 31
            Case 3  'April
                numEveryDay.Properties.MaxValue = 30
            Case 4  'May
                numEveryDay.Properties.MaxValue = 31
            Case 5  'June
                numEveryDay.Properties.MaxValue = 30
            Case 6  'July
                numEveryDay.Properties.MaxValue = 31
            Case 7  'August
                numEveryDay.Properties.MaxValue = 31
            Case 8  'September
                numEveryDay.Properties.MaxValue = 30
            Case 9  'October
                numEveryDay.Properties.MaxValue = 31
            Case 10 'November
                numEveryDay.Properties.MaxValue = 30
            Case 11 'December
                numEveryDay.Properties.MaxValue = 31
        End Select
        If _Loading Then Exit Sub
        optEvery.Checked = True
    End Sub

    ''' <summary>
    ''' These handlers share one pattern: a user edit selects the option the control belongs to, and
    ''' edits made while loading are ignored.
    ''' </summary>
    Private Sub numEveryDay_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numEveryDay.EditValueChanged
        If _Loading Then Exit Sub
        optEvery.Checked = True
    End Sub

    Private Sub cboNamedIncrement_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNamedIncrement.SelectedIndexChanged
        If _Loading Then Exit Sub
        optNamedDate.Checked = True
    End Sub

    Private Sub cboNamedDateValue_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNamedDateValue.SelectedIndexChanged
        If _Loading Then Exit Sub
        optNamedDate.Checked = True
    End Sub

    Private Sub cboNamedDateMonth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNamedDateMonth.SelectedIndexChanged
        If _Loading Then Exit Sub
        optNamedDate.Checked = True
    End Sub

    Private Sub numRegen_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numRegen.EditValueChanged
        If _Loading Then Exit Sub
        optRegen.Checked = True
    End Sub
    ''' <summary>
    ''' CheckedChanged fires on both check and uncheck, so listeners receive either state. Changes
    ''' made while loading raise nothing.
    ''' </summary>
    Private Sub optRegen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRegen.CheckedChanged
        If _Loading Then Exit Sub
        RaiseEvent RegenNewTaskChanged(optRegen.Checked)
    End Sub

    ''' <summary>
    ''' Lets the host get the current regeneration state on demand, such as after SetYearlyInfo,
    ''' when the handler stays silent.
    ''' </summary>
    Public Sub RaiseRegenEvents()
        RaiseEvent RegenNewTaskChanged(optRegen.Checked)
    End Sub
End Class
