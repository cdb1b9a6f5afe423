' Edits one Task in a form: LoadTask copies the task into the controls and into private fields for
' the due date, reminder and recurrence, the popups and dialogs change only those fields and
' controls, and Save writes everything back, adds a new task to its folder's list, stores it and
' raises SaveTask. The _Loading flag silences change handlers while code, not the user, sets
' control values, and two more flags let the percent spinner and the completion date update each
' other without each handler setting off the other again. The category, owner and status combos
' share one fill routine that adds sentinel items for "-None-" and "Custom...", and they are
' refilled when the shared CategoriesUpdated event fires. The constructor attaches that shared
' handler and Dispose removes it. Shared helpers convert between RTF and plain text and work out
' quick-pick dates.
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports dxprg = DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.ComponentModel

Partial Public Class TaskEditor
    Inherits TaskPilot.BaseForm

    ''' <summary>
    ''' Set while dtCompleted_EditValueChanging writes the percent spinner, so
    ''' spinPercent_EditValueChanging ignores the change it caused. _PercentChanging does the same
    ''' job in the other direction.
    ''' </summary>
    Private _CompletedDateChanging As Boolean
    Private _PercentChanging As Boolean
    ''' <summary>
    ''' True while LoadTask, SetDueDate, ShowReminderText or CategoriesUpdatedHandler set control
    ''' values. Handlers that test it skip their side effects. Every place except LoadTask saves the
    ''' old value and restores it, so a nested call made from inside LoadTask does not clear the
    ''' flag too early.
    ''' </summary>
    Private _Loading As Boolean

    Friend WithEvents dtCompleted As DevExpress.XtraEditors.DateEdit
    ''' <summary>
    ''' Enabled only while chkReminder is checked. LoadTask, the constructor and
    ''' chkReminder_CheckedChanged keep the two in step.
    ''' </summary>
    Friend WithEvents popupReminder As DevExpress.XtraEditors.PopupContainerEdit

    ''' <summary>
    ''' One row of listReminderTimes. ToString gives the text the list shows, and TimeSpan is the
    ''' offset from midnight that listReminderTimes_SelectedIndexChanged adds to today.
    ''' </summary>
    Private Class ReminderComboItem

        Private _TS As TimeSpan
        Private _DisplayText As String

        Public Sub New(ByVal ts As TimeSpan, ByVal DisplayText As String)
            _TS = ts
            _DisplayText = DisplayText
        End Sub

        Public ReadOnly Property TimeSpan() As TimeSpan
            Get
                Return _TS
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return _DisplayText
        End Function
    End Class

    ''' <summary>
    ''' Buttons are told apart by their Tag. "clear" writes Date.MinValue, which Save's
    ''' EditValueToDate passes through unchanged, so it is stored as no start date, just like an
    ''' empty editor.
    ''' </summary>
    Private Sub dtStart_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles dtStart.ButtonClick

        Select Case e.Button.Tag
            Case "now"
                Me.dtStart.EditValue = Date.Now
            Case "clear"
                Me.dtStart.EditValue = Date.MinValue
        End Select
    End Sub

    ''' <summary>
    ''' A button without a Tag is ignored. "custom" opens the category editor on the status
    ''' categories.
    ''' </summary>
    Private Sub cboStatus_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles cboStatus.ButtonClick
        If e.Button.Tag Is Nothing Then Return
        Select Case e.Button.Tag
            Case "clear"
                Me.cboStatus.SelectedIndex = -1
            Case "custom"
                CategoryManager.EditCategories(DBSettings.GetCats(eCategoryType.Status), Me)
        End Select
    End Sub

    Private Sub cboOwner_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles cboOwner.ButtonClick
        If e.Button.Tag Is Nothing Then Return
        Select Case e.Button.Tag
            Case "clear"
                Me.cboOwner.SelectedIndex = -1
            Case "custom"
                CategoryManager.EditCategories(DBSettings.GetCats(eCategoryType.Owner), Me)
        End Select
    End Sub

    ''' <summary>
    ''' Integer values can only be the sentinels added by FillCategoryItems, because real choices
    ''' are UID strings. -1 ("Custom...") is cancelled, so the combo keeps its previous choice, and
    ''' the category editor opens instead. -999 ("-None-") is turned into Nothing, which
    ''' ComboValueToUID in Save stores as no owner. DoEvents lets pending messages run before the
    ''' modal editor opens.
    ''' </summary>
    Private Sub cboOwner_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles cboOwner.EditValueChanging
        If TypeOf e.NewValue Is Integer Then
            Select Case CInt(e.NewValue)
                Case -1
                    Application.DoEvents()
                    e.Cancel = True
                    CategoryManager.EditCategories(DBSettings.GetCats(eCategoryType.Owner), Me)
                Case -999
                    e.NewValue = Nothing
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Same sentinel handling as cboOwner_EditValueChanging, here for status categories.
    ''' </summary>
    Private Sub cboStatus_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles cboStatus.EditValueChanging
        If TypeOf e.NewValue Is Integer Then
            Select Case CInt(e.NewValue)
                Case -1
                    Application.DoEvents()
                    e.Cancel = True
                    CategoryManager.EditCategories(DBSettings.GetCats(eCategoryType.Status), Me)
                Case -999
                    e.NewValue = Nothing
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Keeps the percent in step with the completion date. Nothing, any text, or Date.MinValue sets
    ''' 0 percent, and any real date sets 100. _CompletedDateChanging is set around the spinner
    ''' write, so the spinner's own handler returns early and does not change the date back.
    ''' </summary>
    Private Sub dtCompleted_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs)
        If _Loading Then Return
        If _PercentChanging Then Return
        _CompletedDateChanging = True
        If e.NewValue Is Nothing Then
            spinPercent.Value = 0
        ElseIf TypeOf e.NewValue Is String Then
            spinPercent.Value = 0
        ElseIf TypeOf e.NewValue Is Date Then
            If CType(e.NewValue, Date) = Date.MinValue Then
                spinPercent.Value = 0
            Else
                spinPercent.Value = 100
            End If
        End If
        _CompletedDateChanging = False
    End Sub

    ''' <summary>
    ''' Works in the other direction: a value of 100 stamps the completion date with the current
    ''' time, and any other value clears it. An empty string or Nothing leaves the date alone. The
    ''' Finally clears _PercentChanging even on the early Return or when the comparison throws.
    ''' </summary>
    Private Sub spinPercent_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles spinPercent.EditValueChanging
        If _Loading Then Return
        If _CompletedDateChanging Then Return
        If e.NewValue Is Nothing Then Return
        Try
            If TypeOf e.NewValue Is String Then
                If e.NewValue = "" Then Return
            ElseIf TypeOf e.NewValue Is Double Then
            End If
            _PercentChanging = True
            If e.NewValue = 100 Then
                Me.dtCompleted.DateTime = Date.Now
            Else
                ' EditValue ends as Nothing, which EditValueToDate in Save turns into
                ' Date.MinValue, so the task is saved unchecked.
                Me.dtCompleted.DateTime = CType(Nothing, Date)
                Me.dtCompleted.EditValue = Nothing
            End If
            _PercentChanging = False
        Catch ex As System.InvalidCastException
        Catch ex As Exception
        Finally
            _PercentChanging = False
        End Try
    End Sub

    ''' <summary>
    ''' Skipped during loading because LoadTask sets popupReminder.Enabled itself and must not open
    ''' the popup.
    ''' </summary>
    Private Sub chkReminder_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkReminder.CheckedChanged
        If Me._Loading Then Return
        Me.popupReminder.Enabled = Me.chkReminder.Checked
        ' Checking the box opens the popup at once so a time can be picked. Unchecking only
        ' disables it and keeps _Reminder, but Save and the Reminder property use _Reminder only
        ' while the box is checked.
        If Me.popupReminder.Enabled Then
            Me.popupReminder.ShowPopup()
        End If
    End Sub

    Private Sub cmdRecurrence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRecurrence.Click
        ' Opens the same dialog as the due-date popup's "recurrence" button.
        SetRecurrence()
    End Sub

