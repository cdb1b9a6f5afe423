' Lets the user configure automatic database backups, browse the backup sets stored under a backup
' folder, and start a restore or a manual backup. Load reads the saved settings into the controls
' and calls FillRestoreGrid, which lists each subfolder of the backup folder as a backup set with
' its "0*.bak" files. The restore buttons do not change the database themselves: they store a file
' path in RestoreFileName or RestoreAsNewFileName and close with DialogResult.OK, leaving the
' caller to act on that path. Cancel and the border close button close the form without setting
' DialogResult.OK or saving anything.
Imports System.IO
Imports db4objects.Db4o

Public Class BackupRestore

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        cboBackup.SelectedIndex = 3

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub borderControl1_CloseButtonClicked() Handles borderControl1.CloseButtonClicked
        Me.Close()
    End Sub

    Private Sub txtLocation_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtLocation.ButtonClick
        ' The dialog starts at the current folder if it exists, otherwise at My Documents; a
        ' Nothing text leaves SelectedPath untouched.
        folderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.Desktop
        If Not Me.txtLocation.Text Is Nothing Then
            If IO.Directory.Exists(txtLocation.Text) Then
                folderBrowserDialog1.SelectedPath = txtLocation.Text
            Else
                folderBrowserDialog1.SelectedPath = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End If
        End If
        Dim result As DialogResult = folderBrowserDialog1.ShowDialog
        If (result = DialogResult.OK) Then
            Dim selectedPath As String = folderBrowserDialog1.SelectedPath
            Me.txtLocation.Text = selectedPath
            ' The new folder is listed at once but is only saved to the settings when OK is
            ' pressed.
            Me.FillRestoreGrid()
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' The folder is validated only while backups are enabled, so with backups disabled any
        ' text, even an empty one, is saved as the path.
        If Me.chkEnable.Checked Then
            If Me.txtLocation.Text Is Nothing OrElse Me.txtLocation.Text.Length = 0 OrElse Not IO.Directory.Exists(Me.txtLocation.Text) Then
                ShowMessageDialog("The backup folder is either missing or invalid. Please select a valid backup folder.", "TaskPilot Info", MessageBoxIcon.Exclamation, MessageBoxButtons.OK, False, False, False, Nothing, False)
                Me.txtLocation.Focus()
                Exit Sub
            End If
        End If

        ' The same four values are written both to applicationSettings and to Options.
        applicationSettings("DB_BACKUP_FOLDER_PATH") = txtLocation.Text
        applicationSettings("DB_BACKUP_ENABLED") = chkEnable.Checked
        applicationSettings("DB_BACKUP_INTERVAL") = GetBackupIntervalMinutes()
        applicationSettings("DB_BACKUP_COUNT") = numBackups.Value

        Options.DB_BACKUP_FOLDER_PATH = txtLocation.Text
        Options.DB_BACKUP_ENABLED = chkEnable.Checked
        Options.DB_BACKUP_INTERVAL = GetBackupIntervalMinutes()
        ' numBackups.Value is a Decimal, so it is converted for Options but stored as is in the
        ' settings.
        Options.DB_BACKUP_COUNT = CType(numBackups.Value, Integer)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Maps the combo box index to minutes, e.g. index 4 gives 60. This must stay the inverse of
    ''' GetBackupIntervalSelectedIndex and match the order of the combo box items. An index outside
    ''' 0 to 11, such as -1 when nothing is selected, matches no case, and the function returns 0,
    ''' the Integer default.
    ''' </summary>
    Private Function GetBackupIntervalMinutes() As Integer
        Select Case cboBackup.SelectedIndex
            Case 0 '5 minuets
                Return 5
            Case 1 '10 minuets
                Return 10
            Case 2 '15 minuets
                Return 15
            Case 3 'half hour
                Return 30
            Case 4 'one hour
                Return 60
            Case 5 '2 hours
                Return 120
            Case 6 '3 hours
                Return 180
            Case 7 '4 hours
                Return 240
            Case 8 '6 hours
                Return 360
            Case 9 '8 hours
                Return 480
            Case 10 '10 hours
                Return 600
            Case 11 '1 day
                Return 1440
        End Select
    End Function

    ''' <summary>
    ''' Inverse of GetBackupIntervalMinutes, e.g. 240 gives index 7. A stored interval with no case
    ''' returns 0, which selects the 5-minute entry.
    ''' </summary>
    Private Function GetBackupIntervalSelectedIndex(ByVal interval As Integer) As Integer
        Select Case interval
            Case 5 '5 minuets
                Return 0
            Case 10
                Return 1
            Case 15
                Return 2
            Case 30
                Return 3
            Case 60
                Return 4
            Case 120
                Return 5
            Case 180
                Return 6
            Case 240
                Return 7
            Case 360
                Return 8
            Case 480
                Return 9
            Case 600
                Return 10
            Case 1440
                Return 11
        End Select
    End Function

    Private Sub BackupRestore_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtLocation.Text = CType(applicationSettings.DefaultItem("DB_BACKUP_FOLDER_PATH", ""), String)
        chkEnable.Checked = CType(applicationSettings.DefaultItem("DB_BACKUP_ENABLED", True), Boolean)
        cboBackup.SelectedIndex = GetBackupIntervalSelectedIndex(CType(applicationSettings.DefaultItem("DB_BACKUP_INTERVAL", 30), Integer))
        numBackups.Value = CType(applicationSettings.DefaultItem("DB_BACKUP_COUNT", 1), Decimal)

        ' Fills the grid from the saved folder before the buttons below are enabled.
        FillRestoreGrid()

        ' Manual backup needs an open database; FillRestoreGrid applies the same check to
        ' restoring into the current database.
        cmdBackupNow.Enabled = DataManager.Instance.Opened

        txtLocation.Enabled = chkEnable.Checked
        cboBackup.Enabled = chkEnable.Checked
        numBackups.Enabled = chkEnable.Checked

    End Sub

    ''' <summary>
    ''' Builds one RestoreItem per backup file, scanning only the direct subfolders of the backup
    ''' folder; files directly in it and deeper levels are ignored. A missing or invalid folder
    ''' leaves the grid bound to an empty collection, and the action buttons are then disabled by
    ''' the row count.
    ''' </summary>
    Private Sub FillRestoreGrid()
        Dim restoreItems As New RestoreItemCollection
        If Not txtLocation.Text Is Nothing Then
            If IO.Directory.Exists(txtLocation.Text) Then
                For Each di As DirectoryInfo In New IO.DirectoryInfo(txtLocation.Text).GetDirectories()

                    ' The set name is the last path segment, e.g. "C:\Backups\Work" gives "Work".
                    ' cmdRestoreToCurrent compares this name with the database file name.
                    Dim idx As Integer = di.FullName.LastIndexOf(Path.DirectorySeparatorChar)
                    Dim filename As String = di.FullName.Substring(idx + 1)

                    For Each fi As FileInfo In di.GetFiles("0*.bak")
                        Dim ri As New RestoreItem
                        With ri
                            .BackupFilename = System.IO.Path.GetFileName(fi.FullName)
                            .Path = fi.FullName
                            .FileName = filename
                            .FileDate = fi.LastWriteTime
                        End With
                        restoreItems.Add(ri)
                    Next

                Next
            End If
        End If

        GridControl1.DataSource = restoreItems
        gridView1.BestFitColumns()
        cmdRestoreAsNew.Enabled = gridView1.RowCount > 0
        cmdOpenFolder.Enabled = gridView1.RowCount > 0
        ' Restoring into the current database needs both a listed backup and an open database.
        cmdRestoreToCurrent.Enabled = gridView1.RowCount > 0 AndAlso DataManager.Instance.Opened
        cmdDeleteBackupSet.Enabled = gridView1.RowCount > 0
    End Sub

    ''' <summary>
    ''' Must enable the same three controls as the end of BackupRestore_Load.
    ''' </summary>
    Private Sub chkEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnable.CheckedChanged
        txtLocation.Enabled = chkEnable.Checked
        cboBackup.Enabled = chkEnable.Checked
        numBackups.Enabled = chkEnable.Checked
    End Sub

    Private Sub cmdRestoreAsNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRestoreAsNew.Click
        ' The checks below reject a focused group row and a backup file removed since the grid was
        ' filled.
        If gridView1.RowCount = 0 Then
            Exit Sub
        End If

        If gridView1.IsGroupRow(gridView1.FocusedRowHandle) Then
            ShowMessageDialog("Please select a backup file. You've selected a group row.", "Invalid Selection", MessageBoxIcon.Exclamation, MessageBoxButtons.OK, False, False, False, Nothing, False)
            GridControl1.Focus()
            Exit Sub
        End If

        Dim ri As RestoreItem = CType(gridView1.GetRow(gridView1.FocusedRowHandle), RestoreItem)

        If Not File.Exists(ri.Path) Then
            ShowMessageDialog("The currently selected backup file no longer exists. Please select another.", "Invalid File Name", MessageBoxIcon.Exclamation, MessageBoxButtons.OK, False, False, False, Nothing, False)
            Me.FillRestoreGrid()
            GridControl1.Focus()
            Exit Sub
        End If

        ' The chosen backup is copied to a new file and the form closes with that file's path; the
        ' current database is not touched.
        ShowMessageDialog("Select the location and file name for the new database that will have the backup information you've selected.", "TaskPilot Info", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
        saveFileDialog1.Title = "Restore As:"

        Dim result As DialogResult = saveFileDialog1.ShowDialog
        If result = DialogResult.OK Then
            Try
                Dim newFileName As String = saveFileDialog1.FileName
                ' An existing target is deleted first because File.Copy without the overwrite flag
                ' throws when the destination exists.
                If IO.File.Exists(newFileName) Then IO.File.Delete(newFileName)
                IO.File.Copy(ri.Path, newFileName)
                _RestoreAsNewFileName = newFileName

            Catch ex As Exception
                ' On any failure the form stays open and RestoreAsNewFileName is not set.
                ShowMessageDialog("Unable to restore file. Please ensure path is correct.", "Restore Error", MessageBoxIcon.Exclamation, MessageBoxButtons.OK, False, False, False, Nothing, False)
                Exit Sub
            End Try
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Stays Nothing unless a restore as a new file succeeded before the form closed.
    ''' </summary>
    Private _RestoreAsNewFileName As String
    Public ReadOnly Property RestoreAsNewFileName() As String
        Get
            Return _RestoreAsNewFileName
        End Get
    End Property


    Private Sub cmdRestoreToCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRestoreToCurrent.Click
        If gridView1.RowCount = 0 Then
            Exit Sub
        End If

        ' Only a data row holds a RestoreItem, so group rows are rejected before GetRow is cast.
        If gridView1.IsGroupRow(gridView1.FocusedRowHandle) Then
            ShowMessageDialog("Please select a backup file. You've selected a group row.", "Invalid Selection", MessageBoxIcon.Exclamation, MessageBoxButtons.OK, False, False, False, Nothing, False)
            GridControl1.Focus()
            Exit Sub
        End If

        Dim ri As RestoreItem = CType(gridView1.GetRow(gridView1.FocusedRowHandle), RestoreItem)

        If Not File.Exists(ri.Path) Then
            ShowMessageDialog("The currently selected backup file no longer exists. Please select another.", "Invalid File Name", MessageBoxIcon.Exclamation, MessageBoxButtons.OK, False, False, False, Nothing, False)
            GridControl1.Focus()
            Exit Sub
        End If

        ' The database file name without its extension is compared with the backup set's folder
        ' name, e.g. "C:\Data\Work.yap" gives "Work". A mismatch needs one extra confirmation.
        If Not Path.GetFileNameWithoutExtension(db4.Instance.FileName).Equals(ri.FileName) Then
            If ShowMessageDialog("The backup file does not match the current database file name. Are you sure you want to restore the current database with this data?", _
                                "Confirm Restore", MessageBoxIcon.Exclamation, MessageBoxButtons.OKCancel, False, False, False, Nothing, False) = DialogResult.Cancel Then
                Exit Sub
            End If
        End If

        If ShowMessageDialog("If you select OK the current database will be overwritten with the information in the backup file you've selected. Are you sure you want to continue?", _
                            "Confirm Restore", MessageBoxIcon.Question, MessageBoxButtons.OKCancel, False, False, False, Nothing, False) = DialogResult.Cancel Then
            Exit Sub
        End If

        ' Only the backup path is recorded; the overwrite itself happens after the form closes
        ' with DialogResult.OK.
        _RestoreFileName = ri.Path
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stays Nothing unless a restore into the current database was confirmed.
    ''' </summary>
    Private _RestoreFileName As String
    Public ReadOnly Property RestoreFileName() As String
        Get
            Return _RestoreFileName

        End Get
    End Property

    Private Sub cmdBackupNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackupNow.Click
        ' Checked again here because the button's enabled state was set only once, in Load.
        If Not DataManager.Instance.Opened Then Exit Sub

        saveFileDialog1.Title = "Backup Database to:"
        saveFileDialog1.FileName = db4.Instance.FileName

        Dim result As DialogResult = saveFileDialog1.ShowDialog
        If result = DialogResult.OK Then
            Dim filePath As String = saveFileDialog1.FileName
            ' Paths are compared case-insensitively through ToUpper, so a different casing of the
            ' current file name is still refused.
            If filePath.ToUpper = db4.Instance.FileName.ToUpper Then
                ShowMessageDialog("The backup and current database path are the same. Please pick a different name.", "Invalid Backup Name", MessageBoxIcon.Exclamation, MessageBoxButtons.OK, False, False, False, Nothing, False)
                Exit Sub
            End If

            Try
                ' Any file already at the target is deleted before Backup is called; if the
                ' deletion fails, no backup is written.
                If IO.File.Exists(filePath) Then File.Delete(filePath)
            Catch ex As Exception
                ShowMessageDialog("Unable to delete file.", "Error", MessageBoxIcon.Exclamation, MessageBoxButtons.OK, False, False, False, Nothing, False)
                Exit Sub
            End Try

            db4.Instance.Backup(filePath)
            ShowMessageDialog("Successful backup of current database.", "TaskPilot Info", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
        End If
    End Sub


    Private Sub cmdBackupProcedures_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackupProcedures.Click
        ' sender is an Object, so Location and Height are resolved through late binding. The popup
        ' opens 2 pixels below the button, translated to screen coordinates through groupControl1.
        Dim pcPoint As Point = Me.groupControl1.PointToScreen(New Point(sender.Location.X, sender.Location.Y + sender.Height + 2))
        Me.popupControlContainer1.ShowPopup(GlobalVariables.MainUI.BarManager1, pcPoint)
    End Sub

    Private Sub cmdOpenFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenFolder.Click
        Dim fileName As String
        ' A group row's value is combined with the backup folder to name the set folder, while a
        ' data row gives the folder that holds its file.
        If gridView1.IsGroupRow(gridView1.FocusedRowHandle) Then
            fileName = CType(gridView1.GetGroupRowValue(gridView1.FocusedRowHandle), String)
            fileName = Path.Combine(txtLocation.Text, fileName)
        Else
            Dim ri As RestoreItem = CType(gridView1.GetRow(gridView1.FocusedRowHandle), RestoreItem)
            fileName = Path.GetDirectoryName(ri.Path)
        End If

        If Not Directory.Exists(fileName) Then
            ShowMessageDialog("The currently selected backup folder no longer exists. Please select another.", "Invalid File Name", MessageBoxIcon.Exclamation, MessageBoxButtons.OK, False, False, False, Nothing, False)
            ' The grid is rebuilt so the vanished set no longer shows.
            FillRestoreGrid()
            GridControl1.Focus()
            Exit Sub
        End If


        ' Starting a process on a folder path opens that folder in the Windows shell.
        Process.Start(fileName)

    End Sub

    Private Sub cmdDeleteBackupSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteBackupSet.Click

        If ShowMessageDialog("Delete all backup files and folder for currently selected backup set?", "Confirm Delete", MessageBoxIcon.Question, MessageBoxButtons.OKCancel, False, False, False, Nothing, False) = DialogResult.OK Then

            Dim fileName As String
            ' As in cmdOpenFolder, the folder is resolved from either a group row or a data row;
            ' either way the whole set folder is removed.
            If gridView1.IsGroupRow(gridView1.FocusedRowHandle) Then
                fileName = CType(gridView1.GetGroupRowValue(gridView1.FocusedRowHandle), String)
                fileName = Path.Combine(txtLocation.Text, fileName)
            Else
                Dim ri As RestoreItem = CType(gridView1.GetRow(gridView1.FocusedRowHandle), RestoreItem)
                fileName = Path.GetDirectoryName(ri.Path)
            End If

            Try
                ' The recursive delete removes every file in the set, then the grid is refilled to
                ' drop its rows; on failure the grid is not refreshed.
                Directory.Delete(fileName, True)
                FillRestoreGrid()
                Me.GridControl1.Focus()
            Catch ex As Exception
                ShowMessageDialog("Unable to delete the selected backup group.", "TaskPilot Info", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
            End Try
        End If
    End Sub

End Class
