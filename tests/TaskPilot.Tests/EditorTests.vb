Imports System.IO
Imports System.Reflection
Imports TaskPilot

''' <summary>
''' The editors of the DevExpress stand-in as the program's screens use them (jobs 3, 7, 28, 37, 43,
''' 44, 57 and 58): the Task Editor's due-date popup, the Properties dialog's icon popups, the quick
''' add's date box, the attachment dialog's category, the Outlook pickers, the category editor's
''' rows, the welcome dialog and the recurrence editor. A database made in the test is open through
''' DataManager; each screen is shown (xvfb-run) and worked as a user would, and what it shows is
''' read back from the controls or from the screen.
''' </summary>
<TestFixture(), Apartment(System.Threading.ApartmentState.STA)> _
Public Class EditorTests

    Private _Data As DatabaseFixture
    Private _Shown As New ArrayList

#Region " Set up "

    <SetUp()> _
    Public Sub OpenDatabase()
        _Data = New DatabaseFixture
        Options.DB_BACKUP_ENABLED = False
        Options.DATABASE_SHRINK_ON_CLOSE = False
        Dim file As String = _Data.PathOf("Editors.tpt")
        _Data.MakeDatabase(file, "Editors", "Folder", "Task")
        DataManager.Instance.OpenDatabase(file)
        Assert.IsTrue(DataManager.Instance.Opened, "the database did not open")
    End Sub

    <TearDown()> _
    Public Sub CloseAll()
        Try
            For Each f As Form In _Shown
                f.Close()
                f.Dispose()
            Next
        Finally
            _Data.CleanUp()
        End Try
    End Sub

    ''' <summary>The form shown as the program shows it, and left to lay itself out.</summary>
    Private Function Shown(Of T As Form)(ByVal f As T) As T
        _Shown.Add(f)
        f.StartPosition = FormStartPosition.Manual
        f.Location = New Point(20, 20)
        f.Show()
        DatabaseFixture.Pump(200)
        Return f
    End Function

    ''' <summary>A control's protected key or mouse method, as the window system calls it.</summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, New Type() {e.GetType()}, Nothing).Invoke(c, New Object() {e})
    End Sub

    ''' <summary>The dark pixels the screen shows in a part of a control: its text and lines.</summary>
    Private Shared Function InkOnScreen(ByVal c As Control, ByVal part As Rectangle) As Integer
        Dim r As Rectangle = c.RectangleToScreen(part)
        Dim ink As Integer = 0
        Using b As New Bitmap(r.Width, r.Height)
            Using g As Graphics = Graphics.FromImage(b)
                g.CopyFromScreen(r.Location, Point.Empty, r.Size)
            End Using
            For x As Integer = 0 To b.Width - 1
                For y As Integer = 0 To b.Height - 1
                    Dim p As Color = b.GetPixel(x, y)
                    If p.R < 100 AndAlso p.G < 100 AndAlso p.B < 100 Then ink += 1
                Next
            Next
        End Using
        Return ink
    End Function

#End Region

    ''' <summary>
    ''' Jobs 28 and 44: the Task Editor's due-date popup shows its quick picks at the drop-down's
    ''' origin; a pick sets the due date and closes it, and the picks go back whole to their place
    ''' on the form, so the popup opens again.
    ''' </summary>
    <Test()> _
    Public Sub Job28_DueDatePopupShowsItsPicksAndOpensAgain()
        Dim t As New Task
        t.Name = "Renew the passport"
        Dim editor As TaskEditor = Shown(New TaskEditor)
        editor.LoadTask(t)
        Dim picks As Control = editor.popupContainerDueDate
        Dim home As Point = picks.Location

        For Each pick As Control In New Control() {editor.cmdDue_Tomorrow, editor.cmdDue_UpcomingFriday}
            editor.popupContainerEditDueDate.ShowPopup()
            DatabaseFixture.Pump(200)
            Assert.IsTrue(editor.popupContainerEditDueDate.IsPopupOpen, "the popup did not open")
            Assert.AreEqual(Point.Empty, picks.Location, "the quick picks stand outside the drop-down")
            DialogAnswers.Press(pick)
            DatabaseFixture.Pump(200)
            Assert.IsFalse(editor.popupContainerEditDueDate.IsPopupOpen)
            Assert.IsFalse(picks.IsDisposed, "closing the popup disposed the quick picks")
            Assert.AreSame(editor, picks.Parent)
            Assert.AreEqual(home, picks.Location)
        Next
        Assert.AreEqual(TaskEditor.GetQuickDate("UpcomingFriday"), editor.DueDate)
    End Sub

    ''' <summary>
    ''' Jobs 28 and 44: the Task Editor's calendars open on the task's dates. The due date's shows
    ''' its month with the day marked, and a day clicked there is what OK stores; the reminder's
    ''' shows the reminder's month, and after its ► the next month with the day moved, which OK
    ''' stores at the time beside it; with no due date, the due date's shows this month, and the
    ''' month of a quick pick's day when it reopens.
    ''' </summary>
    <Test()> _
    Public Sub Job28_Job44_CalendarsOpenOnTheTasksDates()
        Dim t As New Task
        t.Name = "Renew the passport"
        t.DueDate = New Date(2027, 1, 1)
        t.Reminder = New Date(2027, 3, 5, 9, 0, 0)
        Dim editor As New TaskEditor
        editor.LoadTask(t)
        Shown(editor).popupContainerEditDueDate.ShowPopup()
        DatabaseFixture.Pump(200)
        Assert.IsTrue(ShowsMonthOf(editor.dueDateNavigator, t.DueDate), "the calendar does not show January 2027")
        CollectionAssert.AreEqual(New Date() {t.DueDate}, editor.dueDateNavigator.Selection)
        FolderTests.PickDay(editor.dueDateNavigator, New Date(2027, 1, 20))
        DialogAnswers.Press(editor.cmdOKDueDate)
        Assert.AreEqual(New Date(2027, 1, 20), editor.DueDate)
        editor.popupReminder.ShowPopup()
        DatabaseFixture.Pump(200)
        Assert.IsTrue(ShowsMonthOf(editor.reminderNavigator, t.Reminder), "the calendar does not show March 2027")
        Dim months As DevExpress.XtraEditors.Calendar.CalendarCollection = CType(GetType(DevExpress.XtraEditors.Controls.DateControl).GetProperty("Calendars", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(editor.reminderNavigator, Nothing), DevExpress.XtraEditors.Calendar.CalendarCollection)
        FolderTests.ClickArrow(editor.reminderNavigator, True)
        Assert.AreEqual(New Date(2027, 4, 1), months(0).CurrentMonth, "the arrow does not show April 2027")
        CollectionAssert.AreEqual(New Date() {New Date(2027, 4, 5)}, editor.reminderNavigator.Selection)
        DialogAnswers.Press(editor.cmdOKReminder)
        Assert.AreEqual(New Date(2027, 4, 5, 9, 0, 0), editor.Reminder, "OK does not store the day the arrow selected")

        Dim undated As New TaskEditor
        undated.LoadTask(New Task)
        Shown(undated).popupContainerEditDueDate.ShowPopup()
        DatabaseFixture.Pump(200)
        Assert.IsTrue(ShowsMonthOf(undated.dueDateNavigator, Date.Today), "the calendar does not show this month")
        For Each pick As Control In New Control() {undated.cmdDue_FirstDayOfNextMonth, undated.cmdDue_LastDayOfMonth}
            DialogAnswers.Press(pick)
            undated.popupContainerEditDueDate.ShowPopup()
            DatabaseFixture.Pump(200)
            Assert.IsTrue(ShowsMonthOf(undated.dueDateNavigator, undated.DueDate), "the calendar does not show the month of " & undated.DueDate.ToShortDateString)
        Next
    End Sub

    ''' <summary>
    ''' Job 28: after the due-date calendar's arrows, OK stores the day they selected: a day
    ''' clicked and ► ► give the same day two months on.
    ''' </summary>
    <Test()> _
    Public Sub Job28_DueDateOKTakesTheDayTheArrowsSelect()
        Dim editor As New TaskEditor
        editor.LoadTask(New Task)
        Shown(editor).popupContainerEditDueDate.ShowPopup()
        DatabaseFixture.Pump(200)
        Dim day As New Date(Date.Today.Year, Date.Today.Month, 5)
        FolderTests.PickDay(editor.dueDateNavigator, day)
        FolderTests.ClickArrow(editor.dueDateNavigator, True)
        FolderTests.ClickArrow(editor.dueDateNavigator, True)
        DialogAnswers.Press(editor.cmdOKDueDate)
        Assert.AreEqual(day.AddMonths(2), editor.DueDate)
    End Sub

    ''' <summary>Whether a calendar shows the whole month of the day.</summary>
    Private Shared Function ShowsMonthOf(ByVal calendar As DevExpress.XtraEditors.Controls.DateControl, ByVal day As Date) As Boolean
        Dim first As New Date(day.Year, day.Month, 1)
        Return calendar.StartDate <= first AndAlso calendar.EndDate >= first.AddMonths(1).AddDays(-1)
    End Function

    ''' <summary>
    ''' Job 44: a time typed in the Task Editor's reminder drop-down, into its time box clicked and
    ''' all chosen (Ctrl+A, 19:05, Tab), is the reminder that OK and Save store for the next start.
    ''' </summary>
    <Test()> _
    Public Sub Job44_TheReminderTakesATypedTime()
        Dim t As Task = DatabaseFixture.NewTask("Renew the passport", Nothing)
        t.Reminder = New Date(2027, 3, 5, 8, 30, 0)
        DB4.Instance.Save(t)
        ' Shown as TaskManager.Edit shows it, without the views that earlier tests left listening there.
        Using answers As New DialogAnswers, editor As New TaskEditor
            answers.Add(Of TaskEditor)(Sub(shown)
                                           editor.popupReminder.ShowPopup()
                                           FolderTests.TypeOnTheKeyboard(editor.timeEdit1, Sub()
                                                                                                 DialogAnswers.Press(editor.cmdOKReminder)
                                                                                                 DialogAnswers.Press(editor.cmdSaveClose)
                                                                                             End Sub, "Control_L+a", "1", "9", "Shift_L+colon", "0", "5", "Tab")
                                       End Sub)
            editor.LoadTask(t)
            editor.ShowDialog()
            CollectionAssert.IsEmpty(answers.Errors)
        End Using
        DB4.Instance.Close()
        DB4.Instance.Open(_Data.PathOf("Editors.tpt"))
        Assert.AreEqual(New Date(2027, 3, 5, 19, 5, 0), DB4.Instance.GetTask(t.UID).Reminder)
    End Sub

    ''' <summary>
    ''' Jobs 28 and 10: a spin box shows its number beside its arrows, and the arrows change it: the
    ''' Task Editor's % Completed for a task at 40 %, and Backup/Restore's Max. backups.
    ''' </summary>
    <Test()> _
    Public Sub Job28_Job10_SpinBoxesShowTheirNumberBesideTheirArrows()
        Dim t As New Task
        t.Name = "Renew the passport"
        t.Percent = 40
        Dim editor As New TaskEditor
        editor.LoadTask(t)
        For Each spin As DevExpress.XtraEditors.SpinEdit In New DevExpress.XtraEditors.SpinEdit() {Shown(editor).spinPercent, Shown(New BackupRestore).numBackups}
            Dim box As TextBoxBase = Nothing, arrows As Control = Nothing
            For Each c As Control In spin.Controls
                If TypeOf c Is TextBoxBase Then box = CType(c, TextBoxBase) Else If Not TypeOf c Is Button Then arrows = c
            Next
            Dim number As Point = box.Location + CType(box.GetPositionFromCharIndex(0), Size) + New Size(2, 2)
            Assert.AreSame(box, spin.GetChildAtPoint(number), "a button covers the number " & box.Text)
            Dim up As New MouseEventArgs(MouseButtons.Left, 1, arrows.Width \ 2, 2, 0)
            Assert.AreSame(arrows, spin.GetChildAtPoint(arrows.Location + New Size(up.X, up.Y)), "a button covers the arrows")
            Dim before As Decimal = spin.Value
            Raise(arrows, "OnMouseDown", up)
            Raise(arrows, "OnMouseUp", up)
            Assert.AreEqual(before + spin.Properties.Increment, spin.Value)
        Next
        Assert.AreEqual(45D, editor.spinPercent.Value)
    End Sub

    ''' <summary>
    ''' Job 30: the Task Editor's Start and Completed Date of a task show their whole date and
    ''' time beside their left button, from its first digit to its last.
    ''' </summary>
    <Test()> _
    Public Sub Job30_DateBoxesShowTheirWholeDateAndTime()
        Dim t As New Task
        t.Name = "Renew the passport"
        t.StartDate = New Date(2026, 12, 15, 17, 0, 0)
        t.Completed = New Date(2026, 12, 16, 9, 30, 0)
        Dim editor As New TaskEditor
        editor.LoadTask(t)
        For Each box As DevExpress.XtraEditors.DateEdit In New DevExpress.XtraEditors.DateEdit() {Shown(editor).dtStart, editor.dtCompleted}
            ' The columns of ink between the left button and the first button after the text.
            Dim first As Integer = -1, last As Integer
            For x As Integer = 3 To box.ClientSize.Width - 1
                If box.GetChildAtPoint(New Point(x, box.Height \ 2)) IsNot Nothing Then
                    If first >= 0 Then Exit For
                ElseIf InkOnScreen(box, New Rectangle(x, 3, 1, box.ClientSize.Height - 6)) > 0 Then
                    If first < 0 Then first = x
                    last = x
                End If
            Next
            Using g As Graphics = box.CreateGraphics()
                Dim whole As Single = g.MeasureString(box.Text.Trim(), box.Font, 500, StringFormat.GenericTypographic).Width
                Assert.GreaterOrEqual(last - first + 1, whole - 2, "a button covers some of " & box.Text.Trim())
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Jobs 28 and 30: the Task Editor's Start and Completed Date drop-downs of a task with neither
    ''' date open on today.
    ''' </summary>
    <Test()> _
    Public Sub Job30_EmptyDateBoxesOpenOnToday()
        Dim editor As New TaskEditor
        editor.LoadTask(New Task)
        For Each box As DevExpress.XtraEditors.DateEdit In New DevExpress.XtraEditors.DateEdit() {Shown(editor).dtStart, editor.dtCompleted}
            Assert.AreEqual(Date.Today, DroppedCalendar(box).SelectionStart.Date, box.Name)
            Raise(box, "OnKeyDown", New KeyEventArgs(Keys.Escape))
        Next
    End Sub

    ''' <summary>
    ''' Jobs 30 and 31: the day marked in an empty date box's drop-down, clicked, is taken: the Task
    ''' Editor's Start Date after Now and then ×, saved; a task's empty due-date cell edited in the
    ''' list, posted with Enter.
    ''' </summary>
    <Test()> _
    Public Sub Job30_Job31_EmptyDateBoxesTakeTheMarkedDay()
        Dim t As New Task
        Dim editor As New TaskEditor
        editor.LoadTask(t)
        Dim box As DevExpress.XtraEditors.DateEdit = Shown(editor).dtStart
        For Each button As String In New String() {"Now", "×"}
            DialogAnswers.Press(box.Controls.Cast(Of Control).First(Function(c) c.Text = button))
        Next
        ClickTheMarkedDay(box)
        editor.Save()
        Assert.AreEqual(Date.Today, t.StartDate.Date, "the Task Editor")

        Dim list As TaskTreeList = ListOnWindow(), tasks As New TaskCollection
        tasks.AddExisting(New Task)
        list.BindTasks(tasks)
        list.InPlaceEditing = True
        list.FocusTask(tasks(0))
        list.treeList1.FocusedColumn = list.treeList1.Columns.ColumnByFieldName("DueDate")
        list.treeList1.ShowEditor()
        box = CType(list.treeList1.ActiveEditor, DevExpress.XtraEditors.DateEdit)
        ClickTheMarkedDay(box)
        Raise(box, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.AreEqual(Date.Today, tasks(0).DueDate.Date, "the list")
    End Sub

    ''' <summary>A date box's calendar, dropped down.</summary>
    Private Shared Function DroppedCalendar(ByVal box As DevExpress.XtraEditors.DateEdit) As MonthCalendar
        Raise(box, "OnKeyDown", New KeyEventArgs(Keys.F4))
        DatabaseFixture.Pump(200)
        Return CType(GetType(DateTimePicker).GetField("month_calendar", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box), MonthCalendar)
    End Function

    ''' <summary>A click on the day marked in a date box's calendar, dropped down.</summary>
    Private Shared Sub ClickTheMarkedDay(ByVal box As DevExpress.XtraEditors.DateEdit)
        Dim calendar As MonthCalendar = DroppedCalendar(box)
        For y As Integer = 0 To calendar.Height - 1 Step 3
            For x As Integer = 0 To calendar.Width - 1 Step 3
                Dim hit As MonthCalendar.HitTestInfo = calendar.HitTest(x, y)
                If hit.HitArea = MonthCalendar.HitArea.Date AndAlso hit.Time.Date = calendar.SelectionStart.Date Then
                    Raise(calendar, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
                    Raise(calendar, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
                    DatabaseFixture.Pump(200)
                    Return
                End If
            Next
        Next
        Assert.Fail("the calendar shows no marked day")
    End Sub

    ''' <summary>
    ''' Job 7: an icon picked in File > Properties closes the popup from inside the picker's mouse-up.
    ''' The closed drop-down must give up the keyboard: Mono hands every click to the tool strip that
    ''' holds it, so a closed (and disposed) one took the next click and ended the program.
    ''' </summary>
    <Test()> _
    Public Sub Job07_IconPickedInPropertiesLetsGoOfItsPopup()
        Dim folder As String = Path.Combine([Global].appInfo.CurrentDirectory, "Icons")
        Directory.CreateDirectory(folder)
        Dim icon As String = Path.Combine(folder, "editors-" & Guid.NewGuid().ToString("N") & ".png")
        Using bmp As New Bitmap(16, 16)
            bmp.SetPixel(3, 3, Color.Red)
            bmp.Save(icon, Imaging.ImageFormat.Png)
        End Using
        Try
            Dim props As DBProperties = Shown(New DBProperties)
            props.chkUseSystemDefault_Folder.Checked = False
            props.popupDefaultFolderIcon.ShowPopup()
            DatabaseFixture.Pump(200)
            Assert.IsTrue(props.popupDefaultFolderIcon.IsPopupOpen, "the icon popup did not open")
            Raise(props.IconPickerFolder, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 16, 16, 0))
            DatabaseFixture.Pump(200)

            Assert.IsFalse(props.popupDefaultFolderIcon.IsPopupOpen)
            Assert.IsNotNull(props.picFolderDefault.Image, "the icon was not taken")
            Assert.IsFalse(props.IconPickerFolder.IsDisposed)
            Dim keyboard As Object = GetType(Application).GetField("keyboard_capture", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
            Assert.IsNull(keyboard, "the closed drop-down still takes the clicks")
        Finally
            File.Delete(icon)
        End Try
    End Sub

    ''' <summary>Job 37: the quick add's drop-down calendar shows the days of the month.</summary>
    <Test()> _
    Public Sub Job37_QuickAddCalendarShowsTheDays()
        Dim list As TaskTreeList = ListOnWindow()
        Raise(list.dtQuickAdd, "OnKeyDown", New KeyEventArgs(Keys.F4))
        DatabaseFixture.Pump(300)
        Dim calendar As MonthCalendar = CType(GetType(DateTimePicker).GetField("month_calendar", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(list.dtQuickAdd), MonthCalendar)
        Assert.IsTrue(calendar.Visible, "the calendar did not drop down")
        ' The rows of days, between the names of the days and the line of today's date.
        Dim days As New Rectangle(0, calendar.Height \ 3, calendar.Width, calendar.Height * 4 \ 5 - calendar.Height \ 3)
        Assert.Greater(InkOnScreen(calendar, days), 400, "the calendar shows no day numbers")
        Raise(list.dtQuickAdd, "OnKeyDown", New KeyEventArgs(Keys.Escape))
    End Sub

    ''' <summary>
    ''' Job 37: the quick add's date box, reached from the subject with the Down key, takes the Up
    ''' key; the task added gets that date, and the box then shows no date, as the next task gets none.
    ''' </summary>
    <Test()> _
    Public Sub Job37_QuickAddDateTakesKeysAndEmptiesAfterTheAdd()
        Dim list As TaskTreeList = ListOnWindow()
        list.txtQuickAdd.Focus()
        list.txtQuickAdd.Text = "Order printer ink"
        Raise(list.txtQuickAdd, "OnKeyUp", New KeyEventArgs(Keys.Down))
        DatabaseFixture.Pump(200)
        Assert.AreEqual(Date.Today, list.dtQuickAdd.EditValue, "the date box starts at today")
        Raise(list.dtQuickAdd, "OnKeyDown", New KeyEventArgs(Keys.Up))
        Dim chosen As Object = list.dtQuickAdd.EditValue
        Assert.Greater(CDate(chosen), Date.Today, "Up did not change the date")

        ' The box's text, inside its border and left of its drop-down button.
        Dim text As New Rectangle(3, 3, list.dtQuickAdd.ClientSize.Width - 24, list.dtQuickAdd.ClientSize.Height - 6)
        DatabaseFixture.Pump(200)
        Assert.Greater(InkOnScreen(list.dtQuickAdd, text), 0, "the date chosen does not show")
        Raise(list.dtQuickAdd, "OnKeyPress", New KeyPressEventArgs(ChrW(Keys.Enter)))
        DatabaseFixture.Pump(300)
        Assert.AreEqual(chosen, list.SelectedTask.DueDate)
        Assert.AreEqual("Order printer ink", list.SelectedTask.Name)
        Assert.IsNull(list.dtQuickAdd.EditValue)
        Assert.AreEqual(0, InkOnScreen(list.dtQuickAdd, text), "the box still shows the date of the task added")
    End Sub

    Private Function ListOnWindow() As TaskTreeList
        Dim window As Form = Shown(New Form)
        window.Size = New Size(900, 600)
        Dim list As TaskTreeList = DatabaseFixture.ShowList(window)
        list.BindTasks(New TaskCollection)
        DatabaseFixture.Pump(300)
        Return list
    End Function

    ''' <summary>
    ''' Job 57: an attachment edited keeps its category. The dialog shows it on Load, before it
    ''' fills the category list, and OK stores what it shows.
    ''' </summary>
    <Test()> _
    Public Sub Job57_EditedAttachmentKeepsItsCategory()
        DatabaseFixture.StoredCategory("Errands")
        DatabaseFixture.StoredCategory("Paperwork")
        Dim t As Task = DatabaseFixture.NewTask("Call the dentist", Nothing)
        DB4.Instance.Save(t)
        Dim file As String = _Data.PathOf("note.txt")
        IO.File.WriteAllText(file, "bring the card")
        Dim doc As Document = DocumentManager.Instance.SaveDocument(file, t, Nothing, Nothing, Nothing, True)
        doc.Category = "Errands"

        Dim dialog As DocumentEditorForm = Shown(New DocumentEditorForm(doc))
        Assert.AreEqual(4, dialog.cboCategory.Properties.Items.Count, "the category list was not filled")
        Assert.AreEqual("Errands", dialog.cboCategory.Text)
        DialogAnswers.Press(dialog.cmdOK)
        Assert.AreEqual("Errands", doc.Category)
    End Sub

    ''' <summary>Job 58: the Outlook import picker shows the subjects of the items it offers.</summary>
    <Test()> _
    Public Sub Job58_ImportPickerShowsTheSubjects()
        Dim items As New OutLookItemCollection
        For Each subject As String In New String() {"Renew the passport", "Call the dentist"}
            Dim item As New OutlookItem
            item.Subject = subject
            items.Add(item)
        Next
        Dim picker As New OutlookTaskSelector
        picker.OutlookItems = items
        Shown(picker)
        Dim rows As Integer = 0
        For Each row As OutlookSelectItem In picker.pnlContainer.Controls
            Assert.Greater(InkOnScreen(row.lblTaskSubject, row.lblTaskSubject.ClientRectangle), 20, "no subject shows for " & row.Subject)
            rows += 1
        Next
        Assert.AreEqual(2, rows)
    End Sub

    ''' <summary>
    ''' Job 58: the Outlook folder selector, a dialog without caption text or control box, has its
    ''' OK and Cancel buttons inside the window.
    ''' </summary>
    <Test()> _
    Public Sub Job58_FolderSelectorButtonsAreInsideTheWindow()
        Dim selector As OutlookFolderSelector = Shown(New OutlookFolderSelector)
        For Each button As Control In New Control() {selector.cmdOK, selector.cmdCancel}
            Assert.LessOrEqual(button.Bottom, selector.ClientSize.Height, button.Text & " stands below the window's edge")
        Next
    End Sub

    ''' <summary>The category editor's icon button leaves the category's name readable.</summary>
    <Test()> _
    Public Sub CategoryRowShowsTheNameAfterTheIconButton()
        Dim cat As New Category
        cat.Title = "Errands"
        Dim row As New CatControl
        row.Dock = DockStyle.Top
        Dim window As Form = Shown(New Form)
        window.Controls.Add(row)
        row.LoadCategory(cat)
        DatabaseFixture.Pump(200)
        Dim iconRight As Integer = 0
        For Each c As Control In row.txtCategory.Controls
            If c.Left = 0 Then iconRight = Math.Max(iconRight, c.Right)
        Next
        Assert.Greater(iconRight, 0, "the icon button is missing")
        Assert.GreaterOrEqual(row.txtCategory.GetPositionFromCharIndex(0).X, iconRight, "the icon button covers the name")
    End Sub

    ''' <summary>
    ''' Jobs 3 and 43: a choice list keeps the value its designer sets before its items. The welcome
    ''' dialog opens with Open Sample Database chosen and OK takes it; a recurrence made without
    ''' touching the type list is Daily, the editor's first choice.
    ''' </summary>
    <Test()> _
    Public Sub Job03_Job43_ChoiceListsKeepTheirDesignerValue()
        Dim welcome As StartupDatabase = Shown(New StartupDatabase)
        Assert.AreEqual(2, welcome.radioGroup1.SelectedIndex, "no choice is shown")
        DialogAnswers.Press(welcome.cmdOK)
        Assert.AreEqual(2, CInt(welcome.DatabaseType))

        Dim recurrence As New RecurrenceEditor
        recurrence.LoadRecurrence(Nothing, Date.Today)
        Shown(recurrence).cmdOK.PerformClick()
        DatabaseFixture.Pump(100)
        Assert.AreEqual(eRecurrenceType.Daily, recurrence.RecurrenceInfoItem.RecurrenceType)
    End Sub

End Class
