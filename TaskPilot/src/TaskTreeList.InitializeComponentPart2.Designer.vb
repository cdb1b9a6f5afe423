Option Strict Off
Option Explicit On
Imports System.Web.Mail
Imports DevExpress.XtraTreeList
Imports DevExpress.Utils
Imports TPCommonInterfaces
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList.Columns
Imports TPCommonInterfaces.View_Utilities
Imports QUAVELOR.TaskPilotPlugin
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Localization
Imports DevExpress.XtraTreeList.Nodes
Imports TPCommonInterfaces.VisibleColumns
Imports QUAVELOR.Filtering
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base
Imports QUAVELOR.Common.Utilities
Imports ProjectNameHierarchy = TaskPilot.Hierarchies.ProjectNameHierarchy

Partial Public Class TaskTreeList
	Inherits DevExpress.XtraEditors.XtraUserControl
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TaskTreeList))
		Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.statusTasks, Me.statusMode, Me.statusInfo, Me.menuGridNewTask, Me.menuGridNewSubtask, Me.menuGridEdit, Me.menuGridDelete, Me.menuGridClearFormatting, Me.BarButtonItem1, Me.tbtnBackgroundColor, Me.tbtnNewTask, Me.tbtnNewSubTask, Me.tbtnDelete, Me.tbtnFontColor, Me.tbtnPrint, Me.tbtnBold, Me.tbtnItalic, Me.tbtnNormal, Me.tbtnCollapse, Me.BarButtonItem4, Me.BarButtonItem5, Me.BarButtonItem6, Me.tbtnExpand, Me.tbtnColumnIndicator, Me.tbtnColumns, Me.tbtnLevelUp, Me.tbtnLevelDown, Me.tbtnPreview, Me.menuGridBold, Me.menuGridItalic, Me.menuGridMoveTo, Me.menuGridCopyTo, Me.menuGridExpandAllSubTasks, Me.menuGridCollapseAllSubTasks, Me.menuGridExpandAll, Me.menuGridCollapseAll, Me.BarButtonItem2, Me.menuOptionsRowIndicators, Me.menuOptionsInPlaceEditing, Me.menuOptionsButtonCaptions, Me.tbtnBestFit, Me.menuChangeIcon, Me.btnEdit, Me.btnRefresh, Me.defaultIconMenu, Me.fontColorMenu, Me.backGroundColorMenu, Me.menuRaisePriority, Me.menuLowerPriority, Me.menuOutdent, Me.menuIndent, Me.btnRaisePriority, Me.btnLowerPriority, Me.btnFilter, Me.btnPercentUp, Me.btnPercentDown, Me.menuPercentUp, Me.menuPercentDown, Me.menuPercent100, Me.menuPercent0, Me.menuPercent10, Me.menuPercent20, Me.menuPercent30, Me.menuPercent40, Me.menuPercent50, Me.menuPercent60, Me.menuPercent70, Me.menuPercent80, Me.menuPercent90, Me.BarCheckItem1, Me.menuOptionsPreview, Me.menuPreviewDescription, Me.menuPreviewNotes, Me.menuPreviewHide, Me.btnExportOutlook, Me.BarButtonItem3, Me.btnImportOutlookTasks, Me.BarStaticItem1, Me.menuSelectAll, Me.menuSetPriorityNone, Me.menuSetPriorityLow, Me.menuSetPriorityHigh, Me.menuSetPriorityNormal, Me.menuSetPriorityUrgent, Me.menuSetPriority, Me.popupDueDate, Me.popupDueToday, Me.popupDueTomorrow, Me.popupDueUpcomingFriday, Me.popupDueNextMonday, Me.popupDueDayAfterTomorrow, Me.popupDueOneWeek, Me.popupDueTwoWeeks, Me.popupDueLastDayOfMonth, Me.popupDueFirstDayOfNextMonth, Me.popupDueTwoMonths, Me.popupDueThreeMonths, Me.popupDueOneYearFromToday, Me.popupDueLastDayOfThisYear, Me.BarButtonItem20, Me.popupDueOneMonth, Me.btnShowFilter, Me.BarButtonItem7, Me.btnPrioritize, Me.btnProperties, Me.menuCompleted, Me.menuCompletedToday, Me.menuUncomplete, Me.menuDueDateNone, Me.statInfo, Me.statSelected, Me.statFilter, Me.statHidden, Me.BarButtonItem8, Me.btnCategoryCombo, Me.btnPriorityCombo, Me.btnOwnerCombo, Me.btnPercentCombo, Me.popupPercentCompleteMain, Me.popupCategory, Me.popupCatCustom, Me.popupOwner, Me.btnStatusCombo, Me.popupStatus, Me.btnSummary, Me.BarSubItem1, Me.BarSubItem2, Me.popupCreateNextRecurringTask, Me.popupColumnEdit_SortAsc, Me.popupColumnEdit_SortDesc, Me.popupColumnEdit_ColumnChooser, Me.popupColumnEdit_BestFit, Me.popupColumnEdit_BestFitAll, Me.popupColumnEdit_Hide, Me.popupColumnEdit_KeepLayout, Me.popupColumnEdit_SaveLayoutToDatabase, Me.popupColumnEdit_Rename, Me.btnGoto, Me.popupGoTo})
		Me.BarManager1.LayoutVersion = "2.43"
		Me.BarManager1.MaxItemId = 190
		Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemColorEdit1, Me.RepositoryItemColorEdit2, Me.containerEditFilter, Me.RepositoryItemPopupContainerEdit2, Me.categoryToolbarCombo, Me.priorityToolbarCombo, Me.ownerToolbarCombo, Me.percentToolbarCombo, Me.statusToolbarCombo, Me.columnCaptionEdit})
		Me.BarManager1.StatusBar = Me.Bar1
		'
		'Bar1
		'
		Me.Bar1.BarName = "Custom 1"
		Me.Bar1.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
		Me.Bar1.DockCol = 0
		Me.Bar1.DockRow = 0
		Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
		Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.statusTasks), New DevExpress.XtraBars.LinkPersistInfo(Me.statSelected), New DevExpress.XtraBars.LinkPersistInfo(Me.statusInfo), New DevExpress.XtraBars.LinkPersistInfo(Me.statInfo), New DevExpress.XtraBars.LinkPersistInfo(Me.statFilter), New DevExpress.XtraBars.LinkPersistInfo(Me.statHidden)})
		Me.Bar1.OptionsBar.AllowQuickCustomization = False
		Me.Bar1.OptionsBar.DrawDragBorder = False
		Me.Bar1.OptionsBar.UseWholeRow = True
		Me.Bar1.Text = "Status Bar"
		'
		'statusTasks
		'
		Me.statusTasks.Caption = "Tasks:"
		Me.statusTasks.Id = 0
		Me.statusTasks.Name = "statusTasks"
		Me.statusTasks.TextAlignment = System.Drawing.StringAlignment.Near
		'
		'statSelected
		'
		Me.statSelected.Caption = "Selected:"
		Me.statSelected.Id = 153
		Me.statSelected.Name = "statSelected"
		Me.statSelected.TextAlignment = System.Drawing.StringAlignment.Near
		'
		'statusInfo
		'
		Me.statusInfo.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
		Me.statusInfo.Id = 3
		Me.statusInfo.Name = "statusInfo"
		Me.statusInfo.TextAlignment = System.Drawing.StringAlignment.Near
		Me.statusInfo.Width = 32
		'
		'statInfo
		'
		Me.statInfo.Caption = "3"
		Me.statInfo.Id = 150
		Me.statInfo.Name = "statInfo"
		Me.statInfo.TextAlignment = System.Drawing.StringAlignment.Near
		'
		'statFilter
		'
		Me.statFilter.Caption = "Filter: OFF"
		Me.statFilter.Glyph = CType(resources.GetObject("statFilter.Glyph"), System.Drawing.Image)
		Me.statFilter.Id = 154
		Me.statFilter.Name = "statFilter"
		Me.statFilter.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
		Me.statFilter.TextAlignment = System.Drawing.StringAlignment.Near
		'
		'statHidden
		'
		Me.statHidden.Caption = "Filtered: 0"
		Me.statHidden.Id = 156
		Me.statHidden.Name = "statHidden"
		Me.statHidden.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		Me.statHidden.TextAlignment = System.Drawing.StringAlignment.Near
		'
		'Toolbar
		'
		Me.Toolbar.BarName = "Task Properties"
		Me.Toolbar.DockCol = 0
		Me.Toolbar.DockRow = 0
		Me.Toolbar.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
		Me.Toolbar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnNewTask), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnNewSubTask), New DevExpress.XtraBars.LinkPersistInfo(Me.btnEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnDelete, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnPrint, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnExpand, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnCollapse), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnLevelUp, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnLevelDown), New DevExpress.XtraBars.LinkPersistInfo(Me.btnRaisePriority, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnLowerPriority), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPercentUp, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPercentDown), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnBestFit, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnRefresh), New DevExpress.XtraBars.LinkPersistInfo(Me.btnGoto, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPrioritize), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExportOutlook, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnImportOutlookTasks), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnBackgroundColor, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFontColor), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnBold), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnItalic), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnNormal), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnColumnIndicator, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnColumns), New DevExpress.XtraBars.LinkPersistInfo(Me.btnProperties), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSummary), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.btnCategoryCombo, "", True, True, True, 180), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.btnOwnerCombo, "", False, True, True, 180), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.btnStatusCombo, "", False, True, True, 171), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.btnPriorityCombo, "", False, True, True, 138), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.btnPercentCombo, "", False, True, True, 119), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowFilter), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.btnFilter, "", False, True, True, 292)})
		Me.Toolbar.OptionsBar.AllowQuickCustomization = False
		Me.Toolbar.OptionsBar.DisableClose = True
		Me.Toolbar.OptionsBar.DisableCustomization = True
		Me.Toolbar.OptionsBar.DrawDragBorder = False
		Me.Toolbar.OptionsBar.MultiLine = True
		Me.Toolbar.OptionsBar.UseWholeRow = True
		Me.Toolbar.Text = "Task Properties"
		'
		'tbtnNewTask
		'
		Me.tbtnNewTask.Caption = "New Task"
		Me.tbtnNewTask.Description = "New Task"
		Me.tbtnNewTask.Glyph = CType(resources.GetObject("tbtnNewTask.Glyph"), System.Drawing.Image)
		Me.tbtnNewTask.Hint = "New Task"
		Me.tbtnNewTask.Id = 12
		Me.tbtnNewTask.Name = "tbtnNewTask"
		Me.tbtnNewTask.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		Me.tbtnNewTask.Tag = "newtask"
		'
		'tbtnNewSubTask
		'
		Me.tbtnNewSubTask.Caption = "New Subtask"
		Me.tbtnNewSubTask.Description = "New Subtask"
		Me.tbtnNewSubTask.Glyph = CType(resources.GetObject("tbtnNewSubTask.Glyph"), System.Drawing.Image)
		Me.tbtnNewSubTask.Hint = "New Subtask"
		Me.tbtnNewSubTask.Id = 13
		Me.tbtnNewSubTask.Name = "tbtnNewSubTask"
		Me.tbtnNewSubTask.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		Me.tbtnNewSubTask.Tag = "newsubtask"
		'
		'btnEdit
		'
		Me.btnEdit.Caption = "Edit"
		Me.btnEdit.Description = "Edit Current Task"
		Me.btnEdit.Glyph = CType(resources.GetObject("btnEdit.Glyph"), System.Drawing.Image)
		Me.btnEdit.Hint = "Edit Task"
		Me.btnEdit.Id = 64
		Me.btnEdit.Name = "btnEdit"
		Me.btnEdit.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		'
		'tbtnDelete
		'
		Me.tbtnDelete.Caption = "Delete"
		Me.tbtnDelete.Description = "Delete Task"
		Me.tbtnDelete.Glyph = CType(resources.GetObject("tbtnDelete.Glyph"), System.Drawing.Image)
		Me.tbtnDelete.Hint = "Delete"
		Me.tbtnDelete.Id = 14
		Me.tbtnDelete.Name = "tbtnDelete"
		Me.tbtnDelete.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		Me.tbtnDelete.Tag = "delete"
		'
		'tbtnPrint
		'
		Me.tbtnPrint.Caption = "Print"
		Me.tbtnPrint.Description = "Print Task List"
		Me.tbtnPrint.Glyph = CType(resources.GetObject("tbtnPrint.Glyph"), System.Drawing.Image)
		Me.tbtnPrint.Hint = "Print Task List with Columns"
		Me.tbtnPrint.Id = 16
		Me.tbtnPrint.Name = "tbtnPrint"
		Me.tbtnPrint.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		Me.tbtnPrint.Tag = "print"
		'
		'tbtnExpand
		'
		Me.tbtnExpand.Caption = "Expand"
		Me.tbtnExpand.Description = "Expand All Tasks"
		Me.tbtnExpand.Glyph = CType(resources.GetObject("tbtnExpand.Glyph"), System.Drawing.Image)
		Me.tbtnExpand.Hint = "Expand all Tasks"
		Me.tbtnExpand.Id = 27
		Me.tbtnExpand.Name = "tbtnExpand"
		Me.tbtnExpand.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		Me.tbtnExpand.Tag = "expand"
		'
		'tbtnCollapse
		'
		Me.tbtnCollapse.Caption = "Collapse"
		Me.tbtnCollapse.Description = "Collapse all Tasks"
		Me.tbtnCollapse.Glyph = CType(resources.GetObject("tbtnCollapse.Glyph"), System.Drawing.Image)
		Me.tbtnCollapse.Hint = "Collapse all Tasks"
		Me.tbtnCollapse.Id = 23
		Me.tbtnCollapse.Name = "tbtnCollapse"
		Me.tbtnCollapse.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		Me.tbtnCollapse.Tag = "collapse"
		'
		'tbtnLevelUp
		'
		Me.tbtnLevelUp.Caption = "Left"
		Me.tbtnLevelUp.Description = "Move Task to left "
		Me.tbtnLevelUp.Glyph = CType(resources.GetObject("tbtnLevelUp.Glyph"), System.Drawing.Image)
		Me.tbtnLevelUp.Hint = "Move Task to the Left"
		Me.tbtnLevelUp.Id = 30
		Me.tbtnLevelUp.Name = "tbtnLevelUp"
		Me.tbtnLevelUp.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		Me.tbtnLevelUp.Tag = "levelup"
		'
		'tbtnLevelDown
		'
		Me.tbtnLevelDown.Caption = "Right"
		Me.tbtnLevelDown.Description = "Move Task to Right"
		Me.tbtnLevelDown.Glyph = CType(resources.GetObject("tbtnLevelDown.Glyph"), System.Drawing.Image)
		Me.tbtnLevelDown.Hint = "Move Task to the right"
		Me.tbtnLevelDown.Id = 31
		Me.tbtnLevelDown.Name = "tbtnLevelDown"
		Me.tbtnLevelDown.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		Me.tbtnLevelDown.Tag = "leveldown"
		'
		'btnRaisePriority
		'
		Me.btnRaisePriority.Caption = "Raise Priority"
		Me.btnRaisePriority.Description = "Raise Task Priority"
		Me.btnRaisePriority.Glyph = CType(resources.GetObject("btnRaisePriority.Glyph"), System.Drawing.Image)
		Me.btnRaisePriority.Hint = "Raise Priority"
		Me.btnRaisePriority.Id = 74
		Me.btnRaisePriority.Name = "btnRaisePriority"
		Me.btnRaisePriority.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		'
		'btnLowerPriority
		'
		Me.btnLowerPriority.Caption = "Lower Priority"
		Me.btnLowerPriority.Description = "Lower Task Priority"
		Me.btnLowerPriority.Glyph = CType(resources.GetObject("btnLowerPriority.Glyph"), System.Drawing.Image)
		Me.btnLowerPriority.Hint = "Lower Priority"
		Me.btnLowerPriority.Id = 75
		Me.btnLowerPriority.Name = "btnLowerPriority"
		Me.btnLowerPriority.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		'
		'btnPercentUp
		'
		Me.btnPercentUp.Caption = "% Up"
		Me.btnPercentUp.Description = "Raise Task Percentage Complete"
		Me.btnPercentUp.Glyph = CType(resources.GetObject("btnPercentUp.Glyph"), System.Drawing.Image)
		Me.btnPercentUp.Hint = "Increase Percentage"
		Me.btnPercentUp.Id = 77
		Me.btnPercentUp.Name = "btnPercentUp"
		Me.btnPercentUp.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		'
		'btnPercentDown
		'
		Me.btnPercentDown.Caption = "% Down"
		Me.btnPercentDown.Glyph = CType(resources.GetObject("btnPercentDown.Glyph"), System.Drawing.Image)
		Me.btnPercentDown.Hint = "Decrease Percentage"
		Me.btnPercentDown.Id = 78
		Me.btnPercentDown.Name = "btnPercentDown"
		Me.btnPercentDown.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		'
		'tbtnBestFit
		'
		Me.tbtnBestFit.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
		Me.tbtnBestFit.Caption = "Best Fit"
		Me.tbtnBestFit.Description = "Best fit all Task columns"
		Me.tbtnBestFit.Down = True
		Me.tbtnBestFit.Glyph = CType(resources.GetObject("tbtnBestFit.Glyph"), System.Drawing.Image)
		Me.tbtnBestFit.Hint = "Best Fit"
		Me.tbtnBestFit.Id = 59
		Me.tbtnBestFit.Name = "tbtnBestFit"
		Me.tbtnBestFit.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		Me.tbtnBestFit.Tag = "bestfit"
		'
		'btnRefresh
		'
		Me.btnRefresh.Caption = "Refresh"
		Me.btnRefresh.Description = "Refresh Task list"
		Me.btnRefresh.Glyph = CType(resources.GetObject("btnRefresh.Glyph"), System.Drawing.Image)
		Me.btnRefresh.Hint = "Refresh"
		Me.btnRefresh.Id = 65
		Me.btnRefresh.Name = "btnRefresh"
		Me.btnRefresh.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		'
		'btnGoto
		'
		Me.btnGoto.Caption = "Go to"
		Me.btnGoto.Glyph = CType(resources.GetObject("btnGoto.Glyph"), System.Drawing.Image)
		Me.btnGoto.Hint = "View Task in Project Folder"
		Me.btnGoto.Id = 187
		Me.btnGoto.Name = "btnGoto"
		Me.btnGoto.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		'
		'btnPrioritize
		'
		Me.btnPrioritize.Caption = "Analyzer"
		Me.btnPrioritize.Description = "Run Task Importance Analyzer"
		Me.btnPrioritize.Glyph = CType(resources.GetObject("btnPrioritize.Glyph"), System.Drawing.Image)
		Me.btnPrioritize.Hint = "Importance Analyzer"
		Me.btnPrioritize.Id = 132
		Me.btnPrioritize.Name = "btnPrioritize"
		Me.btnPrioritize.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		'
		'btnExportOutlook
		'
		Me.btnExportOutlook.Caption = "Export"
		Me.btnExportOutlook.Description = "Export Tasks to Outlook"
		Me.btnExportOutlook.Hint = "Export to Outlook"
		Me.btnExportOutlook.Id = 100
		Me.btnExportOutlook.ImageIndex = 0
		Me.btnExportOutlook.Name = "btnExportOutlook"
		Me.btnExportOutlook.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		'
		'btnImportOutlookTasks
		'
		Me.btnImportOutlookTasks.Caption = "Import"
		Me.btnImportOutlookTasks.Description = "Import tasks from Outlook"
		Me.btnImportOutlookTasks.Hint = "Import from Outlook"
		Me.btnImportOutlookTasks.Id = 102
		Me.btnImportOutlookTasks.ImageIndex = 1
		Me.btnImportOutlookTasks.Name = "btnImportOutlookTasks"
		Me.btnImportOutlookTasks.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		'
		'tbtnBackgroundColor
		'
		Me.tbtnBackgroundColor.ActAsDropDown = True
		Me.tbtnBackgroundColor.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
		Me.tbtnBackgroundColor.Caption = "Row Color"
		Me.tbtnBackgroundColor.Description = "Task Row color"
		Me.tbtnBackgroundColor.DropDownControl = Me.popupContainerBackcolor
		Me.tbtnBackgroundColor.Glyph = CType(resources.GetObject("tbtnBackgroundColor.Glyph"), System.Drawing.Image)
		Me.tbtnBackgroundColor.Hint = "Pick row color"
		Me.tbtnBackgroundColor.Id = 10
		Me.tbtnBackgroundColor.Name = "tbtnBackgroundColor"
		Me.tbtnBackgroundColor.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		Me.tbtnBackgroundColor.Tag = "backcolor"
		'
		'popupContainerBackcolor
		'
		Me.popupContainerBackcolor.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
		Me.popupContainerBackcolor.Controls.Add(Me.cmdCloseColor2)
		Me.popupContainerBackcolor.Controls.Add(Me.cmdDefaultColor2)
		Me.popupContainerBackcolor.Controls.Add(Me.colorPicker2)
		Me.popupContainerBackcolor.Location = New System.Drawing.Point(1068, 128)
		Me.popupContainerBackcolor.Manager = Me.BarManager1
		Me.popupContainerBackcolor.Name = "popupContainerBackcolor"
		Me.popupContainerBackcolor.Size = New System.Drawing.Size(195, 170)
		Me.popupContainerBackcolor.TabIndex = 15
		Me.popupContainerBackcolor.Visible = False
		'
		'cmdCloseColor2
		'
		Me.cmdCloseColor2.Location = New System.Drawing.Point(136, 148)
		Me.cmdCloseColor2.Name = "cmdCloseColor2"
		Me.cmdCloseColor2.Size = New System.Drawing.Size(56, 20)
		Me.cmdCloseColor2.TabIndex = 19
		Me.cmdCloseColor2.Text = "Close"
		'
		'cmdDefaultColor2
		'
		Me.cmdDefaultColor2.Location = New System.Drawing.Point(4, 148)
		Me.cmdDefaultColor2.Name = "cmdDefaultColor2"
		Me.cmdDefaultColor2.Size = New System.Drawing.Size(100, 20)
		Me.cmdDefaultColor2.TabIndex = 18
		Me.cmdDefaultColor2.Text = "Default"
		'
		'colorPicker2
		'
		Me.colorPicker2.Location = New System.Drawing.Point(0, 0)
		Me.colorPicker2.Name = "colorPicker2"
		Me.colorPicker2.SelectedColor = System.Drawing.Color.Empty
		Me.colorPicker2.Size = New System.Drawing.Size(196, 147)
		Me.colorPicker2.TabIndex = 0
		'
		'tbtnFontColor
		'
		Me.tbtnFontColor.ActAsDropDown = True
		Me.tbtnFontColor.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
		Me.tbtnFontColor.Caption = "Font Color"
		Me.tbtnFontColor.Description = "Task Font Color"
		Me.tbtnFontColor.DropDownControl = Me.popupContainerForecolor
		Me.tbtnFontColor.Glyph = CType(resources.GetObject("tbtnFontColor.Glyph"), System.Drawing.Image)
		Me.tbtnFontColor.Hint = "Pick Font Color"
		Me.tbtnFontColor.Id = 15
		Me.tbtnFontColor.Name = "tbtnFontColor"
		Me.tbtnFontColor.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		Me.tbtnFontColor.Tag = "fontcolor"
		'
		'popupContainerForecolor
		'
		Me.popupContainerForecolor.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
		Me.popupContainerForecolor.Controls.Add(Me.cmdCloseColor1)
		Me.popupContainerForecolor.Controls.Add(Me.cmdDefaultColor1)
		Me.popupContainerForecolor.Controls.Add(Me.colorPicker1)
		Me.popupContainerForecolor.Location = New System.Drawing.Point(1068, 312)
		Me.popupContainerForecolor.Manager = Me.BarManager1
		Me.popupContainerForecolor.Name = "popupContainerForecolor"
		Me.popupContainerForecolor.Size = New System.Drawing.Size(195, 170)
		Me.popupContainerForecolor.TabIndex = 13
		Me.popupContainerForecolor.Visible = False
		'
		'cmdCloseColor1
		'
		Me.cmdCloseColor1.Location = New System.Drawing.Point(136, 148)
		Me.cmdCloseColor1.Name = "cmdCloseColor1"
		Me.cmdCloseColor1.Size = New System.Drawing.Size(56, 20)
		Me.cmdCloseColor1.TabIndex = 18
		Me.cmdCloseColor1.Text = "Close"
		'
		'cmdDefaultColor1
		'
		Me.cmdDefaultColor1.Location = New System.Drawing.Point(4, 148)
		Me.cmdDefaultColor1.Name = "cmdDefaultColor1"
		Me.cmdDefaultColor1.Size = New System.Drawing.Size(100, 20)
		Me.cmdDefaultColor1.TabIndex = 17
		Me.cmdDefaultColor1.Text = "Default"
		'
		'colorPicker1
		'
		Me.colorPicker1.Location = New System.Drawing.Point(0, 0)
		Me.colorPicker1.Name = "colorPicker1"
		Me.colorPicker1.SelectedColor = System.Drawing.Color.Empty
		Me.colorPicker1.Size = New System.Drawing.Size(196, 147)
		Me.colorPicker1.TabIndex = 16
		'
		'tbtnBold
		'
		Me.tbtnBold.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
		Me.tbtnBold.Caption = "Bold"
		Me.tbtnBold.Description = "Task Bold"
		Me.tbtnBold.Glyph = CType(resources.GetObject("tbtnBold.Glyph"), System.Drawing.Image)
		Me.tbtnBold.Hint = "Bold Font"
		Me.tbtnBold.Id = 17
		Me.tbtnBold.Name = "tbtnBold"
		Me.tbtnBold.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		Me.tbtnBold.Tag = "bold"
		'
		'tbtnItalic
		'
		Me.tbtnItalic.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
		Me.tbtnItalic.Caption = "Italic"
		Me.tbtnItalic.Description = "Task Italic"
		Me.tbtnItalic.Glyph = CType(resources.GetObject("tbtnItalic.Glyph"), System.Drawing.Image)
		Me.tbtnItalic.Hint = "Italic Font"
		Me.tbtnItalic.Id = 18
		Me.tbtnItalic.Name = "tbtnItalic"
		Me.tbtnItalic.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		Me.tbtnItalic.Tag = "italic"
		'
		'tbtnNormal
		'
		Me.tbtnNormal.Caption = "Normal"
		Me.tbtnNormal.Description = "Task Normal"
		Me.tbtnNormal.Glyph = CType(resources.GetObject("tbtnNormal.Glyph"), System.Drawing.Image)
		Me.tbtnNormal.Hint = "Normal Font"
		Me.tbtnNormal.Id = 19
		Me.tbtnNormal.Name = "tbtnNormal"
		Me.tbtnNormal.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		Me.tbtnNormal.Tag = "clearformatting"
		'
		'tbtnColumnIndicator
		'
		Me.tbtnColumnIndicator.ActAsDropDown = True
		Me.tbtnColumnIndicator.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
		Me.tbtnColumnIndicator.Caption = "Options"
		Me.tbtnColumnIndicator.Description = "Task Options"
		Me.tbtnColumnIndicator.DropDownControl = Me.puOptions
		Me.tbtnColumnIndicator.Glyph = CType(resources.GetObject("tbtnColumnIndicator.Glyph"), System.Drawing.Image)
		Me.tbtnColumnIndicator.Hint = "Options"
		Me.tbtnColumnIndicator.Id = 28
		Me.tbtnColumnIndicator.Name = "tbtnColumnIndicator"
		Me.tbtnColumnIndicator.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		'
		'puOptions
		'
		Me.puOptions.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.menuOptionsRowIndicators), New DevExpress.XtraBars.LinkPersistInfo(Me.menuOptionsInPlaceEditing), New DevExpress.XtraBars.LinkPersistInfo(Me.menuOptionsButtonCaptions, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuOptionsPreview)})
		Me.puOptions.Manager = Me.BarManager1
		Me.puOptions.Name = "puOptions"
		'
		'menuOptionsRowIndicators
		'
		Me.menuOptionsRowIndicators.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
		Me.menuOptionsRowIndicators.Caption = "&Row Indicators"
		Me.menuOptionsRowIndicators.Id = 42
		Me.menuOptionsRowIndicators.Name = "menuOptionsRowIndicators"
		'
		'menuOptionsInPlaceEditing
		'
		Me.menuOptionsInPlaceEditing.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
		Me.menuOptionsInPlaceEditing.Caption = "Inplace &Editing"
		Me.menuOptionsInPlaceEditing.Id = 43
		Me.menuOptionsInPlaceEditing.Name = "menuOptionsInPlaceEditing"
		'
		'menuOptionsButtonCaptions
		'
		Me.menuOptionsButtonCaptions.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
		Me.menuOptionsButtonCaptions.Caption = "&Button Captions"
		Me.menuOptionsButtonCaptions.Id = 51
		Me.menuOptionsButtonCaptions.Name = "menuOptionsButtonCaptions"
		'
		'menuOptionsPreview
		'
		Me.menuOptionsPreview.Caption = "Preview"
		Me.menuOptionsPreview.Id = 96
		Me.menuOptionsPreview.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.menuPreviewDescription), New DevExpress.XtraBars.LinkPersistInfo(Me.menuPreviewNotes), New DevExpress.XtraBars.LinkPersistInfo(Me.menuPreviewHide, True)})
		Me.menuOptionsPreview.Name = "menuOptionsPreview"
		Me.menuOptionsPreview.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
		'
		'menuPreviewDescription
		'
		Me.menuPreviewDescription.Caption = "&Description"
		Me.menuPreviewDescription.GroupIndex = 1
		Me.menuPreviewDescription.Id = 97
		Me.menuPreviewDescription.Name = "menuPreviewDescription"
		'
		'menuPreviewNotes
		'
		Me.menuPreviewNotes.Caption = "&Notes"
		Me.menuPreviewNotes.GroupIndex = 1
		Me.menuPreviewNotes.Id = 98
		Me.menuPreviewNotes.Name = "menuPreviewNotes"
		'
		'menuPreviewHide
		'
		Me.menuPreviewHide.Caption = "&Hidden"
		Me.menuPreviewHide.GroupIndex = 1
		Me.menuPreviewHide.Id = 99
		Me.menuPreviewHide.Name = "menuPreviewHide"
		'
		'tbtnColumns
		'
		Me.tbtnColumns.ActAsDropDown = True
		Me.tbtnColumns.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
		Me.tbtnColumns.Caption = "Columns"
		Me.tbtnColumns.Description = "Task Columns"
		Me.tbtnColumns.DropDownControl = Me.puColumns
		Me.tbtnColumns.Glyph = CType(resources.GetObject("tbtnColumns.Glyph"), System.Drawing.Image)
		Me.tbtnColumns.Hint = "Select Columns"
		Me.tbtnColumns.Id = 29
		Me.tbtnColumns.Name = "tbtnColumns"
		Me.tbtnColumns.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		Me.tbtnColumns.Tag = ""
		'
		'puColumns
		'
		Me.puColumns.Manager = Me.BarManager1
		Me.puColumns.Name = "puColumns"
		'
		'btnProperties
		'
		Me.btnProperties.ActAsDropDown = True
		Me.btnProperties.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
		Me.btnProperties.Caption = "Properties"
		Me.btnProperties.CloseSubMenuOnClick = False
		Me.btnProperties.Description = "Task List Properties"
		Me.btnProperties.DropDownControl = Me.popupProperties
		Me.btnProperties.Glyph = CType(resources.GetObject("btnProperties.Glyph"), System.Drawing.Image)
		Me.btnProperties.Hint = "Task List Properties"
		Me.btnProperties.Id = 133
		Me.btnProperties.Name = "btnProperties"
		Me.btnProperties.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		'
		'popupProperties
		'
		Me.popupProperties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
		Me.popupProperties.CloseOnLostFocus = False
		Me.popupProperties.CloseOnOuterMouseClick = False
		Me.popupProperties.Controls.Add(Me.colorFontColor)
		Me.popupProperties.Controls.Add(Me.Label1)
		Me.popupProperties.Controls.Add(Me.txtFont)
		Me.popupProperties.Controls.Add(Me.Label4)
		Me.popupProperties.Controls.Add(Me.cmdCloseColors)
		Me.popupProperties.Controls.Add(Me.colorPropFolders)
		Me.popupProperties.Controls.Add(Me.Label2)
		Me.popupProperties.Location = New System.Drawing.Point(748, 260)
		Me.popupProperties.Manager = Me.BarManager1
		Me.popupProperties.Name = "popupProperties"
		Me.popupProperties.Size = New System.Drawing.Size(308, 124)
		Me.popupProperties.TabIndex = 26
		Me.popupProperties.Visible = False
		'
		'colorFontColor
		'
		Me.colorFontColor.EditValue = System.Drawing.Color.Empty
		Me.colorFontColor.Location = New System.Drawing.Point(80, 36)
		Me.colorFontColor.Name = "colorFontColor"
		Me.colorFontColor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton("dropdown", DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "default", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "default"), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "custom", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "custom")})
		Me.colorFontColor.Size = New System.Drawing.Size(220, 22)
		Me.colorFontColor.TabIndex = 3
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(8, 40)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(60, 17)
		Me.Label1.TabIndex = 2
		Me.Label1.Text = "Font Color:"
		'
		'txtFont
		'
		Me.txtFont.EditValue = ""
		Me.txtFont.Location = New System.Drawing.Point(80, 64)
		Me.txtFont.Name = "txtFont"
		Me.txtFont.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "default", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "default"), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "custom", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "select")})
		Me.txtFont.Properties.ReadOnly = True
		Me.txtFont.Size = New System.Drawing.Size(220, 22)
		Me.txtFont.TabIndex = 5
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Location = New System.Drawing.Point(8, 68)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(30, 17)
		Me.Label4.TabIndex = 4
		Me.Label4.Text = "Font:"
		'
		'cmdCloseColors
		'
		Me.cmdCloseColors.Location = New System.Drawing.Point(252, 96)
		Me.cmdCloseColors.Name = "cmdCloseColors"
		Me.cmdCloseColors.Size = New System.Drawing.Size(44, 21)
		Me.cmdCloseColors.TabIndex = 6
		Me.cmdCloseColors.Text = "close"
		'
		'colorPropFolders
		'
		Me.colorPropFolders.EditValue = System.Drawing.Color.Empty
		Me.colorPropFolders.Location = New System.Drawing.Point(80, 8)
		Me.colorPropFolders.Name = "colorPropFolders"
		Me.colorPropFolders.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton("dropdown", DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "default", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "default"), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "custom", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "custom")})
		Me.colorPropFolders.Size = New System.Drawing.Size(220, 22)
		Me.colorPropFolders.TabIndex = 1
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(8, 12)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(67, 17)
		Me.Label2.TabIndex = 0
		Me.Label2.Text = "Background:"
		'
		'btnSummary
		'
		Me.btnSummary.Caption = "Summary"
		Me.btnSummary.Description = "Row Summary Footer to display summary and average values"
		Me.btnSummary.Glyph = CType(resources.GetObject("btnSummary.Glyph"), System.Drawing.Image)
		Me.btnSummary.Hint = "Row Summary Footer"
		Me.btnSummary.Id = 172
		Me.btnSummary.Name = "btnSummary"
		Me.btnSummary.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
		'
		'btnCategoryCombo
		'
		Me.btnCategoryCombo.Caption = "Category Combo"
		Me.btnCategoryCombo.Description = "Task Category Combo"
		Me.btnCategoryCombo.Edit = Me.categoryToolbarCombo
		Me.btnCategoryCombo.Id = 160
		Me.btnCategoryCombo.Name = "btnCategoryCombo"
		'
		'categoryToolbarCombo
		'
		Me.categoryToolbarCombo.AutoHeight = False
		Me.categoryToolbarCombo.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton("default", DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "Apply", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "Apply Category Changes", "apply"), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete, "", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "Edit", "edit")})
		Me.categoryToolbarCombo.DropDownRows = 20
		Me.categoryToolbarCombo.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("[Category]", 0, -1)})
		Me.categoryToolbarCombo.Name = "categoryToolbarCombo"
		'
		'btnOwnerCombo
		'
		Me.btnOwnerCombo.Caption = "Owner Combo"
		Me.btnOwnerCombo.Description = "Task Owner Combo"
		Me.btnOwnerCombo.Edit = Me.ownerToolbarCombo
		Me.btnOwnerCombo.Id = 162
		Me.btnOwnerCombo.Name = "btnOwnerCombo"
		'
		'ownerToolbarCombo
		'
		Me.ownerToolbarCombo.AutoHeight = False
		Me.ownerToolbarCombo.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "Apply", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "apply"), New DevExpress.XtraEditors.Controls.EditorButton("edit", DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
		Me.ownerToolbarCombo.Name = "ownerToolbarCombo"
		'
		'btnStatusCombo
		'
		Me.btnStatusCombo.Caption = "Status Combo"
		Me.btnStatusCombo.Description = "Task Status Combo"
		Me.btnStatusCombo.Edit = Me.statusToolbarCombo
		Me.btnStatusCombo.Id = 168
		Me.btnStatusCombo.Name = "btnStatusCombo"
		'
		'statusToolbarCombo
		'
		Me.statusToolbarCombo.AutoHeight = False
		Me.statusToolbarCombo.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton("default", DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "Apply", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "apply"), New DevExpress.XtraEditors.Controls.EditorButton("edit", DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
		Me.statusToolbarCombo.Name = "statusToolbarCombo"
		'
		'btnPriorityCombo
		'
		Me.btnPriorityCombo.Caption = "Priority Combo"
		Me.btnPriorityCombo.Description = "Task Priority Combo"
		Me.btnPriorityCombo.Edit = Me.priorityToolbarCombo
		Me.btnPriorityCombo.Id = 161
		Me.btnPriorityCombo.Name = "btnPriorityCombo"
		'
		'priorityToolbarCombo
		'
		Me.priorityToolbarCombo.AutoHeight = False
	End Sub

End Class
