' Declares the state of the application's main window: the DevExpress bars, menu items, docking
' panels, image lists and timers, the events its commands publish, and the flags that track
' loading, the open database and the menus. The form derives from BaseForm and implements
' IMainApplication, so it can be handed to code that knows only that interface. Two of its
' instance events satisfy that interface's CategoriesUpdated and LookAndFeelHasChanged members.
' Most command events are Shared, so a subscriber attaches to the MainForm class itself rather
' than to one window, and its handler stays registered until removed. Timers of two kinds run
' beside the UI: Windows.Forms timers tick on the UI thread, while System.Timers timers raise
' Elapsed on a pool thread unless given a SynchronizingObject.
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList.Nodes
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Views.Grid
Imports OutlookReader

Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors


Imports SkySoftware.ShellObjects
Imports DevExpress.XtraTreeList
Imports System.IO
Imports Microsoft.Win32
Imports System.Web.Mail


Imports System.Threading
Imports DevExpress.Utils.Menu

Imports QUAVELOR.TaskPilotPlugin

<AttributeUsage(AttributeTargets.Method), System.ComponentModel.LicenseProvider(GetType(EncryptedLicenseProvider))> Partial Public Class MainForm
    Inherits TaskPilot.BaseForm
    Implements QUAVELOR.TaskPilotPlugin.IMainApplication

#Region "Components"
    ''' <summary>
    ''' WithEvents on these fields lets Handles clauses bind their events; assigning a new object to
    ''' one of them moves those handlers from the old object to the new one, and assigning Nothing
    ''' detaches them.
    ''' </summary>
    Friend WithEvents btnViewTasksDueToday As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPastDueTasks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuExportToOutlook As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuImportFromOutlook As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnActivate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents viewUncompletedTasks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barSystem As DevExpress.XtraBars.Bar
    Friend WithEvents shellPop As SkySoftware.ShellObjects.ShellPopupNotification
    Friend WithEvents btnUncompletedTasks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnCompletedTasks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnUnassignedTasks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnAllTasks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuReportsTasksDetailed As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuReportsTasksSimple As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' A BarSubItem opens a submenu made of the items linked into it, so it has no action of its
    ''' own beyond showing that list.
    ''' </summary>
    Friend WithEvents BarSubItem10 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents btnProperties As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents saveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents menuBulkAddFolders As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuTasksSelectAll As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' tmrDBFinisher is a Windows.Forms timer: its Tick is raised from the message loop on the UI
    ''' thread, so it never overlaps other UI handlers and does not fire while that thread is
    ''' blocked.
    ''' </summary>
    Friend WithEvents tmrDBFinisher As System.Windows.Forms.Timer
    Friend WithEvents statusBarInfo As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents btnFeedback As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPurchaseKey As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuCustomerFeedback As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuAbout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuFoldersMoveDown As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuFoldersMoveUp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuPurchase As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuActivationKey As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuCheckForUpdate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSync As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuDecreasePercentage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuIncreasePercentage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuOutdentTask As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuIndentTask As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuSearch As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuOutdentFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuIndentFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSearch As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuSaveAsTemplate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents viewNext30DaysTasks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents viewNext7DaysTasks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents viewTodayTasks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents viewUnassignedTasks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents viewCompletedTasks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents viewPastDueTasks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents viewAllTasks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuOpenSample As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnNewDatabase As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnOpenDatabase As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupOutlookImport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem32 As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' In DevExpress, a BarAndDockingController holds look-and-feel settings that every bar or
    ''' docking manager pointing at it shares.
    ''' </summary>
    Friend WithEvents barAndDockingController1 As DevExpress.XtraBars.BarAndDockingController
    Friend WithEvents menuCloseDatabase As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' Instance event implementing the interface's CategoriesUpdated; unlike the Shared events
    ''' below, listeners subscribe on a particular MainForm object, including through an
    ''' IMainApplication reference.
    ''' </summary>
    Public Event CategoriesUpdated As QUAVELOR.TaskPilotPlugin.IMainApplication.CategoriesUpdatedEventHandler Implements QUAVELOR.TaskPilotPlugin.IMainApplication.CategoriesUpdated
    ''' <summary>
    ''' A BarCheckItem flips its Checked state each time it is clicked, so these View entries act as
    ''' on/off toggles rather than one-shot commands.
    ''' </summary>
    Friend WithEvents menuViewTaskNotes As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents menuView As DevExpress.XtraBars.BarSubItem
    Friend WithEvents menuViewTaskDescription As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents menuViewTaskAttachments As DevExpress.XtraBars.BarCheckItem
    ''' <summary>
    ''' tmrReminder is a System.Timers.Timer: Elapsed runs on a thread-pool thread unless
    ''' SynchronizingObject is set, so a handler that touches controls has to marshal to the UI
    ''' thread with Invoke or BeginInvoke, and two Elapsed calls can overlap if a handler runs
    ''' longer than the interval.
    ''' </summary>
    Friend WithEvents tmrReminder As System.Timers.Timer
    Friend WithEvents ControlContainer3 As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents menuExpandAllSubTasks As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem8 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents panelContainer1 As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents dockSystemFolders As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents systemTree1 As SystemTree
    ''' <summary>
    ''' Like tmrDBFinisher, this Windows.Forms timer ticks on the UI thread.
    ''' </summary>
    Friend WithEvents tmrSplashCloser As System.Windows.Forms.Timer
    ''' <summary>
    ''' ImageList images are addressed by index or key, so reordering the images changes what any
    ''' index-based reference displays.
    ''' </summary>
    Friend WithEvents imgLargeIcons As System.Windows.Forms.ImageList

    ''' <summary>
    ''' Same threading rule as tmrReminder: Elapsed can arrive on a pool thread, at the same time as
    ''' UI work.
    ''' </summary>
    Friend WithEvents tmrDBBackup As System.Timers.Timer

    Friend WithEvents menuBackupRestore As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuCopyFolderTo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuFile As DevExpress.XtraBars.BarSubItem
    Friend WithEvents menuViewTaskLinks As DevExpress.XtraBars.BarCheckItem