#Region " Saving "

    ''' <summary>
    ''' The item passed is the task that has just been stored.
    ''' </summary>
    Public Delegate Sub SaveTaskEventHandler(ByVal item As Task)

    ''' <summary>
    ''' Raised once the form's values are written into the task and the task is stored, so a
    ''' caller that opened the editor can refresh what it shows of the task.
    ''' </summary>
    Public Event SaveTask As SaveTaskEventHandler

    ''' <summary>
    ''' Writes every field of the form into the task, stores it and raises SaveTask. A task that
    ''' is new and not yet in its folder's list is added to that list first, so it shows in the
    ''' task list at once.
    ''' </summary>
    Public Sub Save()
        ' With no task loaded (LoadTask was given Nothing), there is nothing to save and SaveTask
        ' is not raised.
        If _Task Is Nothing Then Return
        Dim item As Task = _Task

        ' A task always needs a subject; the old one is kept when the box is left empty.
        If txtSubject.Text IsNot Nothing AndAlso txtSubject.Text.Trim.Length <> 0 Then
            ' Here and below, each property is assigned only when the form's value differs, so
            ' fields the user left alone are not written.
            If item.Name <> txtSubject.Text.Trim Then item.Name = txtSubject.Text.Trim
        ElseIf item.Name Is Nothing Then
            item.Name = "New Task"
        End If

        ' Nothing, text, or a negative value all become 0. LoadTask shows only values above 0, so
        ' 0 comes back as an empty priority.
        Dim priority As Integer = ComboValueToInteger(cboPriority.EditValue)
        If item.Priority <> priority Then item.Priority = priority

        Dim importance As String = Nothing
        ' An empty importance is stored as Nothing, never as an empty string.
        If cboImportance.EditValue IsNot Nothing AndAlso cboImportance.EditValue.ToString.Length <> 0 Then importance = cboImportance.EditValue.ToString
        If item.Importance <> importance Then item.Importance = importance

        ' ComboValueToUID turns both Nothing and the integer sentinels into Nothing, so "-None-"
        ' saves no category.
        Dim catUID As String = ComboValueToUID(cboCategory.EditValue)
        If item.CategoryUID <> catUID Then item.CategoryUID = catUID
        Dim ownerUID As String = ComboValueToUID(cboOwner.EditValue)
        If item.Owner <> ownerUID Then item.Owner = ownerUID
        Dim statusUID As String = ComboValueToUID(cboStatus.EditValue)
        If item.Status <> statusUID Then item.Status = statusUID

        Dim startDate As Date = EditValueToDate(dtStart.EditValue)
        If item.StartDate <> startDate Then item.StartDate = startDate
        ' The due date comes from _DueDate, which the quick picks, the navigator, the plus/minus
        ' buttons and typed text all update.
        If item.DueDate <> _DueDate Then item.DueDate = _DueDate

        ' An unchecked box saves Date.MinValue even when _Reminder still holds a time.
        Dim reminder As Date = Date.MinValue
        If chkReminder.Checked Then reminder = _Reminder
        If item.Reminder <> reminder Then
            item.Reminder = reminder
            ' A new reminder time has not been shown yet.
            item.ReminderShown = False
        End If

        ' Recurrence is written before the completion date, so completing a task that was just
        ' made recurring creates its next occurrence.
        If item.IsRecurring <> _IsRecurring Then item.IsRecurring = _IsRecurring
        ' This is a reference comparison, so any object SetRecurrence placed in _RecurInfo
        ' replaces the task's object, even if it is equal in content.
        If Not item.RecurrenceInfo Is _RecurInfo Then item.RecurrenceInfo = _RecurInfo

        ' Percent and completion date are stored separately. The form's change handlers keep them
        ' in step, but a task can still be saved at, for example, 100 percent with the date
        ' cleared afterwards.
        Dim percent As Integer = CInt(spinPercent.Value)
        If item.Percent <> percent Then item.Percent = percent
        Dim completed As Date = EditValueToDate(dtCompleted.EditValue)
        If item.Completed <> completed Then
            item.Completed = completed
        End If
        ' Checked follows the completion date alone: any date other than Date.MinValue marks the
        ' task done, whatever the percent.
        Dim isChecked As Boolean = (completed <> Date.MinValue)
        If item.Checked <> isChecked Then item.Checked = isChecked

        ' Notes are written only if their editor was loaded; otherwise the stored RTF and text are
        ' left as they are. The plain text is always rebuilt from the RTF so the two stay matched.
        If textEditorNotes.IsLoaded Then
            Dim rtf As String = textEditorNotes.Rtf
            If item.RTFNotes <> rtf Then
                item.RTFNotes = rtf
                item.Notes = TaskEditor.RtfToText(rtf)
            End If
        End If
        If textEditorDescription.IsLoaded Then
            Dim rtf As String = textEditorDescription.Rtf
            If item.RTFDescription <> rtf Then
                item.RTFDescription = rtf
                item.Description = TaskEditor.RtfToText(rtf)
            End If
        End If

        ' Stamped on every save, even when no field changed.
        item.Modified = Date.Now

        ' A new task joins its folder's list; the list's insert marks the parent's percent.
        Dim tc As TaskCollection = item.Tasks
        ' IndexOf below 0 means the task is not in the list yet. FolderUID is read before AddNew
        ' and written back afterwards when it was set, so the task keeps the folder it had
        ' whatever AddNew does.
        If tc IsNot Nothing AndAlso tc.IndexOf(item) < 0 Then
            Dim folderUID As String = item.FolderUID
            tc.AddNew(item)
            If folderUID IsNot Nothing Then item.FolderUID = folderUID
            ' The list averages its parents' percent from this task's changes, as Project.SetEvents
            ' wires the loaded ones.
            AddHandler item.PercentChanged, AddressOf tc.PercentChangedHandler
        End If
        ' The task is stored before the event is raised, so SaveTask handlers see it already
        ' saved. TasksUpdated is set for every save, new task or not.
        item.Save()
        documentEditor1.Saved()
        GlobalVariables.TasksUpdated = True

        RaiseEvent SaveTask(item)
    End Sub

