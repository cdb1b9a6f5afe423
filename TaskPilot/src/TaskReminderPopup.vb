''' <summary>
''' Shows a popup listing due task reminders and lets the user dismiss, snooze or open them for
''' editing. Reminders arrive through the shared TaskManager.AddTaskReminder event into
''' LoadReminders, and each item added or removed is mirrored between the list box and
''' GlobalVariables.ReminderItems, which exists apart from the form. Snoozing turns the combo box
''' text into a time span or, for months, a new reminder date, and raises one event per selected
''' reminder for the owner to act on. Editing stores the chosen task in TaskToEdit and closes the
''' form, so the owner reads it afterwards. SetButtons runs after loading, cancelling and snoozing
''' to enable the buttons from the global count.
''' </summary>
Public Class TaskReminderPopup
  Inherits BaseForm

  Public Sub New()
    MyBase.New()
    InitializeComponent()
    ' Subscribed for the life of the form and removed again in the FormClosed/Disposed handler.
    AddHandler TaskManager.AddTaskReminder, AddressOf LoadReminders
    ' These texts must match the Case labels in cmdSnooze_Click, which compares the lower-cased
    ' combo text against them; anything else goes to the free-text parser.
    cboReminder.Properties.Items.AddRange(New String() {"5 minutes", "10 minutes", "15 minutes", "30 minutes", "1 hour", "2 hours", _
                                                "4 hours", "8 hours", "1 day", "2 days", "3 days", "4 days", "1 week", "2 weeks"})
  End Sub

