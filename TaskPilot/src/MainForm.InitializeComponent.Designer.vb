Partial Public Class MainForm
    Inherits BaseForm

#Region " Windows Form Designer generated code "

    <DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainForm))
        Me.dockManager1 = New DevExpress.XtraBars.Docking.DockManager()
        Me.barAndDockingController1 = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.imgMain = New System.Windows.Forms.ImageList(Me.components)
        Me.panelContainer1 = New DevExpress.XtraBars.Docking.DockPanel()
        Me.dockSystemFolders = New DevExpress.XtraBars.Docking.DockPanel()
        Me.ControlContainer3 = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.systemTree1 = New SystemTree()
        Me.dockFolders = New DevExpress.XtraBars.Docking.DockPanel()
        Me.ControlContainer1 = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.projectTree1 = New ProjectTree()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager()
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.menuFile = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem()
        Me.openFile = New DevExpress.XtraBars.BarButtonItem()
        Me.menuSaveAs = New DevExpress.XtraBars.BarButtonItem()
        Me.menuSaveAsTemplate = New DevExpress.XtraBars.BarButtonItem()
        Me.synch = New DevExpress.XtraBars.BarButtonItem()
        Me.menuBackupRestore = New DevExpress.XtraBars.BarButtonItem()
        Me.menuProperties = New DevExpress.XtraBars.BarButtonItem()
        Me.menuPassword = New DevExpress.XtraBars.BarButtonItem()
        Me.passwordContainer = New DevExpress.XtraBars.PopupControlContainer()
        Me.cmdClosePassword = New DevExpress.XtraEditors.SimpleButton()
        Me.tabPassword = New DevExpress.XtraTab.XtraTabControl()
        Me.tabAssignPassword = New DevExpress.XtraTab.XtraTabPage()
        Me.lblLabel2 = New System.Windows.Forms.Label()
        Me.lblLabel1 = New System.Windows.Forms.Label()
        Me.txtPasswordVerify = New DevExpress.XtraEditors.TextEdit()
        Me.txtPassword = New DevExpress.XtraEditors.TextEdit()
        Me.cmdSavePassword = New DevExpress.XtraEditors.SimpleButton()
        Me.tabChangePassword = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdSaveChangePassword = New DevExpress.XtraEditors.SimpleButton()
        Me.txtChangePasswordNewPasswordVerify = New DevExpress.XtraEditors.TextEdit()
        Me.txtChangePasswordNewPassword = New DevExpress.XtraEditors.TextEdit()
        Me.txtChangePasswordCurrent = New DevExpress.XtraEditors.TextEdit()
        Me.lblLabel6 = New System.Windows.Forms.Label()
        Me.lblLabel5 = New System.Windows.Forms.Label()
        Me.lblLabel4 = New System.Windows.Forms.Label()
        Me.tabRemovePassword = New DevExpress.XtraTab.XtraTabPage()
        Me.txtCurrentPassword = New DevExpress.XtraEditors.TextEdit()
        Me.lblLabel3 = New System.Windows.Forms.Label()
        Me.cmdRemovePasswordConfirmed = New DevExpress.XtraEditors.SimpleButton()
        Me.menuCloseDatabase = New DevExpress.XtraBars.BarButtonItem()
        Me.menuReportsTasksSimple = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem11 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem12 = New DevExpress.XtraBars.BarButtonItem()
        Me.liMostRecentFiles = New DevExpress.XtraBars.BarListItem()
        Me.menuExit = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem12 = New DevExpress.XtraBars.BarSubItem()
        Me.menuTasksSelectAll = New DevExpress.XtraBars.BarButtonItem()
        Me.menuTaskRefresh = New DevExpress.XtraBars.BarButtonItem()
        Me.menuBold = New DevExpress.XtraBars.BarButtonItem()
        Me.menuItalic = New DevExpress.XtraBars.BarButtonItem()
        Me.menuClearFormatting = New DevExpress.XtraBars.BarButtonItem()
        Me.menuView = New DevExpress.XtraBars.BarSubItem()
        Me.viewAllTasks = New DevExpress.XtraBars.BarButtonItem()
        Me.viewUnassignedTasks = New DevExpress.XtraBars.BarButtonItem()
        Me.viewTodayTasks = New DevExpress.XtraBars.BarButtonItem()
        Me.viewNext7DaysTasks = New DevExpress.XtraBars.BarButtonItem()
        Me.viewNext30DaysTasks = New DevExpress.XtraBars.BarButtonItem()
        Me.viewPastDueTasks = New DevExpress.XtraBars.BarButtonItem()
        Me.viewCompletedTasks = New DevExpress.XtraBars.BarButtonItem()
        Me.viewUncompletedTasks = New DevExpress.XtraBars.BarButtonItem()
        Me.menuDateRange = New DevExpress.XtraBars.BarCheckItem()
        Me.btnToolbarCaptions = New DevExpress.XtraBars.BarCheckItem()
        Me.menuViewTaskNotes = New DevExpress.XtraBars.BarCheckItem()
        Me.menuViewTaskDescription = New DevExpress.XtraBars.BarCheckItem()
        Me.menuViewTaskAttachments = New DevExpress.XtraBars.BarCheckItem()
        Me.menuViewTaskLinks = New DevExpress.XtraBars.BarCheckItem()
        Me.menuFolders = New DevExpress.XtraBars.BarSubItem()
        Me.menuNewFolder = New DevExpress.XtraBars.BarButtonItem()
        Me.menuNewSubfolder = New DevExpress.XtraBars.BarButtonItem()
        Me.menuBulkAddFolders = New DevExpress.XtraBars.BarButtonItem()
        Me.menuIndentFolder = New DevExpress.XtraBars.BarButtonItem()
        Me.menuOutdentFolder = New DevExpress.XtraBars.BarButtonItem()
        Me.menuFoldersMoveUp = New DevExpress.XtraBars.BarButtonItem()
        Me.menuFoldersMoveDown = New DevExpress.XtraBars.BarButtonItem()
        Me.menuTasks = New DevExpress.XtraBars.BarSubItem()
        Me.menuNewTask = New DevExpress.XtraBars.BarButtonItem()
        Me.menuNewSubTask = New DevExpress.XtraBars.BarButtonItem()
        Me.menuEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.menuSearch = New DevExpress.XtraBars.BarButtonItem()
        Me.menuExpandAll = New DevExpress.XtraBars.BarButtonItem()
        Me.menuCollapseAll = New DevExpress.XtraBars.BarButtonItem()
        Me.menuDeleteTask = New DevExpress.XtraBars.BarButtonItem()
        Me.menuExpandAllSubTasks = New DevExpress.XtraBars.BarButtonItem()
        Me.menuIndentTask = New DevExpress.XtraBars.BarButtonItem()
        Me.menuOutdentTask = New DevExpress.XtraBars.BarButtonItem()
        Me.menuRaisePriority = New DevExpress.XtraBars.BarButtonItem()
        Me.menuLowerPriority = New DevExpress.XtraBars.BarButtonItem()
        Me.menuIncreasePercentage = New DevExpress.XtraBars.BarButtonItem()
        Me.menuDecreasePercentage = New DevExpress.XtraBars.BarButtonItem()
        Me.menuReportsTasksDetailed = New DevExpress.XtraBars.BarButtonItem()
        Me.menuImportFromOutlook = New DevExpress.XtraBars.BarButtonItem()
        Me.menuExportToOutlook = New DevExpress.XtraBars.BarButtonItem()
        Me.menuImportanceAnalyzer = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem7 = New DevExpress.XtraBars.BarSubItem()
        Me.menuOptions = New DevExpress.XtraBars.BarButtonItem()
        Me.menuCustomIcons = New DevExpress.XtraBars.BarButtonItem()
        Me.menuOpenSample = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem3 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem15 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem14 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem34 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem16 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem18 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem17 = New DevExpress.XtraBars.BarButtonItem()
        Me.menuCheckForUpdate = New DevExpress.XtraBars.BarButtonItem()
        Me.menuPurchase = New DevExpress.XtraBars.BarButtonItem()
        Me.menuActivationKey = New DevExpress.XtraBars.BarButtonItem()
        Me.menuCustomerFeedback = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem7 = New DevExpress.XtraBars.BarButtonItem()
        Me.menuAbout = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem30 = New DevExpress.XtraBars.BarButtonItem()
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.statusbarStatus = New DevExpress.XtraBars.BarStaticItem()
        Me.projectCount = New DevExpress.XtraBars.BarStaticItem()
        Me.statusBarInfo = New DevExpress.XtraBars.BarStaticItem()
        Me.staticPassword = New DevExpress.XtraBars.BarStaticItem()
        Me.statDateTime = New DevExpress.XtraBars.BarStaticItem()
        Me.barSystem = New DevExpress.XtraBars.Bar()
        Me.btnNewDatabase = New DevExpress.XtraBars.BarButtonItem()
        Me.btnOpenDatabase = New DevExpress.XtraBars.BarButtonItem()
        Me.btnSync = New DevExpress.XtraBars.BarButtonItem()
        Me.btnProperties = New DevExpress.XtraBars.BarButtonItem()
        Me.buttonNewTask = New DevExpress.XtraBars.BarButtonItem()
        Me.btnSearch = New DevExpress.XtraBars.BarButtonItem()
        Me.btnPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.btnAllTasks = New DevExpress.XtraBars.BarButtonItem()
        Me.btnUnassignedTasks = New DevExpress.XtraBars.BarButtonItem()
        Me.btnCompletedTasks = New DevExpress.XtraBars.BarButtonItem()
        Me.btnUncompletedTasks = New DevExpress.XtraBars.BarButtonItem()
        Me.btnViewTasksDueToday = New DevExpress.XtraBars.BarButtonItem()
        Me.btnViewTasksNext7Days = New DevExpress.XtraBars.BarButtonItem()
        Me.btnViewTasksNext30Days = New DevExpress.XtraBars.BarButtonItem()
        Me.btnPastDueTasks = New DevExpress.XtraBars.BarButtonItem()
        Me.buttonOptions = New DevExpress.XtraBars.BarButtonItem()
        Me.btnFeedback = New DevExpress.XtraBars.BarButtonItem()
        Me.btnPurchaseKey = New DevExpress.XtraBars.BarButtonItem()
        Me.btnActivate = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem8 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem9 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem10 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem5 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem6 = New DevExpress.XtraBars.BarSubItem()
        Me.menuStartPage = New DevExpress.XtraBars.BarButtonItem()
        Me.menuWorkArea = New DevExpress.XtraBars.BarButtonItem()
        Me.menuNewTaskInplace = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem9 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem10 = New DevExpress.XtraBars.BarSubItem()
        Me.buttonToday = New DevExpress.XtraBars.BarButtonItem()
        Me.buttonWeek = New DevExpress.XtraBars.BarButtonItem()
        Me.buttonWorkWeek = New DevExpress.XtraBars.BarButtonItem()
        Me.buttonMonth = New DevExpress.XtraBars.BarButtonItem()
        Me.buttonShowAll = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem13 = New DevExpress.XtraBars.BarButtonItem()
        Me.buttonMain = New DevExpress.XtraBars.BarButtonItem()
        Me.buttonOverdue = New DevExpress.XtraBars.BarButtonItem()
        Me.menuMoveFolderTo = New DevExpress.XtraBars.BarButtonItem()
        Me.menuCopyFolderTo = New DevExpress.XtraBars.BarButtonItem()
        Me.buttonSkin = New DevExpress.XtraBars.BarButtonItem()
        Me.skinCaramel = New DevExpress.XtraBars.BarButtonItem()
        Me.skinAsphalt = New DevExpress.XtraBars.BarButtonItem()
        Me.skinLiquidSky = New DevExpress.XtraBars.BarButtonItem()
        Me.skinCoffee = New DevExpress.XtraBars.BarButtonItem()
        Me.skinStardust = New DevExpress.XtraBars.BarButtonItem()
        Me.skinGlassOceans = New DevExpress.XtraBars.BarButtonItem()
        Me.skinFlat = New DevExpress.XtraBars.BarButtonItem()
        Me.skinUltraFlat = New DevExpress.XtraBars.BarButtonItem()
        Me.skin3D = New DevExpress.XtraBars.BarButtonItem()
        Me.skinOffice2003 = New DevExpress.XtraBars.BarButtonItem()
        Me.skinWindowsXPTheme = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem8 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem33 = New DevExpress.XtraBars.BarButtonItem()
        Me.menuInfoTasks = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem11 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem19 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem20 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem21 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem22 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem23 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem24 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem25 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem26 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem29 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem13 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem27 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem14 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem31 = New DevExpress.XtraBars.BarButtonItem()
        Me.popupOutlookImport = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem32 = New DevExpress.XtraBars.BarButtonItem()
        Me.toolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.WorkArea1 = New WorkArea()
        Me.imgListCategory = New System.Windows.Forms.ImageList(Me.components)
        Me.hlpHelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.saveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.tmrDBFinisher = New System.Windows.Forms.Timer(Me.components)
        Me.shellPop = New SkySoftware.ShellObjects.ShellPopupNotification(Me.components)
        Me.tmrPasswordFocus = New System.Windows.Forms.Timer(Me.components)
        Me.tmrUpdateChecker = New System.Timers.Timer()
        Me.tmrDateTimer = New System.Timers.Timer()
        Me.tmrOutlookReaderLoader = New System.Timers.Timer()
        Me.tmrReminder = New System.Timers.Timer()
        Me.tmrSplashCloser = New System.Windows.Forms.Timer(Me.components)
        Me.imgLargeIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.tmrDBBackup = New System.Timers.Timer()
        CType(Me.dockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barAndDockingController1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelContainer1.SuspendLayout()
        Me.dockSystemFolders.SuspendLayout()
        Me.ControlContainer3.SuspendLayout()
        Me.dockFolders.SuspendLayout()
        Me.ControlContainer1.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.passwordContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.passwordContainer.SuspendLayout()
        CType(Me.tabPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPassword.SuspendLayout()
        Me.tabAssignPassword.SuspendLayout()
        CType(Me.txtPasswordVerify.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabChangePassword.SuspendLayout()
        CType(Me.txtChangePasswordNewPasswordVerify.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChangePasswordNewPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChangePasswordCurrent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabRemovePassword.SuspendLayout()
        CType(Me.txtCurrentPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmrUpdateChecker, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmrDateTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmrOutlookReaderLoader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmrReminder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmrDBBackup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dockManager1
        '
        Me.dockManager1.Controller = Me.barAndDockingController1
        Me.dockManager1.DockingOptions.ShowCloseButton = False
        Me.dockManager1.Form = Me
        Me.dockManager1.Images = Me.imgMain
        Me.dockManager1.LayoutVersion = "2.2"
        Me.dockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.panelContainer1})
        Me.dockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "System.Windows.Forms.StatusBar"})
        '
        'barAndDockingController1
        '
        Me.barAndDockingController1.PaintStyleName = "Skin"
        Me.barAndDockingController1.PropertiesBar.AllowLinkLighting = False
        '
        'imgMain
        '
        Me.imgMain.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgMain.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgMain.ImageStream = CType(resources.GetObject("imgMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMain.TransparentColor = System.Drawing.Color.Transparent
        '
        'panelContainer1
        '
        Me.panelContainer1.Controls.Add(Me.dockSystemFolders)
        Me.panelContainer1.Controls.Add(Me.dockFolders)
        Me.panelContainer1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.panelContainer1.FloatSize = New System.Drawing.Size(200, 550)
        Me.panelContainer1.ID = New System.Guid("daf90069-a0fd-4a16-be14-ec4e3222a518")
        Me.panelContainer1.Location = New System.Drawing.Point(0, 49)
        Me.panelContainer1.Name = "panelContainer1"
        Me.panelContainer1.Size = New System.Drawing.Size(222, 574)
        Me.panelContainer1.TabsPosition = DevExpress.XtraBars.Docking.TabsPosition.Top
        Me.panelContainer1.Text = "panelContainer1"
        '
        'dockSystemFolders
        '
        Me.dockSystemFolders.Controls.Add(Me.ControlContainer3)
        Me.dockSystemFolders.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.dockSystemFolders.ID = New System.Guid("84614f69-5746-4d57-8fcc-10c3f9422641")
        Me.dockSystemFolders.Location = New System.Drawing.Point(0, 0)
        Me.dockSystemFolders.Name = "dockSystemFolders"
        Me.dockSystemFolders.Size = New System.Drawing.Size(222, 151)
        Me.dockSystemFolders.Text = "System Folders"
        '
        'ControlContainer3
        '
        Me.ControlContainer3.Controls.Add(Me.systemTree1)
        Me.ControlContainer3.Location = New System.Drawing.Point(3, 25)
        Me.ControlContainer3.Name = "ControlContainer3"
        Me.ControlContainer3.Size = New System.Drawing.Size(216, 123)
        Me.ControlContainer3.TabIndex = 0
        '
        'systemTree1
        '
        Me.systemTree1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.systemTree1.Location = New System.Drawing.Point(0, 0)
        Me.systemTree1.Name = "systemTree1"
        Me.systemTree1.Size = New System.Drawing.Size(216, 123)
        Me.systemTree1.TabIndex = 0
        '
        'dockFolders
        '
        Me.dockFolders.Controls.Add(Me.ControlContainer1)
        Me.dockFolders.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.dockFolders.ID = New System.Guid("297fae2b-7991-480f-89d3-e1e8c55d61f7")
        Me.dockFolders.Location = New System.Drawing.Point(0, 151)
        Me.dockFolders.Name = "dockFolders"
        Me.dockFolders.Size = New System.Drawing.Size(222, 423)
        Me.dockFolders.Text = "Workspace Folders"
        '
        'ControlContainer1
        '
        Me.ControlContainer1.Controls.Add(Me.projectTree1)
        Me.ControlContainer1.Location = New System.Drawing.Point(3, 25)
        Me.ControlContainer1.Name = "ControlContainer1"
        Me.ControlContainer1.Size = New System.Drawing.Size(216, 395)
        Me.ControlContainer1.TabIndex = 0
        '
        'projectTree1
        '
        Me.projectTree1.AlwaysFocused = False
        Me.projectTree1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.projectTree1.ExitFocusedNode = False
        Me.projectTree1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.projectTree1.Location = New System.Drawing.Point(0, 0)
        Me.projectTree1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        Me.projectTree1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.projectTree1.LookAndFeel.UseWindowsXPTheme = False
        Me.projectTree1.Name = "projectTree1"
        Me.projectTree1.SelectedProject = Nothing
        Me.projectTree1.Size = New System.Drawing.Size(216, 395)
        Me.projectTree1.SortType = TaskPilot.eProjectSortType.Alpha
        Me.projectTree1.TabIndex = 7

        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowMoveBarOnToolbar = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar3, Me.barSystem})
        Me.BarManager1.Controller = Me.barAndDockingController1
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockManager = Me.dockManager1
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.imgMain
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItem1, Me.BarButtonItem2, Me.BarButtonItem3, Me.menuFile, Me.BarSubItem2, Me.menuExit, Me.BarSubItem3, Me.menuAbout, Me.BarButtonItem6, Me.openFile, Me.BarButtonItem8, Me.BarButtonItem9, Me.BarButtonItem10, Me.menuView, Me.BarSubItem5, Me.BarSubItem6, Me.menuStartPage, Me.menuWorkArea, Me.BarButtonItem14, Me.BarButtonItem15, Me.BarButtonItem16, Me.BarButtonItem17, Me.BarButtonItem18, Me.statusbarStatus, Me.projectCount, Me.statusBarInfo, Me.menuTasks, Me.menuNewTask, Me.menuNewTaskInplace, Me.menuFolders, Me.BarSubItem9, Me.menuNewFolder, Me.BarSubItem7, Me.menuOptions, Me.BarButtonItem11, Me.BarButtonItem12, Me.buttonToday, Me.buttonWeek, Me.buttonWorkWeek, Me.buttonMonth, Me.buttonShowAll, Me.BarButtonItem13, Me.buttonMain, Me.buttonOverdue, Me.buttonOptions, Me.buttonNewTask, Me.BarButtonItem7, Me.menuEdit, Me.menuExpandAll, Me.menuCollapseAll, Me.menuDeleteTask, Me.menuMoveFolderTo, Me.menuCopyFolderTo, Me.menuExpandAllSubTasks, Me.menuNewSubTask, Me.menuBold, Me.menuItalic, Me.menuClearFormatting, Me.liMostRecentFiles, Me.synch, Me.buttonSkin, Me.skinCaramel, Me.skinAsphalt, Me.skinLiquidSky, Me.skinCoffee, Me.skinStardust, Me.skinGlassOceans, Me.skinFlat, Me.skinUltraFlat, Me.skin3D, Me.skinOffice2003, Me.skinWindowsXPTheme, Me.menuCustomIcons, Me.BarSubItem8, Me.BarButtonItem33, Me.BarButtonItem34, Me.menuInfoTasks, Me.viewAllTasks, Me.viewPastDueTasks, Me.viewCompletedTasks, Me.viewTodayTasks, Me.viewNext7DaysTasks, Me.viewNext30DaysTasks, Me.viewUnassignedTasks, Me.BarSubItem11, Me.menuCloseDatabase, Me.btnOpenDatabase, Me.btnNewDatabase, Me.menuProperties, Me.menuSaveAs, Me.menuOpenSample, Me.menuPurchase, Me.menuSaveAsTemplate, Me.btnSearch, Me.menuNewSubfolder, Me.menuIndentFolder, Me.menuOutdentFolder, Me.menuSearch, Me.menuIndentTask, Me.menuOutdentTask, Me.menuRaisePriority, Me.menuLowerPriority, Me.menuIncreasePercentage, Me.menuDecreasePercentage, Me.BarButtonItem4, Me.btnSync, Me.menuCheckForUpdate, Me.menuActivationKey, Me.menuFoldersMoveUp, Me.menuFoldersMoveDown, Me.menuCustomerFeedback, Me.btnPurchaseKey, Me.btnFeedback, Me.menuTasksSelectAll, Me.menuBulkAddFolders, Me.BarSubItem10, Me.menuReportsTasksSimple, Me.menuReportsTasksDetailed, Me.btnAllTasks, Me.btnUnassignedTasks, Me.btnCompletedTasks, Me.btnUncompletedTasks, Me.viewUncompletedTasks, Me.btnActivate, Me.menuImportFromOutlook, Me.menuExportToOutlook, Me.btnProperties, Me.btnPastDueTasks, Me.btnViewTasksDueToday, Me.btnViewTasksNext7Days, Me.btnViewTasksNext30Days, Me.btnToolbarCaptions, Me.BarButtonItem5, Me.BarButtonItem19, Me.BarButtonItem20, Me.BarButtonItem21, Me.BarButtonItem22, Me.BarButtonItem23, Me.BarButtonItem24, Me.BarButtonItem25, Me.BarButtonItem26, Me.menuImportanceAnalyzer, Me.menuTaskRefresh, Me.menuPassword, Me.staticPassword, Me.BarSubItem12, Me.BarButtonItem29, Me.menuDateRange, Me.BarButtonItem30, Me.BarSubItem13, Me.BarButtonItem27, Me.BarSubItem14, Me.BarButtonItem31, Me.btnPrint, Me.statDateTime, Me.popupOutlookImport, Me.BarButtonItem32, Me.menuViewTaskNotes, Me.menuViewTaskDescription, Me.menuViewTaskAttachments, Me.menuBackupRestore, Me.menuViewTaskLinks})
        Me.BarManager1.LayoutVersion = "2.43"
        Me.BarManager1.MainMenu = Me.Bar1
        Me.BarManager1.MaxItemId = 226
        Me.BarManager1.ShowFullMenus = True
        Me.BarManager1.StatusBar = Me.Bar3
        Me.BarManager1.ToolTipController = Me.toolTipController1
        '
        'Bar1
        '
        Me.Bar1.BarItemHorzIndent = 8
        Me.Bar1.BarName = "Menu"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.menuFile), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem12), New DevExpress.XtraBars.LinkPersistInfo(Me.menuView), New DevExpress.XtraBars.LinkPersistInfo(Me.menuFolders), New DevExpress.XtraBars.LinkPersistInfo(Me.menuTasks), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem7), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem3)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableClose = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.MultiLine = True
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Menu"
        '
        'menuFile
        '
        Me.menuFile.Caption = "&File"
        Me.menuFile.Id = 3
        Me.menuFile.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem6), New DevExpress.XtraBars.LinkPersistInfo(Me.openFile), New DevExpress.XtraBars.LinkPersistInfo(Me.menuSaveAs), New DevExpress.XtraBars.LinkPersistInfo(Me.menuSaveAsTemplate), New DevExpress.XtraBars.LinkPersistInfo(Me.synch), New DevExpress.XtraBars.LinkPersistInfo(Me.menuBackupRestore), New DevExpress.XtraBars.LinkPersistInfo(Me.menuProperties, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuPassword), New DevExpress.XtraBars.LinkPersistInfo(Me.menuCloseDatabase), New DevExpress.XtraBars.LinkPersistInfo(Me.menuReportsTasksSimple, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem11), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem12), New DevExpress.XtraBars.LinkPersistInfo(Me.liMostRecentFiles, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuExit, True)})
        Me.menuFile.Name = "menuFile"
        '
        'BarButtonItem6
        '
        Me.BarButtonItem6.Caption = "&New Database..."
        Me.BarButtonItem6.Glyph = CType(resources.GetObject("BarButtonItem6.Glyph"), System.Drawing.Image)
        Me.BarButtonItem6.Id = 8
        Me.BarButtonItem6.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D))
        Me.BarButtonItem6.Name = "BarButtonItem6"
        Me.BarButtonItem6.Tag = "newFile"
        '
        'openFile
        '
        Me.openFile.Caption = "&Open Database..."
        Me.openFile.Glyph = CType(resources.GetObject("openFile.Glyph"), System.Drawing.Image)
        Me.openFile.Id = 9
        Me.openFile.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O))
        Me.openFile.Name = "openFile"
        Me.openFile.Tag = "openFile"
        '
        'menuSaveAs
        '
        Me.menuSaveAs.Caption = "Save &As..."
        Me.menuSaveAs.Glyph = CType(resources.GetObject("menuSaveAs.Glyph"), System.Drawing.Image)
        Me.menuSaveAs.Id = 104
        Me.menuSaveAs.Name = "menuSaveAs"
        '
        'menuSaveAsTemplate
        '
        Me.menuSaveAsTemplate.Caption = "Save As &Template"
        Me.menuSaveAsTemplate.Glyph = CType(resources.GetObject("menuSaveAsTemplate.Glyph"), System.Drawing.Image)
        Me.menuSaveAsTemplate.Id = 107
        Me.menuSaveAsTemplate.Name = "menuSaveAsTemplate"
        '
        'synch
        '
        Me.synch.Caption = "Synchronize &Databases..."
        Me.synch.Glyph = CType(resources.GetObject("synch.Glyph"), System.Drawing.Image)
        Me.synch.Id = 69
        Me.synch.Name = "synch"
        Me.synch.Tag = "synch"
        '
        'menuBackupRestore
        '
        Me.menuBackupRestore.Caption = "Backup/Restore..."
        Me.menuBackupRestore.Glyph = CType(resources.GetObject("menuBackupRestore.Glyph"), System.Drawing.Image)
        Me.menuBackupRestore.Id = 223
        Me.menuBackupRestore.Name = "menuBackupRestore"
        Me.menuBackupRestore.Tag = "Backup/Restore"
        '
        'menuProperties
        '
        Me.menuProperties.Caption = "Prop&erties"
        Me.menuProperties.Glyph = CType(resources.GetObject("menuProperties.Glyph"), System.Drawing.Image)
        Me.menuProperties.Id = 103
        Me.menuProperties.Name = "menuProperties"
        '
        'menuPassword
        '
        Me.menuPassword.ActAsDropDown = True
        Me.menuPassword.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.menuPassword.Caption = "Pass&word Protect..."
        Me.menuPassword.DropDownControl = Me.passwordContainer
        Me.menuPassword.Glyph = CType(resources.GetObject("menuPassword.Glyph"), System.Drawing.Image)
        Me.menuPassword.Id = 170
        Me.menuPassword.Name = "menuPassword"
        '
        'passwordContainer
        '
        Me.passwordContainer.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.passwordContainer.CloseOnLostFocus = False
        Me.passwordContainer.CloseOnOuterMouseClick = False
        Me.passwordContainer.Controls.Add(Me.cmdClosePassword)
        Me.passwordContainer.Controls.Add(Me.tabPassword)
        Me.passwordContainer.Location = New System.Drawing.Point(280, 156)
        Me.passwordContainer.Manager = Me.BarManager1
        Me.passwordContainer.Name = "passwordContainer"
        Me.passwordContainer.Size = New System.Drawing.Size(276, 192)
        Me.passwordContainer.TabIndex = 5
        Me.passwordContainer.Text = "PopupControlContainer1"
        Me.passwordContainer.Visible = False
        '
        'cmdClosePassword
        '
        Me.cmdClosePassword.Location = New System.Drawing.Point(220, 164)
        Me.cmdClosePassword.Name = "cmdClosePassword"
        Me.cmdClosePassword.Size = New System.Drawing.Size(44, 20)
        Me.cmdClosePassword.TabIndex = 10
        Me.cmdClosePassword.Text = "close"
        '
        'tabPassword
        '
        Me.tabPassword.Controls.Add(Me.tabAssignPassword)
        Me.tabPassword.Controls.Add(Me.tabChangePassword)
        Me.tabPassword.Controls.Add(Me.tabRemovePassword)
        Me.tabPassword.Location = New System.Drawing.Point(4, 4)
        Me.tabPassword.Name = "tabPassword"
        Me.tabPassword.SelectedTabPage = Me.tabAssignPassword
        Me.tabPassword.Size = New System.Drawing.Size(264, 148)
        Me.tabPassword.TabIndex = 9
        Me.tabPassword.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabAssignPassword, Me.tabChangePassword, Me.tabRemovePassword})
        Me.tabPassword.Text = "XtraTabControl1"
        '
        'tabAssignPassword
        '
        Me.tabAssignPassword.Controls.Add(Me.lblLabel2)
        Me.tabAssignPassword.Controls.Add(Me.lblLabel1)
        Me.tabAssignPassword.Controls.Add(Me.txtPasswordVerify)
        Me.tabAssignPassword.Controls.Add(Me.txtPassword)
        Me.tabAssignPassword.Controls.Add(Me.cmdSavePassword)
        Me.tabAssignPassword.Name = "tabAssignPassword"
        Me.tabAssignPassword.Size = New System.Drawing.Size(258, 122)
        Me.tabAssignPassword.Text = "Assign"
        '
        'lblLabel2
        '
        Me.lblLabel2.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel2.Location = New System.Drawing.Point(8, 44)
        Me.lblLabel2.Name = "lblLabel2"
        Me.lblLabel2.Size = New System.Drawing.Size(88, 16)
        Me.lblLabel2.TabIndex = 3
        Me.lblLabel2.Text = "Password verify"
        '
        'lblLabel1
        '
        Me.lblLabel1.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel1.Location = New System.Drawing.Point(8, 20)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(76, 16)
        Me.lblLabel1.TabIndex = 2
        Me.lblLabel1.Text = "Password"
        '
        'txtPasswordVerify
        '
        Me.txtPasswordVerify.EditValue = ""
        Me.txtPasswordVerify.Location = New System.Drawing.Point(128, 40)
        Me.txtPasswordVerify.Name = "txtPasswordVerify"
        Me.txtPasswordVerify.Properties.Appearance.Font = New System.Drawing.Font("Marlett", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.txtPasswordVerify.Properties.Appearance.Options.UseFont = True
        Me.txtPasswordVerify.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(104)
        Me.txtPasswordVerify.Size = New System.Drawing.Size(124, 17)
        Me.txtPasswordVerify.TabIndex = 1
        '
        'txtPassword
        '
        Me.txtPassword.EditValue = ""
        Me.txtPassword.Location = New System.Drawing.Point(128, 16)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Properties.Appearance.Font = New System.Drawing.Font("Marlett", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.txtPassword.Properties.Appearance.Options.UseFont = True
        Me.txtPassword.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(104)
        Me.txtPassword.Size = New System.Drawing.Size(124, 17)
        Me.txtPassword.TabIndex = 0
        '
        'cmdSavePassword
        '
        Me.cmdSavePassword.Location = New System.Drawing.Point(184, 96)
        Me.cmdSavePassword.Name = "cmdSavePassword"
        Me.cmdSavePassword.Size = New System.Drawing.Size(68, 21)
        Me.cmdSavePassword.TabIndex = 4
        Me.cmdSavePassword.Text = "Save"
        '
        'tabChangePassword
        '
        Me.tabChangePassword.Controls.Add(Me.cmdSaveChangePassword)
        Me.tabChangePassword.Controls.Add(Me.txtChangePasswordNewPasswordVerify)
        Me.tabChangePassword.Controls.Add(Me.txtChangePasswordNewPassword)
        Me.tabChangePassword.Controls.Add(Me.txtChangePasswordCurrent)
        Me.tabChangePassword.Controls.Add(Me.lblLabel6)
        Me.tabChangePassword.Controls.Add(Me.lblLabel5)
        Me.tabChangePassword.Controls.Add(Me.lblLabel4)
        Me.tabChangePassword.Name = "tabChangePassword"
        Me.tabChangePassword.Size = New System.Drawing.Size(258, 122)
        Me.tabChangePassword.Text = "Change"
        '
        'cmdSaveChangePassword
        '
        Me.cmdSaveChangePassword.Location = New System.Drawing.Point(184, 96)
        Me.cmdSaveChangePassword.Name = "cmdSaveChangePassword"
        Me.cmdSaveChangePassword.Size = New System.Drawing.Size(68, 21)
        Me.cmdSaveChangePassword.TabIndex = 6
        Me.cmdSaveChangePassword.Text = "Save"
        '
        'txtChangePasswordNewPasswordVerify
        '
        Me.txtChangePasswordNewPasswordVerify.EditValue = ""
        Me.txtChangePasswordNewPasswordVerify.Location = New System.Drawing.Point(128, 64)
        Me.txtChangePasswordNewPasswordVerify.Name = "txtChangePasswordNewPasswordVerify"
        Me.txtChangePasswordNewPasswordVerify.Properties.Appearance.Font = New System.Drawing.Font("Marlett", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.txtChangePasswordNewPasswordVerify.Properties.Appearance.Options.UseFont = True
        Me.txtChangePasswordNewPasswordVerify.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(104)
        Me.txtChangePasswordNewPasswordVerify.Size = New System.Drawing.Size(124, 17)
        Me.txtChangePasswordNewPasswordVerify.TabIndex = 5
        '
        'txtChangePasswordNewPassword
        '
        Me.txtChangePasswordNewPassword.EditValue = ""
        Me.txtChangePasswordNewPassword.Location = New System.Drawing.Point(128, 40)
        Me.txtChangePasswordNewPassword.Name = "txtChangePasswordNewPassword"
        Me.txtChangePasswordNewPassword.Properties.Appearance.Font = New System.Drawing.Font("Marlett", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.txtChangePasswordNewPassword.Properties.Appearance.Options.UseFont = True
        Me.txtChangePasswordNewPassword.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(104)
        Me.txtChangePasswordNewPassword.Size = New System.Drawing.Size(124, 17)
        Me.txtChangePasswordNewPassword.TabIndex = 4
        '
        'txtChangePasswordCurrent
        '
        Me.txtChangePasswordCurrent.EditValue = ""
        Me.txtChangePasswordCurrent.Location = New System.Drawing.Point(128, 16)
        Me.txtChangePasswordCurrent.Name = "txtChangePasswordCurrent"
        Me.txtChangePasswordCurrent.Properties.Appearance.Font = New System.Drawing.Font("Marlett", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.txtChangePasswordCurrent.Properties.Appearance.Options.UseFont = True
        Me.txtChangePasswordCurrent.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(104)
        Me.txtChangePasswordCurrent.Size = New System.Drawing.Size(124, 17)
        Me.txtChangePasswordCurrent.TabIndex = 3
        '
        'lblLabel6
        '
        Me.lblLabel6.AutoSize = True
        Me.lblLabel6.Location = New System.Drawing.Point(8, 68)
        Me.lblLabel6.Name = "lblLabel6"
        Me.lblLabel6.Size = New System.Drawing.Size(108, 16)
        Me.lblLabel6.TabIndex = 2
        Me.lblLabel6.Text = "New Password verify"
        '
        'lblLabel5
        '
        Me.lblLabel5.AutoSize = True
        Me.lblLabel5.Location = New System.Drawing.Point(8, 44)
        Me.lblLabel5.Name = "lblLabel5"
        Me.lblLabel5.Size = New System.Drawing.Size(77, 16)
        Me.lblLabel5.TabIndex = 1
        Me.lblLabel5.Text = "New Password"
        '
        'lblLabel4
        '
        Me.lblLabel4.AutoSize = True
        Me.lblLabel4.Location = New System.Drawing.Point(8, 20)
        Me.lblLabel4.Name = "lblLabel4"
        Me.lblLabel4.Size = New System.Drawing.Size(92, 16)
        Me.lblLabel4.TabIndex = 0
        Me.lblLabel4.Text = "Current Password"
        '
        'tabRemovePassword
        '
        Me.tabRemovePassword.Controls.Add(Me.txtCurrentPassword)
        Me.tabRemovePassword.Controls.Add(Me.lblLabel3)
        Me.tabRemovePassword.Controls.Add(Me.cmdRemovePasswordConfirmed)
        Me.tabRemovePassword.Name = "tabRemovePassword"
        Me.tabRemovePassword.Size = New System.Drawing.Size(258, 122)
        Me.tabRemovePassword.Text = "Remove"
        '
        'txtCurrentPassword
        '
        Me.txtCurrentPassword.EditValue = ""
        Me.txtCurrentPassword.Location = New System.Drawing.Point(120, 16)
        Me.txtCurrentPassword.Name = "txtCurrentPassword"
        Me.txtCurrentPassword.Properties.Appearance.Font = New System.Drawing.Font("Marlett", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.txtCurrentPassword.Properties.Appearance.Options.UseFont = True
        Me.txtCurrentPassword.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(104)
        Me.txtCurrentPassword.Size = New System.Drawing.Size(124, 17)
        Me.txtCurrentPassword.TabIndex = 7
        '
        'lblLabel3
        '
        Me.lblLabel3.AutoSize = True
        Me.lblLabel3.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel3.Location = New System.Drawing.Point(8, 20)
        Me.lblLabel3.Name = "lblLabel3"
        Me.lblLabel3.Size = New System.Drawing.Size(92, 16)
        Me.lblLabel3.TabIndex = 6
        Me.lblLabel3.Text = "Current Password"
        '
        'cmdRemovePasswordConfirmed
        '
        Me.cmdRemovePasswordConfirmed.Location = New System.Drawing.Point(184, 96)
        Me.cmdRemovePasswordConfirmed.Name = "cmdRemovePasswordConfirmed"
        Me.cmdRemovePasswordConfirmed.Size = New System.Drawing.Size(68, 21)
        Me.cmdRemovePasswordConfirmed.TabIndex = 8
        Me.cmdRemovePasswordConfirmed.Text = "Remove"
        '
        'menuCloseDatabase
        '
        Me.menuCloseDatabase.Caption = "&Close Database"
        Me.menuCloseDatabase.Glyph = CType(resources.GetObject("menuCloseDatabase.Glyph"), System.Drawing.Image)
        Me.menuCloseDatabase.Id = 100
        Me.menuCloseDatabase.Name = "menuCloseDatabase"
        '
        'menuReportsTasksSimple
        '
        Me.menuReportsTasksSimple.Caption = "&Print..."
        Me.menuReportsTasksSimple.Glyph = CType(resources.GetObject("menuReportsTasksSimple.Glyph"), System.Drawing.Image)
        Me.menuReportsTasksSimple.Id = 135
        Me.menuReportsTasksSimple.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P))
        Me.menuReportsTasksSimple.Name = "menuReportsTasksSimple"

        '
        'BarButtonItem11
        '
        Me.BarButtonItem11.Caption = "&Export..."
        Me.BarButtonItem11.Glyph = CType(resources.GetObject("BarButtonItem11.Glyph"), System.Drawing.Image)
        Me.BarButtonItem11.Id = 37
        Me.BarButtonItem11.Name = "BarButtonItem11"
        Me.BarButtonItem11.Tag = "export"
        Me.BarButtonItem11.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        '
        'BarButtonItem12
        '
        Me.BarButtonItem12.Caption = "&Import..."
        Me.BarButtonItem12.Glyph = CType(resources.GetObject("BarButtonItem12.Glyph"), System.Drawing.Image)
        Me.BarButtonItem12.Id = 38
        Me.BarButtonItem12.Name = "BarButtonItem12"
        Me.BarButtonItem12.Tag = "import"
        Me.BarButtonItem12.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        '
        'liMostRecentFiles
        '
        Me.liMostRecentFiles.Caption = "&MostRecentFiles"
        Me.liMostRecentFiles.Id = 68
        Me.liMostRecentFiles.Name = "liMostRecentFiles"
        '
        'menuExit
        '
        Me.menuExit.Caption = "E&xit"
        Me.menuExit.Id = 5
        Me.menuExit.Name = "menuExit"
        Me.menuExit.Tag = "exit"
        '
        'BarSubItem12
        '
        Me.BarSubItem12.Caption = "&Edit"
        Me.BarSubItem12.Id = 172
        Me.BarSubItem12.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.menuTasksSelectAll), New DevExpress.XtraBars.LinkPersistInfo(Me.menuTaskRefresh), New DevExpress.XtraBars.LinkPersistInfo(Me.menuBold, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuItalic), New DevExpress.XtraBars.LinkPersistInfo(Me.menuClearFormatting)})
        Me.BarSubItem12.Name = "BarSubItem12"
        '
        'menuTasksSelectAll
        '
        Me.menuTasksSelectAll.Caption = "Select &All"
        Me.menuTasksSelectAll.Id = 132
        Me.menuTasksSelectAll.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A))
        Me.menuTasksSelectAll.Name = "menuTasksSelectAll"
        '
        'menuTaskRefresh
        '
        Me.menuTaskRefresh.Caption = "&Refresh"
        Me.menuTaskRefresh.Glyph = CType(resources.GetObject("menuTaskRefresh.Glyph"), System.Drawing.Image)
        Me.menuTaskRefresh.Id = 169
        Me.menuTaskRefresh.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.menuTaskRefresh.Name = "menuTaskRefresh"
        '
        'menuBold
        '
        Me.menuBold.Caption = "&Bold"
        Me.menuBold.Glyph = CType(resources.GetObject("menuBold.Glyph"), System.Drawing.Image)
        Me.menuBold.Id = 65
        Me.menuBold.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B))
        Me.menuBold.Name = "menuBold"
        '
        'menuItalic
        '
        Me.menuItalic.Caption = "&Italic"
        Me.menuItalic.Glyph = CType(resources.GetObject("menuItalic.Glyph"), System.Drawing.Image)
        Me.menuItalic.Id = 66
        Me.menuItalic.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I))
        Me.menuItalic.Name = "menuItalic"
        '
        'menuClearFormatting
        '
        Me.menuClearFormatting.Caption = "&Clear all Formatting"
        Me.menuClearFormatting.Glyph = CType(resources.GetObject("menuClearFormatting.Glyph"), System.Drawing.Image)
        Me.menuClearFormatting.Id = 67
        Me.menuClearFormatting.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K))
        Me.menuClearFormatting.Name = "menuClearFormatting"
        '
        'menuView
        '
        Me.menuView.Caption = "&View"
        Me.menuView.Id = 14
        Me.menuView.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.viewAllTasks), New DevExpress.XtraBars.LinkPersistInfo(Me.viewUnassignedTasks), New DevExpress.XtraBars.LinkPersistInfo(Me.viewTodayTasks), New DevExpress.XtraBars.LinkPersistInfo(Me.viewNext7DaysTasks), New DevExpress.XtraBars.LinkPersistInfo(Me.viewNext30DaysTasks), New DevExpress.XtraBars.LinkPersistInfo(Me.viewPastDueTasks), New DevExpress.XtraBars.LinkPersistInfo(Me.viewCompletedTasks), New DevExpress.XtraBars.LinkPersistInfo(Me.viewUncompletedTasks), New DevExpress.XtraBars.LinkPersistInfo(Me.menuDateRange), New DevExpress.XtraBars.LinkPersistInfo(Me.btnToolbarCaptions, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuViewTaskNotes, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuViewTaskDescription), New DevExpress.XtraBars.LinkPersistInfo(Me.menuViewTaskAttachments), New DevExpress.XtraBars.LinkPersistInfo(Me.menuViewTaskLinks)})
        Me.menuView.Name = "menuView"
        '
        'viewAllTasks
        '
        Me.viewAllTasks.Caption = "&All Tasks"
        Me.viewAllTasks.Glyph = CType(resources.GetObject("viewAllTasks.Glyph"), System.Drawing.Image)
        Me.viewAllTasks.Id = 90
        Me.viewAllTasks.Name = "viewAllTasks"
        '
        'viewUnassignedTasks
        '
        Me.viewUnassignedTasks.Caption = "&Master List"
        Me.viewUnassignedTasks.Glyph = CType(resources.GetObject("viewUnassignedTasks.Glyph"), System.Drawing.Image)
        Me.viewUnassignedTasks.Id = 96
        Me.viewUnassignedTasks.Name = "viewUnassignedTasks"
        '
        'viewTodayTasks
        '
        Me.viewTodayTasks.Caption = "Today's &Tasks"
        Me.viewTodayTasks.Glyph = CType(resources.GetObject("viewTodayTasks.Glyph"), System.Drawing.Image)
        Me.viewTodayTasks.Id = 93
        Me.viewTodayTasks.Name = "viewTodayTasks"
        '
        'viewNext7DaysTasks
        '
        Me.viewNext7DaysTasks.Caption = "Next &7 Days Tasks"
        Me.viewNext7DaysTasks.Glyph = CType(resources.GetObject("viewNext7DaysTasks.Glyph"), System.Drawing.Image)
        Me.viewNext7DaysTasks.Id = 94
        Me.viewNext7DaysTasks.Name = "viewNext7DaysTasks"
        '
        'viewNext30DaysTasks
        '
        Me.viewNext30DaysTasks.Caption = "Next &30 Days Tasks"
        Me.viewNext30DaysTasks.Glyph = CType(resources.GetObject("viewNext30DaysTasks.Glyph"), System.Drawing.Image)
        Me.viewNext30DaysTasks.Id = 95
        Me.viewNext30DaysTasks.Name = "viewNext30DaysTasks"
        '
        'viewPastDueTasks
        '
        Me.viewPastDueTasks.Caption = "&Past Due Tasks"
        Me.viewPastDueTasks.Glyph = CType(resources.GetObject("viewPastDueTasks.Glyph"), System.Drawing.Image)
        Me.viewPastDueTasks.Id = 91
        Me.viewPastDueTasks.Name = "viewPastDueTasks"
        '
        'viewCompletedTasks
        '
        Me.viewCompletedTasks.Caption = "&Completed Tasks"
        Me.viewCompletedTasks.Glyph = CType(resources.GetObject("viewCompletedTasks.Glyph"), System.Drawing.Image)
        Me.viewCompletedTasks.Id = 92
        Me.viewCompletedTasks.Name = "viewCompletedTasks"
        '
        'viewUncompletedTasks
        '
        Me.viewUncompletedTasks.Caption = "Unc&ompleted Tasks"
        Me.viewUncompletedTasks.Glyph = CType(resources.GetObject("viewUncompletedTasks.Glyph"), System.Drawing.Image)
        Me.viewUncompletedTasks.Id = 141
        Me.viewUncompletedTasks.Name = "viewUncompletedTasks"
        '
        'menuDateRange
        '
        Me.menuDateRange.Caption = "Date Range"
        Me.menuDateRange.Id = 177
        Me.menuDateRange.Name = "menuDateRange"
        '
        'btnToolbarCaptions
        '
        Me.btnToolbarCaptions.Caption = "&Toolbar Captions"
        Me.btnToolbarCaptions.Id = 153
        Me.btnToolbarCaptions.Name = "btnToolbarCaptions"
        '
        'menuViewTaskNotes
        '
        Me.menuViewTaskNotes.Caption = "Task Notes"
        Me.menuViewTaskNotes.Id = 212
        Me.menuViewTaskNotes.Name = "menuViewTaskNotes"
        '
        'menuViewTaskDescription
        '
        Me.menuViewTaskDescription.Caption = "Task Description"
        Me.menuViewTaskDescription.Id = 213
        Me.menuViewTaskDescription.Name = "menuViewTaskDescription"
        '
        'menuViewTaskAttachments
        '
        Me.menuViewTaskAttachments.Caption = "Task Attachments"
        Me.menuViewTaskAttachments.Id = 214
        Me.menuViewTaskAttachments.Name = "menuViewTaskAttachments"
        '
        'menuViewTaskLinks
        '
        Me.menuViewTaskLinks.Caption = "Task Links"
        Me.menuViewTaskLinks.Id = 224
        Me.menuViewTaskLinks.Name = "menuViewTaskLinks"
        '
        'menuFolders
        '
        Me.menuFolders.Caption = "F&olders"
        Me.menuFolders.Id = 32
        Me.menuFolders.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.menuNewFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.menuNewSubfolder), New DevExpress.XtraBars.LinkPersistInfo(Me.menuBulkAddFolders), New DevExpress.XtraBars.LinkPersistInfo(Me.menuIndentFolder, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuOutdentFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.menuFoldersMoveUp, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuFoldersMoveDown)})
        Me.menuFolders.Name = "menuFolders"
        '
        'menuNewFolder
        '
        Me.menuNewFolder.Caption = "&New"
        Me.menuNewFolder.Glyph = CType(resources.GetObject("menuNewFolder.Glyph"), System.Drawing.Image)
        Me.menuNewFolder.Id = 34
        Me.menuNewFolder.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F))
        Me.menuNewFolder.Name = "menuNewFolder"
        '
        'menuNewSubfolder
        '
        Me.menuNewSubfolder.Caption = "New &Subfolder"
        Me.menuNewSubfolder.Glyph = CType(resources.GetObject("menuNewSubfolder.Glyph"), System.Drawing.Image)
        Me.menuNewSubfolder.Id = 109
        Me.menuNewSubfolder.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.F))
        Me.menuNewSubfolder.Name = "menuNewSubfolder"
        '
        'menuBulkAddFolders
        '
        Me.menuBulkAddFolders.Caption = "&Bulk Add Folders..."
        Me.menuBulkAddFolders.Glyph = CType(resources.GetObject("menuBulkAddFolders.Glyph"), System.Drawing.Image)
        Me.menuBulkAddFolders.Id = 133
        Me.menuBulkAddFolders.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.B))
        Me.menuBulkAddFolders.Name = "menuBulkAddFolders"
        '
        'menuIndentFolder
        '
        Me.menuIndentFolder.Caption = "Move &Left"
        Me.menuIndentFolder.Glyph = CType(resources.GetObject("menuIndentFolder.Glyph"), System.Drawing.Image)
        Me.menuIndentFolder.Id = 110
        Me.menuIndentFolder.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.L))
        Me.menuIndentFolder.Name = "menuIndentFolder"
        '
        'menuOutdentFolder
        '
        Me.menuOutdentFolder.Caption = "Move &Right"
        Me.menuOutdentFolder.Glyph = CType(resources.GetObject("menuOutdentFolder.Glyph"), System.Drawing.Image)
        Me.menuOutdentFolder.Id = 111
        Me.menuOutdentFolder.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.R))
        Me.menuOutdentFolder.Name = "menuOutdentFolder"
        '
        'menuFoldersMoveUp
        '
        Me.menuFoldersMoveUp.Caption = "Move &Up"
        Me.menuFoldersMoveUp.Glyph = CType(resources.GetObject("menuFoldersMoveUp.Glyph"), System.Drawing.Image)
        Me.menuFoldersMoveUp.Id = 123
        Me.menuFoldersMoveUp.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) Or System.Windows.Forms.Keys.Up))
        Me.menuFoldersMoveUp.Name = "menuFoldersMoveUp"
        '
        'menuFoldersMoveDown
        '
        Me.menuFoldersMoveDown.Caption = "Move &Down"
        Me.menuFoldersMoveDown.Glyph = CType(resources.GetObject("menuFoldersMoveDown.Glyph"), System.Drawing.Image)
        Me.menuFoldersMoveDown.Id = 124
        Me.menuFoldersMoveDown.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) Or System.Windows.Forms.Keys.Down))
        Me.menuFoldersMoveDown.Name = "menuFoldersMoveDown"
        '
        'menuTasks
        '
        Me.menuTasks.Caption = "&Tasks"
        Me.menuTasks.Id = 29
        Me.menuTasks.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.menuNewTask), New DevExpress.XtraBars.LinkPersistInfo(Me.menuNewSubTask), New DevExpress.XtraBars.LinkPersistInfo(Me.menuEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.menuSearch, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuExpandAll, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuCollapseAll), New DevExpress.XtraBars.LinkPersistInfo(Me.menuDeleteTask, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuExpandAllSubTasks, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuIndentTask, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuOutdentTask), New DevExpress.XtraBars.LinkPersistInfo(Me.menuRaisePriority, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuLowerPriority), New DevExpress.XtraBars.LinkPersistInfo(Me.menuIncreasePercentage, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuDecreasePercentage), New DevExpress.XtraBars.LinkPersistInfo(Me.menuReportsTasksDetailed, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuImportFromOutlook, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuExportToOutlook), New DevExpress.XtraBars.LinkPersistInfo(Me.menuImportanceAnalyzer)})
        Me.menuTasks.Name = "menuTasks"
        '
        'menuNewTask
        '
        Me.menuNewTask.Caption = "&New..."
        Me.menuNewTask.Glyph = CType(resources.GetObject("menuNewTask.Glyph"), System.Drawing.Image)
        Me.menuNewTask.Id = 30
        Me.menuNewTask.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N))
        Me.menuNewTask.Name = "menuNewTask"
        Me.menuNewTask.Tag = "newtask"
        '
        'menuNewSubTask
        '
        Me.menuNewSubTask.Caption = "New &Subtask..."
        Me.menuNewSubTask.Glyph = CType(resources.GetObject("menuNewSubTask.Glyph"), System.Drawing.Image)
        Me.menuNewSubTask.Id = 64
        Me.menuNewSubTask.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.N))
        Me.menuNewSubTask.Name = "menuNewSubTask"
        '
        'menuEdit
        '
        Me.menuEdit.Caption = "&Edit..."
        Me.menuEdit.Glyph = CType(resources.GetObject("menuEdit.Glyph"), System.Drawing.Image)
        Me.menuEdit.Id = 54
        Me.menuEdit.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E))
        Me.menuEdit.Name = "menuEdit"
        Me.menuEdit.Tag = "editTask"
        '
        'menuSearch
        '
        Me.menuSearch.Caption = "Search..."
        Me.menuSearch.Glyph = CType(resources.GetObject("menuSearch.Glyph"), System.Drawing.Image)
        Me.menuSearch.Id = 112
        Me.menuSearch.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S))
        Me.menuSearch.Name = "menuSearch"
        '
        'menuExpandAll
        '
        Me.menuExpandAll.Caption = "E&xpand All"
        Me.menuExpandAll.Glyph = CType(resources.GetObject("menuExpandAll.Glyph"), System.Drawing.Image)
        Me.menuExpandAll.Id = 55
        Me.menuExpandAll.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.Add))
        Me.menuExpandAll.Name = "menuExpandAll"
        '
        'menuCollapseAll
        '
        Me.menuCollapseAll.Caption = "&Collapse All"
        Me.menuCollapseAll.Glyph = CType(resources.GetObject("menuCollapseAll.Glyph"), System.Drawing.Image)
        Me.menuCollapseAll.Id = 56
        Me.menuCollapseAll.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.Subtract))
        Me.menuCollapseAll.Name = "menuCollapseAll"
        '
        'menuDeleteTask
        '
        Me.menuDeleteTask.Caption = "&Delete"
        Me.menuDeleteTask.Glyph = CType(resources.GetObject("menuDeleteTask.Glyph"), System.Drawing.Image)
        Me.menuDeleteTask.Id = 57
        Me.menuDeleteTask.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.Delete))
        Me.menuDeleteTask.Name = "menuDeleteTask"
        '
        'menuExpandAllSubTasks
        '
        Me.menuExpandAllSubTasks.Caption = "Expand all S&ubtasks"
        Me.menuExpandAllSubTasks.Glyph = CType(resources.GetObject("menuExpandAllSubTasks.Glyph"), System.Drawing.Image)
        Me.menuExpandAllSubTasks.Id = 60
        Me.menuExpandAllSubTasks.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.X))
        Me.menuExpandAllSubTasks.Name = "menuExpandAllSubTasks"
        '
        'menuIndentTask
        '
        Me.menuIndentTask.Caption = "Move Left"
        Me.menuIndentTask.Glyph = CType(resources.GetObject("menuIndentTask.Glyph"), System.Drawing.Image)
        Me.menuIndentTask.Id = 113
        Me.menuIndentTask.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) Or System.Windows.Forms.Keys.Left))
        Me.menuIndentTask.Name = "menuIndentTask"
        '
        'menuOutdentTask
        '
        Me.menuOutdentTask.Caption = "Move Right"
        Me.menuOutdentTask.Glyph = CType(resources.GetObject("menuOutdentTask.Glyph"), System.Drawing.Image)
        Me.menuOutdentTask.Id = 114
        Me.menuOutdentTask.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) Or System.Windows.Forms.Keys.Right))
        Me.menuOutdentTask.Name = "menuOutdentTask"
        '
        'menuRaisePriority
        '
        Me.menuRaisePriority.Caption = "Raise Priority"
        Me.menuRaisePriority.Glyph = CType(resources.GetObject("menuRaisePriority.Glyph"), System.Drawing.Image)
        Me.menuRaisePriority.Id = 115
        Me.menuRaisePriority.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.U))
        Me.menuRaisePriority.Name = "menuRaisePriority"
        '
        'menuLowerPriority
        '
        Me.menuLowerPriority.Caption = "Lower Priority"
        Me.menuLowerPriority.Glyph = CType(resources.GetObject("menuLowerPriority.Glyph"), System.Drawing.Image)
        Me.menuLowerPriority.Id = 116
        Me.menuLowerPriority.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.D))
        Me.menuLowerPriority.Name = "menuLowerPriority"
        '
        'menuIncreasePercentage
        '
        Me.menuIncreasePercentage.Caption = "Increase Percentage"
        Me.menuIncreasePercentage.Glyph = CType(resources.GetObject("menuIncreasePercentage.Glyph"), System.Drawing.Image)
        Me.menuIncreasePercentage.Id = 117
        Me.menuIncreasePercentage.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Up))
        Me.menuIncreasePercentage.Name = "menuIncreasePercentage"
        '
        'menuDecreasePercentage
        '
        Me.menuDecreasePercentage.Caption = "Decrease Percentage"
        Me.menuDecreasePercentage.Glyph = CType(resources.GetObject("menuDecreasePercentage.Glyph"), System.Drawing.Image)
        Me.menuDecreasePercentage.Id = 118
        Me.menuDecreasePercentage.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Down))
        Me.menuDecreasePercentage.Name = "menuDecreasePercentage"
        '
        'menuReportsTasksDetailed
        '
        Me.menuReportsTasksDetailed.Caption = "&Detailed List Report..."
        Me.menuReportsTasksDetailed.Glyph = CType(resources.GetObject("menuReportsTasksDetailed.Glyph"), System.Drawing.Image)
        Me.menuReportsTasksDetailed.Id = 136
        Me.menuReportsTasksDetailed.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.D))
        Me.menuReportsTasksDetailed.Name = "menuReportsTasksDetailed"
        Me.menuReportsTasksDetailed.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'menuImportFromOutlook
        '
        Me.menuImportFromOutlook.Caption = "Import from Outlook..."
        Me.menuImportFromOutlook.Glyph = CType(resources.GetObject("menuImportFromOutlook.Glyph"), System.Drawing.Image)
        Me.menuImportFromOutlook.Id = 145
        Me.menuImportFromOutlook.Name = "menuImportFromOutlook"
        '
        'menuExportToOutlook
        '
        Me.menuExportToOutlook.Caption = "Export to Outlook..."
        Me.menuExportToOutlook.Glyph = CType(resources.GetObject("menuExportToOutlook.Glyph"), System.Drawing.Image)
        Me.menuExportToOutlook.Id = 146
        Me.menuExportToOutlook.Name = "menuExportToOutlook"
        '
        'menuImportanceAnalyzer
        '
        Me.menuImportanceAnalyzer.Caption = "Importance Analyzer..."
        Me.menuImportanceAnalyzer.Glyph = CType(resources.GetObject("menuImportanceAnalyzer.Glyph"), System.Drawing.Image)
        Me.menuImportanceAnalyzer.Id = 168
        Me.menuImportanceAnalyzer.Name = "menuImportanceAnalyzer"
        '
        'BarSubItem7
        '
        Me.BarSubItem7.Caption = "Tool&s"
        Me.BarSubItem7.Id = 35
        Me.BarSubItem7.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.menuOptions), New DevExpress.XtraBars.LinkPersistInfo(Me.menuCustomIcons), New DevExpress.XtraBars.LinkPersistInfo(Me.menuOpenSample, True)})
        Me.BarSubItem7.Name = "BarSubItem7"
        '
        'menuOptions
        '
        Me.menuOptions.Caption = "&Options..."
        Me.menuOptions.Glyph = CType(resources.GetObject("menuOptions.Glyph"), System.Drawing.Image)
        Me.menuOptions.Id = 36
        Me.menuOptions.Name = "menuOptions"
        Me.menuOptions.Tag = "options"
        '
        'menuCustomIcons
        '
        Me.menuCustomIcons.Caption = "&Get Custom Icons..."
        Me.menuCustomIcons.Id = 82
        Me.menuCustomIcons.Name = "menuCustomIcons"
        '
        'menuOpenSample
        '
        Me.menuOpenSample.Caption = "Open Sample &Database..."
        Me.menuOpenSample.Id = 105
        Me.menuOpenSample.Name = "menuOpenSample"
        '
        'BarSubItem3
        '
        Me.BarSubItem3.Caption = "&Help"
        Me.BarSubItem3.Id = 6
        Me.BarSubItem3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem15), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem14), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem34), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem16, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem18), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem17), New DevExpress.XtraBars.LinkPersistInfo(Me.menuCheckForUpdate), New DevExpress.XtraBars.LinkPersistInfo(Me.menuPurchase, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuActivationKey), New DevExpress.XtraBars.LinkPersistInfo(Me.menuCustomerFeedback), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem7, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuAbout, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem30)})
        Me.BarSubItem3.Name = "BarSubItem3"
        '
        'BarButtonItem15
        '
        Me.BarButtonItem15.Caption = "&Contents..."
        Me.BarButtonItem15.Glyph = CType(resources.GetObject("BarButtonItem15.Glyph"), System.Drawing.Image)
        Me.BarButtonItem15.Id = 21
        Me.BarButtonItem15.Name = "BarButtonItem15"
        Me.BarButtonItem15.Tag = "helpContents"
        '
        'BarButtonItem14
        '
        Me.BarButtonItem14.Caption = "&Index..."
        Me.BarButtonItem14.Id = 20
        Me.BarButtonItem14.Name = "BarButtonItem14"
        Me.BarButtonItem14.Tag = "helpIndex"
        '
        'BarButtonItem34
        '
        Me.BarButtonItem34.Caption = "&Search..."
        Me.BarButtonItem34.Id = 85
        Me.BarButtonItem34.Name = "BarButtonItem34"
        Me.BarButtonItem34.Tag = "helpSearch"
        Me.BarButtonItem34.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarButtonItem16
        '
        Me.BarButtonItem16.Caption = "&TaskPilot on the Web..."
        Me.BarButtonItem16.Glyph = CType(resources.GetObject("BarButtonItem16.Glyph"), System.Drawing.Image)
        Me.BarButtonItem16.Id = 22
        Me.BarButtonItem16.Name = "BarButtonItem16"
        Me.BarButtonItem16.Tag = "taskPilotOnWeb"
        '
        'BarButtonItem18
        '
        Me.BarButtonItem18.Caption = "&QUAVELOR Software on the Web..."
        Me.BarButtonItem18.Glyph = CType(resources.GetObject("BarButtonItem18.Glyph"), System.Drawing.Image)
        Me.BarButtonItem18.Id = 24
        Me.BarButtonItem18.Name = "BarButtonItem18"
        Me.BarButtonItem18.Tag = "quavelor"
        '
        'BarButtonItem17
        '
        Me.BarButtonItem17.Caption = "C&ontact Support..."
        Me.BarButtonItem17.Glyph = CType(resources.GetObject("BarButtonItem17.Glyph"), System.Drawing.Image)
        Me.BarButtonItem17.Id = 23
        Me.BarButtonItem17.Name = "BarButtonItem17"
        Me.BarButtonItem17.Tag = "contactSupport"
        '
        'menuCheckForUpdate
        '
        Me.menuCheckForUpdate.Caption = "Check for &Update..."
        Me.menuCheckForUpdate.Glyph = CType(resources.GetObject("menuCheckForUpdate.Glyph"), System.Drawing.Image)
        Me.menuCheckForUpdate.Id = 121
        Me.menuCheckForUpdate.Name = "menuCheckForUpdate"
        '
        'menuPurchase
        '
        Me.menuPurchase.Caption = "Purchase &Key..."
        Me.menuPurchase.Glyph = CType(resources.GetObject("menuPurchase.Glyph"), System.Drawing.Image)
        Me.menuPurchase.Id = 106
        Me.menuPurchase.Name = "menuPurchase"
        '
        'menuActivationKey
        '
        Me.menuActivationKey.Caption = "&Enter Registration Key..."
        Me.menuActivationKey.Glyph = CType(resources.GetObject("menuActivationKey.Glyph"), System.Drawing.Image)
        Me.menuActivationKey.Id = 122
        Me.menuActivationKey.Name = "menuActivationKey"
        '
        'menuCustomerFeedback
        '
        Me.menuCustomerFeedback.Caption = "Customer &Feedback..."
        Me.menuCustomerFeedback.Glyph = CType(resources.GetObject("menuCustomerFeedback.Glyph"), System.Drawing.Image)
        Me.menuCustomerFeedback.Id = 129
        Me.menuCustomerFeedback.Name = "menuCustomerFeedback"
        '
        'BarButtonItem7
        '
        Me.BarButtonItem7.Caption = "Application De&mo..."
        Me.BarButtonItem7.Id = 53
        Me.BarButtonItem7.Name = "BarButtonItem7"
        Me.BarButtonItem7.Tag = "intro"
        '
        'menuAbout
        '
        Me.menuAbout.Caption = "&About..."
        Me.menuAbout.Glyph = CType(resources.GetObject("menuAbout.Glyph"), System.Drawing.Image)
        Me.menuAbout.Id = 7
        Me.menuAbout.Name = "menuAbout"
        Me.menuAbout.Tag = "about"
        '
        'BarButtonItem30
        '
        Me.BarButtonItem30.Caption = "Version History..."
        Me.BarButtonItem30.Id = 179
        Me.BarButtonItem30.Name = "BarButtonItem30"
        '
        'Bar3
        '
        Me.Bar3.BarName = "Custom 3"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.statusbarStatus), New DevExpress.XtraBars.LinkPersistInfo(Me.projectCount), New DevExpress.XtraBars.LinkPersistInfo(Me.statusBarInfo), New DevExpress.XtraBars.LinkPersistInfo(Me.staticPassword), New DevExpress.XtraBars.LinkPersistInfo(Me.statDateTime)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DisableClose = True
        Me.Bar3.OptionsBar.DisableCustomization = True
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Status Bar"
        '
        'statusbarStatus
        '
        Me.statusbarStatus.Caption = "Ready"
        Me.statusbarStatus.Id = 25
        Me.statusbarStatus.Name = "statusbarStatus"
        Me.statusbarStatus.TextAlignment = System.Drawing.StringAlignment.Near
        Me.statusbarStatus.UseOwnFont = True
        '
        'projectCount
        '
        Me.projectCount.Caption = "Folders:  27"
        Me.projectCount.Id = 26
        Me.projectCount.Name = "projectCount"
        Me.projectCount.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'statusBarInfo
        '
        Me.statusBarInfo.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.statusBarInfo.Id = 28
        Me.statusBarInfo.Name = "statusBarInfo"
        Me.statusBarInfo.TextAlignment = System.Drawing.StringAlignment.Near
        Me.statusBarInfo.Width = 32
        '
        'staticPassword
        '
        Me.staticPassword.Caption = "Protected"
        Me.staticPassword.Glyph = CType(resources.GetObject("staticPassword.Glyph"), System.Drawing.Image)
        Me.staticPassword.Id = 171
        Me.staticPassword.Name = "staticPassword"
        Me.staticPassword.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.staticPassword.TextAlignment = System.Drawing.StringAlignment.Near
        Me.staticPassword.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'statDateTime
        '
        Me.statDateTime.Caption = "10/1/2005 - Friday"
        Me.statDateTime.Id = 191
        Me.statDateTime.Name = "statDateTime"
        Me.statDateTime.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'barSystem
        '
        Me.barSystem.BarName = "System"
        Me.barSystem.DockCol = 0
        Me.barSystem.DockRow = 1
        Me.barSystem.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.barSystem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnNewDatabase), New DevExpress.XtraBars.LinkPersistInfo(Me.btnOpenDatabase), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSync), New DevExpress.XtraBars.LinkPersistInfo(Me.btnProperties), New DevExpress.XtraBars.LinkPersistInfo(Me.buttonNewTask, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSearch), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPrint), New DevExpress.XtraBars.LinkPersistInfo(Me.btnAllTasks, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnUnassignedTasks), New DevExpress.XtraBars.LinkPersistInfo(Me.btnCompletedTasks), New DevExpress.XtraBars.LinkPersistInfo(Me.btnUncompletedTasks), New DevExpress.XtraBars.LinkPersistInfo(Me.btnViewTasksDueToday, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnViewTasksNext7Days), New DevExpress.XtraBars.LinkPersistInfo(Me.btnViewTasksNext30Days), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPastDueTasks), New DevExpress.XtraBars.LinkPersistInfo(Me.buttonOptions, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnFeedback), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPurchaseKey, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnActivate, True)})
        Me.barSystem.OptionsBar.AllowQuickCustomization = False
        Me.barSystem.OptionsBar.DisableClose = True
        Me.barSystem.OptionsBar.DrawDragBorder = False
        Me.barSystem.OptionsBar.MultiLine = True
        Me.barSystem.OptionsBar.UseWholeRow = True
        Me.barSystem.Text = "System Toolbar"
        '
        'btnNewDatabase
        '
        Me.btnNewDatabase.Caption = "New"
        Me.btnNewDatabase.Glyph = CType(resources.GetObject("btnNewDatabase.Glyph"), System.Drawing.Image)
        Me.btnNewDatabase.Hint = "New Database"
        Me.btnNewDatabase.Id = 102
        Me.btnNewDatabase.Name = "btnNewDatabase"
        '
        'btnOpenDatabase
        '
        Me.btnOpenDatabase.Caption = "Open"
        Me.btnOpenDatabase.Glyph = CType(resources.GetObject("btnOpenDatabase.Glyph"), System.Drawing.Image)
        Me.btnOpenDatabase.Hint = "Open Database"
        Me.btnOpenDatabase.Id = 101
        Me.btnOpenDatabase.Name = "btnOpenDatabase"
        '
        'btnSync
        '
        Me.btnSync.Caption = "Sync"
        Me.btnSync.Glyph = CType(resources.GetObject("btnSync.Glyph"), System.Drawing.Image)
        Me.btnSync.Hint = "Synchronize Databases"
        Me.btnSync.Id = 120
        Me.btnSync.Name = "btnSync"
        Me.btnSync.Tag = "synch"
        '
        'btnProperties
        '
        Me.btnProperties.Caption = "Properties"
        Me.btnProperties.Glyph = CType(resources.GetObject("btnProperties.Glyph"), System.Drawing.Image)
        Me.btnProperties.Hint = "View Database Properties"
        Me.btnProperties.Id = 147
        Me.btnProperties.Name = "btnProperties"
        '
        'buttonNewTask
        '
        Me.buttonNewTask.Caption = "New"
        Me.buttonNewTask.Glyph = CType(resources.GetObject("buttonNewTask.Glyph"), System.Drawing.Image)
        Me.buttonNewTask.Hint = "New Task"
        Me.buttonNewTask.Id = 52
        Me.buttonNewTask.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N))
        Me.buttonNewTask.Name = "buttonNewTask"
        Me.buttonNewTask.Tag = "newtask"
        '
        'btnSearch
        '
        Me.btnSearch.Caption = "Search"
        Me.btnSearch.Glyph = CType(resources.GetObject("btnSearch.Glyph"), System.Drawing.Image)
        Me.btnSearch.Hint = "Search Tasks"
        Me.btnSearch.Id = 108
        Me.btnSearch.Name = "btnSearch"
        '
        'btnPrint
        '
        Me.btnPrint.Caption = "Print"
        Me.btnPrint.Glyph = CType(resources.GetObject("btnPrint.Glyph"), System.Drawing.Image)
        Me.btnPrint.Hint = "Print"
        Me.btnPrint.Id = 185
        Me.btnPrint.Name = "btnPrint"
        '
        'btnAllTasks
        '
        Me.btnAllTasks.Caption = "All"
        Me.btnAllTasks.Glyph = CType(resources.GetObject("btnAllTasks.Glyph"), System.Drawing.Image)
        Me.btnAllTasks.Hint = "View All Tasks"
        Me.btnAllTasks.Id = 137
        Me.btnAllTasks.Name = "btnAllTasks"
        '
        'btnUnassignedTasks
        '
        Me.btnUnassignedTasks.Caption = "Master List"
        Me.btnUnassignedTasks.Glyph = CType(resources.GetObject("btnUnassignedTasks.Glyph"), System.Drawing.Image)
        Me.btnUnassignedTasks.Hint = "View all Unassigned Tasks"
        Me.btnUnassignedTasks.Id = 138
        Me.btnUnassignedTasks.Name = "btnUnassignedTasks"
        '
        'btnCompletedTasks
        '
        Me.btnCompletedTasks.Caption = "Completed"
        Me.btnCompletedTasks.Glyph = CType(resources.GetObject("btnCompletedTasks.Glyph"), System.Drawing.Image)
        Me.btnCompletedTasks.Hint = "View all Completed Tasks"
        Me.btnCompletedTasks.Id = 139
        Me.btnCompletedTasks.Name = "btnCompletedTasks"
        '
        'btnUncompletedTasks
        '
        Me.btnUncompletedTasks.Caption = "Uncompleted"
        Me.btnUncompletedTasks.Glyph = CType(resources.GetObject("btnUncompletedTasks.Glyph"), System.Drawing.Image)
        Me.btnUncompletedTasks.Hint = "View all Uncompleted Tasks"
        Me.btnUncompletedTasks.Id = 140
        Me.btnUncompletedTasks.Name = "btnUncompletedTasks"
        '
        'btnViewTasksDueToday
        '
        Me.btnViewTasksDueToday.Caption = "Today"
        Me.btnViewTasksDueToday.Glyph = CType(resources.GetObject("btnViewTasksDueToday.Glyph"), System.Drawing.Image)
        Me.btnViewTasksDueToday.Hint = "View Tasks Due Today"
        Me.btnViewTasksDueToday.Id = 149
        Me.btnViewTasksDueToday.Name = "btnViewTasksDueToday"
        '
        'btnViewTasksNext7Days
        '
        Me.btnViewTasksNext7Days.Caption = "7 Days"
        Me.btnViewTasksNext7Days.Glyph = CType(resources.GetObject("btnViewTasksNext7Days.Glyph"), System.Drawing.Image)
        Me.btnViewTasksNext7Days.Hint = "View Tasks Due Next 7 Days"
        Me.btnViewTasksNext7Days.Id = 150
        Me.btnViewTasksNext7Days.Name = "btnViewTasksNext7Days"
        '
        'btnViewTasksNext30Days
        '
        Me.btnViewTasksNext30Days.Caption = "30 Days"
        Me.btnViewTasksNext30Days.Glyph = CType(resources.GetObject("btnViewTasksNext30Days.Glyph"), System.Drawing.Image)
        Me.btnViewTasksNext30Days.Hint = "View Tasks Due Next 30 Days"
        Me.btnViewTasksNext30Days.Id = 151
        Me.btnViewTasksNext30Days.Name = "btnViewTasksNext30Days"
        '
        'btnPastDueTasks
        '
        Me.btnPastDueTasks.Caption = "Past Due"
        Me.btnPastDueTasks.Glyph = CType(resources.GetObject("btnPastDueTasks.Glyph"), System.Drawing.Image)
        Me.btnPastDueTasks.Hint = "View all Tasks Past Due"
        Me.btnPastDueTasks.Id = 148
        Me.btnPastDueTasks.Name = "btnPastDueTasks"
        '
        'buttonOptions
        '
        Me.buttonOptions.Caption = "Options"
        Me.buttonOptions.Glyph = CType(resources.GetObject("buttonOptions.Glyph"), System.Drawing.Image)
        Me.buttonOptions.Hint = "Set Application Options"
        Me.buttonOptions.Id = 51
        Me.buttonOptions.Name = "buttonOptions"
        Me.buttonOptions.Tag = "options"
        '
        'btnFeedback
        '
        Me.btnFeedback.Caption = "Customer Feedback"
        Me.btnFeedback.Glyph = CType(resources.GetObject("btnFeedback.Glyph"), System.Drawing.Image)
        Me.btnFeedback.Hint = "Submit Feedback or Support request"
        Me.btnFeedback.Id = 131
        Me.btnFeedback.Name = "btnFeedback"
        Me.btnFeedback.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'btnPurchaseKey
        '
        Me.btnPurchaseKey.Caption = "Purchase"
        Me.btnPurchaseKey.Glyph = CType(resources.GetObject("btnPurchaseKey.Glyph"), System.Drawing.Image)
        Me.btnPurchaseKey.Hint = "Purchase Product Key from Website"
        Me.btnPurchaseKey.Id = 130
        Me.btnPurchaseKey.Name = "btnPurchaseKey"
        Me.btnPurchaseKey.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'btnActivate
        '
        Me.btnActivate.Caption = "Enter Registration Key"
        Me.btnActivate.Glyph = CType(resources.GetObject("btnActivate.Glyph"), System.Drawing.Image)
        Me.btnActivate.Hint = "Enter Registration Key"
        Me.btnActivate.Id = 144
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "&File"
        Me.BarButtonItem1.Id = 0
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "&Help"
        Me.BarButtonItem2.Id = 1
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "E&xit"
        Me.BarButtonItem3.Id = 2
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'BarSubItem2
        '
        Me.BarSubItem2.Caption = "E&xit"
        Me.BarSubItem2.Id = 4
        Me.BarSubItem2.Name = "BarSubItem2"
        '
        'BarButtonItem8
        '
        Me.BarButtonItem8.Caption = "-"
        Me.BarButtonItem8.Id = 10
        Me.BarButtonItem8.Name = "BarButtonItem8"
        '
        'BarButtonItem9
        '
        Me.BarButtonItem9.Caption = "Open File"
        Me.BarButtonItem9.Hint = "Open File"
        Me.BarButtonItem9.Id = 12
        Me.BarButtonItem9.ImageIndex = 0
        Me.BarButtonItem9.Name = "BarButtonItem9"
        Me.BarButtonItem9.Tag = "openFile"
        '
        'BarButtonItem10
        '
        Me.BarButtonItem10.Caption = "New Task"
        Me.BarButtonItem10.Hint = "New Task"
        Me.BarButtonItem10.Id = 13
        Me.BarButtonItem10.ImageIndex = 4
        Me.BarButtonItem10.Name = "BarButtonItem10"
        Me.BarButtonItem10.Tag = "newTask"
        '
        'BarSubItem5
        '
        Me.BarSubItem5.Caption = "&Task Pane"
        Me.BarSubItem5.Id = 15
        Me.BarSubItem5.Name = "BarSubItem5"
        '
        'BarSubItem6
        '
        Me.BarSubItem6.Caption = "&Start Page"
        Me.BarSubItem6.Id = 17
        Me.BarSubItem6.Name = "BarSubItem6"
        '
        'menuStartPage
        '
        Me.menuStartPage.Caption = "&Start Page"
        Me.menuStartPage.Glyph = CType(resources.GetObject("menuStartPage.Glyph"), System.Drawing.Image)
        Me.menuStartPage.Id = 18
        Me.menuStartPage.Name = "menuStartPage"
        Me.menuStartPage.Tag = "startPage"
        Me.menuStartPage.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'menuWorkArea
        '
        Me.menuWorkArea.Caption = "&Tasks"
        Me.menuWorkArea.Glyph = CType(resources.GetObject("menuWorkArea.Glyph"), System.Drawing.Image)
        Me.menuWorkArea.Id = 19
        Me.menuWorkArea.Name = "menuWorkArea"
        Me.menuWorkArea.Tag = "workArea"
        '
        'menuNewTaskInplace
        '
        Me.menuNewTaskInplace.Caption = "New &Inplace"
        Me.menuNewTaskInplace.Id = 31
        Me.menuNewTaskInplace.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N))
        Me.menuNewTaskInplace.Name = "menuNewTaskInplace"
        '
        'BarSubItem9
        '
        Me.BarSubItem9.Caption = "&Reports"
        Me.BarSubItem9.Id = 33
        Me.BarSubItem9.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem10)})
        Me.BarSubItem9.Name = "BarSubItem9"
        '
        'BarSubItem10
        '
        Me.BarSubItem10.Caption = "&Tasks"
        Me.BarSubItem10.Glyph = CType(resources.GetObject("BarSubItem10.Glyph"), System.Drawing.Image)
        Me.BarSubItem10.Id = 134
        Me.BarSubItem10.Name = "BarSubItem10"
        '
        'buttonToday
        '
        Me.buttonToday.AllowAllUp = True
        Me.buttonToday.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.buttonToday.Caption = "Today"
        Me.buttonToday.Enabled = False
        Me.buttonToday.Id = 39
        Me.buttonToday.ImageIndex = 5
        Me.buttonToday.Name = "buttonToday"
        Me.buttonToday.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.buttonToday.Tag = "today"
        '
        'buttonWeek
        '
        Me.buttonWeek.AllowAllUp = True
        Me.buttonWeek.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.buttonWeek.Caption = "Week"
        Me.buttonWeek.Enabled = False
        Me.buttonWeek.Id = 40
        Me.buttonWeek.ImageIndex = 7
        Me.buttonWeek.Name = "buttonWeek"
        Me.buttonWeek.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.buttonWeek.Tag = "week"
        '
        'buttonWorkWeek
        '
        Me.buttonWorkWeek.AllowAllUp = True
        Me.buttonWorkWeek.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.buttonWorkWeek.Caption = "Work Week"
        Me.buttonWorkWeek.Enabled = False
        Me.buttonWorkWeek.Id = 41
        Me.buttonWorkWeek.ImageIndex = 6
        Me.buttonWorkWeek.Name = "buttonWorkWeek"
        Me.buttonWorkWeek.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.buttonWorkWeek.Tag = "workweek"
        '
        'buttonMonth
        '
        Me.buttonMonth.AllowAllUp = True
        Me.buttonMonth.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.buttonMonth.Caption = "Month"
        Me.buttonMonth.Enabled = False
        Me.buttonMonth.Id = 42
        Me.buttonMonth.ImageIndex = 8
        Me.buttonMonth.Name = "buttonMonth"
        Me.buttonMonth.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.buttonMonth.Tag = "month"
        '
        'buttonShowAll
        '
        Me.buttonShowAll.AllowAllUp = True
        Me.buttonShowAll.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.buttonShowAll.Caption = "Show All"
        Me.buttonShowAll.Enabled = False
        Me.buttonShowAll.Id = 43
        Me.buttonShowAll.ImageIndex = 13
        Me.buttonShowAll.Name = "buttonShowAll"
        Me.buttonShowAll.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.buttonShowAll.Tag = "showalltasks"
        '
        'BarButtonItem13
        '
        Me.BarButtonItem13.Caption = "Open From &File..."
        Me.BarButtonItem13.Glyph = CType(resources.GetObject("BarButtonItem13.Glyph"), System.Drawing.Image)
        Me.BarButtonItem13.Id = 44
        Me.BarButtonItem13.Name = "BarButtonItem13"
        Me.BarButtonItem13.Tag = "openfile"
        Me.BarButtonItem13.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'buttonMain
        '
        Me.buttonMain.AllowAllUp = True
        Me.buttonMain.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.buttonMain.Caption = "Main"
        Me.buttonMain.Enabled = False
        Me.buttonMain.Id = 45
        Me.buttonMain.ImageIndex = 14
        Me.buttonMain.Name = "buttonMain"
        Me.buttonMain.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.buttonMain.Tag = "maintasks"
        '
        'buttonOverdue
        '
        Me.buttonOverdue.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.buttonOverdue.Caption = "Overdue"
        Me.buttonOverdue.Enabled = False
        Me.buttonOverdue.Id = 47
        Me.buttonOverdue.ImageIndex = 15
        Me.buttonOverdue.Name = "buttonOverdue"
        Me.buttonOverdue.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.buttonOverdue.Tag = "overdue"
        '
        'menuMoveFolderTo
        '
        Me.menuMoveFolderTo.Caption = "&Move to Folder..."
        Me.menuMoveFolderTo.Id = 58
        Me.menuMoveFolderTo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.M))
        Me.menuMoveFolderTo.Name = "menuMoveFolderTo"
        Me.menuMoveFolderTo.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'menuCopyFolderTo
        '
        Me.menuCopyFolderTo.Caption = "C&opy to Folder..."
        Me.menuCopyFolderTo.Id = 59
        Me.menuCopyFolderTo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.C))
        Me.menuCopyFolderTo.Name = "menuCopyFolderTo"
        Me.menuCopyFolderTo.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'buttonSkin
        '
        Me.buttonSkin.ActAsDropDown = True
        Me.buttonSkin.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.buttonSkin.Caption = "Skin"
        Me.buttonSkin.Glyph = CType(resources.GetObject("buttonSkin.Glyph"), System.Drawing.Image)
        Me.buttonSkin.Id = 70
        Me.buttonSkin.Name = "buttonSkin"
        Me.buttonSkin.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.buttonSkin.Tag = "skin"
        '
        'skinCaramel
        '
        Me.skinCaramel.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.skinCaramel.Caption = "&Caramel"
        Me.skinCaramel.GroupIndex = 1
        Me.skinCaramel.Id = 71
        Me.skinCaramel.Name = "skinCaramel"
        '
        'skinAsphalt
        '
        Me.skinAsphalt.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.skinAsphalt.Caption = "&Asphalt World"
        Me.skinAsphalt.GroupIndex = 1
        Me.skinAsphalt.Id = 72
        Me.skinAsphalt.Name = "skinAsphalt"
        '
        'skinLiquidSky
        '
        Me.skinLiquidSky.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.skinLiquidSky.Caption = "&Liquid Sky"
        Me.skinLiquidSky.GroupIndex = 1
        Me.skinLiquidSky.Id = 73
        Me.skinLiquidSky.Name = "skinLiquidSky"
        '
        'skinCoffee
        '
        Me.skinCoffee.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.skinCoffee.Caption = "C&offee"
        Me.skinCoffee.GroupIndex = 1
        Me.skinCoffee.Id = 74
        Me.skinCoffee.Name = "skinCoffee"
        '
        'skinStardust
        '
        Me.skinStardust.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.skinStardust.Caption = "&Stardust"
        Me.skinStardust.GroupIndex = 1
        Me.skinStardust.Id = 75
        Me.skinStardust.Name = "skinStardust"
        '
        'skinGlassOceans
        '
        Me.skinGlassOceans.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.skinGlassOceans.Caption = "&Glass Oceans"
        Me.skinGlassOceans.GroupIndex = 1
        Me.skinGlassOceans.Id = 76
        Me.skinGlassOceans.Name = "skinGlassOceans"
        '
        'skinFlat
        '
        Me.skinFlat.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.skinFlat.Caption = "&Flat"
        Me.skinFlat.GroupIndex = 1
        Me.skinFlat.Id = 77
        Me.skinFlat.Name = "skinFlat"
        '
        'skinUltraFlat
        '
        Me.skinUltraFlat.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.skinUltraFlat.Caption = "&Ultra Flat"
        Me.skinUltraFlat.GroupIndex = 1
        Me.skinUltraFlat.Id = 78
        Me.skinUltraFlat.Name = "skinUltraFlat"
        '
        'skin3D
        '
        Me.skin3D.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.skin3D.Caption = "&3-D"
        Me.skin3D.GroupIndex = 1
        Me.skin3D.Id = 79
        Me.skin3D.Name = "skin3D"
        '
        'skinOffice2003
        '
        Me.skinOffice2003.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.skinOffice2003.Caption = "&Office 2003"
        Me.skinOffice2003.GroupIndex = 1
        Me.skinOffice2003.Id = 80
        Me.skinOffice2003.Name = "skinOffice2003"
        '
        'skinWindowsXPTheme
        '
        Me.skinWindowsXPTheme.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.skinWindowsXPTheme.Caption = "&Windows XP Theme"
        Me.skinWindowsXPTheme.GroupIndex = 1
        Me.skinWindowsXPTheme.Id = 81
        Me.skinWindowsXPTheme.Name = "skinWindowsXPTheme"
        '
        'BarSubItem8
        '
        Me.BarSubItem8.Caption = "&Learn About"
        Me.BarSubItem8.Id = 83
        Me.BarSubItem8.Name = "BarSubItem8"
        '
        'BarButtonItem33
        '
        Me.BarButtonItem33.Caption = "&Folders..."
        Me.BarButtonItem33.Id = 84
        Me.BarButtonItem33.Name = "BarButtonItem33"
        Me.BarButtonItem33.Tag = "info_Folders"
        '
        'menuInfoTasks
        '
        Me.menuInfoTasks.Caption = "&Tasks..."
        Me.menuInfoTasks.Id = 86
        Me.menuInfoTasks.Name = "menuInfoTasks"
        Me.menuInfoTasks.Tag = "info_Tasks"
        '
        'BarSubItem11
        '
        Me.BarSubItem11.Id = 99
        Me.BarSubItem11.Name = "BarSubItem11"
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "Sync"
        Me.BarButtonItem4.Id = 119
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'BarButtonItem5
        '
        Me.BarButtonItem5.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.BarButtonItem5.Caption = "Asphalt World"
        Me.BarButtonItem5.Id = 158
        Me.BarButtonItem5.Name = "BarButtonItem5"
        Me.BarButtonItem5.Tag = 1
        '
        'BarButtonItem19
        '
        Me.BarButtonItem19.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.BarButtonItem19.Caption = "Liquid Sky"
        Me.BarButtonItem19.Id = 159
        Me.BarButtonItem19.Name = "BarButtonItem19"
        Me.BarButtonItem19.Tag = 2
        '
        'BarButtonItem20
        '
        Me.BarButtonItem20.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.BarButtonItem20.Caption = "Coffee"
        Me.BarButtonItem20.Id = 160
        Me.BarButtonItem20.Name = "BarButtonItem20"
        Me.BarButtonItem20.Tag = 3
        '
        'BarButtonItem21
        '
        Me.BarButtonItem21.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.BarButtonItem21.Caption = "Stardust"
        Me.BarButtonItem21.Id = 161
        Me.BarButtonItem21.Name = "BarButtonItem21"
        Me.BarButtonItem21.Tag = 4
        '
        'BarButtonItem22
        '
        Me.BarButtonItem22.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.BarButtonItem22.Caption = "Glass Oceans"
        Me.BarButtonItem22.Id = 162
        Me.BarButtonItem22.Name = "BarButtonItem22"
        Me.BarButtonItem22.Tag = 5
        '
        'BarButtonItem23
        '
        Me.BarButtonItem23.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.BarButtonItem23.Caption = "Office XP"
        Me.BarButtonItem23.Id = 163
        Me.BarButtonItem23.Name = "BarButtonItem23"
        Me.BarButtonItem23.Tag = 6
        '
        'BarButtonItem24
        '
        Me.BarButtonItem24.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.BarButtonItem24.Caption = "Office 2000"
        Me.BarButtonItem24.Id = 164
        Me.BarButtonItem24.Name = "BarButtonItem24"
        Me.BarButtonItem24.Tag = 7
        '
        'BarButtonItem25
        '
        Me.BarButtonItem25.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.BarButtonItem25.Caption = "Windows XP"
        Me.BarButtonItem25.Id = 165
        Me.BarButtonItem25.Name = "BarButtonItem25"
        Me.BarButtonItem25.Tag = 8
        '
        'BarButtonItem26
        '
        Me.BarButtonItem26.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.BarButtonItem26.Caption = "Office 2003"
        Me.BarButtonItem26.Id = 166
        Me.BarButtonItem26.Name = "BarButtonItem26"
        Me.BarButtonItem26.Tag = 9
        '
        'BarButtonItem29
        '
        Me.BarButtonItem29.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.BarButtonItem29.Caption = "Money Twins"
        Me.BarButtonItem29.Id = 173
        Me.BarButtonItem29.Name = "BarButtonItem29"
        Me.BarButtonItem29.Tag = 10
        '
        'BarSubItem13
        '
        Me.BarSubItem13.Caption = "Toolbars"
        Me.BarSubItem13.Id = 180
        Me.BarSubItem13.Name = "BarSubItem13"
        '
        'BarButtonItem27
        '
        Me.BarButtonItem27.Caption = "Task"
        Me.BarButtonItem27.Id = 181
        Me.BarButtonItem27.Name = "BarButtonItem27"
        '
        'BarSubItem14
        '
        Me.BarSubItem14.Caption = "BarSubItem14"
        Me.BarSubItem14.Id = 183
        Me.BarSubItem14.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem31)})
        Me.BarSubItem14.Name = "BarSubItem14"
        '
        'BarButtonItem31
        '
        Me.BarButtonItem31.Caption = "BarButtonItem31"
        Me.BarButtonItem31.Id = 184
        Me.BarButtonItem31.Name = "BarButtonItem31"
        '
        'popupOutlookImport
        '
        Me.popupOutlookImport.Caption = "Import"
        Me.popupOutlookImport.Id = 192
        Me.popupOutlookImport.Name = "popupOutlookImport"
        '
        'BarButtonItem32
        '
        Me.BarButtonItem32.Caption = "BarButtonItem32"
        Me.BarButtonItem32.Id = 195
        Me.BarButtonItem32.Name = "BarButtonItem32"
        '
        'toolTipController1
        '
        Me.toolTipController1.AutoPopDelay = 2000
        '
        'WorkArea1
        '
        Me.WorkArea1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WorkArea1.Location = New System.Drawing.Point(588, 156)
        Me.WorkArea1.Name = "WorkArea1"
        Me.WorkArea1.Size = New System.Drawing.Size(276, 192)
        Me.WorkArea1.TabIndex = 0
        '
        'imgListCategory
        '
        Me.imgListCategory.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgListCategory.ImageStream = CType(resources.GetObject("imgListCategory.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListCategory.TransparentColor = System.Drawing.Color.Transparent
        '
        'saveFileDialog1
        '
        Me.saveFileDialog1.DefaultExt = "tpt"
        Me.saveFileDialog1.Filter = "TaskPilot Database (*.tpt)|*.tpt|All Files (*.*)|*.*"
        Me.saveFileDialog1.Title = "New TaskPilot Database"
        '
        'tmrDBFinisher
        '
        Me.tmrDBFinisher.Interval = 500
        '
        'shellPop
        '
        Me.shellPop.AnimationStyle = SkySoftware.ShellObjects.AnimStyles.Direction_AutoSearch
        Me.shellPop.AnimTime = 700
        Me.shellPop.TextColor = System.Drawing.Color.FromArgb(0, 84, 227)
        Me.shellPop.TextFontSize = 9
        Me.shellPop.VisualStyle = SkySoftware.ShellObjects.VisualStyles.Rounded
        '
        'tmrPasswordFocus
        '
        Me.tmrPasswordFocus.Interval = 500
        '
        'tmrUpdateChecker
        '
        Me.tmrUpdateChecker.AutoReset = False
        Me.tmrUpdateChecker.Interval = 60000
        Me.tmrUpdateChecker.SynchronizingObject = Me
        '
        'tmrDateTimer
        '
        Me.tmrDateTimer.Enabled = True
        Me.tmrDateTimer.Interval = 500
        Me.tmrDateTimer.SynchronizingObject = Me
        '
        'tmrOutlookReaderLoader
        '
        Me.tmrOutlookReaderLoader.AutoReset = False
        Me.tmrOutlookReaderLoader.Enabled = True
        Me.tmrOutlookReaderLoader.SynchronizingObject = Me
        '
        'tmrReminder
        '
        Me.tmrReminder.Enabled = True
        Me.tmrReminder.Interval = 60000
        Me.tmrReminder.SynchronizingObject = Me
        '
        'tmrSplashCloser
        '
        Me.tmrSplashCloser.Interval = 3000
        '
        'imgLargeIcons
        '
        Me.imgLargeIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.imgLargeIcons.ImageSize = New System.Drawing.Size(32, 32)
        Me.imgLargeIcons.ImageStream = CType(resources.GetObject("imgLargeIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgLargeIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'tmrDBBackup
        '
        Me.tmrDBBackup.Interval = 2000
        Me.tmrDBBackup.SynchronizingObject = Me
        '
        'MainForm
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(1028, 650)
        Me.Controls.Add(Me.passwordContainer)
        Me.Controls.Add(Me.WorkArea1)
        Me.Controls.Add(Me.panelContainer1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = False
        Me.Name = "MainForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "TaskPilot"

        CType(Me.dockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barAndDockingController1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelContainer1.ResumeLayout(False)
        Me.dockSystemFolders.ResumeLayout(False)
        Me.ControlContainer3.ResumeLayout(False)
        Me.dockFolders.ResumeLayout(False)
        Me.ControlContainer1.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.passwordContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.passwordContainer.ResumeLayout(False)
        CType(Me.tabPassword, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPassword.ResumeLayout(False)
        Me.tabAssignPassword.ResumeLayout(False)
        CType(Me.txtPasswordVerify.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabChangePassword.ResumeLayout(False)
        CType(Me.txtChangePasswordNewPasswordVerify.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChangePasswordNewPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChangePasswordCurrent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabRemovePassword.ResumeLayout(False)
        CType(Me.txtCurrentPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmrUpdateChecker, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmrDateTimer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmrOutlookReaderLoader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmrReminder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmrDBBackup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

#End Region
End Class
