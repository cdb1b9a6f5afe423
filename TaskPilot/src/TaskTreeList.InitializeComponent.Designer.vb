Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraEditors
Imports SkySoftware.ShellObjects

Partial Public Class TaskTreeList
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TaskTreeList))
        Me.treeList1 = New DevExpress.XtraTreeList.TreeList()
        Me.treeListIcons = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.checkEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.treeListFolder = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.treeListFolderPath = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.treeListName = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.treeListPriority = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.priorityEditor = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.imgPriority = New System.Windows.Forms.ImageList(Me.components)
        Me.treeListDueDate = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.duedateEditor = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.treeListStartDate = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.treeListTimeToComplete = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.treeListCompleted = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.treeListPercent = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.treeListCreated = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.treeListCategory = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.categoryCombo = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.treeListIimportance = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.importanceCombo = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.treeListReminder = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.treeListOwner = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.OwnerCombo = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.treeListStatus = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.StatusCombo = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.treeListModified = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.imgTreeColumns = New System.Windows.Forms.ImageList(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager()
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.statusTasks = New DevExpress.XtraBars.BarStaticItem()
        Me.statSelected = New DevExpress.XtraBars.BarStaticItem()
        Me.statusInfo = New DevExpress.XtraBars.BarStaticItem()
        Me.statInfo = New DevExpress.XtraBars.BarStaticItem()
        Me.statFilter = New DevExpress.XtraBars.BarStaticItem()
        Me.statHidden = New DevExpress.XtraBars.BarStaticItem()
        Me.Toolbar = New DevExpress.XtraBars.Bar()
        Me.tbtnNewTask = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnNewSubTask = New DevExpress.XtraBars.BarButtonItem()
        Me.btnEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnExpand = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnCollapse = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnLevelUp = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnLevelDown = New DevExpress.XtraBars.BarButtonItem()
        Me.btnRaisePriority = New DevExpress.XtraBars.BarButtonItem()
        Me.btnLowerPriority = New DevExpress.XtraBars.BarButtonItem()
        Me.btnPercentUp = New DevExpress.XtraBars.BarButtonItem()
        Me.btnPercentDown = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnBestFit = New DevExpress.XtraBars.BarButtonItem()
        Me.btnRefresh = New DevExpress.XtraBars.BarButtonItem()
        Me.btnGoto = New DevExpress.XtraBars.BarButtonItem()
        Me.btnPrioritize = New DevExpress.XtraBars.BarButtonItem()
        Me.btnExportOutlook = New DevExpress.XtraBars.BarButtonItem()
        Me.btnImportOutlookTasks = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnBackgroundColor = New DevExpress.XtraBars.BarButtonItem()
        Me.popupContainerBackcolor = New DevExpress.XtraBars.PopupControlContainer()
        Me.cmdCloseColor2 = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDefaultColor2 = New DevExpress.XtraEditors.SimpleButton()
        Me.colorPicker2 = New ColorPicker()
        Me.tbtnFontColor = New DevExpress.XtraBars.BarButtonItem()
        Me.popupContainerForecolor = New DevExpress.XtraBars.PopupControlContainer()
        Me.cmdCloseColor1 = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDefaultColor1 = New DevExpress.XtraEditors.SimpleButton()
        Me.colorPicker1 = New ColorPicker()
        Me.tbtnBold = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnItalic = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnNormal = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnColumnIndicator = New DevExpress.XtraBars.BarButtonItem()
        Me.puOptions = New DevExpress.XtraBars.PopupMenu()
        Me.menuOptionsRowIndicators = New DevExpress.XtraBars.BarButtonItem()
        Me.menuOptionsInPlaceEditing = New DevExpress.XtraBars.BarButtonItem()
        Me.menuOptionsButtonCaptions = New DevExpress.XtraBars.BarButtonItem()
        Me.menuOptionsPreview = New DevExpress.XtraBars.BarSubItem()
        Me.menuPreviewDescription = New DevExpress.XtraBars.BarCheckItem()
        Me.menuPreviewNotes = New DevExpress.XtraBars.BarCheckItem()
        Me.menuPreviewHide = New DevExpress.XtraBars.BarCheckItem()
        Me.tbtnColumns = New DevExpress.XtraBars.BarButtonItem()
        Me.puColumns = New DevExpress.XtraBars.PopupMenu()
        Me.btnProperties = New DevExpress.XtraBars.BarButtonItem()
        Me.popupProperties = New DevExpress.XtraBars.PopupControlContainer()
        Me.colorFontColor = New DevExpress.XtraEditors.ColorEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFont = New DevExpress.XtraEditors.ButtonEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdCloseColors = New DevExpress.XtraEditors.SimpleButton()
        Me.colorPropFolders = New DevExpress.XtraEditors.ColorEdit()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnSummary = New DevExpress.XtraBars.BarCheckItem()
        Me.btnCategoryCombo = New DevExpress.XtraBars.BarEditItem()
        Me.categoryToolbarCombo = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.btnOwnerCombo = New DevExpress.XtraBars.BarEditItem()
        Me.ownerToolbarCombo = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.btnStatusCombo = New DevExpress.XtraBars.BarEditItem()
        Me.statusToolbarCombo = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.btnPriorityCombo = New DevExpress.XtraBars.BarEditItem()
        Me.priorityToolbarCombo = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.btnPercentCombo = New DevExpress.XtraBars.BarEditItem()
        Me.percentToolbarCombo = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.btnShowFilter = New DevExpress.XtraBars.BarCheckItem()
        Me.btnFilter = New DevExpress.XtraBars.BarEditItem()
        Me.containerEditFilter = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit()
        Me.popupContainerControlFilter = New DevExpress.XtraEditors.PopupContainerControl()
        Me.lblLabel2 = New System.Windows.Forms.Label()
        Me.cboCompletedFilter = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblLabel1 = New System.Windows.Forms.Label()
        Me.cmdCancelFilter = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdClearFilter = New DevExpress.XtraEditors.SimpleButton()
        Me.cboPriority = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.priorityImages = New System.Windows.Forms.ImageList(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.dockManager1 = New DevExpress.XtraBars.Docking.DockManager()
        Me.hideContainerRight = New DevExpress.XtraBars.Docking.AutoHideContainer()
        Me.dockDateRange = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.dateNavigator1 = New DevExpress.XtraScheduler.DateNavigator()
        Me._ReminderDates = New DevExpress.XtraScheduler.SchedulerControl()
        Me._ReminderStorage = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.pnlDates = New DevExpress.XtraEditors.PanelControl()
        Me.cboDateType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmdViewTasksByDateRange = New DevExpress.XtraEditors.SimpleButton()
        Me.dockTabImages = New System.Windows.Forms.ImageList(Me.components)
        Me.imgOutlook = New System.Windows.Forms.ImageList(Me.components)
        Me.statusMode = New DevExpress.XtraBars.BarStaticItem()
        Me.menuGridNewTask = New DevExpress.XtraBars.BarButtonItem()
        Me.menuGridNewSubtask = New DevExpress.XtraBars.BarButtonItem()
        Me.menuGridEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.menuGridDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.menuGridClearFormatting = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnPreview = New DevExpress.XtraBars.BarButtonItem()
        Me.menuGridBold = New DevExpress.XtraBars.BarButtonItem()
        Me.menuGridItalic = New DevExpress.XtraBars.BarButtonItem()
        Me.menuGridMoveTo = New DevExpress.XtraBars.BarButtonItem()
        Me.menuGridCopyTo = New DevExpress.XtraBars.BarButtonItem()
        Me.menuGridExpandAllSubTasks = New DevExpress.XtraBars.BarButtonItem()
        Me.menuGridCollapseAllSubTasks = New DevExpress.XtraBars.BarButtonItem()
        Me.menuGridExpandAll = New DevExpress.XtraBars.BarButtonItem()
        Me.menuGridCollapseAll = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.menuChangeIcon = New DevExpress.XtraBars.BarButtonItem()
        Me.iconContainer = New DevExpress.XtraBars.PopupControlContainer()
        Me.iconPicker1 = New IconPicker()
        Me.defaultIconMenu = New DevExpress.XtraBars.BarButtonItem()
        Me.fontColorMenu = New DevExpress.XtraBars.BarButtonItem()
        Me.backGroundColorMenu = New DevExpress.XtraBars.BarButtonItem()
        Me.menuRaisePriority = New DevExpress.XtraBars.BarButtonItem()
        Me.menuLowerPriority = New DevExpress.XtraBars.BarButtonItem()
        Me.menuOutdent = New DevExpress.XtraBars.BarButtonItem()
        Me.menuIndent = New DevExpress.XtraBars.BarButtonItem()
        Me.menuPercentUp = New DevExpress.XtraBars.BarButtonItem()
        Me.menuPercentDown = New DevExpress.XtraBars.BarButtonItem()
        Me.menuPercent100 = New DevExpress.XtraBars.BarButtonItem()
        Me.menuPercent0 = New DevExpress.XtraBars.BarButtonItem()
        Me.menuPercent10 = New DevExpress.XtraBars.BarButtonItem()
        Me.menuPercent20 = New DevExpress.XtraBars.BarButtonItem()
        Me.menuPercent30 = New DevExpress.XtraBars.BarButtonItem()
        Me.menuPercent40 = New DevExpress.XtraBars.BarButtonItem()
        Me.menuPercent50 = New DevExpress.XtraBars.BarButtonItem()
        Me.menuPercent60 = New DevExpress.XtraBars.BarButtonItem()
        Me.menuPercent70 = New DevExpress.XtraBars.BarButtonItem()
        Me.menuPercent80 = New DevExpress.XtraBars.BarButtonItem()
        Me.menuPercent90 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarCheckItem1 = New DevExpress.XtraBars.BarCheckItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.menuSelectAll = New DevExpress.XtraBars.BarButtonItem()
        Me.menuSetPriorityNone = New DevExpress.XtraBars.BarButtonItem()
        Me.menuSetPriorityLow = New DevExpress.XtraBars.BarButtonItem()
        Me.menuSetPriorityHigh = New DevExpress.XtraBars.BarButtonItem()
        Me.menuSetPriorityNormal = New DevExpress.XtraBars.BarButtonItem()
        Me.menuSetPriorityUrgent = New DevExpress.XtraBars.BarButtonItem()
        Me.menuSetPriority = New DevExpress.XtraBars.BarSubItem()
        Me.popupDueDate = New DevExpress.XtraBars.BarSubItem()
        Me.menuDueDateNone = New DevExpress.XtraBars.BarButtonItem()
        Me.popupDueToday = New DevExpress.XtraBars.BarButtonItem()
        Me.popupDueTomorrow = New DevExpress.XtraBars.BarButtonItem()
        Me.popupDueDayAfterTomorrow = New DevExpress.XtraBars.BarButtonItem()
        Me.popupDueUpcomingFriday = New DevExpress.XtraBars.BarButtonItem()
        Me.popupDueNextMonday = New DevExpress.XtraBars.BarButtonItem()
        Me.popupDueOneWeek = New DevExpress.XtraBars.BarButtonItem()
        Me.popupDueTwoWeeks = New DevExpress.XtraBars.BarButtonItem()
        Me.popupDueLastDayOfMonth = New DevExpress.XtraBars.BarButtonItem()
        Me.popupDueFirstDayOfNextMonth = New DevExpress.XtraBars.BarButtonItem()
        Me.popupDueOneMonth = New DevExpress.XtraBars.BarButtonItem()
        Me.popupDueTwoMonths = New DevExpress.XtraBars.BarButtonItem()
        Me.popupDueThreeMonths = New DevExpress.XtraBars.BarButtonItem()
        Me.popupDueLastDayOfThisYear = New DevExpress.XtraBars.BarButtonItem()
        Me.popupDueOneYearFromToday = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem20 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem7 = New DevExpress.XtraBars.BarButtonItem()
        Me.menuCompleted = New DevExpress.XtraBars.BarSubItem()
        Me.menuUncomplete = New DevExpress.XtraBars.BarButtonItem()
        Me.menuCompletedToday = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem8 = New DevExpress.XtraBars.BarButtonItem()
        Me.popupPercentCompleteMain = New DevExpress.XtraBars.BarSubItem()
        Me.popupCategory = New DevExpress.XtraBars.BarSubItem()
        Me.popupCatCustom = New DevExpress.XtraBars.BarButtonItem()
        Me.popupOwner = New DevExpress.XtraBars.BarSubItem()
        Me.popupStatus = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem()
        Me.popupCreateNextRecurringTask = New DevExpress.XtraBars.BarButtonItem()
        Me.popupColumnEdit_SortAsc = New DevExpress.XtraBars.BarButtonItem()
        Me.popupColumnEdit_SortDesc = New DevExpress.XtraBars.BarButtonItem()
        Me.popupColumnEdit_ColumnChooser = New DevExpress.XtraBars.BarButtonItem()
        Me.popupColumnEdit_BestFit = New DevExpress.XtraBars.BarButtonItem()
        Me.popupColumnEdit_BestFitAll = New DevExpress.XtraBars.BarButtonItem()
        Me.popupColumnEdit_Hide = New DevExpress.XtraBars.BarButtonItem()
        Me.popupColumnEdit_KeepLayout = New DevExpress.XtraBars.BarButtonItem()
        Me.popupColumnEdit_SaveLayoutToDatabase = New DevExpress.XtraBars.BarButtonItem()
        Me.popupColumnEdit_Rename = New DevExpress.XtraBars.BarEditItem()
        Me.columnCaptionEdit = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.popupGoTo = New DevExpress.XtraBars.BarButtonItem()
        Me.RepositoryItemColorEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemColorEdit()
        Me.RepositoryItemColorEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemColorEdit()
        Me.RepositoryItemPopupContainerEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.textEditorNotes = New TextEditor()
        Me.textEditorDescription = New TextEditor()
        Me.documentEditor1 = New DocumentEditor()
        Me.imgImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.puGrid = New DevExpress.XtraBars.PopupMenu()
        Me.CategoryImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.pnlQuickAdd = New DevExpress.XtraEditors.PanelControl()
        Me.pnlListRecursively = New System.Windows.Forms.Panel()
        Me.chkListRecursively = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSubTask = New DevExpress.XtraEditors.CheckEdit()
        Me.dtQuickAdd = New DevExpress.XtraEditors.DateEdit()
        Me.txtQuickAdd = New DevExpress.XtraEditors.TextEdit()
        Me.pnlNotice = New System.Windows.Forms.Panel()
        Me.lblLabel3 = New System.Windows.Forms.Label()
        Me.colorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.fontDialog1 = New System.Windows.Forms.FontDialog()
        Me.tmrCalendarDates = New System.Timers.Timer()
        Me.OwnerImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.statusImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.puColumnEdit = New DevExpress.XtraBars.PopupMenu()
        Me.pnlTree = New System.Windows.Forms.Panel()
        Me.pnlCustomLayout = New System.Windows.Forms.Panel()
        Me.lblCustomColumns = New System.Windows.Forms.Label()
        Me.barFormat = New DevExpress.XtraBars.Bar()
        Me.tabTaskDetails = New DevExpress.XtraTab.XtraTabControl()
        Me.tabNotes = New DevExpress.XtraTab.XtraTabPage()
        Me.tabDescription = New DevExpress.XtraTab.XtraTabPage()
        Me.tabAttachments = New DevExpress.XtraTab.XtraTabPage()
        Me.tabLinks = New DevExpress.XtraTab.XtraTabPage()
        Me.tabMain = New DevExpress.XtraTab.XtraTabControl()
        Me.tabTreeView = New DevExpress.XtraTab.XtraTabPage()
        Me.tabCalendar = New DevExpress.XtraTab.XtraTabPage()
        Me.cal = New DevExpress.XtraScheduler.SchedulerControl()
        Me.calStorage = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.dateNavDaily = New DevExpress.XtraScheduler.DateNavigator()
        Me.splitterControl1 = New DevExpress.XtraEditors.SplitterControl()
        Me.groupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.pnlCalMain = New System.Windows.Forms.Panel()
        Me.pnlCalMonth = New System.Windows.Forms.Panel()
        Me.chkCompressWeekEnd = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowWeekend = New DevExpress.XtraEditors.CheckEdit()
        Me.lblWeeksCount = New System.Windows.Forms.Label()
        Me.spinWeekCount = New DevExpress.XtraEditors.SpinEdit()
        Me.pnlCalWorkWeek = New System.Windows.Forms.Panel()
        Me.chkWorkWeekWorkTimeOnly = New DevExpress.XtraEditors.CheckEdit()
        Me.weekDaysCheckEdit1 = New DevExpress.XtraScheduler.UI.WeekDaysCheckEdit()
        Me.pnlCalWeek = New System.Windows.Forms.Panel()
        Me.pnlCalDaily = New System.Windows.Forms.Panel()
        Me.chkShowWorkTimeOnly = New DevExpress.XtraEditors.CheckEdit()
        Me.lblDaysCount = New System.Windows.Forms.Label()
        Me.spinDaysCount = New DevExpress.XtraEditors.SpinEdit()
        Me.pnlCalLeft = New System.Windows.Forms.Panel()
        Me.lblLabel4 = New System.Windows.Forms.Label()
        Me.cboCalViewType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmdCalToday = New DevExpress.XtraEditors.SimpleButton()
        Me.TabChange_TEMP = New System.Timers.Timer()
        Me.splitterDetails = New DevExpress.XtraEditors.SplitterControl()
        CType(Me.treeList1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.checkEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.priorityEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.duedateEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.categoryCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.importanceCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OwnerCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupContainerBackcolor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.popupContainerBackcolor.SuspendLayout()
        CType(Me.popupContainerForecolor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.popupContainerForecolor.SuspendLayout()
        CType(Me.puOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.puColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.popupProperties.SuspendLayout()
        CType(Me.colorFontColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFont.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.colorPropFolders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.categoryToolbarCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ownerToolbarCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.statusToolbarCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.priorityToolbarCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.percentToolbarCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.containerEditFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupContainerControlFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.popupContainerControlFilter.SuspendLayout()
        CType(Me.cboCompletedFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPriority.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.hideContainerRight.SuspendLayout()
        Me.dockDateRange.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        CType(Me.dateNavigator1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._ReminderDates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._ReminderStorage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlDates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDates.SuspendLayout()
        CType(Me.cboDateType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iconContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.iconContainer.SuspendLayout()
        CType(Me.columnCaptionEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemColorEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemColorEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPopupContainerEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.puGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlQuickAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlQuickAdd.SuspendLayout()
        Me.pnlListRecursively.SuspendLayout()
        CType(Me.chkListRecursively.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubTask.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtQuickAdd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtQuickAdd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNotice.SuspendLayout()
        CType(Me.tmrCalendarDates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.puColumnEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTree.SuspendLayout()
        Me.pnlCustomLayout.SuspendLayout()
        CType(Me.tabTaskDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabTaskDetails.SuspendLayout()
        Me.tabNotes.SuspendLayout()
        Me.tabDescription.SuspendLayout()
        Me.tabAttachments.SuspendLayout()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.tabCalendar.SuspendLayout()
        CType(Me.cal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.calStorage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dateNavDaily, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.groupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCalMain.SuspendLayout()
        Me.pnlCalMonth.SuspendLayout()
        CType(Me.chkCompressWeekEnd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowWeekend.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spinWeekCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCalWorkWeek.SuspendLayout()
        CType(Me.chkWorkWeekWorkTimeOnly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.weekDaysCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCalDaily.SuspendLayout()
        CType(Me.chkShowWorkTimeOnly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spinDaysCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCalLeft.SuspendLayout()
        CType(Me.cboCalViewType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabChange_TEMP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'treeList1
        '
        Me.treeList1.Appearance.Empty.BackColor = System.Drawing.SystemColors.Window
        Me.treeList1.Appearance.Empty.Options.UseBackColor = True
        Me.treeList1.Appearance.EvenRow.BackColor = System.Drawing.SystemColors.Window
        Me.treeList1.Appearance.EvenRow.Options.UseBackColor = True
        Me.treeList1.Appearance.OddRow.BackColor = System.Drawing.SystemColors.Window
        Me.treeList1.Appearance.OddRow.Options.UseBackColor = True
        Me.treeList1.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.treeListIcons, Me.treeListFolder, Me.treeListFolderPath, Me.treeListName, Me.treeListPriority, Me.treeListDueDate, Me.treeListStartDate, Me.treeListTimeToComplete, Me.treeListCompleted, Me.treeListPercent, Me.treeListCreated, Me.treeListCategory, Me.treeListIimportance, Me.treeListReminder, Me.treeListOwner, Me.treeListStatus, Me.treeListModified})
        Me.treeList1.ColumnsImageList = Me.imgTreeColumns
        Me.treeList1.CustomizationRowCount = 10
        Me.treeList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeList1.DragExpandDelay = 700
        Me.treeList1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.treeList1, "Creating_a_new_task.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.treeList1, System.Windows.Forms.HelpNavigator.Topic)
        Me.HelpProvider1.SetHelpString(Me.treeList1, "")
        Me.treeList1.IndicatorWidth = 20
        Me.treeList1.KeyFieldName = "UID"
        Me.treeList1.Location = New System.Drawing.Point(0, 12)
        Me.treeList1.MenuManager = Me.BarManager1
        Me.treeList1.Name = "treeList1"
        Me.treeList1.OptionsBehavior.AutoFocusNewNode = True
        Me.treeList1.OptionsMenu.EnableColumnMenu = False
        Me.treeList1.OptionsMenu.EnableFooterMenu = False
        Me.treeList1.OptionsSelection.MultiSelect = True
        Me.treeList1.OptionsView.AutoCalcPreviewLineCount = True
        Me.treeList1.OptionsView.ShowIndentAsRowStyle = True
        Me.treeList1.OptionsView.ShowVertLines = False
        Me.treeList1.ParentFieldName = "ParentUID"
        Me.treeList1.PreviewFieldName = "Description"
        Me.treeList1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.duedateEditor, Me.RepositoryItemProgressBar1, Me.categoryCombo, Me.importanceCombo, Me.priorityEditor, Me.RepositoryItemCheckEdit1, Me.OwnerCombo, Me.StatusCombo, Me.checkEdit})
        Me.HelpProvider1.SetShowHelp(Me.treeList1, True)
        Me.treeList1.Size = New System.Drawing.Size(604, 172)
        Me.treeList1.Styles.AddReplace("flag_lightgreen", New DevExpress.Utils.ViewStyle("flag_lightgreen", "", New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.SystemColors.WindowText))
        Me.treeList1.Styles.AddReplace("Checked", New DevExpress.Utils.ViewStyle("Checked", "", New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Strikeout, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "bold", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.InactiveBorder))
        Me.treeList1.Styles.AddReplace("Parent", New DevExpress.Utils.ViewStyle("Parent", "", New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText))
        Me.treeList1.Styles.AddReplace("flag_lightyellow", New DevExpress.Utils.ViewStyle("flag_lightyellow", "", New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer)), System.Drawing.SystemColors.WindowText))
        Me.treeList1.Styles.AddReplace("pastdueSelected", New DevExpress.Utils.ViewStyle("pastdueSelected", "", New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Window, System.Drawing.Color.Red))
        Me.treeList1.Styles.AddReplace("flag_blue", New DevExpress.Utils.ViewStyle("flag_blue", "", New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.Color.DodgerBlue, System.Drawing.Color.White))
        Me.treeList1.Styles.AddReplace("flag_yellow", New DevExpress.Utils.ViewStyle("flag_yellow", "", New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.Color.Yellow, System.Drawing.SystemColors.WindowText))
        Me.treeList1.Styles.AddReplace("flag_lightblue", New DevExpress.Utils.ViewStyle("flag_lightblue", "", New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.Color.PowderBlue, System.Drawing.SystemColors.WindowText))
        Me.treeList1.Styles.AddReplace("bold", New DevExpress.Utils.ViewStyle("bold", "", New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", CType(989, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText))
        Me.treeList1.Styles.AddReplace("SubjectColumn", New DevExpress.Utils.ViewStyle("SubjectColumn", "", New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.Color.WhiteSmoke, System.Drawing.SystemColors.WindowText))
        Me.treeList1.Styles.AddReplace("pastdue", New DevExpress.Utils.ViewStyle("pastdue", "", New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Window, System.Drawing.Color.Red))
        Me.treeList1.Styles.AddReplace("flag_green", New DevExpress.Utils.ViewStyle("flag_green", "", New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.SystemColors.WindowText))
        Me.treeList1.Styles.AddReplace("flag_red", New DevExpress.Utils.ViewStyle("flag_red", "", New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.Color.Red, System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))))
        Me.treeList1.Styles.AddReplace("italic", New DevExpress.Utils.ViewStyle("italic", "", New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", CType(989, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.WindowText))
        Me.treeList1.Styles.AddReplace("redfont", New DevExpress.Utils.ViewStyle("redfont", "", New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", CType(1005, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.SystemColors.Window, System.Drawing.Color.Red))
        Me.treeList1.Styles.AddReplace("flag_gray", New DevExpress.Utils.ViewStyle("flag_gray", "", New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), "", CType(1023, DevExpress.Utils.StyleOptions), True, False, False, DevExpress.Utils.HorzAlignment.Default, DevExpress.Utils.VertAlignment.Center, Nothing, System.Drawing.Color.Silver, System.Drawing.SystemColors.WindowText))
        Me.treeList1.TabIndex = 4
        '
        'treeListIcons
        '
        Me.treeListIcons.ColumnEdit = Me.checkEdit
        Me.treeListIcons.FieldName = "Checked"
        Me.treeListIcons.ImageAlignment = System.Drawing.StringAlignment.Center
        Me.treeListIcons.ImageIndex = 0
        Me.treeListIcons.Name = "treeListIcons"
        Me.treeListIcons.OptionsColumn.AllowSize = False
        Me.treeListIcons.OptionsColumn.FixedWidth = True
        Me.treeListIcons.RowFooterSummary = DevExpress.XtraTreeList.SummaryItemType.None
        Me.treeListIcons.SummaryFooter = DevExpress.XtraTreeList.SummaryItemType.None
        Me.treeListIcons.Tag = "Completed"
        Me.treeListIcons.VisibleIndex = 0
        Me.treeListIcons.Width = 20
        '
        'checkEdit
        '
        Me.checkEdit.AutoHeight = False
        Me.checkEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.checkEdit.Name = "checkEdit"
        Me.checkEdit.PictureChecked = CType(resources.GetObject("checkEdit.PictureChecked"), System.Drawing.Image)
        Me.checkEdit.PictureUnchecked = CType(resources.GetObject("checkEdit.PictureUnchecked"), System.Drawing.Image)
        '
        'treeListFolder
        '
        Me.treeListFolder.Caption = "Folder"
        Me.treeListFolder.FieldName = "Folder"
        Me.treeListFolder.Name = "treeListFolder"
        Me.treeListFolder.OptionsColumn.ReadOnly = True
        '
        'treeListFolderPath
        '
        Me.treeListFolderPath.Caption = "Folder Path"
        Me.treeListFolderPath.FieldName = "FolderPath"
        Me.treeListFolderPath.Name = "treeListFolderPath"
        Me.treeListFolderPath.OptionsColumn.ReadOnly = True
        '
        'treeListName
        '
        Me.treeListName.Caption = "Subject"
        Me.treeListName.FieldName = "Name"
        Me.treeListName.Name = "treeListName"
        Me.treeListName.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.treeListName.OptionsColumn.ShowInCustomizationForm = False
        Me.treeListName.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.treeListName.VisibleIndex = 1
        Me.treeListName.Width = 20
        '
        'treeListPriority
        '
        Me.treeListPriority.Caption = "Priority"
        Me.treeListPriority.ColumnEdit = Me.priorityEditor
        Me.treeListPriority.FieldName = "Priority"
        Me.treeListPriority.Name = "treeListPriority"
        Me.treeListPriority.RowFooterSummary = DevExpress.XtraTreeList.SummaryItemType.None
        Me.treeListPriority.SummaryFooter = DevExpress.XtraTreeList.SummaryItemType.None
        Me.treeListPriority.VisibleIndex = 2
        Me.treeListPriority.Width = 20
        '
        'priorityEditor
        '
        Me.priorityEditor.AutoHeight = False
        Me.priorityEditor.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.priorityEditor.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 0, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Low", 1, 1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Normal", 2, 0), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("High", 3, 3), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Urgent", 4, 2)})
        Me.priorityEditor.Name = "priorityEditor"
        Me.priorityEditor.SmallImages = Me.imgPriority
        '
        'imgPriority
        '
        Me.imgPriority.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgPriority.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgPriority.ImageStream = CType(resources.GetObject("imgPriority.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgPriority.TransparentColor = System.Drawing.Color.Transparent
        '
        'treeListDueDate
        '
        Me.treeListDueDate.Caption = "Due Date"
        Me.treeListDueDate.ColumnEdit = Me.duedateEditor
        Me.treeListDueDate.FieldName = "DueDate"
        Me.treeListDueDate.Format.FormatString = "ddd M/d/yyyy"
        Me.treeListDueDate.Format.FormatType = DevExpress.Utils.FormatType.Custom
        Me.treeListDueDate.Name = "treeListDueDate"
        Me.treeListDueDate.VisibleIndex = 3
        Me.treeListDueDate.Width = 20
        '
        'duedateEditor
        '
        Me.duedateEditor.AutoHeight = False
        Me.duedateEditor.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.duedateEditor.Mask.EditMask = ""
        Me.duedateEditor.Name = "duedateEditor"
        '
        'treeListStartDate
        '
        Me.treeListStartDate.Caption = "Start Date"
        Me.treeListStartDate.ColumnEdit = Me.duedateEditor
        Me.treeListStartDate.FieldName = "StartDate"
        Me.treeListStartDate.Format.FormatString = "g"
        Me.treeListStartDate.Format.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.treeListStartDate.Name = "treeListStartDate"
        Me.treeListStartDate.RowFooterSummary = DevExpress.XtraTreeList.SummaryItemType.None
        Me.treeListStartDate.VisibleIndex = 4
        Me.treeListStartDate.Width = 20
        '
        'treeListTimeToComplete
        '
        Me.treeListTimeToComplete.Caption = "Time to Complete"
        Me.treeListTimeToComplete.FieldName = "TimeToComplete"
        Me.treeListTimeToComplete.Name = "treeListTimeToComplete"
        Me.treeListTimeToComplete.OptionsColumn.ReadOnly = True
        Me.treeListTimeToComplete.RowFooterSummary = DevExpress.XtraTreeList.SummaryItemType.None
        Me.treeListTimeToComplete.Width = 20
        '
        'treeListCompleted
        '
        Me.treeListCompleted.Caption = "Completed Date"
        Me.treeListCompleted.ColumnEdit = Me.duedateEditor
        Me.treeListCompleted.FieldName = "Completed"
        Me.treeListCompleted.Format.FormatString = "g"
        Me.treeListCompleted.Format.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.treeListCompleted.Name = "treeListCompleted"
        Me.treeListCompleted.RowFooterSummary = DevExpress.XtraTreeList.SummaryItemType.None
        Me.treeListCompleted.VisibleIndex = 5
        Me.treeListCompleted.Width = 20
        '
        'treeListPercent
        '
        Me.treeListPercent.Caption = "% Complete"
        Me.treeListPercent.ColumnEdit = Me.RepositoryItemProgressBar1
        Me.treeListPercent.FieldName = "Percent"
        Me.treeListPercent.Name = "treeListPercent"
        Me.treeListPercent.RowFooterSummary = DevExpress.XtraTreeList.SummaryItemType.None
        Me.treeListPercent.RowFooterSummaryStrFormat = ""
        Me.treeListPercent.SummaryFooter = DevExpress.XtraTreeList.SummaryItemType.None
        Me.treeListPercent.SummaryFooterStrFormat = ""
        Me.treeListPercent.VisibleIndex = 6
        Me.treeListPercent.Width = 20
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Appearance.BorderColor = System.Drawing.Color.SteelBlue
        Me.RepositoryItemProgressBar1.Appearance.Options.UseBorderColor = True
        Me.RepositoryItemProgressBar1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.RepositoryItemProgressBar1.EndColor = System.Drawing.Color.LightSteelBlue
        Me.RepositoryItemProgressBar1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.RepositoryItemProgressBar1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.RepositoryItemProgressBar1.LookAndFeel.UseWindowsXPTheme = False
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        Me.RepositoryItemProgressBar1.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
        Me.RepositoryItemProgressBar1.ShowTitle = True
        Me.RepositoryItemProgressBar1.StartColor = System.Drawing.Color.LightSteelBlue
        '
        'treeListCreated
        '
        Me.treeListCreated.Caption = "Created"
        Me.treeListCreated.FieldName = "Created"
        Me.treeListCreated.Format.FormatString = "g"
        Me.treeListCreated.Format.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.treeListCreated.Name = "treeListCreated"
        Me.treeListCreated.OptionsColumn.AllowEdit = False
        Me.treeListCreated.OptionsColumn.ReadOnly = True
        Me.treeListCreated.Width = 20
        '
        'treeListCategory
        '
        Me.treeListCategory.Caption = "Category"
        Me.treeListCategory.ColumnEdit = Me.categoryCombo
        Me.treeListCategory.FieldName = "CategoryUID"
        Me.treeListCategory.Name = "treeListCategory"
        Me.treeListCategory.VisibleIndex = 7
        Me.treeListCategory.Width = 20
        '
        'categoryCombo
        '
        Me.categoryCombo.AutoHeight = False
        Me.categoryCombo.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.categoryCombo.Name = "categoryCombo"
        '
        'treeListIimportance
        '
        Me.treeListIimportance.Caption = "Importance"
        Me.treeListIimportance.ColumnEdit = Me.importanceCombo
        Me.treeListIimportance.FieldName = "Importance"
        Me.treeListIimportance.Name = "treeListIimportance"
        Me.treeListIimportance.VisibleIndex = 8
        Me.treeListIimportance.Width = 20
        '
        'importanceCombo
        '
        Me.importanceCombo.AutoHeight = False
        Me.importanceCombo.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.importanceCombo.Items.AddRange(New Object() {"A", "B", "C"})
        Me.importanceCombo.Name = "importanceCombo"
        '
        'treeListReminder
        '
        Me.treeListReminder.Caption = "Reminder"
        Me.treeListReminder.FieldName = "ReminderHolder"
        Me.treeListReminder.Format.FormatString = "g"
        Me.treeListReminder.Format.FormatType = DevExpress.Utils.FormatType.Custom
        Me.treeListReminder.Name = "treeListReminder"
        Me.treeListReminder.OptionsColumn.AllowEdit = False
        Me.treeListReminder.OptionsColumn.ReadOnly = True
        Me.treeListReminder.VisibleIndex = 9
        Me.treeListReminder.Width = 20
        '
        'treeListOwner
        '
        Me.treeListOwner.Caption = "Owner"
        Me.treeListOwner.ColumnEdit = Me.OwnerCombo
        Me.treeListOwner.FieldName = "Owner"
        Me.treeListOwner.Name = "treeListOwner"
        Me.treeListOwner.VisibleIndex = 10
        Me.treeListOwner.Width = 20
        '
        'OwnerCombo
        '
        Me.OwnerCombo.AutoHeight = False
        Me.OwnerCombo.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.OwnerCombo.Name = "OwnerCombo"
        '
        'treeListStatus
        '
        Me.treeListStatus.Caption = "Status"
        Me.treeListStatus.ColumnEdit = Me.StatusCombo
        Me.treeListStatus.FieldName = "Status"
        Me.treeListStatus.Name = "treeListStatus"
        Me.treeListStatus.VisibleIndex = 11
        Me.treeListStatus.Width = 20
        '
        'StatusCombo
        '
        Me.StatusCombo.AutoHeight = False
        Me.StatusCombo.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.StatusCombo.Name = "StatusCombo"
        '
        'treeListModified
        '
        Me.treeListModified.Caption = "Last Modified Date"
        Me.treeListModified.FieldName = "Modified"
        Me.treeListModified.Format.FormatString = "g"
        Me.treeListModified.Format.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.treeListModified.Name = "treeListModified"
        Me.treeListModified.OptionsColumn.AllowEdit = False
        Me.treeListModified.OptionsColumn.ReadOnly = True
        Me.treeListModified.Width = 20
        '
        'imgTreeColumns
        '
        Me.imgTreeColumns.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imgTreeColumns.ImageSize = New System.Drawing.Size(14, 14)
        Me.imgTreeColumns.TransparentColor = System.Drawing.Color.Transparent
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowMoveBarOnToolbar = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Toolbar})
        Me.BarManager1.CloseButtonAffectAllTabs = False
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockManager = Me.dockManager1
        Me.BarManager1.DockWindowTabFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.imgOutlook
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()

    End Sub

#End Region

End Class