#End Region

#Region "Events"
    ''' <summary>
    ''' Shared events live on the class rather than on a window: RaiseEvent reaches every handler
    ''' added with AddHandler MainForm.EventName, and each handler, with its target object, stays
    ''' referenced until RemoveHandler, even after the form is disposed.
    ''' </summary>
    Public Shared Event PluginsLoaded As PluginsLoadedEventHandler
    Public Shared Event FolderBulkAdd As FolderBulkAddEventHandler
    Public Shared Event FolderMoveDown As FolderMoveDownEventHandler
    Friend WithEvents menuMoveFolderTo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents toolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents menuDeleteTask As DevExpress.XtraBars.BarButtonItem
    Public Shared Event FolderMoveUp As FolderMoveUpEventHandler
    Friend WithEvents menuCollapseAll As DevExpress.XtraBars.BarButtonItem
    Public Shared Event FoldersOutdent As FoldersOutdentEventHandler
    Public Shared Event FoldersIndent As FoldersIndentEventHandler
    Friend WithEvents menuExpandAll As DevExpress.XtraBars.BarButtonItem

    Public Shared Event FoldersNewSubfolder As FoldersNewSubfolderEventHandler
    Friend WithEvents menuClearFormatting As DevExpress.XtraBars.BarButtonItem
    Public Shared Event FoldersNewRoot As FoldersNewRootEventHandler
    Public Shared Event TasksHideToolbar As TasksHideToolbarEventHandler
    Friend WithEvents menuItalic As DevExpress.XtraBars.BarButtonItem
    Public Shared Event TasksExportOutlook As TasksExportOutlookEventHandler
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Public Shared Event TasksImportOutlook As TasksImportOutlookEventHandler
    Friend WithEvents menuBold As DevExpress.XtraBars.BarButtonItem
    Public Shared Event TasksViewUnCompleted As TasksViewUnCompletedEventHandler
    Public Shared Event TasksViewCompleted As TasksViewCompletedEventHandler
    Public Shared Event TasksViewOver30Days As TasksViewOver30DaysEventHandler
    Friend WithEvents menuEdit As DevExpress.XtraBars.BarButtonItem
    Public Shared Event TasksViewNext30Days As TasksViewNext30DaysEventHandler
    Public Shared Event TasksViewNext7Days As TasksViewNext7DaysEventHandler
    Public Shared Event TasksViewAll As TasksViewAllEventHandler
    Public Shared Event TasksViewToday As TasksViewTodayEventHandler
    Public Shared Event TasksViewPastDue As TasksViewPastDueEventHandler
    Public Shared Event TasksViewUnassigned As TasksViewUnassignedEventHandler
    Public Shared Event TaskTabDescriptionChangeVisibility As TaskTabDescriptionChangeVisibilityEventHandler
    Public Shared Event TaskTabNotesChangeVisibility As TaskTabNotesChangeVisibilityEventHandler
    Public Shared Event TaskRefresh As TaskRefreshEventHandler

    Public Shared Event TaskImportanceAnalyzer As TaskImportanceAnalyzerEventHandler
    Friend WithEvents menuNewSubTask As DevExpress.XtraBars.BarButtonItem
    Public Shared Event TaskReportDetailed As TaskReportDetailedEventHandler
    Public Shared Event TaskReportSimple As TaskReportSimpleEventHandler
    Public Shared Event TaskSelectAll As TaskSelectAllEventHandler
    Public Shared Event TaskDecreasePercentage As TaskDecreasePercentageEventHandler
    Public Shared Event TaskIncreasePercentage As TaskIncreasePercentageEventHandler
    Public Shared Event TaskLowerPriority As TaskLowerPriorityEventHandler
    Public Shared Event TaskRaisePriority As TaskRaisePriorityEventHandler
    Public Shared Event TaskOutdented As TaskOutdentedEventHandler
    Public Shared Event TaskIndented As TaskIndentedEventHandler
    Public Shared Event TaskClearFormatting As TaskClearFormattingEventHandler

    Public Shared Event TaskNormal As TaskNormalEventHandler
    Public Shared Event TaskItalic As TaskItalicEventHandler
    Friend WithEvents BarSubItem11 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents hlpHelpProvider1 As System.Windows.Forms.HelpProvider
    Public Shared Event TaskBold As TaskBoldEventHandler
    Public Shared Event TaskEdit As TaskEditEventHandler
    Public Shared Event TaskCopyTo As TaskCopyToEventHandler
    Public Shared Event TaskMoveTo As TaskMoveToEventHandler
    Public Shared Event TaskDelete As TaskDeleteEventHandler
    Public Shared Event TaskNewSubTask As TaskNewSubTaskEventHandler
    Public Shared Event TaskNewTask As TaskNewTaskEventHandler
    Public Shared Event TaskExpandSubTasks As TaskExpandSubTasksEventHandler
    Public Shared Event TaskCollapseAll As TaskCollapseAllEventHandler
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Public Shared Event TaskExpandAll As TaskExpandAllEventHandler
    Friend WithEvents menuInfoTasks As DevExpress.XtraBars.BarButtonItem
    Public Shared Event ApplicationClosing As ApplicationClosingEventHandler
    Public Shared Event ViewDocuments As ViewDocumentsEventHandler
    ''' <summary>
    ''' NewTaskPopup and NewTaskInplace are instance events, so they reach only handlers attached to
    ''' this particular window, not subscribers of the Shared events above.
    ''' </summary>
    Public Event NewTaskPopup As NewTaskPopupEventHandler
    Public Event NewTaskInplace As NewTaskInplaceEventHandler
    ''' <summary>
    ''' Second instance event required by IMainApplication; raising it calls whatever handlers were
    ''' attached through either the class or the interface reference.
    ''' </summary>
    Public Event LookAndFeelHasChanged As QUAVELOR.TaskPilotPlugin.IMainApplication.LookAndFeelHasChangedEventHandler Implements QUAVELOR.TaskPilotPlugin.IMainApplication.LookAndFeelHasChanged

    Friend WithEvents BarButtonItem34 As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' DockManager is the DevExpress component that owns DockPanels; a ControlContainer is the area
    ''' inside a dock panel that holds its child controls.
    ''' </summary>
    Friend WithEvents dockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents BarButtonItem33 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuRaisePriority As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuLowerPriority As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents imgListCategory As System.Windows.Forms.ImageList


    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    ''' <summary>
    ''' The four BarDockControls are the top, bottom, left and right edge areas in which a
    ''' DevExpress BarManager docks its bars.
    ''' </summary>
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarSubItem8 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents WorkArea1 As WorkArea

    Friend WithEvents menuExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem3 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem9 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem10 As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents BarSubItem5 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem6 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem14 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem15 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem16 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem17 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuCustomIcons As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem18 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents menuNewTask As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuNewTaskInplace As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuNewFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents openFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuNewSubfolder As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents projectCount As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents menuWorkArea As DevExpress.XtraBars.BarButtonItem


    Friend WithEvents menuStartPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuTasks As DevExpress.XtraBars.BarSubItem
    Friend WithEvents skinWindowsXPTheme As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem9 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem7 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem11 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuSaveAs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem12 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents imgMain As System.Windows.Forms.ImageList

    Friend WithEvents menuProperties As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents buttonShowAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents buttonToday As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents buttonWorkWeek As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents skinOffice2003 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents buttonWeek As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents buttonMonth As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents statusbarStatus As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarButtonItem13 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents buttonMain As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuOptions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents buttonOverdue As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuFolders As DevExpress.XtraBars.BarSubItem
    Friend WithEvents buttonOptions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents buttonNewTask As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' A BarListItem expands into one link per string in its Strings collection, so the entries it
    ''' shows change by editing that collection rather than by adding bar items.
    ''' </summary>
    Friend WithEvents liMostRecentFiles As DevExpress.XtraBars.BarListItem
    Friend WithEvents synch As DevExpress.XtraBars.BarButtonItem

    Friend WithEvents skin3D As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents buttonSkin As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents skinCaramel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents skinAsphalt As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents skinLiquidSky As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents skinCoffee As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents skinStardust As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem7 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents skinGlassOceans As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents skinFlat As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents skinUltraFlat As DevExpress.XtraBars.BarButtonItem

#End Region

#Region "Form Variables"
    ' Splash class can be found in a separate file in your Project.
    Dim _Splash As Splash
    ''' <summary>
    ''' ID of the application's layout
    ''' </summary>
    ''' <remarks></remarks>
    Const LAYOUT_KEY As String = "84443349-CBFC-4b2f-BE92-9C8E9CC41606"
    ''' <summary>
    ''' Is this the first time the application has been run?
    ''' </summary>
    ''' <remarks></remarks>
    Private _FirstRun As Boolean

    ''' <summary>
    ''' Has the outlook reader thread stopped?
    ''' </summary>
    ''' <remarks></remarks>
    Private _LoaderStopped As Boolean

    ''' <summary>
    ''' Win32 GetLastInputInfo fills a LASTINPUTINFO with the tick count of the last keyboard or
    ''' mouse input in the session; the structure's cbSize must hold its own size before the call,
    ''' or the function returns False and leaves dwTime unset. ByRef lets the API write into the
    ''' caller's structure. Idle time is Environment.TickCount minus dwTime, e.g. 500000 - 440000 =
    ''' 60000 ms, one minute.
    ''' </summary>
    Declare Auto Function GetLastInputInfo Lib "User32.dll" _
   (ByRef LastInputInfo As LASTINPUTINFO) As Boolean

