#Region "Imports"
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraTab
#End Region

''' <summary>
''' Holds the open-database state for the application as one shared instance, reached through
''' Instance, and raises shared events that the views subscribe to. The database itself is reached
''' through DB4.Instance, and the current path, name and settings live in GlobalVariables. Most
''' public flows keep GlobalVariables.CancelReminderPopup raised while a dialog or reload runs, and
''' lower it again on each path that returns.
''' </summary>
Public Class DataManager

    ' Implement SINGLETON pattern
    Private Shared _Datamanager As DataManager

    ''' <summary>
    ''' Returns the full path of the backup just written, or Nothing when the guard below fails or
    ''' any step throws, because the Catch swallows the exception.
    ''' </summary>
    Public Function Backup() As String

        ' All five conditions must hold: a database is marked open, backups are enabled, and the
        ' configured root folder is non-empty, non-null and already exists. Only the per-database
        ' subfolder is created here; the root folder never is.
        If Opened AndAlso Options.DB_BACKUP_ENABLED AndAlso Options.DB_BACKUP_FOLDER_PATH <> "" AndAlso (Not Options.DB_BACKUP_FOLDER_PATH Is Nothing) AndAlso Directory.Exists(Options.DB_BACKUP_FOLDER_PATH) Then

            Try
                Dim count As Integer = Options.DB_BACKUP_COUNT
                Dim fn As String = DB4.Instance.FileName
                Dim short_fn As String = Path.GetFileName(fn)
                Dim short_fn_noext As String = Path.GetFileNameWithoutExtension(fn)
                ' Each database gets its own subfolder, named after its file without the
                ' extension, so every database keeps a separate numbered sequence. For example,
                ' C:\Data\Work.tpt backs up into <root>\Work.
                Dim folder_path As String = Options.DB_BACKUP_FOLDER_PATH & "\" & short_fn_noext

                If Not Directory.Exists(folder_path) Then
                    Directory.CreateDirectory(folder_path)
                End If

                Dim di As New DirectoryInfo(folder_path)
                Dim fis As FileInfo()
                fis = di.GetFiles()
                ' The sequence below takes the files in name order, which is not the order every file
                ' system lists them in.
                Array.Sort(fis, Function(a As FileInfo, b As FileInfo) String.CompareOrdinal(a.Name, b.Name))
                '** Get name of highest sequence backup and add 1 to get new backup file name
                Dim num As Integer
                ' With an empty folder, or a highest name that is not numeric, num stays 0 and the
                ' new file is 00000000.bak. Otherwise the next number is one past the highest. For
                ' example, 00000003.bak through 00000007.bak give num = 8.
                If fis.Length > 0 Then
                    Dim highest_backup_name As String = System.IO.Path.GetFileNameWithoutExtension(fis(fis.Length - 1).FullName)
                    If IsNumeric(highest_backup_name) Then
                        num = Integer.Parse(highest_backup_name)
                        num += 1
                    End If
                End If

                ' ** If more than the allowed number of backups, delete the oldest
                If fis.Length >= Options.DB_BACKUP_COUNT Then
                    ' fis(0) is the lowest name, and so the lowest sequence number. Only one file
                    ' is removed per call. For example, with a count of 5 and the five files
                    ' above, 00000003.bak is deleted and 00000008.bak is written.
                    File.Delete(fis(0).FullName)
                End If

                ' ** Add backup

                Dim long_name As String = num.ToString.PadLeft(8, "0"c)
                ' The number is padded to eight digits, so 8 becomes 00000008.bak. This keeps the
                ' ordinal name sort in step with the numeric order until the numbers pass eight
                ' digits.
                Dim save_path As String = folder_path & "\" & long_name & ".bak"
                DB4.Instance.Backup(save_path)

                ' These globals are updated only after DB4 reports the backup without throwing;
                ' when it throws, they keep their old values.
                GlobalVariables.DB_CurrentBackupMinute = System.DateTime.Now.Minute
                GlobalVariables.DB_Backup_Counter = 0 ' Reset in case triggered by this method (manually)
                GlobalVariables.DB_Backup_Trigger = False

                Return save_path ' << <<

            Catch ex As Exception
                ' ** Do Nothing
            End Try
        End If

        Return Nothing ' << << If didn't back up, return Nothing

    End Function
#Region "Events"

    ''' <summary>
    ''' Every event is Shared. Listeners attach through the class, not the instance, and all
    ''' handlers see every raise. A successful open raises DatabaseOpenStarted (where used), then
    ''' DatabaseChanged, then DatabaseOpenFinished.
    ''' </summary>
    Public Shared Event DatabaseClosed As DatabaseClosedEventHandler

    Public Shared Event DatabaseOpenFinished As DatabaseOpenFinishedEventHandler
    Public Shared Event RestoreDatabase As RestoreDatabaseEventHandler
    Public Shared Event DatabaseChanged As DatabaseChangedEventHandler
    Public Shared Event DatabaseRenamed As DatabaseRenamedEventHandler
    Public Shared Event RedrawTrees As RedrawTreesEventHandler
    Public Shared Event DatabaseOpenStarted As DatabaseOpenStartedEventHandler

