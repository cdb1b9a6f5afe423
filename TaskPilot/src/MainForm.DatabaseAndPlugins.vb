' Partial MainForm code that opens, closes and restores the task database, loads plugin
' assemblies, saves and restores the main window bounds, and enables menus and buttons to match
' the current state. DatabaseChangedHandler and SetFolderButtons store the flags _DatabaseOpen,
' _HasFolders and _HasFolderDatasource. SetButtons then reads those flags, so the flags must be
' set before it runs. LoadPlugins fills GlobalVariables.Plugins, and each plugin in that list is
' told when a database opens or closes. RestoreDatabaseHandler chains a backup, CloseDatabase and
' OpenDatabase(path), and rolls back through flags if a step fails.
#Region " Imports "

Imports System
Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Management
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Web.Mail
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports QUAVELOR.TaskPilotPlugin
Imports TaskPilot.TaskPilotForms
Imports TaskPilot.Views
#End Region

Partial Public Class MainForm
    Inherits BaseForm

#Region " Menu handler methods "

#Region " Options menu handlers "

    Public Sub OptionsChangedHandler()
    End Sub

    ''' <summary>
    ''' Applies a new look and feel and then raises LookAndFeelHasChanged with the same value. The
    ''' bar and docking controller takes every setting from the argument.
    ''' </summary>
    Private Sub LookAndFeelChangedHandler(ByVal lookAndFeel As TaskLookAndFeel)
        ' The dock manager is attached to the bar manager again here, as MainForm_Load also does,
        ' before the controller's style changes.
        Me.BarManager1.DockManager = Me.dockManager1
        Me.barAndDockingController1.PaintStyleName = lookAndFeel.PaintStyleName
        Me.barAndDockingController1.LookAndFeel.SetStyle(lookAndFeel.LookandFeel, lookAndFeel.UseWindowsXPTheme, lookAndFeel.UseDefaultLookAndFeel, lookAndFeel.SkinName)
        ' The password controls get their style from OptionsManager.CurrentLookAndFeel, together
        ' with the form's own XP-theme, default and skin settings, not from the argument.
        Me.passwordContainer.LookAndFeel.SetStyle(OptionsManager.CurrentLookAndFeel.LookandFeel, Me.LookAndFeel.UseWindowsXPTheme, Me.LookAndFeel.UseDefaultLookAndFeel, Me.LookAndFeel.SkinName)
        Me.tabPassword.LookAndFeel.SetStyle(OptionsManager.CurrentLookAndFeel.LookandFeel, Me.LookAndFeel.UseWindowsXPTheme, Me.LookAndFeel.UseDefaultLookAndFeel, Me.LookAndFeel.SkinName)
        Me.txtPassword.LookAndFeel.SetStyle(OptionsManager.CurrentLookAndFeel.LookandFeel, Me.LookAndFeel.UseWindowsXPTheme, Me.LookAndFeel.UseDefaultLookAndFeel, Me.LookAndFeel.SkinName)
        Me.txtPasswordVerify.LookAndFeel.SetStyle(OptionsManager.CurrentLookAndFeel.LookandFeel, Me.LookAndFeel.UseWindowsXPTheme, Me.LookAndFeel.UseDefaultLookAndFeel, Me.LookAndFeel.SkinName)
        Me.txtChangePasswordCurrent.LookAndFeel.SetStyle(OptionsManager.CurrentLookAndFeel.LookandFeel, Me.LookAndFeel.UseWindowsXPTheme, Me.LookAndFeel.UseDefaultLookAndFeel, Me.LookAndFeel.SkinName)
        Me.txtChangePasswordNewPassword.LookAndFeel.SetStyle(OptionsManager.CurrentLookAndFeel.LookandFeel, Me.LookAndFeel.UseWindowsXPTheme, Me.LookAndFeel.UseDefaultLookAndFeel, Me.LookAndFeel.SkinName)
        Me.txtChangePasswordNewPasswordVerify.LookAndFeel.SetStyle(OptionsManager.CurrentLookAndFeel.LookandFeel, Me.LookAndFeel.UseWindowsXPTheme, Me.LookAndFeel.UseDefaultLookAndFeel, Me.LookAndFeel.SkinName)
        Me.txtCurrentPassword.LookAndFeel.SetStyle(OptionsManager.CurrentLookAndFeel.LookandFeel, Me.LookAndFeel.UseWindowsXPTheme, Me.LookAndFeel.UseDefaultLookAndFeel, Me.LookAndFeel.SkinName)
        Me.cmdSavePassword.LookAndFeel.SetStyle(OptionsManager.CurrentLookAndFeel.LookandFeel, Me.LookAndFeel.UseWindowsXPTheme, Me.LookAndFeel.UseDefaultLookAndFeel, Me.LookAndFeel.SkinName)
        Me.cmdClosePassword.LookAndFeel.SetStyle(OptionsManager.CurrentLookAndFeel.LookandFeel, Me.LookAndFeel.UseWindowsXPTheme, Me.LookAndFeel.UseDefaultLookAndFeel, Me.LookAndFeel.SkinName)
        Me.cmdSaveChangePassword.LookAndFeel.SetStyle(OptionsManager.CurrentLookAndFeel.LookandFeel, Me.LookAndFeel.UseWindowsXPTheme, Me.LookAndFeel.UseDefaultLookAndFeel, Me.LookAndFeel.SkinName)
        Me.cmdRemovePasswordConfirmed.LookAndFeel.SetStyle(OptionsManager.CurrentLookAndFeel.LookandFeel, Me.LookAndFeel.UseWindowsXPTheme, Me.LookAndFeel.UseDefaultLookAndFeel, Me.LookAndFeel.SkinName)
        RaiseEvent LookAndFeelHasChanged(lookAndFeel)
    End Sub