#End Region

#Region " Constructor and Dispose "

    ''' <summary>
    ''' The reminder time list and the three category combos are filled before any LoadTask. The
    ''' reminder popup stays disabled until a loaded task has a reminder or the box is checked.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The completion-date handler above has no Handles clause; it is joined here.
        AddHandler dtCompleted.EditValueChanging, AddressOf dtCompleted_EditValueChanging
        ' The time editor's buttons are joined through its properties, which carry them.
        AddHandler timeEdit1.Properties.ButtonClick, AddressOf timeEdit1_ButtonClick
        ' CategoryManager.CategoriesUpdated is a shared event, which Dispose detaches from.
        AddHandler CategoryManager.CategoriesUpdated, AddressOf CategoriesUpdatedHandler

        FillReminderTimes()
        FillCategoryCombos()
        Me.popupReminder.Enabled = False
        Me.lblPercent.Text = String.Empty
    End Sub

    ''' <summary>
    ''' The shared CategoriesUpdated handler is removed, or the closed editor would stay
    ''' referenced by the shared event.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed parts, including the shared handler, are released only on an explicit dispose.
        If disposing Then
            RemoveHandler CategoryManager.CategoriesUpdated, AddressOf CategoriesUpdatedHandler
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region " Loading "

    ''' <summary>
    ''' The task being edited; the form's values go into it only on Save.
    ''' </summary>
    Private _Task As Task
    ''' <summary>
    ''' Date.MinValue stands for "no date", as in Task.
    ''' </summary>
    Private _DueDate As Date = Date.MinValue
    ''' <summary>
    ''' Still holds the last reminder time while chkReminder is unchecked. Save and Reminder both
    ''' return Date.MinValue in that case.
    ''' </summary>
    Private _Reminder As Date = Date.MinValue
    ''' <summary>
    ''' The recurrence chosen in RecurrenceEditor, kept until the task is saved.
    ''' </summary>
    Private _RecurInfo As RecurringInfo
    ''' <summary>
    ''' Paired with _RecurInfo. After OK in SetRecurrence, it is True exactly when _RecurInfo is not
    ''' Nothing, and Remove clears both. LoadTask copies both from the task as they are.
    ''' </summary>
    Private _IsRecurring As Boolean
    ''' <summary>
    ''' Used to show the due date and as the fallback format when parsing typed text. It includes
    ''' the weekday and short month name of the current culture.
    ''' </summary>
    Private Const DUE_DATE_FORMAT As String = "ddd d MMM yyyy"

    Public ReadOnly Property CurrentTask() As Task
        Get
            ' Returns Nothing before any LoadTask, or after LoadTask(Nothing).
            Return _Task
        End Get
    End Property

    ''' <summary>
    ''' Fills the form from the task. Nothing is written back until Save.
    ''' </summary>
    Public Sub LoadTask(ByVal item As Task)
        ' _Loading is set first and cleared in Finally, so handlers stay quiet for the whole fill,
        ' including the early Return for Nothing and any step that throws.
        _Loading = True
        Try
            _Task = item
            ' _Task is replaced even by Nothing, which makes a later Save do nothing.
            If item Is Nothing Then Return

            txtSubject.Text = item.Name
            If item.IsNew Then
                borderControl1.Text = "New Task"
            Else
                borderControl1.Text = "Task Editor"
            End If

            If item.Priority > 0 Then
                cboPriority.EditValue = item.Priority
            Else
                cboPriority.EditValue = Nothing
            End If
            cboImportance.EditValue = item.Importance
            ' A UID that matches no item in the combo is shown as no choice. If the user leaves it
            ' that way, Save then clears it from the task.
            cboCategory.EditValue = UIDToComboValue(cboCategory.Properties, item.CategoryUID)
            cboOwner.EditValue = UIDToComboValue(cboOwner.Properties, item.Owner)
            cboStatus.EditValue = UIDToComboValue(cboStatus.Properties, item.Status)

            ' The value is clamped to 0 through 100: a stored 120 shows as 100 and -5 shows as 0.
            ' Because Save writes the spinner back, the clamped value is what gets stored.
            spinPercent.Value = Math.Max(0, Math.Min(100, item.Percent))
            dtStart.EditValue = DateToEditValue(item.StartDate)
            ' While _Loading is True, this does not reset the percent through
            ' dtCompleted_EditValueChanging.
            dtCompleted.EditValue = DateToEditValue(item.Completed)

            ' Created can be Nothing. Otherwise it is shown in the general short date-and-time
            ' format.
            If item.Created Is Nothing Then
                lblCreateDate.Text = String.Empty
            Else
                lblCreateDate.Text = CType(item.Created, Date).ToString("g")
            End If

            ' The popup is not closed here because it is not open during loading.
            SetDueDate(item.DueDate, False)

            _Reminder = item.Reminder
            ' The checkbox follows whether a reminder exists. chkReminder_CheckedChanged returns
            ' early while loading, so popupReminder.Enabled is set directly on the next line.
            chkReminder.Checked = (item.Reminder <> Date.MinValue)
            popupReminder.Enabled = chkReminder.Checked
            ShowReminderText()

            _IsRecurring = item.IsRecurring
            ' Recurrence is copied into fields so the dialog can change it without touching the
            ' task until Save.
            _RecurInfo = item.RecurrenceInfo
            picReccurring.Visible = _IsRecurring

            ' A task with plain notes but no RTF gets RTF built from the text, so the editor shows
            ' the notes.
            If item.RTFNotes Is Nothing AndAlso item.Notes IsNot Nothing Then
                textEditorNotes.Rtf = TaskEditor.TextToRtf(item.Notes)
            Else
                textEditorNotes.Rtf = item.RTFNotes
            End If
            If item.RTFDescription Is Nothing AndAlso item.Description IsNot Nothing Then
                textEditorDescription.Rtf = TaskEditor.TextToRtf(item.Description)
            Else
                textEditorDescription.Rtf = item.RTFDescription
            End If

            ' LoadItem is called before StartLoading, in this order.
            documentEditor1.LoadItem(item)
            documentEditor1.StartLoading()

            ' The links tab needs the host application; without it the grid stays empty.
            If GlobalVariables.MainUI IsNot Nothing Then
                tPLinksGrid1.LoadLinks(item.UID, DB4.Instance.GetObjectByType(item.UID), OutlookManager.Instance, GlobalVariables.MainUI)
            End If
        Finally
            _Loading = False
        End Try
    End Sub

    Private Sub TaskEditor_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The subject is focused with its text selected, so typing replaces it.
        txtSubject.Focus()
        txtSubject.SelectAll()
    End Sub