#End Region

#Region "Declarations"
    ''' <summary>
    ''' Set True after DB4 opens a file, and False on close or on a rejected password. Backup and
    ''' Properties both refuse to act while it is False.
    ''' </summary>
    Private _Opened As Boolean

    ''' <summary>
    ''' Remembers the filter the user last picked in the open dialog, saved on both OK and Cancel,
    ''' so the next dialog starts on that filter.
    ''' </summary>
    Private FilterIndexDefault As Integer = 0
#End Region

#Region "Public Methods"


    ''' <summary>
    ''' A restore-as-new file is opened directly through OpenDatabase and takes precedence. An
    ''' in-place restore is only announced through RestoreDatabase; this class leaves the actual
    ''' restore to that event's handlers.
    ''' </summary>
    Public Sub BackupRestore()
        Dim frm As New BackupRestore
        If frm.ShowDialog() = DialogResult.OK Then
            If Not (frm.RestoreAsNewFileName Is Nothing) Then
                Dim fn As String = frm.RestoreAsNewFileName

                OpenDatabase(fn)

            ElseIf Not (frm.RestoreFileName Is Nothing) Then
                'Restore backup
                Dim fn As String = frm.RestoreFileName
                RaiseEvent RestoreDatabase(fn)
            End If
        End If

        frm.Close()
        frm.Dispose()
    End Sub

    Public ReadOnly Property Opened() As Boolean
        Get
            Return _Opened
        End Get
    End Property

    ''' <summary>
    ''' Writes to whatever database DB4 currently holds. Callers that are about to switch files must
    ''' call it before closing or opening another.
    ''' </summary>
    Public Sub SaveAll()
        If DB4.Instance.Closed Then Return ' belt and suspenders
        ' Notes and description typed in the list go into the database they were typed for.
        If GlobalVariables.MainUI IsNot Nothing Then GlobalVariables.MainUI.WorkArea1.taskTreeList1.SaveDetails()

        ' The database settings and the application settings are saved only when a settings object
        ' exists. Callers that find none create an empty DatabaseSettings first so that this block
        ' runs.
        If Not (GlobalVariables.DBSettings Is Nothing) Then
            Try
                GlobalVariables.DBSettings.Version = [Global].appInfo.VersionMajorMinor
            Catch ex As Exception
                ' Do Nothing
            End Try

            GlobalVariables.DBSettings.Save()
            [Global].applicationSettings.Save()
        End If
    End Sub

    ''' <summary>
    ''' Cancelling the dialog returns without saving. OK, or an exception from the dialog, falls
    ''' through to SaveAll and RedrawTrees so the trees show the edited properties.
    ''' </summary>
    Public Sub Properties(ByVal parentForm As Form)
        If Not (Opened) Then Return

        GlobalVariables.CancelReminderPopup = True

        Dim frm As New DBProperties
        ' Make sure latest version is stored ... 

        Try
            GlobalVariables.DBSettings.Version = [Global].appInfo.VersionMajorMinor
        Catch ex As Exception
            ' Do Nothing - no db open

        End Try


        Try
            If frm.ShowDialog(parentForm) <> Windows.Forms.DialogResult.OK Then
                frm.Close()
                frm.Dispose()
                GlobalVariables.CancelReminderPopup = False
                Return ' ** User clicked cancel
            End If
            frm.Close()
            frm.Dispose()
        Catch ex As Exception
            ' ** This is an attempt at handling the error of death 7/27/2008 DoubleClk start of task
        End Try

        SaveAll()
        RaiseEvent RedrawTrees()

        GlobalVariables.CancelReminderPopup = False

    End Sub

    ''' <summary>
    ''' Returns the new file path, or Nothing if either dialog is cancelled. The flow is: pick a
    ''' path, choose blank or template in OpenNewTemplateDB, save the current database, create the
    ''' new file, then fill it from the template when one was chosen.
    ''' </summary>
    Public Function NewDatabase(ByVal parentForm As Form) As String

        ' Both are filled ByRef by OpenNewTemplateDB. templatePath is set only when the Template
        ' type is chosen.
        Dim dbType As eNewDBType
        Dim templatePath As String

        GlobalVariables.CancelReminderPopup = True

        Dim newDBPath As String
        Dim sfd As System.Windows.Forms.SaveFileDialog = GlobalVariables.MainUI.saveFileDialog1
        If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            newDBPath = sfd.FileName
        Else
            GlobalVariables.CancelReminderPopup = False
            Return Nothing
        End If
        sfd = Nothing

        Application.DoEvents()

        newDBPath = OpenNewTemplateDB(dbType, templatePath, newDBPath, parentForm)

        If newDBPath Is Nothing Then
            GlobalVariables.CancelReminderPopup = False
            Return Nothing
        End If

        Application.DoEvents()

        ' VB evaluates this as (DBPath Is Nothing) = False, that is, "a database path is set".
        If GlobalVariables.DBPath Is Nothing = False Then ' there is already a database open and we are about to close it
            If Not (GlobalVariables.DBSettings Is Nothing) Then
                Try
                    GlobalVariables.DBSettings.Version = [Global].appInfo.VersionMajorMinor
                Catch ex As Exception
                    ' Do Nothing
                End Try

                SaveAll()
            Else
                GlobalVariables.DBSettings = New DatabaseSettings
                SaveAll()
            End If

        End If

        RaiseEvent DatabaseOpenStarted("Opening New database...please wait.")

        ' Any file already at the chosen path is deleted before OpenNew creates the database
        ' there.
        If File.Exists(newDBPath) Then
            File.Delete(newDBPath)
        End If

        If DB4.Instance.OpenNew(newDBPath) Is Nothing = False Then
            GlobalVariables.DBPath = newDBPath
            GlobalVariables.DBName = Path.GetFileNameWithoutExtension(newDBPath)

            _Opened = True
            [Global].applicationSettings.Item("LAST_USED_DATABASE_PATH") = newDBPath
            [Global].applicationSettings.Item("LAST_USED_DATABASE_NAME") = Path.GetFileNameWithoutExtension(newDBPath)

            GlobalVariables.DBSettings = New DatabaseSettings

            ' The template's content is brought into the empty new file by a full two-way
            ' synchronisation with the template file.
            If dbType = eNewDBType.Template Then
                DB4.Instance.ReplicateSynchronizeBoth(templatePath, eSyncType.Full, True)

            End If

        End If

        ResetStructure()

        RaiseEvent DatabaseChanged(Path.GetFileNameWithoutExtension(newDBPath), True)

        Application.DoEvents()

        RaiseEvent DatabaseOpenFinished()

        GlobalVariables.CancelReminderPopup = False

        Return newDBPath

    End Function

    ''' <summary>
    ''' Called just before each DatabaseChanged raise in this class, so the category state is reset
    ''' for the database being announced.
    ''' </summary>
    Private Sub ResetStructure()
        CategoryManager.Reset()
    End Sub

    ''' <summary>
    ''' Needs GlobalVariables.DBSettings to be non-null; every caller creates an empty one first if
    ''' the database has none. Without a password it returns True and shows no dialog.
    ''' </summary>
    Private Function IsValidPassword() As Boolean

        If Not GlobalVariables.DBSettings.HasPassword Then Return True

        GlobalVariables.CancelReminderPopup = True

        ' Ends the open-in-progress notification before the prompt appears. On success,
        ' subscribers receive DatabaseOpenFinished a second time when the caller finishes.
        RaiseEvent DatabaseOpenFinished()

        Dim frm As New DatabasePassword
        Dim result As Boolean
        If frm.ShowDialog(GlobalVariables.MainUI) = DialogResult.OK Then
            Dim password As String = frm.Password
            ' The typed text must match the stored password exactly, with String.Equals comparing
            ' ordinally. Cancelling the dialog leaves result False.
            If password.Equals(GlobalVariables.DBSettings.Password) Then result = True
        End If

        Application.DoEvents()

        frm.Close()
        frm.Dispose()

        GlobalVariables.CancelReminderPopup = False

        Return result

    End Function
    ' ** Really should be called Open_Last_Database
    Public Sub OpenLastDatabase(ByVal state As Object)
        ' The saved path only decides whether anything is opened at all. When a command-line
        ' database is set, that file is opened instead, even though only the saved path was
        ' checked to exist.
        Dim lastPath As String = CStr([Global].applicationSettings.DefaultItem("LAST_USED_DATABASE_PATH", String.Empty))
        If lastPath <> String.Empty Then
            If System.IO.File.Exists(lastPath) Then

                ' ** In the case of a second instance of TaskPilot, GlobalVariables.CommandLineDatabase will be set...
                If Not (GlobalVariables.CommandLineDatabase Is Nothing) AndAlso GlobalVariables.CommandLineDatabase.Trim.Length > 0 Then
                    Application.DoEvents()
                    GlobalVariables.DBPath = GlobalVariables.CommandLineDatabase
                    GlobalVariables.DBName = System.IO.Path.GetFileNameWithoutExtension(GlobalVariables.CommandLineDatabase)

                Else ' ** ... next line use global variables
                    GlobalVariables.SplashInfo = "Loading last database..."
                    Application.DoEvents()
                    GlobalVariables.DBPath = CStr([Global].applicationSettings.Item("LAST_USED_DATABASE_PATH"))
                    GlobalVariables.DBName = CStr([Global].applicationSettings.Item("LAST_USED_DATABASE_NAME"))
                End If
                ' Opened must already be True here so that the Backup call below passes its own
                ' Opened check.
                _Opened = True '' !!! look what this 'if' makes false
                If DB4.Instance.Open(GlobalVariables.DBPath) Is Nothing = False Then
                    If Options.DB_BACKUP_ENABLED Then
                        Backup()
                    End If
                    ' Settings come from the file just opened. A database without stored settings
                    ' gets an empty set, so the password check can read HasPassword.
                    GlobalVariables.DBSettings = DB4.Instance.GetDatabaseSettings
                    ProjectManager.Instance.ResetColumnPrefsCollection()
                    If GlobalVariables.DBSettings Is Nothing Then GlobalVariables.DBSettings = New DatabaseSettings

                    ' On a rejected password, the path, name, settings and Opened flag are cleared
                    ' and DB4 is closed. No change events are raised on this path.
                    If Not IsValidPassword() Then
                        GlobalVariables.DBPath = Nothing
                        GlobalVariables.DBName = Nothing
                        DB4.Instance.Close()
                        GlobalVariables.DBSettings = Nothing
                        _Opened = False
                        Return
                    End If

                    ' Cleanup runs only once the password is accepted.
                    DB4.Instance.CleanDB()

                    Try
                        GlobalVariables.DBSettings.Version = [Global].appInfo.VersionMajorMinor
                    Catch ex As Exception

                    End Try

                    ResetStructure()
                    RaiseEvent DatabaseChanged(GlobalVariables.DBName, True)

                    Application.DoEvents()

                    RaiseEvent DatabaseOpenFinished()

                End If

            End If
        End If
    End Sub

    ' This is the "Close" menu item
    Public Sub CloseDatabase()

        ' Only the in-memory state is cleared and listeners are told. This method itself neither
        ' saves nor calls DB4.Close.
        _Opened = False

        GlobalVariables.CancelReminderPopup = True

        ' ** Purge the globals
        GlobalVariables.DBPath = Nothing
        GlobalVariables.DBName = Nothing

        ResetStructure()
        ' The name is Nothing and IsOpen is False, so listeners show the no-database state.
        ' DatabaseClosed follows after it.
        RaiseEvent DatabaseChanged(Nothing, False)

        RaiseEvent DatabaseClosed()

        GlobalVariables.CancelReminderPopup = False

        ProjectManager.Instance.ResetColumnPrefsCollection()
    End Sub

    ''' <summary>
    ''' Opens a known path without a file dialog. Asking for the file that is already open returns
    ''' at once with no events.
    ''' </summary>
    Public Sub OpenDatabase(ByVal filePath As String)

        Dim fn As String = filePath
        If GlobalVariables.DBPath = fn Then Return

        GlobalVariables.CancelReminderPopup = True

        ' Pending changes are saved into the current database before DB4 switches to the new file.
        If Not (GlobalVariables.DBPath Is Nothing) Then 'We have a database loaded already
            If Not (GlobalVariables.DBSettings Is Nothing) Then
                SaveAll()
            Else
                GlobalVariables.DBSettings = New DatabaseSettings
                SaveAll()
            End If
        End If

        RaiseEvent DatabaseOpenStarted("Opening database...please wait.")

        If DB4.Instance.Open(fn) Is Nothing = False Then
            If Options.DB_BACKUP_ENABLED Then
                Backup()
            End If
            GlobalVariables.DBPath = fn
            GlobalVariables.DBName = Path.GetFileNameWithoutExtension(fn)
            _Opened = True
            GlobalVariables.DBSettings = DB4.Instance.GetDatabaseSettings
            ProjectManager.Instance.ResetColumnPrefsCollection()

            If GlobalVariables.DBSettings Is Nothing Then GlobalVariables.DBSettings = New DatabaseSettings

            ' A rejected password unwinds the open fully and raises the same events as a close.
            ' DatabaseOpenFinished also tells listeners that the attempt has ended.
            If Not IsValidPassword() Then
                GlobalVariables.DBPath = Nothing
                GlobalVariables.DBName = Nothing

                DB4.Instance.Close()
                GlobalVariables.DBSettings = Nothing

                ResetStructure()
                RaiseEvent DatabaseChanged(Nothing, False)

                RaiseEvent DatabaseClosed()

                Application.DoEvents()

                RaiseEvent DatabaseOpenFinished()

                _Opened = False
                Return
            End If

            DB4.Instance.CleanDB()

            Try
                GlobalVariables.DBSettings.Version = [Global].appInfo.VersionMajorMinor
            Catch ex As Exception
                ' Do Nothing for now
            End Try


            'Store last used database path and name to user params
            [Global].applicationSettings.Item("LAST_USED_DATABASE_PATH") = fn
            ' The last-used entries are written only after the password is accepted, so a rejected
            ' file is not reopened at the next start.
            [Global].applicationSettings.Item("LAST_USED_DATABASE_NAME") = Path.GetFileNameWithoutExtension(fn)


            ResetStructure()
            RaiseEvent DatabaseChanged(Path.GetFileNameWithoutExtension(fn), True)

            Application.DoEvents()

            RaiseEvent DatabaseOpenFinished()

        End If

        GlobalVariables.CancelReminderPopup = False

    End Sub

    ''' <summary>
    ''' Copies the current file to a chosen path and continues work in the copy. DB4 must be closed
    ''' first, because the file is copied at file level; the copy overwrites any file already at the
    ''' target.
    ''' </summary>
    Public Sub SaveAs(ByVal parentForm As Form)
        ' ** Copy DB to new file & open new file

        GlobalVariables.CancelReminderPopup = True

        Dim sfd As System.Windows.Forms.SaveFileDialog = GlobalVariables.MainUI.saveFileDialog1

        Dim newfn As String
        If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            newfn = sfd.FileName
        Else
            GlobalVariables.CancelReminderPopup = False
            Return
        End If
        sfd = Nothing

        Application.DoEvents()

        If GlobalVariables.DBPath Is Nothing = False Then ' there is already a database open and we are about to close it
            If Not (GlobalVariables.DBSettings Is Nothing) Then
                Try
                    GlobalVariables.DBSettings.Version = [Global].appInfo.VersionMajorMinor
                Catch ex As Exception

                End Try

                SaveAll()
            Else
                GlobalVariables.DBSettings = New DatabaseSettings
                SaveAll()
            End If
        End If

        DB4.Instance.Close()
        ProjectManager.Instance.ResetColumnPrefsCollection()

        If GlobalVariables.DBPath Is Nothing = False Then
            Try
                File.Copy(GlobalVariables.DBPath, newfn, True)
            Catch ex As Exception
                ' A file already at newfn is not the copy, so it is not opened below.
                newfn = Nothing
            End Try

            ' A failed copy set newfn to Nothing, and File.Exists returns False for Nothing, so
            ' both a thrown error and a missing copy lead here.
            If Not File.Exists(newfn) Then
                ' The current database is opened again, with its settings, and the views load its
                ' objects anew, so the work goes on in it.
                DB4.Instance.Open(GlobalVariables.DBPath)
                GlobalVariables.DBSettings = DB4.Instance.GetDatabaseSettings
                ResetStructure()
                RaiseEvent DatabaseChanged(GlobalVariables.DBName, True)
                CType(parentForm, BaseForm).ShowMessageDialog("Unable to Save Database to another location.", "Save As Error", MessageBoxIcon.Warning, MessageBoxButtons.OK, False, False, False, Nothing, False)
                GlobalVariables.CancelReminderPopup = False
                Return
            End If

            If DB4.Instance.Open(newfn) Is Nothing = False Then
                GlobalVariables.DBPath = newfn
                GlobalVariables.DBName = Path.GetFileNameWithoutExtension(newfn)
                _Opened = True
                ' The settings are those of the copy now open; the old ones belong to the closed file.
                GlobalVariables.DBSettings = DB4.Instance.GetDatabaseSettings


                'Store last used database path and name to user params
                [Global].applicationSettings.Item("LAST_USED_DATABASE_PATH") = newfn
                [Global].applicationSettings.Item("LAST_USED_DATABASE_NAME") = Path.GetFileNameWithoutExtension(newfn)

                DB4.Instance.CleanDB()

                ResetStructure()
                RaiseEvent DatabaseChanged(Path.GetFileNameWithoutExtension(newfn), True)

                Application.DoEvents()

                RaiseEvent DatabaseOpenFinished()

            End If
            ' The reminder flag is lowered here only when a database path was set.
            GlobalVariables.CancelReminderPopup = False
        End If

    End Sub

    ''' <summary>
    ''' Merges another database file into the open one, using the direction or scope chosen in the
    ''' SyncDB dialog, and then reloads all views.
    ''' </summary>
    Public Sub SynchDatabase(ByVal parentForm As Form)
        Dim sync_type As eSyncType

        GlobalVariables.CancelReminderPopup = True

        Dim fsd As New OpenFileDialog
        With fsd
            .Title = "Select TaskPilot Database to Sync With"
            .Filter = "TaskPilot Database (*.tpt)|*.tpt|All Files (*.*)|*.*"
            .FilterIndex = 0
            .DefaultExt = "tpt"
        End With

        Dim newfn As String
        If fsd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            newfn = fsd.FileName
        Else
            GlobalVariables.CancelReminderPopup = False
            Return
        End If
        fsd = Nothing

        Application.DoEvents()

        ' The paths are compared case-insensitively, so C:\A.tpt and c:\a.tpt count as the same
        ' file and the sync is refused.
        If newfn.ToUpper = GlobalVariables.DBPath.ToUpper Then
            CType(parentForm, BaseForm).ShowMessageDialog("This is the same database as the one currently open. Please select a different one.", "Synch Error", MessageBoxIcon.Warning, MessageBoxButtons.OK, False, False, False, Nothing, False)
            GlobalVariables.CancelReminderPopup = False
            Return
        End If

        'get type of synch
        sync_type = Synch(parentForm)
        ' SaveAll runs even when the sync dialog was cancelled; only the synchronisation itself is
        ' skipped.
        Application.DoEvents()

        ' Save all changes
        SaveAll()

        ' Synchronize both
        If sync_type <> eSyncType.None AndAlso DB4.Instance.ReplicateSynchronizeBoth(newfn, sync_type, True) Then
            DB4.Instance.CleanDB()
            ResetStructure()
            RaiseEvent DatabaseChanged(Path.GetFileNameWithoutExtension(GlobalVariables.DBPath), True)

            Application.DoEvents()

            RaiseEvent DatabaseOpenFinished()

            CType(parentForm, BaseForm).ShowMessageDialog("Synchronization Complete", "Finished", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
        End If

        GlobalVariables.CancelReminderPopup = False
        Return
    End Sub

    ''' <summary>
    ''' Cancelling returns Nothing, which for an enum is its zero value. SynchDatabase treats
    ''' eSyncType.None as "do nothing".
    ''' </summary>
    Public Function Synch(ByVal parentForm As Form) As eSyncType

        Dim frm As New SyncDB
        If frm.ShowDialog(parentForm) = DialogResult.OK Then
            Return frm.SyncType
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Returns the opened path, or Nothing on cancel, on a rejected password, or when DB4 cannot
    ''' open the file. Unlike the overload taking a path, it opens the file even if it is already
    ''' open.
    ''' </summary>
    Public Function OpenDatabase(ByVal parentForm As Form) As String

        Dim fileName As String
        Dim ofd As New System.Windows.Forms.OpenFileDialog
        GlobalVariables.CancelReminderPopup = True

        With ofd
            .Title = "Open TaskPilot Database"
            .Filter = "TaskPilot Database (*.tpt)|*.tpt|All Files (*.*)|*.*"
            .FilterIndex = FilterIndexDefault
            .DefaultExt = "tpt"
        End With

        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            fileName = ofd.FileName
            FilterIndexDefault = ofd.FilterIndex
        Else
            FilterIndexDefault = ofd.FilterIndex
            GlobalVariables.CancelReminderPopup = False
            Return Nothing
        End If

        ofd = Nothing

        Application.DoEvents()

