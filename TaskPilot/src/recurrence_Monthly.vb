''' <summary>
''' A user control that edits a monthly recurrence rule in one of three modes: a day number every N
''' months, a named date every N months with an optional day offset, or regenerating a new task with
''' its own interval. MonthlyInfo reads the checked option's inputs into a cached MonthlyRecurring
''' object. SetMonthlyInfo pushes a stored object back onto the controls. Editing any mode's input
''' checks that mode's option, but the _Loading flag mutes this during construction and
''' SetMonthlyInfo so that filling fields does not change the selection. Toggling the regen option
''' raises RegenNewTaskChanged.
''' </summary>
Public Class recurrence_Monthly : Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Windows Form Designer generated code "

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        If AppDomain.CurrentDomain.FriendlyName.ToUpper <> "DEFAULTDOMAIN" Then
            'Do NOT do any of this when used by the NDoc utility.
            numEvery.Value = Date.Now.Day
            cboNamedDateValue.Text = Date.Now.DayOfWeek.ToString
        End If
    End Sub

#End Region

    Public Event RegenNewTaskChanged(ByVal [checked] As Boolean)

    ''' <summary>
    ''' Lets the host query the regen state on demand, because optRegen_CheckedChanged stays silent
    ''' while _Loading is True.
    ''' </summary>
    Public Sub RaiseRegenEvents()
        RaiseEvent RegenNewTaskChanged(optRegen.Checked)
    End Sub

    Private _MonthlyInfo As MonthlyRecurring
    ''' <summary>
    ''' Each read rewrites the cached object from whichever option is checked. Fields belonging to
    ''' the other modes are left as they were, so the named-date settings survive a switch to
    ''' day-number mode. If no option is checked, the object is returned unchanged.
    ''' </summary>
    Public ReadOnly Property MonthlyInfo() As MonthlyRecurring
        Get
            If _MonthlyInfo Is Nothing Then _MonthlyInfo = New MonthlyRecurring
            If optEvery.Checked Then
                With _MonthlyInfo
                    .IsDayNumber = True
                    .IsRegenNewTask = False
                    .IsNamedDate = False
                    .DayNumber = CType(numEvery.Value, Int32)
                    .Interval = CType(numEveryMonths.Value, Int32)
                    .PlusMinusDays = 0
                End With
            End If
            If optNamedDate.Checked Then
                With _MonthlyInfo
                    .IsDayNumber = False
                    .IsRegenNewTask = False
                    .IsNamedDate = True
                    .DayNumber = 0
                    .PlusMinusDays = CType(spinDays.Value, Int32)
                    .Interval = CType(numNamedDate.Value, Int32)
                    ' Combo indices are cast straight to the enums, so the item order must match
                    ' the enum order, and an index of -1 becomes an enum value of -1.
                    .NamedDateIncrement = CType(cboNamedIncrement.SelectedIndex, eRecurrenceNamedDateIncrement)
                    .NamedDateValue = CType(cboNamedDateValue.SelectedIndex, eRecurrenceNamedDateValue)
                End With
            End If
            If optRegen.Checked Then
                With _MonthlyInfo
                    .Interval = 0
                    .IsRegenNewTask = True
                    .IsDayNumber = False
                    .IsNamedDate = False
                    .DayNumber = 0
                    .RegenNewTaskInterval = CType(numRegen.Value, Int32)
                End With
            End If
            Return _MonthlyInfo
        End Get
    End Property

    ''' <summary>
    ''' Starts True so that handlers fired by InitializeComponent and the constructor defaults do
    ''' nothing until Load clears it.
    ''' </summary>
    Private _Loading As Boolean = True
    Public Sub SetMonthlyInfo(ByVal value As MonthlyRecurring)
        ' Keeps the caller's reference, so later MonthlyInfo reads write into that same object.
        _MonthlyInfo = value
        If Not value Is Nothing Then
            _Loading = True
            With _MonthlyInfo
                If .IsDayNumber Then
                    optEvery.Checked = True
                End If
                If .IsNamedDate Then
                    optNamedDate.Checked = True
                End If
                cboNamedIncrement.SelectedIndex = .NamedDateIncrement
                cboNamedDateValue.SelectedIndex = .NamedDateValue
                spinDays.Value = .PlusMinusDays
                ' Interval fills both numEveryMonths and numNamedDate. Zero values leave the
                ' spinners as they are, so an Interval of 0 keeps whatever month count is showing.
                If .Interval > 0 Then
                    numEveryMonths.Value = .Interval
                End If
                If .DayNumber > 0 Then
                    numEvery.Value = .DayNumber
                End If
                If .Interval > 0 Then
                    numNamedDate.Value = .Interval
                End If
                If .IsRegenNewTask Then
                    optRegen.Checked = True
                End If
                If .RegenNewTaskInterval > 0 Then
                    numRegen.Value = .RegenNewTaskInterval
                End If
            End With
            _Loading = False
        Else
            ' Restores the previous flag instead of clearing it, so a call made before Load stays
            ' in the loading state.
            Dim wasLoading As Boolean = _Loading
            _Loading = True
            numEvery.Value = Date.Now.Day
            cboNamedDateValue.Text = Date.Now.DayOfWeek.ToString
            _Loading = wasLoading
        End If
    End Sub

    Private Sub recurrence_Monthly_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _Loading = False
    End Sub

    ''' <summary>
    ''' This handler and the ones below check the option whose inputs were just edited.
    ''' </summary>
    Private Sub cboNamedIncrement_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNamedIncrement.SelectedIndexChanged
        If _Loading Then Exit Sub
        optNamedDate.Checked = True
    End Sub

    Private Sub cboNamedDateValue_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNamedDateValue.SelectedIndexChanged
        If _Loading Then Exit Sub
        optNamedDate.Checked = True
    End Sub

    Private Sub numNamedDate_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numNamedDate.EditValueChanged
        If _Loading Then Exit Sub
        optNamedDate.Checked = True
    End Sub

    Private Sub numEvery_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numEvery.EditValueChanged
        If _Loading Then Exit Sub
        optEvery.Checked = True
    End Sub

    Private Sub numEveryMonths_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numEveryMonths.EditValueChanged
        If _Loading Then Exit Sub
        optEvery.Checked = True
    End Sub

    Private Sub numRegen_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numRegen.EditValueChanged
        If _Loading Then Exit Sub
        optRegen.Checked = True
    End Sub

    Private Sub optRegen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRegen.CheckedChanged
        If _Loading Then Exit Sub
        ' Fires both when regen becomes checked and when it becomes unchecked.
        RaiseEvent RegenNewTaskChanged(optRegen.Checked)
    End Sub

    Private Sub spinDays_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spinDays.EditValueChanged
        If _Loading Then Exit Sub
        optNamedDate.Checked = True
    End Sub

End Class