#End Region

#Region " Category combos "

    ''' <summary>
    ''' Called from the constructor and from CategoriesUpdatedHandler. Each combo has its own image
    ''' list.
    ''' </summary>
    Private Sub FillCategoryCombos()
        TaskEditor.FillCategoryItems(cboCategory.Properties, categoryImages, eCategoryType.Category, True)
        TaskEditor.FillCategoryItems(cboOwner.Properties, ownerImages, eCategoryType.Owner, True)
        TaskEditor.FillCategoryItems(cboStatus.Properties, statusImages, eCategoryType.Status, True)
    End Sub

    ''' <summary>
    ''' Fills an image combo with the categories of one type in their sorted order: "-None-"
    ''' (-999) first and "Custom..." (-1) last, the sentinel values the EditValueChanging
    ''' handlers test, as the document editor does.
    ''' </summary>
    Friend Shared Sub FillCategoryItems(ByVal combo As dxprg.RepositoryItemImageComboBox, ByVal images As ImageList, ByVal catType As eCategoryType, ByVal withSentinels As Boolean)
        ' Items and images are cleared first, so a refill does not duplicate entries. Image
        ' indexes count only categories that have an image: for categories A (image), B (none) and
        ' C (image), the indexes are 0, -1 and 1.
        combo.Items.Clear()
        If images IsNot Nothing Then
            images.Images.Clear()
            combo.SmallImages = images
        End If
        If withSentinels Then combo.Items.Add(New ImageComboBoxItem("-None-", -999, -1))
        ' Without DBSettings, the combo holds only the two sentinels.
        If GlobalVariables.DBSettings IsNot Nothing Then
            Dim itemIndex As Integer
            For Each cat As Category In GlobalVariables.DBSettings.GetCats(catType).GetSortedList
                If cat.DefaultImage Is Nothing OrElse images Is Nothing Then
                    combo.Items.Add(New ImageComboBoxItem(cat.Title, cat.UID, -1))
                Else
                    images.Images.Add(cat.DefaultImage)
                    combo.Items.Add(New ImageComboBoxItem(cat.Title, cat.UID, itemIndex))
                    itemIndex += 1
                End If
            Next
        End If
        If withSentinels Then combo.Items.Add(New ImageComboBoxItem("Custom...", -1, -1))
    End Sub

    ''' <summary>
    ''' All three combos are refilled whatever type catType names. Each current value is put back
    ''' afterwards, with _Loading raised and then restored to its previous state.
    ''' </summary>
    Private Sub CategoriesUpdatedHandler(ByVal catType As eCategoryType)
        ' The current choice is kept across the refill.
        Dim cat As Object = cboCategory.EditValue
        Dim owner As Object = cboOwner.EditValue
        Dim status As Object = cboStatus.EditValue
        Dim wasLoading As Boolean = _Loading
        _Loading = True
        FillCategoryCombos()
        cboCategory.EditValue = cat
        cboOwner.EditValue = owner
        cboStatus.EditValue = status
        _Loading = wasLoading
    End Sub

    ''' <summary>
    ''' A UID that no longer names a category shows as no choice.
    ''' </summary>
    Private Shared Function UIDToComboValue(ByVal combo As dxprg.RepositoryItemImageComboBox, ByVal uid As String) As Object
        ' The UID itself is returned, because item values are UIDs. The integer sentinels never
        ' match because they are not strings.
        If uid Is Nothing Then Return Nothing
        For Each it As ImageComboBoxItem In combo.Items
            If TypeOf it.Value Is String AndAlso CStr(it.Value) = uid Then Return uid
        Next
        Return Nothing
    End Function

    Private Shared Function ComboValueToUID(ByVal value As Object) As String
        ' Anything but a non-empty string becomes Nothing. That includes the -999 and -1 sentinels
        ' and an empty combo.
        If TypeOf value Is String AndAlso CStr(value).Length <> 0 Then Return CStr(value)
        Return Nothing
    End Function

    ''' <summary>
    ''' Worked values: 3 gives 3, -2 gives 0, Nothing or any text gives 0, and a value CInt cannot
    ''' convert gives 0.
    ''' </summary>
    Private Shared Function ComboValueToInteger(ByVal value As Object) As Integer
        If value Is Nothing OrElse TypeOf value Is String Then Return 0
        Try
            Return Math.Max(0, CInt(value))
        Catch ex As InvalidCastException
            Return 0
        End Try
    End Function

    Private Sub cboCategory_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles cboCategory.ButtonClick
        ' A button without a Tag is ignored. "custom" opens the category editor on the task
        ' categories.
        If e.Button.Tag Is Nothing Then Return
        Select Case e.Button.Tag
            Case "clear"
                Me.cboCategory.EditValue = Nothing
            Case "custom"
                CategoryManager.EditCategories(DBSettings.GetCats(eCategoryType.Category), Me)
        End Select
    End Sub

    Private Sub cboCategory_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles cboCategory.EditValueChanging
        ' Same sentinel handling as cboOwner_EditValueChanging, here for task categories.
        If TypeOf e.NewValue Is Integer Then
            Select Case CInt(e.NewValue)
                Case -1
                    Application.DoEvents()
                    e.Cancel = True
                    CategoryManager.EditCategories(DBSettings.GetCats(eCategoryType.Category), Me)
                Case -999
                    e.NewValue = Nothing
            End Select
        End If
    End Sub

    Private Sub cboImportance_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles cboImportance.ButtonClick
        ' Importance and priority offer only a "clear" button. Save reads the empty value as
        ' Nothing and 0 respectively.
        If e.Button.Tag = "clear" Then Me.cboImportance.EditValue = Nothing
    End Sub

    Private Sub cboPriority_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles cboPriority.ButtonClick
        If e.Button.Tag = "clear" Then Me.cboPriority.EditValue = Nothing
    End Sub

