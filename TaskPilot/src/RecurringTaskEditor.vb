' Lets the user pick a daily, weekly, monthly or yearly recurrence pattern and returns the chosen
' one. Four recurrence controls share one position, and _Current tracks the one on show. The
' option handler swaps which control is visible, and Recurrence reads RecurrenceInfo from
' whichever control _Current holds. Dragging the header moves the containing form, and OK closes
' with an OK dialog result.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraScheduler.UI
Imports DevExpress.XtraScheduler

Public Class RecurringTaskEditor

    ''' <summary>
    ''' Starts as the daily control, so Recurrence returns daily settings until another option is
    ''' checked.
    ''' </summary>
    Private _Current As Control

    ''' <summary>
    ''' Win32 non-client left-button-down message and caption hit-test code, used together to fake a
    ''' title-bar press.
    ''' </summary>
    Private Const WM_NCLBUTTONDOWN As Integer = &HA1
    Private Const HTCAPTION As Integer = 2



    Private Sub picPictureBox1_MouseDown(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
    lblHeader.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ReleaseCapture()
            ' Once capture is released, Windows treats the click as a press on the caption and
            ' starts its own window drag.
            SendMessage(Me.FindForm.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Size = New Size(471, 212)
        'Add any initialization after the InitializeComponent() call
        weeklyRecurrenceControl1.Location = dailyRecurrenceControl1.Location
        monthlyRecurrenceControl1.Location = dailyRecurrenceControl1.Location
        yearlyRecurrenceControl1.Location = dailyRecurrenceControl1.Location
        _Current = dailyRecurrenceControl1
    End Sub

    Private Sub RecurringTaskEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Public ReadOnly Property Recurrence() As RecurrenceInfo
        Get
            If _Current Is dailyRecurrenceControl1 Then
                Return dailyRecurrenceControl1.RecurrenceInfo
            ElseIf _Current Is weeklyRecurrenceControl1 Then
                Return weeklyRecurrenceControl1.RecurrenceInfo
            ElseIf _Current Is monthlyRecurrenceControl1 Then
                Return monthlyRecurrenceControl1.RecurrenceInfo
            Else
                ' Any other control, including yearly, falls through to the yearly settings.
                Return yearlyRecurrenceControl1.RecurrenceInfo
            End If
        End Get
    End Property

    Private Sub optDaily_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optYearly.CheckedChanged, optWeekly.CheckedChanged, optMonthly.CheckedChanged, optDaily.CheckedChanged
        ' CheckedChanged also fires on the option being cleared, so only the newly checked one
        ' switches controls.
        If Not CType(sender, CheckEdit).Checked Then
            Exit Sub
        End If
        If Not _Current Is Nothing Then
            _Current.Visible = False
        End If
        ' The Tag strings must match these cases exactly.
        Select Case CType(sender, CheckEdit).Tag

            Case "daily"
                _Current = dailyRecurrenceControl1
                dailyRecurrenceControl1.Visible = True
            Case "weekly"
                _Current = weeklyRecurrenceControl1
                weeklyRecurrenceControl1.Visible = True
            Case "monthly"
                _Current = monthlyRecurrenceControl1
                monthlyRecurrenceControl1.Visible = True
            Case "yearly"
                _Current = yearlyRecurrenceControl1
                yearlyRecurrenceControl1.Visible = True
        End Select
        _Current.Focus()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' 1 is DialogResult.OK, which the caller checks before reading Recurrence.
        Me.DialogResult = 1
        Me.Close()
    End Sub
End Class