#End Region

    ''' <summary>
    ''' SC_CLOSE is the wParam of WM_SYSCOMMAND when closing comes from the window menu, the
    ''' title-bar close button or Alt+F4; a programmatic Close sends WM_CLOSE instead, so checking
    ''' for this pair separates a user close from a close made in code.
    ''' </summary>
    Public Const SC_CLOSE As Integer = &HF060
    ''' <summary>
    ''' WM_SYSCOMMAND (0x0112) is the Windows message that carries window-menu commands such as
    ''' close, minimize and maximize.
    ''' </summary>
    Public Const WM_SYSCOMMAND As Integer = &H112

#Region "Timers"
    ''' <summary>
    ''' Integer field, 0 until first assigned.
    ''' </summary>
    Private _DBTimer As Integer

    ''' <summary>
    ''' Boolean fields here start False, since VB zero-initializes class fields.
    ''' </summary>
    Private DisableCheckupMessageBox As Boolean
    Private _AutoCheck As Boolean
#End Region

#Region "Form Debug and close"
    ''' <summary>
    ''' Dim at class level declares a Private field; this string starts as Nothing, so calling a
    ''' String method on it before assignment throws NullReferenceException.
    ''' </summary>
    Dim _DatabaseName As String
    ''' <summary>
    ''' Starts False, like the other Boolean flags.
    ''' </summary>
    Private _MinimizeMessageShown As Boolean

    ''' <summary>
    ''' Nothing until set; while set, the referenced control stays reachable for as long as the form
    ''' is.
    ''' </summary>
    Private _PasswordFocusControl As System.Windows.Forms.Control
