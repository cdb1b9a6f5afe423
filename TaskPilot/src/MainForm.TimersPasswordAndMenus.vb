Imports System.Data.OleDb
Imports System.Threading
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports TaskPilot.BaseForm
Imports System.Web.Mail
Imports SkySoftware.ShellObjects
Imports System.Timers

'Imports QUAVELOR.TaskPilotPlugin.IMainApplication
Imports QUAVELOR.TaskPilotPlugin
'Imports QUAVELOR.TaskPilotPlugin.ITaskExplorer
Imports QUAVELOR.TaskPilotPlugin.ISystemPlugin


Partial Public Class MainForm
    Inherits BaseForm

#Region " Timers "

    ''' <summary>
    ''' Set while a reminder popup is open. tmrReminder may elapse again meanwhile (see its
    ''' declaration), and the tasks of that tick must not open a second popup: the open popup
    ''' takes them through TaskManager.AddTaskReminder.
    ''' </summary>
    Private _ReminderShowing As Boolean

    ''' <summary>
    ''' Once a minute while a database is open (DatabaseChangedHandler starts and stops the timer):
    ''' the tasks whose reminder time has come are marked shown, so the next tick does not offer
    ''' them again (TaskManager.CheckReminders), and listed in the reminder popup. A task the user
    ''' opens from the popup goes to the task editor. Nothing is shown while a command or dialog
    ''' holds CancelReminderPopup, or when reminders are switched off in the options.
    ''' </summary>
    Private Sub tmrReminder_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrReminder.Elapsed
        If Not Me.IsHandleCreated OrElse Me.InvokeRequired OrElse IsClosing Then Exit Sub
        If GlobalVariables.CancelReminderPopup OrElse Not Options.SHOW_REMINDERS Then Exit Sub
        If Not DataManager.Instance.Opened OrElse DB4.Instance.Closed Then Exit Sub

        Dim tasks As ArrayList = TaskManager.Instance.CheckReminders(DateTime.Now)
        If _ReminderShowing OrElse tasks.Count = 0 Then Exit Sub

        _ReminderShowing = True
        Try
            Dim popup As New TaskReminderPopup
            AddHandler popup.SnoozeTask, AddressOf SnoozeTaskHandler
            AddHandler popup.SnoozeTaskReminderDate, AddressOf SnoozeTaskReminderDateHandler
            popup.LoadReminders(tasks)
            popup.ShowDialog(Me)
            Dim taskToEdit As Task = popup.TaskToEdit
            RemoveHandler popup.SnoozeTask, AddressOf SnoozeTaskHandler
            RemoveHandler popup.SnoozeTaskReminderDate, AddressOf SnoozeTaskReminderDateHandler
            popup.Dispose()

            If Not taskToEdit Is Nothing Then
                ' Reminders wait while the task is edited, as they do for the other dialogs: no
                ' popup listens to TaskManager.AddTaskReminder then.
                GlobalVariables.CancelReminderPopup = True
                Try
                    EditTaskFromReminderHandler(taskToEdit)
                Finally
                    GlobalVariables.CancelReminderPopup = False
                End Try
            End If
        Finally
            _ReminderShowing = False
        End Try
    End Sub

    ''' <summary>
    ''' Snooze by a span: the reminder comes again that long from now.
    ''' </summary>
    Private Sub SnoozeTaskHandler(ByVal snoozeValue As TimeSpan, ByRef taskKey As String)
        SnoozeTaskReminderDateHandler(DateTime.Now.Add(snoozeValue), taskKey)
    End Sub

    ''' <summary>
    ''' Snooze to a date: the task gets the new reminder time and is no longer marked shown, so
    ''' tmrReminder offers it again when that time comes.
    ''' </summary>
    Private Sub SnoozeTaskReminderDateHandler(ByVal newReminderDate As Date, ByRef taskKey As String)
        Dim t As Task = DB4.Instance.GetTask(taskKey)
        If t Is Nothing Then Exit Sub
        t.Reminder = newReminderDate
        t.ReminderShown = False
        DB4.Instance.Save(t)
    End Sub

    ''' <summary>
    ''' Every two seconds: counts the minutes since the last backup (DataManager.Backup resets the
    ''' count) and backs the open database up when DB_BACKUP_INTERVAL minutes have passed and it
    ''' changed since (DB4 sets DB_Backup_Trigger on every write). A backup waits while a command
    ''' or dialog holds CancelReminderPopup.
    ''' </summary>
    Private Sub tmrDBBackup_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrDBBackup.Elapsed
        If Not Me.IsHandleCreated OrElse Me.InvokeRequired OrElse IsClosing Then Exit Sub
        If Not DataManager.Instance.Opened OrElse Not Options.DB_BACKUP_ENABLED OrElse Options.DB_BACKUP_INTERVAL <= 0 Then Exit Sub

        If DateTime.Now.Minute <> GlobalVariables.DB_CurrentBackupMinute Then
            GlobalVariables.DB_CurrentBackupMinute = DateTime.Now.Minute
            GlobalVariables.DB_Backup_Counter += 1
        End If

        If GlobalVariables.DB_Backup_Trigger AndAlso GlobalVariables.DB_Backup_Counter >= Options.DB_BACKUP_INTERVAL AndAlso Not GlobalVariables.CancelReminderPopup Then
            If DataManager.Instance.Backup() Is Nothing Then
                ' No backup folder or a failed copy: the next try waits a whole interval again.
                GlobalVariables.DB_Backup_Counter = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the date in the status bar, in the designer's form "10/1/2005 - Friday". The caption
    ''' is rewritten only when the day changes.
    ''' </summary>
    Private Sub tmrDateTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrDateTimer.Elapsed
        If Not Me.IsHandleCreated OrElse Me.InvokeRequired OrElse IsClosing Then Exit Sub
        If currentDate <> DateTime.Today Then
            currentDate = DateTime.Today
            statDateTime.Caption = currentDate.ToShortDateString & " - " & currentDate.ToString("dddd")
        End If
    End Sub

    ''' <summary>
    ''' Started once after the start when the option "Automatically check for available update"
    ''' is on; the check runs quietly, without the messages of the menu's check.
    ''' </summary>
    Private Sub tmrUpdateChecker_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrUpdateChecker.Elapsed
        If Not Me.IsHandleCreated OrElse Me.InvokeRequired OrElse IsClosing OrElse Not _AutoCheck Then Exit Sub
        DisableCheckupMessageBox = True
        _UpdateCounter += 1
        Try
            Dim updates As New Updater()
            updates.CheckForUpdate(False)
        Catch ex As Exception
            ' A quiet check that fails tells the user nothing; Help > Check for Update reports.
        End Try
    End Sub

#End Region

#Region " Password popup "

    ''' <summary>
    ''' The popup opens on Assign for a database without a password, else on Change; the boxes
    ''' start empty. The focus goes into the first box after tmrPasswordFocus, once the popup is on
    ''' screen.
    ''' </summary>
    Private Sub passwordContainer_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles passwordContainer.Popup
        ClearPasswordBoxes()
        If Not GlobalVariables.DBSettings Is Nothing AndAlso GlobalVariables.DBSettings.HasPassword Then
            tabPassword.SelectedTabPage = tabChangePassword
            _PasswordFocusControl = txtChangePasswordCurrent
        Else
            tabPassword.SelectedTabPage = tabAssignPassword
            _PasswordFocusControl = txtPassword
        End If
        tmrPasswordFocus.Start()
    End Sub

    Private Sub passwordContainer_CloseUp(ByVal sender As Object, ByVal e As EventArgs) Handles passwordContainer.CloseUp
        tmrPasswordFocus.Stop()
        ClearPasswordBoxes()
    End Sub

    Private Sub tmrPasswordFocus_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrPasswordFocus.Tick
        tmrPasswordFocus.Stop()
        If Not _PasswordFocusControl Is Nothing AndAlso _PasswordFocusControl.CanFocus Then _PasswordFocusControl.Focus()
    End Sub

    Private Sub cmdClosePassword_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClosePassword.Click
        passwordContainer.HidePopup()
    End Sub

    Private Sub cmdSavePassword_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSavePassword.Click
        If GlobalVariables.DBSettings Is Nothing Then Exit Sub
        If GlobalVariables.DBSettings.HasPassword Then
            ShowMessageDialog("This database already has a password. Use Change or Remove.", "Password Protect", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
            tabPassword.SelectedTabPage = tabChangePassword
            Exit Sub
        End If
        If Not IsNewPasswordValid(txtPassword, txtPasswordVerify) Then Exit Sub
        SetDatabasePassword(txtPassword.Text.Trim)
        ShowMessageDialog("The database is now password protected.", "Password Protect", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
    End Sub

    Private Sub cmdSaveChangePassword_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSaveChangePassword.Click
        If GlobalVariables.DBSettings Is Nothing Then Exit Sub
        If Not IsCurrentPassword(txtChangePasswordCurrent) Then Exit Sub
        If Not IsNewPasswordValid(txtChangePasswordNewPassword, txtChangePasswordNewPasswordVerify) Then Exit Sub
        SetDatabasePassword(txtChangePasswordNewPassword.Text.Trim)
        ShowMessageDialog("The password has been changed.", "Password Protect", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
    End Sub

    Private Sub cmdRemovePasswordConfirmed_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRemovePasswordConfirmed.Click
        If GlobalVariables.DBSettings Is Nothing Then Exit Sub
        If Not IsCurrentPassword(txtCurrentPassword) Then Exit Sub
        SetDatabasePassword(Nothing)
        ShowMessageDialog("The password has been removed.", "Password Protect", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
    End Sub

    ''' <summary>
    ''' Enter in a box saves its tab; Escape closes the popup.
    ''' </summary>
    Private Sub txtPassword_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtPassword.KeyUp, txtPasswordVerify.KeyUp, txtChangePasswordCurrent.KeyUp, txtChangePasswordNewPassword.KeyUp, txtChangePasswordNewPasswordVerify.KeyUp, txtCurrentPassword.KeyUp
        If e.KeyCode = Keys.Escape Then
            passwordContainer.HidePopup()
        ElseIf e.KeyCode = Keys.Enter Then
            If sender Is txtPassword OrElse sender Is txtPasswordVerify Then
                cmdSavePassword.PerformClick()
            ElseIf sender Is txtCurrentPassword Then
                cmdRemovePasswordConfirmed.PerformClick()
            Else
                cmdSaveChangePassword.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The database's password is compared as DataManager compares it when the file opens: the
    ''' prompt there (DatabasePassword) hands on its text trimmed, so passwords are kept and
    ''' compared trimmed, and one of blanks alone is none.
    ''' </summary>
    Private Function IsCurrentPassword(ByVal box As DevExpress.XtraEditors.TextEdit) As Boolean
        If GlobalVariables.DBSettings.HasPassword AndAlso box.Text.Trim.Equals(GlobalVariables.DBSettings.Password) Then Return True
        ShowMessageDialog("The current password is not correct.", "Password Protect", MessageBoxIcon.Warning, MessageBoxButtons.OK, False, False, False, Nothing, False)
        box.Focus()
        Return False
    End Function

    Private Function IsNewPasswordValid(ByVal box As DevExpress.XtraEditors.TextEdit, ByVal verifyBox As DevExpress.XtraEditors.TextEdit) As Boolean
        If box.Text.Trim.Length = 0 Then
            ShowMessageDialog("Please enter a password.", "Password Protect", MessageBoxIcon.Warning, MessageBoxButtons.OK, False, False, False, Nothing, False)
            box.Focus()
            Return False
        End If
        If Not box.Text.Trim.Equals(verifyBox.Text.Trim) Then
            ShowMessageDialog("The password and its verification do not match.", "Password Protect", MessageBoxIcon.Warning, MessageBoxButtons.OK, False, False, False, Nothing, False)
            verifyBox.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Stores the password in the database's settings (Nothing removes it), shows or hides the
    ''' "Protected" pane of the status bar and closes the popup.
    ''' </summary>
    Private Sub SetDatabasePassword(ByVal password As String)
        GlobalVariables.DBSettings.Password = password
        GlobalVariables.DBSettings.HasPassword = Not password Is Nothing
        GlobalVariables.DBSettings.Save()
        If GlobalVariables.DBSettings.HasPassword Then
            staticPassword.Visibility = BarItemVisibility.Always
        Else
            staticPassword.Visibility = BarItemVisibility.Never
        End If
        passwordContainer.HidePopup()
    End Sub

    Private Sub ClearPasswordBoxes()
        txtPassword.Text = String.Empty
        txtPasswordVerify.Text = String.Empty
        txtChangePasswordCurrent.Text = String.Empty
        txtChangePasswordNewPassword.Text = String.Empty
        txtChangePasswordNewPasswordVerify.Text = String.Empty
        txtCurrentPassword.Text = String.Empty
    End Sub

#End Region

#Region " Menu and tool bar items "

    ' Items of the menus and the system bar that raise the task and folder commands the views
    ' listen to, as the neighbouring handlers in MainForm.MenuHandlers.vb do.

    Private Sub viewUncompletedTasks_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles viewUncompletedTasks.ItemClick, btnUncompletedTasks.ItemClick
        Application.DoEvents()
        RaiseEvent TasksViewUnCompleted()
    End Sub

    Private Sub menuReportsTasksSimple_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles menuReportsTasksSimple.ItemClick, btnPrint.ItemClick
        Application.DoEvents()
        RaiseEvent TaskReportSimple()
    End Sub

    Private Sub menuReportsTasksDetailed_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles menuReportsTasksDetailed.ItemClick
        Application.DoEvents()
        RaiseEvent TaskReportDetailed()
    End Sub

    Private Sub menuTasksSelectAll_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles menuTasksSelectAll.ItemClick
        RaiseEvent TaskSelectAll()
    End Sub

    Private Sub menuTaskRefresh_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles menuTaskRefresh.ItemClick
        Application.DoEvents()
        RaiseEvent TaskRefresh()
    End Sub

    Private Sub menuImportanceAnalyzer_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles menuImportanceAnalyzer.ItemClick
        Application.DoEvents()
        RaiseEvent TaskImportanceAnalyzer()
    End Sub

    Private Sub menuExportToOutlook_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles menuExportToOutlook.ItemClick
        Application.DoEvents()
        RaiseEvent TasksExportOutlook()
    End Sub

    Private Sub menuImportFromOutlook_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles menuImportFromOutlook.ItemClick
        Application.DoEvents()
        RaiseEvent TasksImportOutlook()
    End Sub

    Private Sub menuBulkAddFolders_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles menuBulkAddFolders.ItemClick
        Application.DoEvents()
        RaiseEvent FolderBulkAdd()
    End Sub

    ' While the View menu's check marks are being set (_LoadingViewSubMenus), no tab is toggled.
    Private Sub menuViewTaskNotes_CheckedChanged(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles menuViewTaskNotes.CheckedChanged
        If _LoadingViewSubMenus Then Exit Sub
        RaiseEvent TaskTabNotesChangeVisibility()
    End Sub

    Private Sub menuViewTaskDescription_CheckedChanged(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles menuViewTaskDescription.CheckedChanged
        If _LoadingViewSubMenus Then Exit Sub
        RaiseEvent TaskTabDescriptionChangeVisibility()
    End Sub

    ''' <summary>
    ''' As the View menu opens, its check marks take the state of the task list's detail tabs;
    ''' _LoadingViewSubMenus keeps the CheckedChanged handlers from acting on that.
    ''' </summary>
    Private Sub menuView_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles menuView.Popup
        _LoadingViewSubMenus = True
        Try
            menuViewTaskNotes.Checked = WorkArea1.IsDetailTabVisible(GlobalVariables.TASK_TAB_Notes)
            menuViewTaskDescription.Checked = WorkArea1.IsDetailTabVisible(GlobalVariables.TASK_TAB_Description)
            menuViewTaskAttachments.Checked = WorkArea1.IsDetailTabVisible(GlobalVariables.TASK_TAB_Attachments)
            menuViewTaskLinks.Checked = WorkArea1.IsDetailTabVisible(GlobalVariables.TASK_TAB_Links)
        Finally
            _LoadingViewSubMenus = False
        End Try
    End Sub

    Private Sub menuViewTaskAttachments_CheckedChanged(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles menuViewTaskAttachments.CheckedChanged
        If _LoadingViewSubMenus Then Exit Sub
        WorkArea1.SetDetailTabVisible(GlobalVariables.TASK_TAB_Attachments, menuViewTaskAttachments.Checked)
    End Sub

    Private Sub menuViewTaskLinks_CheckedChanged(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles menuViewTaskLinks.CheckedChanged
        If _LoadingViewSubMenus Then Exit Sub
        WorkArea1.SetDetailTabVisible(GlobalVariables.TASK_TAB_Links, menuViewTaskLinks.Checked)
    End Sub

    Private Sub menuDateRange_CheckedChanged(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles menuDateRange.CheckedChanged
        If _LoadingViewSubMenus Then Exit Sub
        WorkArea1.ShowDateRange(menuDateRange.Checked)
    End Sub

    ''' <summary>
    ''' The user closed the Date Range panel itself: View > Date Range loses its check mark.
    ''' </summary>
    Private Sub WorkArea1_DateRangeDockClosed() Handles WorkArea1.DateRangeDockClosed
        _LoadingViewSubMenus = True
        menuDateRange.Checked = False
        _LoadingViewSubMenus = False
    End Sub

    Private Sub menuCustomerFeedback_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles menuCustomerFeedback.ItemClick, btnFeedback.ItemClick
        CustomerFeedback()
    End Sub

    ''' <summary>
    ''' Help > Version History shows the change history; like the other dialogs, it is disposed
    ''' after ShowDialog.
    ''' </summary>
    Private Sub BarButtonItem30_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles BarButtonItem30.ItemClick
        GlobalVariables.CancelReminderPopup = True
        Dim history As New ChangeHistory
        history.ShowDialog(Me)
        history.Close()
        history.Dispose()
        GlobalVariables.CancelReminderPopup = False
    End Sub

#End Region

#Region " Window "

    ''' <summary>
    ''' A click on the notification brings the main window back.
    ''' </summary>
    Private Sub shellPop_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles shellPop.MouseUp
        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
        Me.Show()
        Me.Activate()
    End Sub

    ''' <summary>
    ''' The folder tree and the system tree each keep a selection; the one the user selects in
    ''' becomes the current explorer and the others drop theirs.
    ''' </summary>
    Private Sub ExplorerSelectedHandler(ByVal sender As System.Windows.Forms.Control) Handles projectTree1.ExplorerSelected, systemTree1.ExplorerSelected
        GlobalVariables.CurrentExplorerControl = sender
        If GlobalVariables.TaskExplorers Is Nothing Then Exit Sub
        For Each explorer As ITaskExplorer In GlobalVariables.TaskExplorers
            If Not explorer Is sender Then explorer.RemoteItemSelected(sender)
        Next
    End Sub

    ''' <summary>
    ''' With View > Toolbar Captions checked the buttons of the system bar show their captions
    ''' beside the glyphs, otherwise the glyphs alone; the buttons the designer gave captions keep
    ''' them. The choice is kept in SHOW_TOOLBAR_CAPTIONS.
    ''' </summary>
    Private Sub ApplyToolbarCaptions()
        Dim showCaptions As Boolean = btnToolbarCaptions.Checked
        applicationSettings("SHOW_TOOLBAR_CAPTIONS") = showCaptions
        If _DesignPaintStyles Is Nothing Then
            _DesignPaintStyles = New Hashtable
            For Each info As LinkPersistInfo In barSystem.LinksPersistInfo
                If Not info.Item Is Nothing AndAlso Not _DesignPaintStyles.ContainsKey(info.Item) Then _DesignPaintStyles.Add(info.Item, info.Item.PaintStyle)
            Next
        End If
        For Each item As BarItem In _DesignPaintStyles.Keys
            If showCaptions Then
                item.PaintStyle = BarItemPaintStyle.CaptionGlyph
            Else
                item.PaintStyle = CType(_DesignPaintStyles(item), BarItemPaintStyle)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The paint style each system-bar button has in the designer, taken on the first
    ''' ApplyToolbarCaptions.
    ''' </summary>
    Private _DesignPaintStyles As Hashtable

    Private Sub btnToolbarCaptions_CheckedChanged(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles btnToolbarCaptions.CheckedChanged
        ApplyToolbarCaptions()
    End Sub

#End Region

End Class 'MainForm
