#Region "ImPorts"
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports Microsoft.Win32
Imports system.IntPtr
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraScheduler
Imports DevExpress.Utils
Imports TaskPilot.Sounds
Imports System.Web
Imports System.Runtime.Serialization.Formatters.Binary
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraTreeList
Imports TaskPilot.PrintingSystem
Imports DevExpress.Data
Imports ActiproSoftware.Wizard
Imports System.Data.SqlClient
Imports System.Web.Services.Protocols
Imports TaskPilot.TaskAssignment.SendCompleted
Imports TaskPilot.TaskAssignment.SendInit
Imports TaskPilot.ProjectAssignment.SendCompleted
Imports TaskPilot.ProjectAssignment.SendInit
Imports TaskPilot.ProjectAssignment
Imports TaskPilot.TaskAssignment
Imports TaskPilot.TaskStatusHandler
Imports Microsoft.Office.Interop
Imports DevExpress.XtraBars.Docking
Imports SkySoftware.ShellObjects
Imports QUAVELOR.TaskPilotPlugin
Imports TaskPilot.MailIntegration
#End Region

Partial Public Class MainForm
    Inherits BaseForm

#Region "Component Designer generated code"

    ''' <summary>
    ''' Builds the window and joins the handlers that the partial files declare without a Handles
    ''' clause. The splash goes up first, so the user sees the program start while the window and
    ''' the plug-ins load; tmrSplashCloser takes it down after the first activation.
    ''' GlobalVariables.MainUI is set before InitializeComponent, because the data manager and the
    ''' controls built there reach the main window through it (dialog owners, saveFileDialog1).
    ''' </summary>
    Public Sub New()
        MyBase.New()

        GlobalVariables.SplashInfo = "Loading..."
        _Splash = New Splash
        _Splash.Show()
        Application.DoEvents()

        GlobalVariables.MainUI = Me
        ' MainForm_Load clears this once the window is built.
        _Loading = True

        InitializeComponent()

        ' The window's own events.
        AddHandler Me.Load, AddressOf MainForm_Load
        AddHandler Me.Activated, AddressOf MainForm_Activated

        ' Every bar item reaches the Tag dispatcher through its manager; the items joined here
        ' to a handler of their own have no case in the dispatcher.
        AddHandler BarManager1.ItemClick, AddressOf BarManager1_ItemClick
        AddHandler menuExit.ItemClick, AddressOf menuExit_ItemClick
        AddHandler menuNewTaskInplace.ItemClick, AddressOf menuNewTaskInplace_ItemClick
        AddHandler menuNewTask.ItemClick, AddressOf menuNewTask_ItemClick
        AddHandler buttonNewTask.ItemClick, AddressOf buttonNewTask_ItemClick
        AddHandler liMostRecentFiles.ListItemClick, AddressOf liMostRecentFiles_ListItemClick

        ' Shared events of the managers and of the task and folder views. They outlive this
        ' window, so Dispose takes them off again.
        AddHandler DataManager.DatabaseChanged, AddressOf DatabaseChangedHandler
        AddHandler DataManager.DatabaseOpenStarted, AddressOf OpeningDatabaseStarted
        AddHandler DataManager.DatabaseOpenFinished, AddressOf OpeningDatabaseFinished
        AddHandler DataManager.RestoreDatabase, AddressOf RestoreDatabaseHandler
        AddHandler OptionsManager.LookAndFeelChanged, AddressOf LookAndFeelChangedHandler
        AddHandler OptionsManager.OptionsChanged, AddressOf OptionsChangedHandler
        AddHandler TaskTreeList.SetButtonsRaised, AddressOf SetButtonsTaskHandler
        AddHandler ProjectTree.SetFolderButtons, AddressOf SetFolderButtons
        AddHandler CategoryManager.CategoriesUpdated, AddressOf CategoriesUpdatedHandler

        ' The explorers of this window: the folder tree and the system tree. Selecting in one
        ' clears the selection of the other (ExplorerSelectedHandler).
        GlobalVariables.TaskExplorers = New TaskExplorerCollection
        Dim explorer As ITaskExplorer = projectTree1
        If Not explorer Is Nothing Then GlobalVariables.TaskExplorers.Add(explorer)
        explorer = systemTree1
        If Not explorer Is Nothing Then GlobalVariables.TaskExplorers.Add(explorer)

        ' A licensed copy has nothing left to buy or enter, as after ActivateApplication.
        If GlobalVariables.IsLicensed Then
            menuActivationKey.Visibility = BarItemVisibility.Never
            menuPurchase.Visibility = BarItemVisibility.Never
            btnPurchaseKey.Visibility = BarItemVisibility.Never
            btnActivate.Visibility = BarItemVisibility.Never
        End If

        ' Plug-ins load before any database opens, since DatabaseChangedHandler tells every loaded
        ' plug-in that a database was opened.
        GlobalVariables.SplashInfo = "Loading plug-ins..."
        Application.DoEvents()
        LoadPlugins()
        Dim plugin As ITaskPilotPlugin
        For Each plugin In GlobalVariables.Plugins
            ' Their bars take this window's controller and tool tips, and they follow its style.
            plugin.BarManagerController(barAndDockingController1, toolTipController1)
            AddHandler Me.LookAndFeelHasChanged, AddressOf plugin.LookAndFeelChangedHandler
        Next
    End Sub

    ''' <summary>
    ''' The shared events hold this window for as long as the process lives, so a window that is
    ''' thrown away takes its handlers off them. The System.Timers timers are no components of the
    ''' container and would go on ticking into a disposed window.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            RemoveHandler DataManager.DatabaseChanged, AddressOf DatabaseChangedHandler
            RemoveHandler DataManager.DatabaseOpenStarted, AddressOf OpeningDatabaseStarted
            RemoveHandler DataManager.DatabaseOpenFinished, AddressOf OpeningDatabaseFinished
            RemoveHandler DataManager.RestoreDatabase, AddressOf RestoreDatabaseHandler
            RemoveHandler OptionsManager.LookAndFeelChanged, AddressOf LookAndFeelChangedHandler
            RemoveHandler OptionsManager.OptionsChanged, AddressOf OptionsChangedHandler
            RemoveHandler TaskTreeList.SetButtonsRaised, AddressOf SetButtonsTaskHandler
            RemoveHandler ProjectTree.SetFolderButtons, AddressOf SetFolderButtons
            RemoveHandler CategoryManager.CategoriesUpdated, AddressOf CategoriesUpdatedHandler

            StopTimers()
            tmrReminder.Dispose()
            tmrDBBackup.Dispose()
            tmrDateTimer.Dispose()
            tmrUpdateChecker.Dispose()
            tmrOutlookReaderLoader.Dispose()

            If GlobalVariables.MainUI Is Me Then GlobalVariables.MainUI = Nothing
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Categories, owners or statuses were edited: the plug-ins hear of it through
    ''' IMainApplication.CategoriesUpdated.
    ''' </summary>
    Private Sub CategoriesUpdatedHandler(ByVal catType As eCategoryType)
        RaiseEvent CategoriesUpdated()
    End Sub

#End Region

#Region " Start and close "

    ''' <summary>
    ''' The licence installed for this window's type, or Nothing. MainForm carries the licence
    ''' provider attribute, so the licence manager asks that provider. A provider that fails
    ''' counts as no licence, which leaves the trial in force.
    ''' </summary>
    Public Shared Function InstalledLicense() As EncryptedLicense
        Dim lic As System.ComponentModel.License = Nothing
        Try
            If Not System.ComponentModel.LicenseManager.IsValid(GetType(MainForm), Nothing, lic) Then Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
        Return TryCast(lic, EncryptedLicense)
    End Function

    ''' <summary>
    ''' Called at the end of MainForm_Load. The database is opened by tmrDBFinisher once the
    ''' message loop runs, so the window is on screen before a password prompt or the first-run
    ''' screen opens over it. The periodic timers start here as well.
    ''' </summary>
    Private Sub LoadStartupItems()
        ' The path is Nothing only when no database was ever opened or created: the first run.
        _FirstRun = [Global].applicationSettings.DefaultItem("LAST_USED_DATABASE_PATH", Nothing) Is Nothing

        GlobalVariables.DB_CurrentBackupMinute = DateTime.Now.Minute
        GlobalVariables.DB_Backup_Counter = 0
        tmrDBBackup.Start()

        _AutoCheck = CBool([Global].applicationSettings.DefaultItem("AUTO_CHECK_VERSION", True))
        If _AutoCheck Then tmrUpdateChecker.Start()

        tmrDBFinisher.Start()
    End Sub

    ''' <summary>
    ''' Opens the start database: the one named on the command line, else the last one used (when
    ''' the option to reopen it is on), else, when there is none to open, the first-run screen
    ''' with New, Existing and Sample.
    ''' </summary>
    Private Sub tmrDBFinisher_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrDBFinisher.Tick
        tmrDBFinisher.Stop()
        If IsClosing Then Exit Sub

        Dim commandLine As String = GlobalVariables.CommandLineDatabase
        Dim lastPath As String = CStr([Global].applicationSettings.DefaultItem("LAST_USED_DATABASE_PATH", String.Empty))
        Dim openLast As Boolean = CBool([Global].applicationSettings.DefaultItem("OPEN_LAST_DATABASE_ON_STARTUP", True))

        If Not commandLine Is Nothing AndAlso commandLine.Trim.Length > 0 AndAlso IO.File.Exists(commandLine) Then
            ' OpenLastDatabase takes the command line only while the last-used path is also
            ' valid, so the named file is opened directly.
            OpenDatabase(commandLine)
            ' Used once: a later Open of the last database is not redirected to it.
            GlobalVariables.CommandLineDatabase = Nothing
        ElseIf openLast AndAlso Not lastPath Is Nothing AndAlso lastPath.Length > 0 AndAlso IO.File.Exists(lastPath) Then
            GlobalVariables.DataMGR.OpenLastDatabase(Nothing)
        ElseIf _FirstRun OrElse lastPath Is Nothing OrElse Not IO.File.Exists(lastPath) Then
            ' Reminder popups wait while the user chooses.
            GlobalVariables.CancelReminderPopup = True
            GlobalVariables.DataMGR.OpenInitialDatabaseScreen(Me)
            GlobalVariables.CancelReminderPopup = False
        End If
    End Sub

    ''' <summary>
    ''' Started on the first activation (MainForm_Activated); the splash stays up for one
    ''' interval after the window is shown.
    ''' </summary>
    Private Sub tmrSplashCloser_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrSplashCloser.Tick
        tmrSplashCloser.Stop()
        If Not _Splash Is Nothing Then
            Try
                _Splash.Close()
                _Splash.Dispose()
            Catch ex As Exception
            End Try
            _Splash = Nothing
        End If
        If Not IsClosing Then Me.Activate()
    End Sub

    ''' <summary>
    ''' Closing the window, by File > Exit (menuExit) or the caption button, ends the program:
    ''' listeners hear ApplicationClosing while the data is still open, CloseDatabase saves the
    ''' layout, the recent files, the data and the settings, then Outlook and the program's own
    ''' store are released. A failure while saving is reported and does not keep the window open.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        IsClosing = True
        StopTimers()
        GlobalVariables.CancelReminderPopup = True

        Try
            RaiseEvent ApplicationClosing()
            CloseDatabase()
        Catch ex As Exception
            Exceptions.Instance.PublishError(ex)
        End Try

        OutlookManager.Instance.ReleaseOutlook()
        AppDB4.Instance.Close()

        If Not _Splash Is Nothing Then
            _Splash.Dispose()
            _Splash = Nothing
        End If
    End Sub

    Private Sub StopTimers()
        tmrReminder.Stop()
        tmrDBBackup.Stop()
        tmrDateTimer.Stop()
        tmrUpdateChecker.Stop()
        tmrOutlookReaderLoader.Stop()
        tmrDBFinisher.Stop()
        tmrPasswordFocus.Stop()
        tmrSplashCloser.Stop()
    End Sub

#End Region

#Region " Layout "

    ''' <summary>
    ''' The bar and dock layouts sit in the program's folder beside the settings, named after
    ''' LAYOUT_KEY, one file for the bars and one for the dock panels.
    ''' </summary>
    Private Function LayoutFile(ByVal part As String) As String
        Return IO.Path.Combine(appInfo.CurrentDirectory, LAYOUT_KEY & "." & part & ".xml")
    End Function

    ''' <summary>
    ''' Keeps which bars show and where the folder panels stand for the next start. Called by
    ''' CloseDatabase. A layout that cannot be written must not stop the close; the next start
    ''' then has the designer's layout.
    ''' </summary>
    Private Sub SaveLayout()
        Try
            BarManager1.SaveLayoutToXml(LayoutFile("Bars"))
            dockManager1.SaveLayoutToXml(LayoutFile("Docks"))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Puts back the layout SaveLayout kept. A missing or unreadable file leaves the designer's
    ''' layout.
    ''' </summary>
    Private Sub RestoreLayout()
        Try
            If IO.File.Exists(LayoutFile("Bars")) Then BarManager1.RestoreLayoutFromXml(LayoutFile("Bars"))
            If IO.File.Exists(LayoutFile("Docks")) Then dockManager1.RestoreLayoutFromXml(LayoutFile("Docks"))
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