#Region "Open Database"

        ' A file that fails the format test shows a message, then shows the dialog again through a
        ' nested call. That inner call does the whole open itself, so this outer call returns
        ' Nothing whatever the inner one did.
        If Not DB4.Instance.OpenTest(fileName) Then
            Helper.ShowMessageBox("Unable to open database file. File is not of the correct format. Please select another file.", "Open Database Error", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False, False)
            OpenDatabase(parentForm)
            GlobalVariables.CancelReminderPopup = False
            Return Nothing
        End If

        ' Saves the database still held by DB4 before Open replaces it, so its pending edits go to
        ' the right file.
        SaveAll()
        If DB4.Instance.Open(fileName) Is Nothing = False Then
            If Options.DB_BACKUP_ENABLED Then
                Backup()
            End If
            GlobalVariables.DBPath = fileName
            GlobalVariables.DBName = Path.GetFileNameWithoutExtension(fileName)
            _Opened = True

            GlobalVariables.DBSettings = DB4.Instance.GetDatabaseSettings
            ProjectManager.Instance.ResetColumnPrefsCollection()
            If GlobalVariables.DBSettings Is Nothing Then GlobalVariables.DBSettings = New DatabaseSettings

            If Not IsValidPassword() Then
                GlobalVariables.DBPath = Nothing
                GlobalVariables.DBName = Nothing

                DB4.Instance.Close()
                GlobalVariables.DBSettings = Nothing

                ResetStructure()
                RaiseEvent DatabaseChanged(Nothing, False)

                RaiseEvent DatabaseClosed()

                Application.DoEvents()

                RaiseEvent DatabaseOpenFinished()

                _Opened = False
                GlobalVariables.CancelReminderPopup = False
                Return Nothing
            End If

            'Store last used database path and name to user params
            [Global].applicationSettings.Item("LAST_USED_DATABASE_PATH") = fileName
            [Global].applicationSettings.Item("LAST_USED_DATABASE_NAME") = Path.GetFileNameWithoutExtension(fileName)

            DB4.Instance.CleanDB()
            ResetStructure()
            RaiseEvent DatabaseChanged(Path.GetFileNameWithoutExtension(fileName), True)

            Application.DoEvents()

            RaiseEvent DatabaseOpenFinished()

            GlobalVariables.CancelReminderPopup = False

            Return fileName
        End If

        GlobalVariables.CancelReminderPopup = False