#Region "Public Events"
  ''' <summary>
  ''' Carries a span relative to now; the owner applies it to the reminder with key taskKey.
  ''' </summary>
  Public Event SnoozeTask(ByVal snoozeValue As TimeSpan, ByRef taskKey As String)
  ''' <summary>
  ''' Carries an absolute date instead, used for month snoozes because a month has no fixed length;
  ''' AddMonths on the current reminder handles that.
  ''' </summary>
  Public Event SnoozeTaskReminderDate(ByVal newReminderDate As Date, ByRef taskKey As String)
#End Region 'Public Events

  ''' <summary>
  ''' Each task is wrapped in a TaskReminderItem and added to both the global list and the list box,
  ''' so the two stay in step.
  ''' </summary>
  Public Sub LoadReminders(ByVal tasks As ArrayList)
    For Each t As Task In tasks
      Dim item As New TaskReminderItem
      With item
        .Task = t
        .Subject = t.Name
        .UID = t.UID
      End With
      GlobalVariables.ReminderItems.Add(item)
      taskList.Items.Add(item)
    Next
    SetButtons()
  End Sub

#Region "   Screen Dragging"

  Private Const WM_NCLBUTTONDOWN As Int32 = &HA1
  Private Const HTCAPTION As Int32 = 2

  ''' <summary>
  ''' Sending WM_NCLBUTTONDOWN with HTCAPTION after releasing the mouse capture makes Windows treat
  ''' a press on the header label as a press on the title bar, so the form can be dragged.
  ''' </summary>
  Private Sub picPictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblHeader.MouseDown
    If e.Button = MouseButtons.Left Then
      ReleaseCapture()
      SendMessage(Me.FindForm().Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
    End If
  End Sub

#End Region

  Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
    ' Cancelling clears any task chosen for editing, so the owner finds nothing to edit.
    _Task = Nothing
    taskList.BeginUpdate()
    Dim selCount As Integer = taskList.SelectedIndices.Count
    Dim newRem As TaskReminderItem
    ' The first selected index is always taken, because removing an item shifts the selection;
    ' with items 1 and 3 selected, removing 1 turns 3 into 2, which is then first. The count is
    ' captured beforehand for the same reason.
    For i As Integer = 0 To selCount - 1
      newRem = taskList.Items(taskList.SelectedIndices(0))
      GlobalVariables.ReminderItems.Remove(newRem)
      taskList.Items.Remove(newRem)
    Next
    taskList.EndUpdate()
    SetButtons()
    If GlobalVariables.ReminderItems.Count = 0 Then Me.Close()

  End Sub

  ''' <summary>
  ''' The three buttons are enabled only while the global list holds reminders. Selecting the first
  ''' item when nothing is selected gives Snooze and Edit a target.
  ''' </summary>
  Private Sub SetButtons()
    If GlobalVariables.ReminderItems IsNot Nothing Then
      cmdCancel.Enabled = GlobalVariables.ReminderItems.Count <> 0
      cmdDismissAll.Enabled = GlobalVariables.ReminderItems.Count <> 0
      cmdSnooze.Enabled = GlobalVariables.ReminderItems.Count <> 0
    Else
      cmdCancel.Enabled = False
      cmdSnooze.Enabled = False
      cmdDismissAll.Enabled = False
    End If

    If taskList.Items.Count <> 0 AndAlso taskList.SelectedItem Is Nothing Then
      taskList.SelectedIndex = 0
    End If
  End Sub

  Private Sub borderControl1_CloseButtonClicked() Handles borderControl1.CloseButtonClicked
    Me.Close()
  End Sub

  Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
    Dim item As TaskReminderItem = taskList.SelectedItem
    If item Is Nothing Then Exit Sub
    taskList.Items.Remove(item)
    GlobalVariables.ReminderItems.Remove(item)
    ' Holding the task before Close lets the owner read it through TaskToEdit once the form is
    ' gone.
    _Task = item.Task
    Me.Close()
  End Sub

  Private _Task As Task
  Public ReadOnly Property TaskToEdit() As Task
    Get
      Return _Task
    End Get
  End Property

  Private Sub TaskReminderPopup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Reminders an earlier popup was closed on, neither dismissed nor snoozed, are still in the
    ' global list; they are listed again, so the list box stays in step with it.
    For Each item As TaskReminderItem In GlobalVariables.ReminderItems
      If Not taskList.Items.Contains(item) Then taskList.Items.Add(item)
    Next
    ' Index 0 is "5 minutes", the default snooze.
    cboReminder.SelectedIndex = 0
    SetButtons()
  End Sub

  ''' <summary>
  ''' The shared AddTaskReminder handler is removed once the popup is closed or disposed, or it
  ''' would keep taking reminders into the global list that no window shows.
  ''' </summary>
  Private Sub TaskReminderPopup_FormClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.FormClosed, MyBase.Disposed
    RemoveHandler TaskManager.AddTaskReminder, AddressOf LoadReminders
  End Sub

  ''' <summary>
  ''' Kept from one selected reminder to the next, so a preset span applies to each of them.
  ''' </summary>
  Private tmr As TimeSpan
  Private Sub cmdSnooze_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSnooze.Click
    Dim newDate As Date

    Dim roundBy As String
    Dim digits As String
    Dim innerChar As String

    Dim index As Integer
    Dim vals() As String

    _Task = Nothing
    ' Events are raised for all selected items first; removal waits until after the loop because
    ' removing here would shift the indices being enumerated.
    For Each i As Integer In taskList.SelectedIndices
      Dim tr As TaskReminderItem = taskList.Items(i)
      Select Case cboReminder.Text.Trim.ToLower
        Case "5 minutes" : tmr = New TimeSpan(0, 5, 0)
        Case "10 minutes" : tmr = New TimeSpan(0, 10, 0)
        Case "15 minutes" : tmr = New TimeSpan(0, 15, 0)
        Case "30 minutes" : tmr = New TimeSpan(0, 30, 0)
        Case "1 hour" : tmr = New TimeSpan(1, 0, 0)
        Case "2 hours" : tmr = New TimeSpan(2, 0, 0)
        Case "4 hours" : tmr = New TimeSpan(4, 0, 0)
        Case "8 hours" : tmr = New TimeSpan(8, 0, 0)
        Case "1 day" : tmr = New TimeSpan(1, 0, 0, 0)
        Case "2 days" : tmr = New TimeSpan(2, 0, 0, 0)
        Case "3 days" : tmr = New TimeSpan(3, 0, 0, 0)
        Case "4 days" : tmr = New TimeSpan(4, 0, 0, 0)
        Case "1 week" : tmr = New TimeSpan(7, 0, 0, 0)
        Case "2 weeks" : tmr = New TimeSpan(14, 0, 0, 0)
        Case Else
          ' Free text such as " 3 hrs " becomes "3hrs"; digits are gathered from each character
          ' but the last, giving "3", and the "hr" match picks hours, so the span is 3 hours.
          vals = New String() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"}
          innerChar = cboReminder.Text.Trim
          innerChar = innerChar.Replace(" ", "")
          If innerChar Is Nothing OrElse innerChar.Length = 0 Then
            cboReminder.Focus()
            Exit Sub
          End If
          While index < innerChar.Length - 1
            For i2 As Integer = 0 To 9
              If innerChar.Substring(index, 1) = vals(i2) Then
                digits += innerChar.Substring(index, 1)
                Exit For
              End If
            Next
            index += 1
          End While
          If digits Is Nothing Then
            cboReminder.Focus()
            Exit Sub
          End If
          Dim units As Integer
          units = Integer.Parse(digits)
          ' A zero or negative count is rejected and focus returns to the combo box for
          ' correction.
          If units <= 0 Then
            cboReminder.Focus()
            Exit Sub
          End If
          innerChar = innerChar.ToLower
          ' The first matching substring wins, so "2mo" is only tested against "mo" after all
          ' minute, hour, day and week checks have failed; "2months" then yields two calendar
          ' months.
          If innerChar.IndexOf("min") <> -1 Then
            roundBy = "minutes"
          ElseIf innerChar.IndexOf("min") <> -1 Then
            roundBy = "minutes"
          ElseIf innerChar.IndexOf("minute") <> -1 Then
            roundBy = "minutes"
          ElseIf innerChar.IndexOf("minutes") <> -1 Then
            roundBy = "minutes"
          ElseIf innerChar.IndexOf("hour") <> -1 Then
            roundBy = "hours"
          ElseIf innerChar.IndexOf("hr") <> -1 Then
            roundBy = "hours"
          ElseIf innerChar.IndexOf("hours") <> -1 Then
            roundBy = "hours"
          ElseIf innerChar.IndexOf("day") <> -1 Then
            roundBy = "days"
          ElseIf innerChar.IndexOf("days") <> -1 Then
            roundBy = "days"
          ElseIf innerChar.IndexOf("wk") <> -1 Then
            roundBy = "weeks"
          ElseIf innerChar.IndexOf("weeks") <> -1 Then
            roundBy = "weeks"
          ElseIf innerChar.IndexOf("week") <> -1 Then
            roundBy = "weeks"
          ElseIf innerChar.IndexOf("mo") <> -1 Then
            roundBy = "months"
          ElseIf innerChar.IndexOf("months") <> -1 Then
            roundBy = "months"
          ElseIf innerChar.IndexOf("month") <> -1 Then
            roundBy = "months"
          End If
          If roundBy Is Nothing Then
            cboReminder.Focus()
            Exit Sub
          End If
          Select Case roundBy
            Case "minutes" : tmr = New TimeSpan(0, units, 0)
            Case "days" : tmr = New TimeSpan(units, 0, 0, 0)
            Case "hours" : tmr = New TimeSpan(units, 0, 0)
            Case "weeks" : tmr = New TimeSpan(units * 7, 0, 0, 0)
            Case "months" : newDate = tr.Task.Reminder.AddMonths(units)
          End Select
      End Select

      ' Month snoozes send the computed date; every other case sends the span in tmr.
      If roundBy = "months" Then
        RaiseEvent SnoozeTaskReminderDate(newDate, tr.UID)
      Else
        RaiseEvent SnoozeTask(tmr, tr.UID)
      End If

    Next

    taskList.BeginUpdate()
    Dim selCount As Integer = taskList.SelectedIndices.Count
    Dim newRem As TaskReminderItem
    For i As Integer = 0 To selCount - 1
      newRem = taskList.Items(taskList.SelectedIndices(0))
      GlobalVariables.ReminderItems.Remove(newRem)
      taskList.Items.Remove(newRem)
    Next
    taskList.EndUpdate()
    SetButtons()
    ' The form closes once no reminders are left; otherwise focus returns to the list for the next
    ' choice.
    If GlobalVariables.ReminderItems.Count = 0 Then
      Me.Close()
    Else
      taskList.Focus()
    End If

  End Sub

  Private Sub TaskReminderPopup_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
    ' The list gets focus on each activation, so the keyboard works on it at once.
    taskList.Focus()
  End Sub

  Private Sub cmdDismissAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDismissAll.Click
    ' Both the list box and the global list are emptied together, and any pending edit task is
    ' dropped.
    taskList.Items.Clear()
    GlobalVariables.ReminderItems.Clear()
    _Task = Nothing
  End Sub

End Class