#End Region

#Region " Database menu handlers "

    ''' <summary>
    ''' Replaces the open database file with the file at restorePath. The flags record how far the
    ''' swap got, and the catch uses them to put a working database back.
    ''' </summary>
    Private Sub RestoreDatabaseHandler(ByVal restorePath As String)
        Dim bkup As String
        Dim restoredFromBkup, restoringBackup As Boolean
        Dim dbPath As String
        Try
            Dim message As String = "Restoring database......Please Wait."
            ' The message stays visible for the whole restore and is hidden in Finally on every
            ' path.
            Helper.ShowMessage(message, CType(128, MessageBoxIcon), True)
            ' Held True across the close and reopen below, and reset in Finally even when the
            ' restore fails.
            GlobalVariables.DB_DISABLE_SHRINKING = True
            dbPath = DB4.Instance.FileName
            ' The chosen file is read first: the backup below deletes the oldest file of a full set,
            ' which with one backup kept is the very file chosen.
            Dim restoreData As Byte() = File.ReadAllBytes(restorePath)
            ' Backup returns a path, which the catch later uses as a copy source. If the read or
            ' the backup throws, neither flag is set yet and the current database is still open,
            ' so the catch only shows the message.
            bkup = DataManager.Instance.Backup()

            CloseDatabase()
            ' True only around the delete. If the delete throws, the old file is still at dbPath,
            ' and the catch simply reopens it.
            restoringBackup = True
            File.Delete(dbPath)
            restoringBackup = False
            restoredFromBkup = True

            ' If the write or the open of the restored file fails, restoredFromBkup is still True
            ' and the catch copies the backup taken above back into dbPath and opens it.
            File.WriteAllBytes(dbPath, restoreData)
            OpenDatabase(dbPath)
            restoredFromBkup = False
        Catch ex As Exception
            Helper.HideMessage()
            ShowMessageDialog("Unable to restore from backup. Opening last database.", "TaskPilot Info", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
            If restoringBackup Then
                OpenDatabase(dbPath)
            ElseIf restoredFromBkup Then
                File.Copy(bkup, dbPath, True)
                OpenDatabase(dbPath)
            End If
        Finally
            GlobalVariables.DB_DISABLE_SHRINKING = False
            Helper.HideMessage()
        End Try
    End Sub

    ''' <summary>
    ''' Saves layout, recent files and data, then closes the database. Window position and
    ''' application settings are saved every time, even when no database is open.
    ''' </summary>
    Private Sub CloseDatabase()
        ' Lets pending window messages be handled before the save and close work starts.
        Application.DoEvents()

        If DataManager.Instance.Opened Then
            SaveLayout()

            ' Plugins are told before SaveAll and the close calls, so the database is still open
            ' while their DatabaseClosed runs.
            Dim plugin As ITaskPilotPlugin
            For Each plugin In GlobalVariables.Plugins
                plugin.DatabaseClosed()
            Next

            SaveMostRecentFiles(liMostRecentFiles)

            DataManager.Instance.SaveAll()
            DataManager.Instance.CloseDatabase()
            DB4.Instance.Close()
        End If
        SavePosition()

        applicationSettings.Save()

    End Sub

    ''' <summary>
    ''' Paired with OpeningDatabaseFinished. A Nothing message falls back to the default text, and
    ''' the status bar caption is shown in bold until the finish call sets it back.
    ''' </summary>
    Private Sub OpeningDatabaseStarted(ByVal optionalMessage As String)
        Dim message As String = optionalMessage

        If optionalMessage Is Nothing Then message = "Opening database......Please Wait."

        Helper.ShowMessage(message, CType(128, MessageBoxIcon), True)

        statusbarStatus.Caption = message
        statusbarStatus.OwnFont = New Font(statusbarStatus.OwnFont, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' Returns the status bar to "Ready" in regular weight and hides the message shown by
    ''' OpeningDatabaseStarted.
    ''' </summary>
    Private Sub OpeningDatabaseFinished()
        statusbarStatus.Caption = "Ready"
        statusbarStatus.OwnFont = New Font(statusbarStatus.OwnFont, FontStyle.Regular)
        Helper.HideMessage()
    End Sub

#End Region

#Region " Form Events "

    ''' <summary>
    ''' Stores the window state in applicationSettings. When minimized, nothing is written, so the
    ''' last saved values stay.
    ''' </summary>
    Private Sub SavePosition()
        Dim appSettings As AppSettings = applicationSettings
        With Me
            If .WindowState = FormWindowState.Minimized Then
                'to make sure we don't hide here!
            Else
                ' For a maximized window only the state is stored, so the earlier normal bounds
                ' remain for LoadPosition.
                If .WindowState = FormWindowState.Maximized Then
                    appSettings("MainWindowState") = FormWindowState.Maximized
                Else
                    appSettings("MainWindowState") = FormWindowState.Normal
                    appSettings("MainWindowLeft") = .Left
                    appSettings("MainWindowTop") = .Top
                    appSettings("MainWindowWidth") = .Width
                    appSettings("MainWindowHeight") = .Height

                End If
            End If
        End With
    End Sub

#End Region

#End Region

#Region " PlugIn Handling "

    ''' <summary>
    ''' Sets up menus, the title and toolbar options, then loads startup items once _Loading is
    ''' cleared.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs)
        ' After the form's own scaling, so the kept sizes are not scaled again; the kept window
        ' position comes back on the next layout event.
        RestoreLayout()
        AddHandler Me.Layout, AddressOf MainForm_Layout
        InitMostRecentFiles(liMostRecentFiles)
        SetButtons()

        Me.BarManager1.DockManager = Me.dockManager1

        Dim dbName As String

        ' The title uses the database settings' trimmed title, or the file name without its
        ' extension when the title is empty. Without settings it shows only the product and model.
        ' Trial builds put "Trial" after the model.
        If Not GlobalVariables.DBSettings Is Nothing Then
            If Not GlobalVariables.DBSettings.Title Is Nothing AndAlso GlobalVariables.DBSettings.Title.Trim.Length > 0 Then
                dbName = GlobalVariables.DBSettings.Title.Trim
            Else
                dbName = Path.GetFileNameWithoutExtension(DB4.Instance.FileName)
            End If

            If GlobalVariables.IsLicensed = False Then
                Me.Text = String.Format("TaskPilot {0} Trial - [" & dbName & "]", GlobalVariables.AppModel.ToString)
            Else
                Me.Text = "TaskPilot " & GlobalVariables.AppModel.ToString & " - [" & dbName & "]"
            End If
        Else
            If GlobalVariables.IsLicensed = False Then
                Me.Text = String.Format("TaskPilot {0} Trial", GlobalVariables.AppModel.ToString)
            Else
                Me.Text = "TaskPilot " & GlobalVariables.AppModel.ToString
            End If
        End If

        ' If no task view has set the task buttons yet, they get a default disabled state; the
        ' same check follows for the folder menu.
        If Not _TaskMenuLoaded Then
            SetButtonsTaskHandler(0, False, Nothing, 0)
        End If

        If Not _FolderMenuLoaded Then
            SetFolderButtons(False, False, eProjectSortType.Alpha)
        End If

        hlpHelpProvider1.HelpNamespace = HelpManager.HelpPath

        ' SHOW_TOOLBAR_CAPTIONS defaults to True when it has not been stored. ApplyToolbarCaptions
        ' then acts on the checked state.
        btnToolbarCaptions.Checked = CBool(applicationSettings.DefaultItem("SHOW_TOOLBAR_CAPTIONS", True))
        ApplyToolbarCaptions()

        _Loading = False
        LoadStartupItems()

        BarManager1.ShowFullMenus = True
    End Sub

    ''' <summary>
    ''' Tries every DLL in appInfo.CurrentDirectory as a plugin assembly. A file that fails to load
    ''' is skipped, and the loop goes on.
    ''' </summary>
    Private Sub LoadPlugins()
        Dim dirInfo As DirectoryInfo
        Dim files() As FileInfo
        Dim dllFile As FileInfo

        Dim folderPath As String = appInfo.CurrentDirectory

        ' Test to see if the plugins folder exists
        If Directory.Exists(folderPath) = False Then Exit Sub

        dirInfo = New DirectoryInfo(folderPath)
        files = dirInfo.GetFiles("*.dll")

        For Each dllFile In files
            Try
                LoadAssemblyItem(dllFile.FullName, folderPath)
            Catch
                ' If the assembly is not in a valid format it will bomb out when loading it
            End Try
        Next

        ' Raise the Plugins Loaded event
        RaiseEvent PluginsLoaded(GlobalVariables.Plugins)
    End Sub

    ''' <summary>
    ''' Creates and starts one instance of each type in the assembly that exposes an interface named
    ''' ITaskPilotPlugin. GetTypes or CreateInstance can throw here, and those exceptions reach the
    ''' caller's catch, which drops the rest of this assembly.
    ''' </summary>
    Private Sub LoadAssemblyItem(ByVal path As String, ByVal folderPath As String)
        Dim pluginAssembly As [Assembly] = [Assembly].LoadFrom(path)
        Dim loadedPlugin As Boolean

        ' Retrieves all the Plugins in the DLL assembly and
        ' stores them in this application's domain
        Dim assemblies() As Type = pluginAssembly.GetTypes()

        For Each assemblyType As Type In assemblies
            ' The interface is matched by name, ignoring case, so a match does not depend on the
            ' namespace.
            If Not assemblyType.GetInterface("ITaskPilotPlugin", True) Is Nothing Then
                ' Create an instance of this plugin
                Dim plugin As Object = pluginAssembly.CreateInstance(assemblyType.FullName)
                If loadedPlugin = False Then
                    loadedPlugin = True
                End If

                ' Initialise the plugin
                Try
                    ' The form is passed both as the first and as the third argument. A failed
                    ' cast or a throw from LoadPlugin keeps the instance out of
                    ' GlobalVariables.Plugins, so only plugins that started without error are
                    ' notified later.
                    CType(plugin, ITaskPilotPlugin).LoadPlugin(Me, folderPath, Me, CurrentLookAndFeel, OutlookManager.Instance)
                    ' Add it to the list of avaliable plugins
                    GlobalVariables.Plugins.Add(plugin)
                Catch
                    ' If the Plugin has a problem we'll just ignore this assembly altogether
                End Try
            End If
        Next
    End Sub

#End Region

#Region " Database Handler "
    ''' <summary>
    ''' A Nothing name means the database was closed; any other name means one was opened. The title
    ''' is first reset without a database name and then rebuilt with one when a database is open.
    ''' </summary>
    Private Sub DatabaseChangedHandler(ByVal name As String, ByVal opened As Boolean)
        _DatabaseOpen = opened
        If GlobalVariables.IsLicensed = False Then
            Me.Text = String.Format("TaskPilot {0} Trial", GlobalVariables.AppModel.ToString)
        Else
            Me.Text = "TaskPilot " & GlobalVariables.AppModel.ToString
        End If

        If name Is Nothing Then
            ' On close, the reminder timer stops, the name is cleared, buttons are disabled, the
            ' main view button is pressed and plugins get DatabaseClosed.
            tmrReminder.Stop()
            _DatabaseName = Nothing

            SetButtons()

            AllUpButtons()
            buttonMain.Down = True
            btnSync.Enabled = False

            staticPassword.Visibility = BarItemVisibility.Never

            Dim plugin As ITaskPilotPlugin
            For Each plugin In GlobalVariables.Plugins
                plugin.DatabaseClosed()
            Next
        Else
            ' On open, DBSettings is read without a null check, so it must already be set whenever
            ' a name arrives.
            AddToMostRecentFiles(DB4.Instance.FileName, liMostRecentFiles)

            ' SetButtons below sets btnSync again from _DatabaseOpen, so its final state follows
            ' the opened argument.
            btnSync.Enabled = True

            tmrReminder.Start()

            Dim dbName As String

            If Not GlobalVariables.DBSettings.Title Is Nothing AndAlso GlobalVariables.DBSettings.Title.Trim.Length > 0 Then
                dbName = GlobalVariables.DBSettings.Title.Trim
            Else
                ' The fallback is the name argument itself, not the file name as in MainForm_Load.
                dbName = name
            End If

            If GlobalVariables.DBSettings.HasPassword Then
                staticPassword.Visibility = BarItemVisibility.Always
            Else
                staticPassword.Visibility = BarItemVisibility.Never
            End If
            If GlobalVariables.IsLicensed = False Then
                Me.Text = String.Format("TaskPilot {0} Trial - [" & dbName & "]", GlobalVariables.AppModel.ToString)
            Else
                Me.Text = "TaskPilot " & GlobalVariables.AppModel.ToString & " - [" & dbName & "]"
            End If
            _DatabaseName = name

            SetButtons()

            AllUpButtons()
            buttonMain.Down = True

            ' Plugins get DatabaseOpened only after the buttons and title reflect the new
            ' database.
            Dim plugin As ITaskPilotPlugin
            For Each plugin In GlobalVariables.Plugins
                plugin.DatabaseOpened()
            Next

        End If

        'these buttons have to be read by events
        menuFolders.Visibility = BarItemVisibility.Always
        projectCount.Visibility = BarItemVisibility.Always
    End Sub

    ''' <summary>
    ''' Enables each database command from _DatabaseOpen. Folder commands also need the folder dock
    ''' to be visible and the stored folder flags, as set by SetFolderButtons.
    ''' </summary>
    Private Sub SetButtons()
        btnViewTasksNext7Days.Enabled = _DatabaseOpen
        btnViewTasksNext30Days.Enabled = _DatabaseOpen
        btnViewTasksDueToday.Enabled = _DatabaseOpen
        btnProperties.Enabled = _DatabaseOpen
        buttonMonth.Enabled = _DatabaseOpen
        buttonShowAll.Enabled = _DatabaseOpen
        buttonToday.Enabled = _DatabaseOpen
        buttonWeek.Enabled = _DatabaseOpen
        buttonWorkWeek.Enabled = _DatabaseOpen
        buttonMain.Enabled = _DatabaseOpen
        buttonOverdue.Enabled = _DatabaseOpen
        buttonNewTask.Enabled = _DatabaseOpen
        btnSearch.Enabled = _DatabaseOpen
        synch.Enabled = _DatabaseOpen
        menuSaveAs.Enabled = _DatabaseOpen
        menuProperties.Enabled = _DatabaseOpen
        menuCloseDatabase.Enabled = _DatabaseOpen
        menuPassword.Enabled = _DatabaseOpen
        viewAllTasks.Enabled = _DatabaseOpen
        viewCompletedTasks.Enabled = _DatabaseOpen
        viewNext30DaysTasks.Enabled = _DatabaseOpen
        viewNext7DaysTasks.Enabled = _DatabaseOpen
        viewPastDueTasks.Enabled = _DatabaseOpen
        viewTodayTasks.Enabled = _DatabaseOpen
        viewUnassignedTasks.Enabled = _DatabaseOpen
        viewUncompletedTasks.Enabled = _DatabaseOpen
        btnSync.Enabled = _DatabaseOpen
        btnPastDueTasks.Enabled = _DatabaseOpen
        btnAllTasks.Enabled = _DatabaseOpen
        btnCompletedTasks.Enabled = _DatabaseOpen
        btnUnassignedTasks.Enabled = _DatabaseOpen
        btnUncompletedTasks.Enabled = _DatabaseOpen

        If _DatabaseOpen Then
            ' Each folder item besides New Folder needs the dock visible, folders present and a
            ' data source. For example, a visible dock with a data source but no folders enables
            ' only New Folder.
            menuNewFolder.Enabled = dockFolders.Visibility = DockVisibility.Visible And _HasFolderDatasource
            menuIndentFolder.Enabled = dockFolders.Visibility = DockVisibility.Visible And _HasFolders And _HasFolderDatasource
            menuNewSubfolder.Enabled = dockFolders.Visibility = DockVisibility.Visible And _HasFolders And _HasFolderDatasource
            menuOutdentFolder.Enabled = dockFolders.Visibility = DockVisibility.Visible And _HasFolders And _HasFolderDatasource
            menuFoldersMoveDown.Enabled = dockFolders.Visibility = DockVisibility.Visible And _HasFolders And _HasFolderDatasource
            menuFoldersMoveUp.Enabled = dockFolders.Visibility = DockVisibility.Visible And _HasFolders And _HasFolderDatasource
            menuBulkAddFolders.Enabled = dockFolders.Visibility = DockVisibility.Visible And _HasFolders And _HasFolderDatasource
        Else
            ' Report and print items are only disabled here; when a database is open they keep
            ' whatever state other code gave them.
            menuReportsTasksSimple.Enabled = False
            menuReportsTasksDetailed.Enabled = False
            btnPrint.Enabled = False
            menuNewFolder.Enabled = False
            menuIndentFolder.Enabled = False
            menuNewSubfolder.Enabled = False
            menuOutdentFolder.Enabled = False
            menuFoldersMoveDown.Enabled = False
            menuFoldersMoveUp.Enabled = False
            menuBulkAddFolders.Enabled = False
        End If

        synch.Enabled = _DatabaseOpen
        menuCloseDatabase.Enabled = _DatabaseOpen
        menuProperties.Enabled = _DatabaseOpen
        ' menuSaveAsTemplate is set only in this method.
        menuSaveAsTemplate.Enabled = _DatabaseOpen
    End Sub

#End Region

#Region " Actions "

    ''' <summary>
    ''' Restores the window bounds saved by SavePosition. When nothing is stored, the state defaults
    ''' to Maximized and the bounds are skipped.
    ''' </summary>
    Private Sub LoadPosition()
        Dim appSettings As AppSettings = applicationSettings
        With Me
            If Not appSettings.DefaultItem("MainWindowState", FormWindowState.Maximized) = FormWindowState.Maximized Then
                ' Centres a default 800 by 600 window. On a working area of 1920 by 1040, left =
                ' 960 - 400 = 560 and top = 520 - 300 = 220.
                Dim defaultLeft As Integer = CInt(Screen.PrimaryScreen.WorkingArea.Width / 2 - 400)
                Dim defaultTop As Integer = CInt(Screen.PrimaryScreen.WorkingArea.Height / 2 - 300)

                .Left = CInt(appSettings.DefaultItem("MainWindowLeft", defaultLeft))
                .Top = CInt(appSettings.DefaultItem("MainWindowTop", defaultTop))
                .Width = CInt(appSettings.DefaultItem("MainWindowWidth", 800))
                .Height = CInt(appSettings.DefaultItem("MainWindowHeight", 600))

                ' Only a left or top beyond the primary working area moves the window to 0,0.
                If .Left > Screen.PrimaryScreen.WorkingArea.Width Or .Top > Screen.PrimaryScreen.WorkingArea.Height Then
                    .Left = 0
                    .Top = 0
                End If

                ' An oversized window is shrunk to fit with a margin. A width of 2000 on a
                ' 1920-wide area becomes 1820, and an oversized height becomes the area height
                ' minus 50.
                If .Width > Screen.PrimaryScreen.WorkingArea.Width Then
                    .Width = Screen.PrimaryScreen.WorkingArea.Width - 100
                End If

                If .Height > Screen.PrimaryScreen.WorkingArea.Height Then
                    .Height = Screen.PrimaryScreen.WorkingArea.Height - 50
                End If
            Else
                .WindowState = FormWindowState.Maximized
            End If
        End With
    End Sub

    ''' <summary>
    ''' On the first activation only, this starts the timer that closes the splash; the Loaded flag
    ''' stops a restart on later activations.
    ''' </summary>
    Private Sub MainForm_Activated(ByVal sender As Object, ByVal e As EventArgs)
        If Not Loaded Then
            tmrSplashCloser.Start()
            Loaded = True
        End If
    End Sub

    Private Sub menuExit_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Me.Close()
    End Sub

    Private Sub menuNewTaskInplace_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        RaiseEvent NewTaskInplace()
    End Sub

    ''' <summary>
    ''' The data manager shows its own open prompt. A Nothing result leaves the recent-files list
    ''' unchanged.
    ''' </summary>
    Public Sub OpenDatabase()
        Me.Cursor = Cursors.WaitCursor
        Dim fileName As String = GlobalVariables.DataMGR.OpenDatabase(Me)
        If Not fileName Is Nothing Then
            AddToMostRecentFiles(fileName, liMostRecentFiles)
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The recent-files entry depends only on fil being non-Nothing, not on what the open call
    ''' does.
    ''' </summary>
    Public Sub OpenDatabase(ByVal fil As String)
        Me.Cursor = Cursors.WaitCursor
        GlobalVariables.DataMGR.OpenDatabase(fil)
        If Not fil Is Nothing Then
            AddToMostRecentFiles(fil, liMostRecentFiles)
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Adds the new file to the recent list only when the data manager returns a name.
    ''' </summary>
    Public Sub NewDatabase()
        Dim fileName As String = GlobalVariables.DataMGR.NewDatabase(Me)
        If Not fileName Is Nothing Then
            AddToMostRecentFiles(fileName, liMostRecentFiles)
        End If
    End Sub

#End Region

#Region " Folder handiling "

    ''' <summary>
    ''' Stores folder state for SetButtons and marks the folder menu as set, which MainForm_Load
    ''' checks. Add and New Folder need only a data source, while Indent, Subfolder and Outdent also
    ''' need folders.
    ''' </summary>
    Private Sub SetFolderButtons(ByVal HasFolders As Boolean, ByVal HasDatasource As Boolean, ByVal sortType As eProjectSortType)

        _FolderMenuLoaded = True
        _HasFolders = HasFolders
        _HasFolderDatasource = HasDatasource
        _ProjectSortType = sortType

        menuBulkAddFolders.Enabled = _HasFolderDatasource
        menuNewFolder.Enabled = _HasFolderDatasource
        menuIndentFolder.Enabled = _HasFolderDatasource And _HasFolders
        menuNewSubfolder.Enabled = _HasFolderDatasource And _HasFolders
        menuOutdentFolder.Enabled = _HasFolderDatasource And _HasFolders
        ' The double negation means the sort type equals UserDefined. These items ignore the data
        ' source, so under Alpha sort they stay disabled even when folders exist.
        menuFoldersMoveDown.Enabled = Not (sortType <> eProjectSortType.UserDefined) AndAlso _HasFolders
        menuFoldersMoveUp.Enabled = Not (sortType <> eProjectSortType.UserDefined) AndAlso _HasFolders

    End Sub


#End Region

End Class