#End Region

        Return Nothing

    End Function

    ''' <summary>
    ''' Serves both as the handler for StartupDatabase's InitialDatabaseType event and as a direct
    ''' call after that dialog closes with OK. Existing and New go through the main window's own
    ''' handlers, while Sample is handled here.
    ''' </summary>
    Private Sub InitialDatabaseScreenHandler(ByVal dbType As eInitialDatabaseType, ByVal parentForm As Form)
        Application.DoEvents()

        Select Case dbType
            Case eInitialDatabaseType.Existing
                GlobalVariables.MainUI.OpenDatabase()
            Case eInitialDatabaseType.New
                GlobalVariables.MainUI.NewDatabase()
            Case eInitialDatabaseType.Sample
                OpenSample(parentForm)
        End Select
    End Sub

    ''' <summary>
    ''' Returns the form's DBType on OK. On any other result it returns Nothing, which is the zero
    ''' value of eDatabaseType.
    ''' </summary>
    Public Function OpenInitialDatabaseScreen(ByVal parentForm As Form) As eDatabaseType
        Dim ok As Boolean
        Dim dbType As eDatabaseType

        Dim frm As New StartupDatabase
        frm.TopMost = True

        AddHandler frm.InitialDatabaseType, AddressOf InitialDatabaseScreenHandler
        If frm.ShowDialog(parentForm) = DialogResult.OK Then
            ' In this direct call the startup form itself is passed as the parent for any dialog
            ' that follows, such as the sample selector.
            InitialDatabaseScreenHandler(frm.DatabaseType, frm)

            dbType = frm.DBType
            ok = True
        End If

        frm.Close()
        frm.Dispose()

        If ok Then
            Return dbType
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Saves a copy as &lt;app folder&gt;\Templates\&lt;DBName&gt;.tpt, replacing a template of the
    ''' same name. For example, an open database named Work becomes Templates\Work.tpt. Work then
    ''' continues in the original file.
    ''' </summary>
    Public Sub SaveAsTemplate(ByVal parentForm As Form)
        ' Copy database file into templates folder

        GlobalVariables.CancelReminderPopup = True

        ' Ask for confirmation ...
        If CType(parentForm, BaseForm).ShowMessageDialog("Save current database as Template?", "Confirm", MessageBoxIcon.Question, MessageBoxButtons.OKCancel, False, False, False, Nothing, False) = DialogResult.OK Then ' ** Confirmation


            'Lets save a copy of this database in the templates folder

            Dim newfn As String = [Global].appInfo.CurrentDirectory & "\Templates\" & GlobalVariables.DBName & ".tpt"

            ' Saves first, because DB4 is closed next and the copy must include the latest
            ' changes.
            If GlobalVariables.DBPath Is Nothing = False Then ' there is already a database open and we are about to close it
                If Not (GlobalVariables.DBSettings Is Nothing) Then
                    Try
                        GlobalVariables.DBSettings.Version = [Global].appInfo.VersionMajorMinor
                    Catch ex As Exception

                    End Try

                    SaveAll()
                Else
                    GlobalVariables.DBSettings = New DatabaseSettings
                    SaveAll()
                End If
            End If

            DB4.Instance.Close()
            ProjectManager.Instance.ResetColumnPrefsCollection()

            ' With no database path set, the method returns without a message, and DB4 stays
            ' closed.
            If GlobalVariables.DBPath Is Nothing = False Then
                Try
                    If File.Exists(newfn) Then
                        File.Delete(newfn)
                    End If
                    File.Copy(GlobalVariables.DBPath, newfn)
                Catch ex As Exception
                    ' A file left at newfn is not the copy, so the failure is told below.
                    newfn = Nothing
                End Try

                ' The file was closed only to be copied: it is opened again, with its settings, and
                ' the views load its objects anew, so the work goes on in this database.
                DB4.Instance.Open(GlobalVariables.DBPath)
                GlobalVariables.DBSettings = DB4.Instance.GetDatabaseSettings
                ResetStructure()
                RaiseEvent DatabaseChanged(GlobalVariables.DBName, True)

                ' A failed copy set newfn to Nothing, and File.Exists(Nothing) is False, so both a
                ' thrown error and a missing file report the error.
                If Not File.Exists(newfn) Then
                    CType(parentForm, BaseForm).ShowMessageDialog("Unable to Save Database as Template.", "Save Template Error", MessageBoxIcon.Warning, MessageBoxButtons.OK, False, False, False, Nothing, False)
                    GlobalVariables.CancelReminderPopup = False
                    Return
                End If
            Else
                GlobalVariables.CancelReminderPopup = False
                Return
            End If

            CType(parentForm, BaseForm).ShowMessageDialog("Saved as Template. You can continue working with this database. The location has not changed.", "Template Saved", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
        End If

        GlobalVariables.CancelReminderPopup = False

    End Sub

    ''' <summary>
    ''' Handles NewDBType's ReloadTemplates event. It rescans the Templates folder the same way
    ''' OpenNewTemplateDB does and hands the fresh list back to the form.
    ''' </summary>
    Private Sub ReloadTemplates(ByVal frm As NewDBType)
        Dim templates As New TemplateCollection
        Dim di As New DirectoryInfo([Global].appInfo.CurrentDirectory & "\Templates")
        Dim fi As FileInfo
        For Each fi In di.GetFiles()
            Dim t As New Template
            t.Name = Path.GetFileNameWithoutExtension(fi.FullName)
            t.Path = fi.FullName
            templates.Add(t)
        Next
        frm.LoadTemplates(templates)

    End Sub

    ''' <summary>
    ''' Shows the blank-or-template dialog and returns the path the form ends with, or Nothing when
    ''' the folder is missing or the dialog is cancelled. The choice goes back to the caller through
    ''' the ByRef dbType and templatePath.
    ''' </summary>
    Public Function OpenNewTemplateDB(ByRef dbType As eNewDBType, ByRef templatePath As String, ByVal fileName As String, ByVal parentForm As Form) As String

        If Not Directory.Exists([Global].appInfo.CurrentDirectory & "\Templates") Then
            CType(parentForm, BaseForm).ShowMessageDialog("The Templates folder is missing. Please reinstall application to repair the problem", "Missing Folder", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
            Return Nothing
        End If

        Dim templates As New TemplateCollection
        Dim di As New DirectoryInfo([Global].appInfo.CurrentDirectory & "\Templates")
        Dim fi As FileInfo
        ' Every file in the folder becomes a template, whatever its extension, named by its file
        ' name without the extension.
        For Each fi In di.GetFiles()
            Dim t As New Template
            t.Name = Path.GetFileNameWithoutExtension(fi.FullName)
            t.Path = fi.FullName
            templates.Add(t)
        Next

        Dim retVal As String
        Dim frm As New NewDBType
        frm.LoadTemplates(templates)
        AddHandler frm.ReloadTemplates, AddressOf ReloadTemplates
        ' ** Pass file name
        frm.LoadFile(fileName)
        If frm.ShowDialog(parentForm) = DialogResult.OK Then
            Application.DoEvents()
            dbType = frm.DBType
            If dbType = eNewDBType.Template Then
                templatePath = frm.SelectedTemplate.Path
            End If
            retVal = frm.DBPath
        End If
        frm.Close()
        frm.Dispose()

        Return retVal
    End Function

    ''' <summary>
    ''' Lists each file in the Samples folder with a description and opens the chosen one through
    ''' the main window.
    ''' </summary>
    Public Sub OpenSample(ByVal parentForm As Form)

        GlobalVariables.CancelReminderPopup = True

        If Not Directory.Exists([Global].appInfo.CurrentDirectory & "\Samples") Then
            CType(parentForm, BaseForm).ShowMessageDialog("The Samples folder is missing. Please reinstall application to repair the problem", "Missing Folder", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
            GlobalVariables.CancelReminderPopup = False
            Return
        End If

        Dim samples As New SampleCollection
        Dim di As New DirectoryInfo([Global].appInfo.CurrentDirectory & "\Samples")
        Dim fi As FileInfo
        For Each fi In di.GetFiles()
            Dim s As New Sample
            Dim read_db As Boolean = True

            ' ** Get db name
            s.Name = Path.GetFileNameWithoutExtension(fi.FullName)
            ' VB evaluates this left to right as (settings exist And Opened) AndAlso same file.
            ' The file-name comparison therefore runs only when a database is open. When the
            ' sample is the open file, its description comes from the settings in memory instead
            ' of a second read of that file.
            If Not (GlobalVariables.DBSettings Is Nothing) And _Opened _
            AndAlso DB4.Instance.FileName.ToUpper.Equals(fi.FullName.ToUpper) Then
                read_db = False
                s.Description = GlobalVariables.DBSettings.Description
            End If

            If read_db Then
                ' Other samples have their settings read straight from the file. A file that gives
                ' no settings gets the generic description.
                Dim pdb As DatabaseSettings = DB4.Instance.GetDBSettings(fi.FullName)
                If Not (pdb Is Nothing) Then
                    s.Description = pdb.Description
                Else
                    s.Description = "Sample Database"
                End If
            End If

            s.Path = fi.FullName
            samples.Add(s)
        Next

        Dim frm As New SampleDBSelector
        frm.LoadSamples(samples)
        If frm.ShowDialog(parentForm) = DialogResult.OK Then
            Application.DoEvents()

            Dim s As Sample
            s = frm.SelectedSample

            GlobalVariables.MainUI.OpenDatabase(s.Path)
        End If

        frm.Close()
        frm.Dispose()

        GlobalVariables.CancelReminderPopup = False

    End Sub


#End Region

#Region "Delegates"

    ''' <summary>
    ''' Raised with the database name and True after an open, or with Nothing and False after a
    ''' close or a rejected password.
    ''' </summary>
    Public Delegate Sub DatabaseChangedEventHandler(ByVal databaseName As String, ByVal IsOpen As Boolean)

    Public Delegate Sub DatabaseClosedEventHandler()

    Public Delegate Sub DatabaseOpenFinishedEventHandler()

    ''' <summary>
    ''' Carries the text to display while an open runs, such as "Opening database...please wait.".
    ''' </summary>
    Public Delegate Sub DatabaseOpenStartedEventHandler(ByVal optionalMessage As String)

    Public Delegate Sub DatabaseRenamedEventHandler(ByVal newName As String)

    Public Delegate Sub RedrawTreesEventHandler()

    Public Delegate Sub RestoreDatabaseEventHandler(ByVal restorePath As String)

#End Region

    ''' <summary>
    ''' Creates the single instance on the first call and returns that same object on every later
    ''' call.
    ''' </summary>
    Public Shared Function Instance() As DataManager
        If _Datamanager Is Nothing Then _Datamanager = New DataManager
        Return _Datamanager
    End Function

    Private Sub New()

    End Sub

End Class
