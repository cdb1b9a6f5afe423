' Shows a dialog for creating or editing a journal item. The caller passes an item (or Nothing), a
' persistence handler and a plugin through LoadJournal, and the form fills its editors from them.
' On OK, GetDuration turns the duration text into a span and the date picker is combined with the
' typed time of day. The form then closes and raises JournalAdded for a new item or JournalUpdated
' for an existing one. Window position and size are read from the persistence handler on Load and
' written back on every close, so LoadJournal must run before the form is shown.
Option Strict Off
Option Explicit On 

Imports System.ComponentModel
Imports QUAVELOR.TaskPilotPlugin
Imports DevExpress.XtraEditors.Repository

''' <summary>
''' Holds the edited item in _journal, which stays Nothing until LoadJournal passes one or OK
''' creates one; that state decides which event OK raises.
''' </summary>
Public Class JournalEditor
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Duration
        cboDuration.Properties.Items.AddRange(New String() {"0 minutes", "5 minutes", "10 minutes", "15 minutes", "30 minutes", "1 hour", "2 hours", "4 hours", "8 hours", "1 day", "2 days", "3 days", "4 days", "1 week", "2 weeks"})
        ' Index 0 is "0 minutes", so an untouched duration gives a stop time equal to the start.
        cboDuration.SelectedIndex = 0

        'Start Time
        Dim d As DateTime = DateTime.MinValue
        ' DateTime.MinValue is midnight on day 1, so the loop adds each half hour until the day
        ' changes: 48 entries, 00:00 through 23:30, in short time format.
        Dim startDay As Integer = d.Day
        Do
            If d.Day > startDay Then Exit Do

            cboTime.Properties.Items.Add(d.ToShortTimeString)
            d = d.AddMinutes(30)
        Loop

        Dim entries() As String = {"Conversation", _
                                    "Document", _
                                    "E-mail Message", _
                                    "Fax", _
                                    "Letter", _
                                    "Meeting", _
                                    "Meeting cancellation", _
                                    "Meeting request", _
                                    "Meeting response", _
                                    "Note", _
                                    "Phone call", _
                                    "Remote session", _
                                    "Task", _
                                    "Task request", _
                                    "Task response"}

        cboEntryType.Properties.Items.AddRange(entries)
        cboEntryType.Properties.Sorted = True
        ' The entries are already alphabetical, so sorting keeps index 10 on "Phone call", the
        ' default type.
        cboEntryType.SelectedIndex = 10
        ' The current time is usually not one of the half-hour entries; the text stays as set and
        ' cmdOK parses it.
        cboTime.Text = DateTime.Now.ToShortTimeString
        dtStart.DateTime = DateTime.Now
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Sets Cancel before closing so a caller checking DialogResult sees a cancelled result; the
    ''' Closing handler still saves the window position.
    ''' </summary>
    Private Sub formCaption1_CloseButtonClicked() Handles formCaption1.CloseButtonClicked
        ' this is how you cancel this event
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#Region "STATE OF THE ART TIMER CONTROL"
    ''' <summary>
    ''' Index of the next timer image; it runs 1 to 12 and wraps, and image 0 is shown only when the
    ''' timer starts.
    ''' </summary>
    Private _TimerCounter As Integer

    ''' <summary>
    ''' Each tick shows image _TimerCounter, then advances it, giving 1, 2, ... 12, 1, ...; reaching
    ''' 13 wraps back to 1 before use.
    ''' </summary>
    Private Sub tmrTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrTimer.Elapsed
        If _TimerCounter = 13 Then _TimerCounter = 1
        ' put that code back into the GUI thread
        picTimer.Image = Images.GetTimerImage(_TimerCounter)
        _TimerCounter += 1
    End Sub

    Private Sub cmdStartTimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStartTimer.Click
        ' start time elapsing
        _TimerCounter = 1
        picTimer.Image = Images.GetTimerImage(0)
        tmrTimer.Start()
        cmdPauseTimer.Enabled = True
        cmdStartTimer.Enabled = False
    End Sub

    ''' <summary>
    ''' Stops ticking but keeps _TimerCounter; a later start resets it to 1 and shows image 0 again.
    ''' </summary>
    Private Sub cmdPauseTimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPauseTimer.Click
        tmrTimer.[Stop]()
        cmdPauseTimer.Enabled = False
        cmdStartTimer.Enabled = True
    End Sub
#End Region

#Region "BUTTON EVENTS"
    ''' <summary>
    ''' Tag is compared as a string under Option Strict Off, and buttons with other tags do nothing.
    ''' Clearing to MinValue makes a zero duration yield MinValue from GetDuration, which cmdOK
    ''' treats as a failure.
    ''' </summary>
    Private Sub dtStart_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles dtStart.ButtonClick
        Select Case e.Button.Tag
            Case "now"
                dtStart.EditValue = DateTime.Now
            Case "clear"
                dtStart.EditValue = DateTime.MinValue
        End Select
    End Sub