#End Region


    ''' <summary>
    ''' XML text holding an RSAKeyValue (Modulus and Exponent) and DesignSignature and
    ''' RuntimeSignature elements; the pieces are joined with &amp; across line continuations, so
    ''' they must meet exactly, with no added spaces or line breaks inside the Base64 values.
    ''' </summary>
    Private Const _licenseParameters As String = _
"<LicenseParameters>" & _
"<RSAKeyValue>" & _
"<Modulus>6PmkYbnEj4wf2ovPsMGcI21Cs0JVGecU75w6NjO6eOGPhAMZ8V/" & _
"bDVO1/rQnRC1qquoacJX4mlqman8aMxwYqzInlS+xFBRBleDEM0IV2d+rcYbwvGv" & _
"1gvDV3lBjg4oQAYuweYt7kBk9V/7ITK92Q9ulxLf1HU3l7+wU5QYC0b8=" & _
"</Modulus>" & _
"<Exponent>AQAB</Exponent>" & _
"</RSAKeyValue>" & _
"<DesignSignature>lG2gJ0v3sZ9zmULU15LYYfLHgxFhVyXgLYJK4GlnkEs3oHoA" & _
"+NMSJyKtzftTUo081Uz3CSTtvPlf3yLMdc98vxuLy6JgG351NrMEN+VQ4sVfNl0b" & _
"C3blUg8NHUXZJ4SO9q+5adS3AWYn2UJ6EX75E4ZIsHIEvRUs3CgcSSUGTng=" & _
"</DesignSignature>" & _
"<RuntimeSignature>sY6qHxA+x8dc2lJzrSC86zTOeZPHaoswfcr0x/ajzLuU9ybn" & _
"N3Du2SyFGmNlaim5n5leWsjBnB7XaQeQxuBJZ+ocgV08SIbDygHJiEUvWFC1dcdz" & _
"owR+0Dua/6RDS5TGeyXz0w/SatHt9WytSigJU/QQOagXiEysKu7eryCR52Q=" & _
"</RuntimeSignature>" & _
"</LicenseParameters>"


    ''' <summary>
    ''' An enum field starts at the value 0, whichever eProjectSortType member has that value.
    ''' </summary>
    Private _ProjectSortType As eProjectSortType


    ''' <summary>
    ''' Was the menu for folders loaded?
    ''' </summary>
    ''' <remarks></remarks>
    Private _FolderMenuLoaded As Boolean

    ''' <summary>
    ''' Has the menu for tasks been loaded?
    ''' </summary>
    ''' <remarks></remarks>
    Private _TaskMenuLoaded As Boolean


    ''' <summary>
    ''' Image used for system reminder popups
    ''' </summary>
    ''' <remarks></remarks>
    Private _ReminderPopupImage As System.Drawing.Image

    ''' <summary>
    ''' A Date field starts at Date.MinValue, midnight on 1 January 0001, so any comparison made
    ''' before assignment sees that value.
    ''' </summary>
    Private _currentDate As Date


    ''' <summary>
    ''' Image objects hold GDI+ resources that are released by Dispose; the form keeps _SmallLogo,
    ''' _ReminderPopupImage and _WarningImage referenced for its lifetime.
    ''' </summary>
    Private _SmallLogo As Image
    ''' <summary>
    ''' _Layoutloaded, _Loaded and _Loading all start False.
    ''' </summary>
    Private _Layoutloaded As Boolean
    Private _Loaded As Boolean

    ''' <summary>
    ''' Stores whether project folders exist in the database
    ''' </summary>
    ''' <remarks></remarks>
    Private _HasFolders As Boolean

    ''' <summary>
    ''' Stores whether the folder datasource is available
    ''' </summary>
    ''' <remarks></remarks>
    Private _HasFolderDatasource As Boolean
    ''' <summary>
    ''' HelpTopic is Private and starts as Nothing, though it lacks the underscore prefix most
    ''' fields here use.
    ''' </summary>
    Private HelpTopic As String
    ''' <summary>
    ''' _DatabaseOpen and _DocsLoaded start False.
    ''' </summary>
    Private _DatabaseOpen As Boolean
    Private _DocsLoaded As Boolean

    ''' <summary>
    ''' Related to the ViewDocuments function
    ''' </summary>
    ''' <remarks></remarks>
    Private _HelpRequest As String
    Private _WarningImage As Image
    Private _Loading As Boolean
    ''' <summary>
    ''' IsClosing is a Public field with no property wrapper, so any code holding the form can read
    ''' or change it with no notification.
    ''' </summary>
    Public IsClosing As Boolean

    ''' <summary>
    ''' Nothing until assigned; an IContainer disposes every component added to it when the
    ''' container itself is disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' As a Const, the value 5 is substituted into every expression that names MaxRecentFiles.
    ''' </summary>
    Private Const MaxRecentFiles As Integer = 5
    ''' <summary>
    ''' _UpdateCounter starts at 0 and _LoadingViewSubMenus starts False.
    ''' </summary>
    Private _UpdateCounter As Integer
    Private _LoadingViewSubMenus As Boolean
End Class