#End Region

#Region " Percent and dates "

    ''' <summary>
    ''' "add" steps by the spinner's Increment, capped at 100: at 95 with an increment of 10, it
    ''' gives 100. Writing EditValue fires spinPercent_EditValueChanging, so reaching 100 stamps the
    ''' completion date and "clear" empties it.
    ''' </summary>
    Private Sub spinPercent_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles spinPercent.ButtonClick
        If e.Button.Tag Is Nothing Then Return
        Select Case e.Button.Tag
            Case "add"
                Me.spinPercent.EditValue = Math.Min(100, Me.spinPercent.Value + Me.spinPercent.Properties.Increment)
            Case "100percent"
                Me.spinPercent.EditValue = CDec(100)
            Case "clear"
                Me.spinPercent.EditValue = CDec(0)
        End Select
    End Sub

    Private Sub dtCompleted_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles dtCompleted.ButtonClick
        ' Writing the value fires dtCompleted_EditValueChanging, so "today" sets 100 percent and
        ' "clear" sets 0.
        Select Case e.Button.Tag
            Case "today"
                Me.dtCompleted.EditValue = Date.Now
            Case "clear"
                Me.dtCompleted.EditValue = Nothing
        End Select
    End Sub

    Private Shared Function EditValueToDate(ByVal value As Object) As Date
        ' Nothing, text, or any other non-Date becomes Date.MinValue, the form's "no date".
        If TypeOf value Is Date Then Return CType(value, Date)
        Return Date.MinValue
    End Function

    Private Shared Function DateToEditValue(ByVal value As Date) As Object
        ' The inverse of EditValueToDate: Date.MinValue becomes Nothing, so the editor shows
        ' empty.
        If value = Date.MinValue Then Return Nothing
        Return value
    End Function

    ''' <summary>
    ''' The due date lives in _DueDate; the popup edit only shows it as text.
    ''' </summary>
    Private Sub SetDueDate(ByVal value As Date, ByVal closePopup As Boolean)
        ' _Loading is raised so popupContainerEditDueDate_TextChanged does not re-parse the text
        ' written here; _DueDate is set directly instead. With no date, the navigator moves to
        ' today, so the popup opens on the current month.
        Dim wasLoading As Boolean = _Loading
        _Loading = True
        _DueDate = value
        If value = Date.MinValue Then
            popupContainerEditDueDate.EditValue = String.Empty
            dueDateNavigator.DateTime = Date.Today
        Else
            popupContainerEditDueDate.EditValue = value.ToString(DUE_DATE_FORMAT)
            dueDateNavigator.DateTime = value
        End If
        _Loading = wasLoading
        ' The popup is closed only after the field, the text and the navigator are all updated.
        If closePopup Then popupContainerEditDueDate.ClosePopup()
    End Sub

    ''' <summary>
    ''' The quick picks of the due-date popup and of the task list's Due Date menu; each key
    ''' names a date counted from today.
    ''' </summary>
    Friend Shared Function GetQuickDate(ByVal key As String) As Date
        ' A key not listed returns Date.MinValue, which SetDueDate treats as clearing the date.
        Dim today As Date = Date.Today
        Select Case key
            Case "Today"
                Return today
            Case "Tomorrow"
                Return today.AddDays(1)
            Case "DayAfterTomorrow"
                Return today.AddDays(2)
            Case "UpcomingFriday"
                Return NextWeekday(today, DayOfWeek.Friday)
            Case "NextMonday"
                Return NextWeekday(today, DayOfWeek.Monday)
            Case "OneWeek"
                Return today.AddDays(7)
            Case "TwoWeeks"
                Return today.AddDays(14)
            Case "LastDayOfMonth"
                ' DaysInMonth gives the 30th in a 30-day month and the 29th in a leap February.
                Return New Date(today.Year, today.Month, Date.DaysInMonth(today.Year, today.Month))
            Case "FirstDayOfNextMonth"
                ' The first of this month plus one month, which also carries December over into
                ' January of the next year.
                Return New Date(today.Year, today.Month, 1).AddMonths(1)
            Case "OneMonth"
                ' AddMonths keeps the day where it can and otherwise moves to the month's last
                ' day: from the 31st, a following 30-day month gives the 30th.
                Return today.AddMonths(1)
            Case "TwoMonths"
                Return today.AddMonths(2)
            Case "ThreeMonths"
                Return today.AddMonths(3)
            Case "LastDayOfThisYear"
                Return New Date(today.Year, 12, 31)
            Case "OneYear"
                Return today.AddYears(1)
        End Select
        Return Date.MinValue
    End Function

    ''' <summary>
    ''' The next given weekday after today; on that weekday itself, the one a week later.
    ''' </summary>
    Private Shared Function NextWeekday(ByVal fromDate As Date, ByVal day As DayOfWeek) As Date
        ' Worked values: from Wednesday (3) to Friday (5) gives (5-3+7) Mod 7 = 2 days, and from
        ' Saturday (6) to Monday (1) gives (1-6+7) Mod 7 = 2. Adding 7 keeps the left side from
        ' going negative before Mod.
        Dim days As Integer = (CInt(day) - CInt(fromDate.DayOfWeek) + 7) Mod 7
        If days = 0 Then days = 7
        Return fromDate.AddDays(days)
    End Function

    Private Sub cmdDue_Today_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDue_Today.Click
        SetDueDate(GetQuickDate("Today"), True)
    End Sub

    Private Sub cmdDue_Tomorrow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDue_Tomorrow.Click
        SetDueDate(GetQuickDate("Tomorrow"), True)
    End Sub

    Private Sub cmdDue_DayAfterTomorrow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDue_DayAfterTomorrow.Click
        SetDueDate(GetQuickDate("DayAfterTomorrow"), True)
    End Sub

    Private Sub cmdDue_OneWeekFromToday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDue_OneWeekFromToday.Click
        SetDueDate(GetQuickDate("OneWeek"), True)
    End Sub

    Private Sub cmdDue_UpcomingFriday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDue_UpcomingFriday.Click
        SetDueDate(GetQuickDate("UpcomingFriday"), True)
    End Sub

    Private Sub cmdDue_NextMonday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDue_NextMonday.Click
        SetDueDate(GetQuickDate("NextMonday"), True)
    End Sub

    Private Sub cmdDue_FirstDayOfNextMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDue_FirstDayOfNextMonth.Click
        SetDueDate(GetQuickDate("FirstDayOfNextMonth"), True)
    End Sub

    Private Sub cmdDue_LastDayOfMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDue_LastDayOfMonth.Click
        SetDueDate(GetQuickDate("LastDayOfMonth"), True)
    End Sub

    Private Sub cmdDue_OneMonthFromToday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDue_OneMonthFromToday.Click
        SetDueDate(GetQuickDate("OneMonth"), True)
    End Sub

    Private Sub cmdDue_OneYearFromToday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDue_OneYearFromToday.Click
        SetDueDate(GetQuickDate("OneYear"), True)
    End Sub

    Private Sub cmdApplyDueDateDays_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApplyDueDateDays.Click
        ' Counts the spinner's days from today. A negative value counts back, and CInt rounds a
        ' fractional value to a whole day.
        SetDueDate(Date.Today.AddDays(CInt(spinDueDate.Value)), True)
    End Sub

    ''' <summary>
    ''' OK takes the day picked in the navigator.
    ''' </summary>
    Private Sub cmdOKDueDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOKDueDate.Click
        ' .Date drops any time of day, so the due date is always a bare day.
        SetDueDate(dueDateNavigator.DateTime.Date, True)
    End Sub

    Private Sub cmdCancelDueDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelDueDate.Click
        popupContainerEditDueDate.ClosePopup()
    End Sub

    ''' <summary>
    ''' A button without a Tag is ignored. "clear", "add" and "subtract" leave the popup as it is.
    ''' </summary>
    Private Sub popupContainerEditDueDate_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles popupContainerEditDueDate.ButtonClick
        If e.Button.Tag Is Nothing Then Return
        Select Case e.Button.Tag
            Case "clear"
                SetDueDate(Date.MinValue, False)
            Case "add"
                ' With no due date yet, plus and minus count from today.
                If _DueDate = Date.MinValue Then
                    SetDueDate(Date.Today.AddDays(1), False)
                Else
                    SetDueDate(_DueDate.AddDays(1), False)
                End If
            Case "subtract"
                If _DueDate = Date.MinValue Then
                    SetDueDate(Date.Today.AddDays(-1), False)
                Else
                    SetDueDate(_DueDate.AddDays(-1), False)
                End If
            Case "recurrence"
                ' Opens the same dialog as cmdRecurrence.
                SetRecurrence()
        End Select
    End Sub

    ''' <summary>
    ''' A date typed into the box becomes the due date; text that is no date is left alone until
    ''' it becomes one, and an empty box clears the date.
    ''' </summary>
    Private Sub popupContainerEditDueDate_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles popupContainerEditDueDate.TextChanged
        ' Text written by SetDueDate is skipped through _Loading. Current-culture parsing is tried
        ' first, then the display format. Text that fails both leaves _DueDate at its last good
        ' value, which is what Save stores.
        If _Loading Then Return
        Dim text As String = popupContainerEditDueDate.Text
        If text Is Nothing OrElse text.Trim.Length = 0 Then
            _DueDate = Date.MinValue
            Return
        End If
        Dim d As Date
        If Date.TryParse(text, d) Then
            _DueDate = d
        ElseIf Date.TryParseExact(text, DUE_DATE_FORMAT, Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None, d) Then
            _DueDate = d
        End If
    End Sub

    Public ReadOnly Property DueDate() As Date
        Get
            Return _DueDate
        End Get
    End Property

#End Region

#Region " Reminder "

    ''' <summary>
    ''' The time list offers every half hour of the day.
    ''' </summary>
    Private Sub FillReminderTimes()
        ' Holds 48 entries, 0:00 through 23:30; for i = 47, 47 × 30 = 1410 minutes, which is
        ' 23:30. Each entry is labelled in the current culture's short time format.
        listReminderTimes.Items.Clear()
        For i As Integer = 0 To 47
            Dim ts As New TimeSpan(0, i * 30, 0)
            listReminderTimes.Items.Add(New ReminderComboItem(ts, Date.Today.Add(ts).ToString("t")))
        Next
        ' The time editor starts at the saved default until a reminder is shown.
        timeEdit1.Time = Date.Today.Add(DefaultReminderTime)
    End Sub

    ''' <summary>
    ''' The time of day chosen with "Set as Default Time"; 8 AM until one is chosen.
    ''' </summary>
    Private Shared Property DefaultReminderTime() As TimeSpan
        Get
            ' The setting is parsed with TimeSpan.TryParse. Nothing or unparsable text falls back
            ' to 8 hours. The setter stores TimeSpan.ToString, for example "09:30:00", which this
            ' getter parses back.
            Dim value As Object = applicationSettings.DefaultItem("DEFAULT_REMINDER_TIME", "08:00:00")
            Dim ts As TimeSpan
            If value IsNot Nothing AndAlso TimeSpan.TryParse(value.ToString, ts) Then Return ts
            Return New TimeSpan(8, 0, 0)
        End Get
        Set(ByVal value As TimeSpan)
            applicationSettings("DEFAULT_REMINDER_TIME") = value.ToString
        End Set
    End Property

    Private Sub ShowReminderText()
        Dim wasLoading As Boolean = _Loading
        _Loading = True
        ' With no reminder, or with the box unchecked, only the text is emptied; the navigator and
        ' time editor keep what they showed.
        If _Reminder = Date.MinValue OrElse Not chkReminder.Checked Then
            popupReminder.EditValue = String.Empty
        Else
            popupReminder.EditValue = _Reminder.ToString("g")
            reminderNavigator.DateTime = _Reminder.Date
            timeEdit1.Time = _Reminder
        End If
        _Loading = wasLoading
    End Sub

    ''' <summary>
    ''' The quick picks count back from the due date (from today when there is none) and keep
    ''' the time of day in the time editor.
    ''' </summary>
    Private Sub SetReminderDaysBefore(ByVal days As Integer, ByVal months As Integer)
        ' Only the navigator moves; _Reminder changes only on OK. Months are subtracted before
        ' days, so (0, 1) from a due date on the 15th gives the 15th of the previous month.
        Dim baseDate As Date = _DueDate
        If baseDate = Date.MinValue Then baseDate = Date.Today
        reminderNavigator.DateTime = baseDate.Date.AddMonths(-months).AddDays(-days)
    End Sub

    Private Sub cmdReminderOneDay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReminderOneDay.Click
        SetReminderDaysBefore(1, 0)
    End Sub

    Private Sub cmdReminderTwoDays_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReminderTwoDays.Click
        SetReminderDaysBefore(2, 0)
    End Sub

    Private Sub cmdReminderThreeDays_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReminderThreeDays.Click
        SetReminderDaysBefore(3, 0)
    End Sub

    Private Sub cmdReminderOneWeek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReminderOneWeek.Click
        SetReminderDaysBefore(7, 0)
    End Sub

    Private Sub cmdReminderTwoWeeks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReminderTwoWeeks.Click
        SetReminderDaysBefore(14, 0)
    End Sub

    Private Sub cmdReminderOneMonth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReminderOneMonth.Click
        SetReminderDaysBefore(0, 1)
    End Sub

    Private Sub cmdAddFifteenMinutes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddFifteenMinutes.Click
        ' AddMinutes can cross midnight, but OK uses only TimeOfDay, so 23:50 plus 15 minutes
        ' gives 00:05.
        timeEdit1.Time = timeEdit1.Time.AddMinutes(15)
    End Sub

    Private Sub cmdSubtractFifteenMinutes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubtractFifteenMinutes.Click
        timeEdit1.Time = timeEdit1.Time.AddMinutes(-15)
    End Sub

    Private Sub listReminderTimes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listReminderTimes.SelectedIndexChanged
        ' The selection can be cleared, which yields Nothing here.
        Dim item As ReminderComboItem = TryCast(listReminderTimes.SelectedItem, ReminderComboItem)
        If item Is Nothing Then Return
        timeEdit1.Time = Date.Today.Add(item.TimeSpan)
    End Sub

    Private Sub timeEdit1_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
        ' "default" goes back to the saved default time, and "now" uses the current time.
        Select Case e.Button.Tag
            Case "default"
                timeEdit1.Time = Date.Today.Add(DefaultReminderTime)
            Case "now"
                timeEdit1.Time = Date.Now
        End Select
    End Sub

    ''' <summary>
    ''' OK joins the navigator's day with the editor's time of day.
    ''' </summary>
    Private Sub cmdOKReminder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOKReminder.Click
        ' The navigator's day is combined with the editor's time: a picked day with 14:30 in the
        ' editor gives that day at 14:30. With chkDefaultTime checked, that time of day also
        ' becomes the new default.
        _Reminder = reminderNavigator.DateTime.Date.Add(timeEdit1.Time.TimeOfDay)
        If chkDefaultTime.Checked Then DefaultReminderTime = timeEdit1.Time.TimeOfDay
        ShowReminderText()
        popupReminder.ClosePopup()
    End Sub

    Private Sub cmdCancelReminder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelReminder.Click
        popupReminder.ClosePopup()
    End Sub

    Private Sub popupReminder_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles popupReminder.ButtonClick
        Select Case e.Button.Tag
            Case "clear"
                ' Unchecking the box fires chkReminder_CheckedChanged, which disables the popup
                ' without opening it.
                _Reminder = Date.MinValue
                chkReminder.Checked = False
                ShowReminderText()
            Case "plus"
                ' Plus moves the reminder on by a quarter of an hour.
                If _Reminder <> Date.MinValue Then
                    _Reminder = _Reminder.AddMinutes(15)
                    ShowReminderText()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Before the popup opens, the navigator and time editor show the current reminder, or the
    ''' due date at the default time when there is none yet.
    ''' </summary>
    Private Sub popupReminder_QueryPopUp(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles popupReminder.QueryPopUp
        ' QueryPopUp runs before the popup opens, so any earlier navigation inside the popup is
        ' replaced by the stored reminder or the default.
        If _Reminder <> Date.MinValue Then
            reminderNavigator.DateTime = _Reminder.Date
            timeEdit1.Time = _Reminder
        Else
            If _DueDate <> Date.MinValue Then
                reminderNavigator.DateTime = _DueDate.Date
            Else
                reminderNavigator.DateTime = Date.Today
            End If
            timeEdit1.Time = Date.Today.Add(DefaultReminderTime)
        End If
    End Sub

    Public ReadOnly Property Reminder() As Date
        Get
            ' Returns Date.MinValue while unchecked, the same rule Save applies.
            If Not chkReminder.Checked Then Return Date.MinValue
            Return _Reminder
        End Get
    End Property

#End Region

#Region " Recurrence "

    ''' <summary>
    ''' Opens RecurrenceEditor on the task's recurrence, starting from the due date (today when
    ''' there is none). OK keeps the new pattern, Remove (Abort) drops it; both reach the task on
    ''' Save.
    ''' </summary>
    Private Sub SetRecurrence()
        ' The dialog is disposed in Finally. A result other than OK or Abort changes nothing. The
        ' recurring picture is updated after every result.
        Dim startDate As Date = _DueDate
        If startDate = Date.MinValue Then startDate = Date.Today
        Dim frm As New RecurrenceEditor
        Try
            frm.LoadRecurrence(_RecurInfo, startDate)
            Select Case frm.ShowDialog(Me)
                Case DialogResult.OK
                    _RecurInfo = frm.RecurrenceInfoItem
                    ' OK with no pattern returned counts as not recurring.
                    _IsRecurring = _RecurInfo IsNot Nothing
                    ' A recurring task needs a due date to count from.
                    If _IsRecurring AndAlso _DueDate = Date.MinValue Then SetDueDate(startDate, False)
                Case DialogResult.Abort
                    _RecurInfo = Nothing
                    _IsRecurring = False
            End Select
        Finally
            frm.Dispose()
        End Try
        picReccurring.Visible = _IsRecurring
    End Sub

    Public ReadOnly Property IsRecurring() As Boolean
        Get
            Return _IsRecurring
        End Get
    End Property

#End Region

#Region " Buttons "

    Private Sub cmdSaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveClose.Click
        ' Save runs first, so SaveTask is raised before the form closes with OK.
        Save()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Closes without Save, so none of the form's values reach the task; LoadTask only reads
        ' from it.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub borderControl1_CloseButtonClicked() Handles borderControl1.CloseButtonClicked
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        ' With no help path set, the button does nothing.
        If HelpManager.HelpPath Is Nothing OrElse HelpManager.HelpPath.Length = 0 Then Return
        Help.ShowHelp(Me, HelpManager.HelpPath, "Tasks.htm")
    End Sub

#End Region

#Region " Rich text "

    ''' <summary>
    ''' The task keeps notes and description both as RTF (for the editors) and as plain text
    ''' (for previews, search and reports); the editors' text control converts between them.
    ''' </summary>
    Friend Shared Function RtfToText(ByVal rtf As String) As String
        ' Nothing and the empty string are returned as they are. The Using block disposes the text
        ' control whichever way the function returns.
        If rtf Is Nothing OrElse rtf.Length = 0 Then Return rtf
        Using box As New TXTextControl.TextControl
            Try
                box.Rtf = rtf
            Catch ex As ArgumentException
                ' Text that is no RTF is kept as it is.
                Return rtf
            End Try
            Return box.Text
        End Using
    End Function

    Friend Shared Function TextToRtf(ByVal text As String) As String
        ' Nothing stays Nothing. LoadTask calls this only for notes or a description that is not
        ' Nothing.
        If text Is Nothing Then Return Nothing
        Using box As New RichTextBox
            box.Text = text
            Return box.Rtf
        End Using
    End Function

#End Region

End Class