#End Region

#Region "FORM PROC'S/FUNCTIONS"
    Private _journal As JournalItem
    Private _Persistence As ITaskPilotPersistance
    Private _Plugin As ITaskPilotPlugin

    ''' <summary>
    ''' Must be called before the form loads, because the Load handler's LoadPosition reads
    ''' _Persistence and _Plugin. Passing Nothing for jItem leaves _journal unset, so OK will create
    ''' a new item and raise JournalAdded.
    ''' </summary>
    Public Sub LoadJournal(ByVal jItem As JournalItem, ByVal persistenceHandler As ITaskPilotPersistance, ByVal plugin As ITaskPilotPlugin)

        _Persistence = persistenceHandler
        _Plugin = plugin

        If Not jItem Is Nothing Then
            _journal = jItem
            With _journal
                txtCompany.Text = .Company
                txtDescription.Text = .Notes
                txtSubject.Text = .Subject
                dtStart.DateTime = .StartTime
                ' DurationText restores the exact text saved by OK, so free-form entries such as
                ' "3 months" reappear as typed and are parsed again on the next OK.
                cboDuration.Text = .DurationText
                cboTime.Text = .StartTime.ToShortTimeString
                cboEntryType.Text = .EntryType
            End With
        End If
    End Sub

    Private Sub JournalEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadPosition()
    End Sub

    ''' <summary>
    ''' Returns the stop time and sets tmr to the span. Preset texts map directly, and anything else
    ''' is parsed as digits plus a unit. On unreadable text it focuses the combo and exits early,
    ''' returning an unassigned DateTime (DateTime.MinValue), which is how cmdOK detects the
    ''' failure.
    ''' </summary>
    Private Function GetDuration(ByRef tmr As TimeSpan) As DateTime
        ' return that time to the user for updating
        Dim stp As DateTime
        Dim tmrCnt As Integer
        Dim nums() As String = New String(9) {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"}
        Dim tmrName As String
        Dim tmrNumberText As String

        Select Case cboDuration.Text.Trim.ToLower
            Case "0 minutes"
                tmr = New TimeSpan(0, 0, 0)
            Case "5 minutes"
                tmr = New TimeSpan(0, 5, 0)
            Case "10 minutes"
                tmr = New TimeSpan(0, 10, 0)
            Case "15 minutes"
                tmr = New TimeSpan(0, 15, 0)
            Case "30 minutes"
                tmr = New TimeSpan(0, 30, 0)
            Case "1 hour"
                tmr = New TimeSpan(1, 0, 0)
            Case "2 hours"
                tmr = New TimeSpan(2, 0, 0)
            Case "4 hours"
                tmr = New TimeSpan(4, 0, 0)
            Case "8 hours"
                tmr = New TimeSpan(8, 0, 0)
            Case "1 day"
                tmr = New TimeSpan(1, 0, 0, 0)
            Case "2 days"
                tmr = New TimeSpan(2, 0, 0, 0)
            Case "3 days"
                tmr = New TimeSpan(3, 0, 0, 0)
            Case "4 days"
                tmr = New TimeSpan(4, 0, 0, 0)
            Case "1 week"
                tmr = New TimeSpan(7, 0, 0, 0)
            Case "2 weeks"
                tmr = New TimeSpan(14, 0, 0, 0)
            Case Else
                ' we want to capture a number and whether its MONTHS, WEEKS, DAYS, HOURS or MINUTES
                Dim pTmr As String = cboDuration.Text.Trim.ToLower
                ' Spaces are dropped so "90 min" and "90min" parse alike.
                pTmr = pTmr.Replace(" ", "")
                If pTmr Is Nothing OrElse pTmr.Length = 0 Then
                    cboDuration.Focus()
                    Exit Function
                End If

                Dim i As Integer
                ' Digits are gathered from every character except the last, wherever they sit, and
                ' joined. For example, "90min" gives "90" and "1h30m" gives "130". A digit in the
                ' last position is ignored, so "min5" yields no number.
                For i = 0 To pTmr.Length - 2
                    For j As Integer = 0 To 9
                        If pTmr.Substring(i, 1) = nums(j) Then
                            tmrNumberText &= pTmr.Substring(i, 1)
                            Exit For
                        End If
                    Next
                Next

                If tmrNumberText Is Nothing Then
                    cboDuration.Focus()
                    Exit Function
                End If

                ' A digit run above Integer.MaxValue makes Integer.Parse throw an
                ' OverflowException.
                tmrCnt = Integer.Parse(tmrNumberText)
                If tmrCnt <= 0 Then
                    cboDuration.Focus()
                    Exit Function
                End If

                pTmr = pTmr.ToLower

                ' try to match tmr type
                If pTmr.IndexOf("min") <> -1 Then
                    tmrName = "minutes"
                ElseIf pTmr.IndexOf("min") <> -1 Then
                    tmrName = "minutes"
                ElseIf pTmr.IndexOf("minute") <> -1 Then
                    tmrName = "minutes"
                ElseIf pTmr.IndexOf("minutes") <> -1 Then
                    tmrName = "minutes"
                ElseIf pTmr.IndexOf("hour") <> -1 Then
                    tmrName = "hours"
                ElseIf pTmr.IndexOf("hr") <> -1 Then
                    tmrName = "hours"
                ElseIf pTmr.IndexOf("hours") <> -1 Then
                    tmrName = "hours"
                ElseIf pTmr.IndexOf("day") <> -1 Then
                    tmrName = "days"
                ElseIf pTmr.IndexOf("days") <> -1 Then
                    tmrName = "days"
                ElseIf pTmr.IndexOf("wk") <> -1 Then
                    tmrName = "weeks"
                ElseIf pTmr.IndexOf("weeks") <> -1 Then
                    tmrName = "weeks"
                ElseIf pTmr.IndexOf("week") <> -1 Then
                    tmrName = "weeks"
                ElseIf pTmr.IndexOf("mo") <> -1 Then
                    tmrName = "months"
                ElseIf pTmr.IndexOf("months") <> -1 Then
                    tmrName = "months"
                ElseIf pTmr.IndexOf("month") <> -1 Then
                    tmrName = "months"
                End If

                If tmrName Is Nothing Then
                    cboDuration.Focus()
                    Exit Function
                End If

                Select Case tmrName
                    Case "minutes"
                        tmr = New TimeSpan(0, tmrCnt, 0)
                    Case "days"
                        tmr = New TimeSpan(tmrCnt, 0, 0, 0)
                    Case "hours"
                        tmr = New TimeSpan(tmrCnt, 0, 0)
                    Case "weeks"
                        ' Weeks become days: 3 weeks gives a 21-day span.
                        tmr = New TimeSpan((tmrCnt * 7), 0, 0, 0)
                    Case "months"
                        ' Months vary in length, so the span is measured on the calendar from the
                        ' start date. AddMonths clamps to the month's last day, so a start on the
                        ' 31st plus one month ends on the last day of the next month.
                        tmr = dtStart.DateTime.AddMonths(tmrCnt).Subtract(dtStart.DateTime)
                        stp = dtStart.DateTime.AddMonths(tmrCnt)
                End Select
        End Select

        ' tmrName is Nothing for preset texts, and Nothing compares equal to an empty string in
        ' VB, never to "months", so those texts take the Else branch.
        If tmrName = "months" Then
            GetDuration = stp
        Else
            GetDuration = dtStart.DateTime.Add(tmr)
        End If
    End Function

    ''' <summary>
    ''' Leaves the dialog open with nothing changed when the duration or time is unreadable, or when
    ''' a new item has an empty subject.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        'JOURNAL UPDATING/ADDING
        Dim stopTime As DateTime
        Dim _Sametype As Boolean
        Dim StartTime As DateTime
        Dim tmr As TimeSpan

        stopTime = GetDuration(tmr)
        ' MinValue means either a failed duration parse or a cleared start date with a zero
        ' duration.
        If stopTime = DateTime.MinValue Then Exit Sub
        ' A time that does not parse keeps the dialog open before any item is made or changed.
        If Not DateTime.TryParse(cboTime.Text, StartTime) Then
            cboTime.Focus()
            Exit Sub
        End If

        ' some validation
        If _journal Is Nothing Then
            ' _Sametype marks a new item and stays False for an item passed to LoadJournal; it
            ' picks the event raised below. The empty-subject check applies only to new items.
            _Sametype = True
            If txtSubject.Text.Trim.Length = 0 Then Exit Sub
            _journal = New JournalItem
        End If

        With _journal
            .Subject = txtSubject.Text.Trim
            .EntryType = cboEntryType.Text.Trim
            ' The time text was checked above. Only its hour and minute are kept, the date comes
            ' from dtStart, and seconds are zeroed.
            StartTime = DateTime.Parse(cboTime.Text)
            .StartTime = New DateTime(dtStart.DateTime.Year, dtStart.DateTime.Month, dtStart.DateTime.Day, StartTime.Hour, StartTime.Minute, 0)
            ' The span was measured from dtStart.DateTime; the stop follows the start built above.
            .StopTime = .StartTime.Add(stopTime - dtStart.DateTime)
            .Notes = txtDescription.Text.Trim
            .DurationText = cboDuration.Text.Trim
            ' Duration keeps the span from GetDuration, while StopTime was built from the combined
            ' start.
            .Duration = tmr
            .Company = txtCompany.Text.Trim
        End With

        ' Closing first runs the Closing handler, which saves the window position, before the
        ' event handlers see the item.
        Me.Close()

        If _Sametype Then
            RaiseEvent JournalAdded(_journal)
        Else
            RaiseEvent JournalUpdated(_journal)
        End If
    End Sub

    ''' <summary>
    ''' Returns the edited item, or Nothing if LoadJournal got none and OK has not created one.
    ''' </summary>
    Public ReadOnly Property Journal() As JournalItem
        Get
            Return _journal
        End Get
    End Property

    ''' <summary>
    ''' Stops on its first tick, so it fires once per start. This defers focusing until after
    ''' activation, then puts the caret at the end of the subject text.
    ''' </summary>
    Private Sub tmrFocus_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrFocus.Tick
        tmrFocus.[Stop]()
        txtSubject.SelectionStart = txtSubject.Text.Length
        txtSubject.SelectionLength = 0
        txtSubject.Focus()
    End Sub

    Private Sub JournalEditor_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Restarted on every activation, so the subject regains focus whenever the form is brought
        ' back.
        tmrFocus.Start()
    End Sub

    Private Sub cmdNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNow.Click
        ' Sets both editors because OK takes the date from dtStart and the time of day from
        ' cboTime.
        dtStart.DateTime = DateTime.Now
        cboTime.Text = DateTime.Now.ToShortTimeString
    End Sub

    Private Sub LoadPosition()
        ' Under Option Strict Off the / division yields a Double that is rounded into the Integer:
        ' a 1920-wide area and a 588-wide form give 960 - 294 = 666.
        Dim defaultX As Integer = Screen.PrimaryScreen.WorkingArea.Width / 2 - Me.Width / 2
        Dim defaultY As Integer = Screen.PrimaryScreen.WorkingArea.Height / 2 - Me.Height / 2

        ' Each value is read with the centred position or the fixed 588 by 392 size passed as its
        ' default; the key names must match those in SavePosition.
        Me.Left = _Persistence.GetDefaultItem(_Plugin, "JournalEditorWindowLeft", defaultX)
        Me.Top = _Persistence.GetDefaultItem(_Plugin, "JournalEditorWindowTop", defaultY)
        Me.Width = _Persistence.GetDefaultItem(_Plugin, "JournalEditorWindowWidth", 588)
        Me.Height = _Persistence.GetDefaultItem(_Plugin, "JournalEditorWindowHeight", 392)

        ' Only a stored position past the right or bottom edge of the primary working area is
        ' reset to the top-left corner.
        If Me.Left > Screen.PrimaryScreen.WorkingArea.Width Or Me.Top > Screen.PrimaryScreen.WorkingArea.Height Then
            Me.Left = 0
            Me.Top = 0
        End If
    End Sub

    ''' <summary>
    ''' Writes through the GetItem property. It is called from Closing, so size and position are
    ''' saved whether the dialog was confirmed or cancelled.
    ''' </summary>
    Private Sub SavePosition()
        _Persistence.GetItem(_Plugin, "JournalEditorWindowWidth") = Me.Width
        _Persistence.GetItem(_Plugin, "JournalEditorWindowHeight") = Me.Height
        _Persistence.GetItem(_Plugin, "JournalEditorWindowLeft") = Me.Left
        _Persistence.GetItem(_Plugin, "JournalEditorWindowTop") = Me.Top
    End Sub

    Private Sub JournalEditor_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        SavePosition()
    End Sub
#End Region

#Region "JOURNAL EVENTS"
    ''' <summary>
    ''' Raised after the form has closed, carrying a newly created item; JournalUpdated carries the
    ''' item that was passed to LoadJournal.
    ''' </summary>
    Public Event JournalAdded(ByVal journal As JournalItem)
    Public Event JournalUpdated(ByVal journal As JournalItem)
#End Region

End Class
