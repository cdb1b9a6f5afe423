Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Resources
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraBars.Helpers
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraScheduler
Imports TaskPilot.Outlook
Imports TaskPilot.ColorHelper
Imports DevExpress.XtraEditors.Controls


Partial Public Class TaskTreeList
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Designer Code"
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TaskTreeList))
    Dim TimeRuler1 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler
    Dim TimeRuler2 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler
    Me.priorityToolbarCombo.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType("default", String), DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "Apply", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "Apply Priority Changes", CType("apply", String))})
    Me.priorityToolbarCombo.DropDownRows = 10
    Me.priorityToolbarCombo.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("[Priority]", -1, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("None", 0, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Low", 1, 1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Normal", 2, 0), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("High", 3, 3), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Urgent", 4, 2)})
    Me.priorityToolbarCombo.Name = "priorityToolbarCombo"
    Me.priorityToolbarCombo.SmallImages = Me.imgPriority
    Me.btnPercentCombo.Caption = "Percent Combo"
    Me.btnPercentCombo.Description = "Task Percent Complete Combo"
    Me.btnPercentCombo.Edit = Me.percentToolbarCombo
    Me.btnPercentCombo.EditValue = -1
    Me.btnPercentCombo.Id = 163
    Me.btnPercentCombo.Name = "btnPercentCombo"
    Me.percentToolbarCombo.AutoHeight = False
    Me.percentToolbarCombo.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType("default", String), DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "Apply", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", CType("apply", String))})
    Me.percentToolbarCombo.DropDownRows = 20
    Me.percentToolbarCombo.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("[Percent]", -1, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("100%", 100, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("0%", 0, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("10%", 10, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("20%", 20, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("30%", 30, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("40%", 40, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("50%", 50, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("60%", 60, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("70%", 70, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("80%", 80, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("90%", 90, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("100%", 100, -1)})
    Me.percentToolbarCombo.Name = "percentToolbarCombo"
    Me.btnShowFilter.Caption = "Filter"
    Me.btnShowFilter.Description = "Show Filter"
    Me.btnShowFilter.Glyph = CType(resources.GetObject("btnShowFilter.Glyph"), System.Drawing.Image)
    Me.btnShowFilter.Hint = "Show/Hide Filter"
    Me.btnShowFilter.Id = 130
    Me.btnShowFilter.Name = "btnShowFilter"
    Me.btnShowFilter.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
    Me.btnFilter.Description = "Task Filter"
    Me.btnFilter.Edit = Me.containerEditFilter
    Me.btnFilter.EditValue = "[No Filter]"
    Me.btnFilter.Id = 76
    Me.btnFilter.Name = "btnFilter"
    Me.btnFilter.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
    Me.containerEditFilter.AutoHeight = False
    Me.containerEditFilter.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType("dropdown", String), DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "Clear", -1, True, False, True, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", CType("clear", String))})
    Me.containerEditFilter.CloseOnOuterMouseClick = False
    Me.containerEditFilter.Name = "containerEditFilter"
    Me.containerEditFilter.NullText = "[No Filter]"
    Me.containerEditFilter.PopupControl = Me.popupContainerControlFilter
    Me.containerEditFilter.PopupSizeable = False
    Me.containerEditFilter.ShowPopupCloseButton = False
    Me.popupContainerControlFilter.Controls.Add(Me.lblLabel2)
    Me.popupContainerControlFilter.Controls.Add(Me.cboCompletedFilter)
    Me.popupContainerControlFilter.Controls.Add(Me.lblLabel1)
    Me.popupContainerControlFilter.Controls.Add(Me.cmdCancelFilter)
    Me.popupContainerControlFilter.Controls.Add(Me.cmdClearFilter)
    Me.popupContainerControlFilter.Controls.Add(Me.cboPriority)
    Me.popupContainerControlFilter.Location = New System.Drawing.Point(840, 128)
    Me.popupContainerControlFilter.Name = "popupContainerControlFilter"
    Me.popupContainerControlFilter.Size = New System.Drawing.Size(220, 96)
    Me.popupContainerControlFilter.TabIndex = 16
    Me.lblLabel2.AutoSize = True
    Me.lblLabel2.BackColor = System.Drawing.Color.Transparent
    Me.lblLabel2.Location = New System.Drawing.Point(4, 8)
    Me.lblLabel2.Name = "lblLabel2"
    Me.lblLabel2.Size = New System.Drawing.Size(43, 17)
    Me.lblLabel2.TabIndex = 13
    Me.lblLabel2.Text = "Priority:"
    Me.cboCompletedFilter.EditValue = ""
    Me.cboCompletedFilter.Location = New System.Drawing.Point(68, 28)
    Me.cboCompletedFilter.Name = "cboCompletedFilter"
    Me.cboCompletedFilter.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType("dropdown", String), DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Close, "", -1, True, True, True, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", CType("clear", String))})
    Me.cboCompletedFilter.Properties.Items.AddRange(New Object() {"Completed", "Not Completed"})
    Me.cboCompletedFilter.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
    Me.cboCompletedFilter.Size = New System.Drawing.Size(140, 20)
    Me.cboCompletedFilter.TabIndex = 12
    Me.lblLabel1.AutoSize = True
    Me.lblLabel1.BackColor = System.Drawing.Color.Transparent
    Me.lblLabel1.Location = New System.Drawing.Point(4, 32)
    Me.lblLabel1.Name = "lblLabel1"
    Me.lblLabel1.Size = New System.Drawing.Size(61, 17)
    Me.lblLabel1.TabIndex = 11
    Me.lblLabel1.Text = "Completed:"
    Me.cmdCancelFilter.Location = New System.Drawing.Point(158, 68)
    Me.cmdCancelFilter.Name = "cmdCancelFilter"
    Me.cmdCancelFilter.Size = New System.Drawing.Size(53, 21)
    Me.cmdCancelFilter.TabIndex = 10
    Me.cmdCancelFilter.Text = "Close"
    Me.cmdClearFilter.Location = New System.Drawing.Point(8, 68)
    Me.cmdClearFilter.Name = "cmdClearFilter"
    Me.cmdClearFilter.Size = New System.Drawing.Size(53, 21)
    Me.cmdClearFilter.TabIndex = 9
    Me.cmdClearFilter.Text = "Clear"
    Me.cboPriority.EditValue = ""
    Me.HelpProvider1.SetHelpString(Me.cboPriority, "Priority level of Task")
    Me.cboPriority.Location = New System.Drawing.Point(68, 4)
    Me.cboPriority.Name = "cboPriority"
    Me.cboPriority.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Close, "Clear", -1, True, True, True, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "Clear Priority", CType("clear", String))})
    Me.cboPriority.Properties.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Has No Priority Set", 0, -1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Low", 1, 3), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Normal", 2, 0), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("High", 3, 1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Urgent", 4, 2)})
    Me.cboPriority.Properties.SmallImages = Me.priorityImages
    Me.HelpProvider1.SetShowHelp(Me.cboPriority, True)
    Me.cboPriority.Size = New System.Drawing.Size(140, 20)
    Me.cboPriority.TabIndex = 6
    Me.priorityImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
    Me.priorityImages.ImageSize = New System.Drawing.Size(16, 16)
    Me.priorityImages.ImageStream = CType(resources.GetObject("priorityImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.priorityImages.TransparentColor = System.Drawing.Color.Transparent
    Me.dockManager1.AutoHideContainers.AddRange(New DevExpress.XtraBars.Docking.AutoHideContainer() {Me.hideContainerRight})
    Me.dockManager1.Form = Me
    Me.dockManager1.Images = Me.dockTabImages
    Me.dockManager1.LayoutVersion = "2.2"
    Me.dockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "System.Windows.Forms.StatusBar"})
    Me.hideContainerRight.Controls.Add(Me.dockDateRange)
    Me.hideContainerRight.Dock = System.Windows.Forms.DockStyle.Right
    Me.hideContainerRight.Location = New System.Drawing.Point(1273, 95)
    Me.hideContainerRight.Name = "hideContainerRight"
    Me.hideContainerRight.Size = New System.Drawing.Size(22, 609)
    Me.dockDateRange.Controls.Add(Me.DockPanel1_Container)
    Me.dockDateRange.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
    Me.dockDateRange.FloatSize = New System.Drawing.Size(180, 600)
    Me.dockDateRange.ID = New System.Guid("63c0f217-0916-42dc-9ba0-c9050c93c72f")
    Me.dockDateRange.Location = New System.Drawing.Point(0, 0)
    Me.dockDateRange.Name = "dockDateRange"
    Me.dockDateRange.SavedDock = DevExpress.XtraBars.Docking.DockingStyle.Right
    Me.dockDateRange.SavedIndex = 0
    Me.dockDateRange.Size = New System.Drawing.Size(179, 611)
    Me.dockDateRange.TabsPosition = DevExpress.XtraBars.Docking.TabsPosition.Top
    Me.dockDateRange.Text = "Date Range"
    Me.dockDateRange.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
    Me.DockPanel1_Container.Controls.Add(Me.dateNavigator1)
    Me.DockPanel1_Container.Controls.Add(Me.pnlDates)
    Me.DockPanel1_Container.Location = New System.Drawing.Point(2, 24)
    Me.DockPanel1_Container.Name = "DockPanel1_Container"
    Me.DockPanel1_Container.Size = New System.Drawing.Size(175, 585)
    Me.DockPanel1_Container.TabIndex = 0
    Me.dateNavigator1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.dateNavigator1.Location = New System.Drawing.Point(0, 0)
    Me.dateNavigator1.Name = "dateNavigator1"
    Me.dateNavigator1.SchedulerControl = Me._ReminderDates
    Me.dateNavigator1.ShowWeekNumbers = False
    Me.dateNavigator1.Size = New System.Drawing.Size(175, 556)
    Me.dateNavigator1.TabIndex = 0
    Me.dateNavigator1.WeekNumberRule = DevExpress.XtraEditors.Controls.WeekNumberRule.Default
    Me._ReminderDates.Location = New System.Drawing.Point(800, 412)
    Me._ReminderDates.Name = "_ReminderDates"
    Me._ReminderDates.Size = New System.Drawing.Size(88, 56)
    Me._ReminderDates.Start = New Date(2005, 10, 18, 0, 0, 0, 0)
    Me._ReminderDates.Storage = Me._ReminderStorage
    Me._ReminderDates.TabIndex = 29
    Me._ReminderDates.Text = "SchedulerControl1"
    Me._ReminderDates.Views.DayView.TimeRulers.AddRange(New DevExpress.XtraScheduler.TimeRuler() {TimeRuler1})
    Me._ReminderDates.Views.DayView.VisibleTime.Duration = System.TimeSpan.Parse("1.00:00:00")
    Me._ReminderDates.Views.DayView.WorkTime.Duration = System.TimeSpan.Parse("09:00:00")
    CType(Me._ReminderDates.Views.WorkWeekView, DevExpress.XtraScheduler.DayView).TimeRulers.AddRange(New DevExpress.XtraScheduler.TimeRuler() {TimeRuler2})
    CType(Me._ReminderDates.Views.WorkWeekView, DevExpress.XtraScheduler.DayView).VisibleTime.Duration = System.TimeSpan.Parse("1.00:00:00")
    CType(Me._ReminderDates.Views.WorkWeekView, DevExpress.XtraScheduler.DayView).WorkTime.Duration = System.TimeSpan.Parse("09:00:00")
    Me._ReminderDates.Visible = False
    Me.pnlDates.Controls.Add(Me.cboDateType)
    Me.pnlDates.Controls.Add(Me.cmdViewTasksByDateRange)
    Me.pnlDates.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.pnlDates.Location = New System.Drawing.Point(0, 556)
    Me.pnlDates.Name = "pnlDates"
    Me.pnlDates.Size = New System.Drawing.Size(175, 29)
    Me.pnlDates.TabIndex = 22
    Me.pnlDates.Text = "PanelControl1"
    Me.cboDateType.EditValue = ""
    Me.cboDateType.Location = New System.Drawing.Point(4, 5)
    Me.cboDateType.Name = "cboDateType"
    Me.cboDateType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.cboDateType.Properties.Items.AddRange(New Object() {"Due Date", "Completed", "Created"})
    Me.cboDateType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
    Me.cboDateType.Size = New System.Drawing.Size(108, 20)
    Me.cboDateType.TabIndex = 21
    Me.cmdViewTasksByDateRange.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmdViewTasksByDateRange.Appearance.Options.UseFont = True
    Me.cmdViewTasksByDateRange.Location = New System.Drawing.Point(120, 5)
    Me.cmdViewTasksByDateRange.Name = "cmdViewTasksByDateRange"
    Me.cmdViewTasksByDateRange.Size = New System.Drawing.Size(52, 20)
    Me.cmdViewTasksByDateRange.TabIndex = 19
    Me.cmdViewTasksByDateRange.Text = "View"
    Me.dockTabImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
    Me.dockTabImages.ImageSize = New System.Drawing.Size(16, 16)
    Me.dockTabImages.ImageStream = CType(resources.GetObject("dockTabImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.dockTabImages.TransparentColor = System.Drawing.Color.Transparent
    Me.imgOutlook.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
    Me.imgOutlook.ImageSize = New System.Drawing.Size(16, 16)
    Me.imgOutlook.ImageStream = CType(resources.GetObject("imgOutlook.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.imgOutlook.TransparentColor = System.Drawing.Color.Transparent
    Me.statusMode.Caption = "Treeview Mode"
    Me.statusMode.Id = 1
    Me.statusMode.Name = "statusMode"
    Me.statusMode.TextAlignment = System.Drawing.StringAlignment.Near
    Me.menuGridNewTask.Caption = "&New Task..."
    Me.menuGridNewTask.Glyph = CType(resources.GetObject("menuGridNewTask.Glyph"), System.Drawing.Image)
    Me.menuGridNewTask.Id = 4
    Me.menuGridNewTask.Name = "menuGridNewTask"
    Me.menuGridNewTask.Tag = ""
    Me.menuGridNewSubtask.Caption = "New S&ubtask..."
    Me.menuGridNewSubtask.Glyph = CType(resources.GetObject("menuGridNewSubtask.Glyph"), System.Drawing.Image)
    Me.menuGridNewSubtask.Id = 5
    Me.menuGridNewSubtask.Name = "menuGridNewSubtask"
    Me.menuGridNewSubtask.Tag = ""
    Me.menuGridEdit.Caption = "&Edit..."
    Me.menuGridEdit.Glyph = CType(resources.GetObject("menuGridEdit.Glyph"), System.Drawing.Image)
    Me.menuGridEdit.Id = 6
    Me.menuGridEdit.Name = "menuGridEdit"
    Me.menuGridEdit.OwnFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.menuGridEdit.Tag = "edit"
    Me.menuGridEdit.UseOwnFont = True
    Me.menuGridDelete.Caption = "&Delete"
    Me.menuGridDelete.Glyph = CType(resources.GetObject("menuGridDelete.Glyph"), System.Drawing.Image)
    Me.menuGridDelete.Id = 7
    Me.menuGridDelete.Name = "menuGridDelete"
    Me.menuGridDelete.Tag = "delete"
    Me.menuGridClearFormatting.Caption = "&Clear Formatting"
    Me.menuGridClearFormatting.Glyph = CType(resources.GetObject("menuGridClearFormatting.Glyph"), System.Drawing.Image)
    Me.menuGridClearFormatting.Id = 8
    Me.menuGridClearFormatting.Name = "menuGridClearFormatting"
    Me.menuGridClearFormatting.Tag = ""
    Me.BarButtonItem1.Caption = "New Task"
    Me.BarButtonItem1.Glyph = CType(resources.GetObject("BarButtonItem1.Glyph"), System.Drawing.Image)
    Me.BarButtonItem1.Id = 9
    Me.BarButtonItem1.Name = "BarButtonItem1"
    Me.BarButtonItem4.Caption = "BarButtonItem4"
    Me.BarButtonItem4.Id = 24
    Me.BarButtonItem4.Name = "BarButtonItem4"
    Me.BarButtonItem5.Caption = "BarButtonItem5"
    Me.BarButtonItem5.Id = 25
    Me.BarButtonItem5.Name = "BarButtonItem5"
    Me.BarButtonItem6.Caption = "Expand"
    Me.BarButtonItem6.Glyph = CType(resources.GetObject("BarButtonItem6.Glyph"), System.Drawing.Image)
    Me.BarButtonItem6.Id = 26
    Me.BarButtonItem6.Name = "BarButtonItem6"
    Me.tbtnPreview.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
    Me.tbtnPreview.Caption = "Preview"
    Me.tbtnPreview.Glyph = CType(resources.GetObject("tbtnPreview.Glyph"), System.Drawing.Image)
    Me.tbtnPreview.Id = 32
    Me.tbtnPreview.Name = "tbtnPreview"
    Me.tbtnPreview.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
    Me.tbtnPreview.Tag = "preview"
    Me.menuGridBold.Caption = "&Bold"
    Me.menuGridBold.Glyph = CType(resources.GetObject("menuGridBold.Glyph"), System.Drawing.Image)
    Me.menuGridBold.Id = 33
    Me.menuGridBold.Name = "menuGridBold"
    Me.menuGridItalic.Caption = "&Italic"
    Me.menuGridItalic.Glyph = CType(resources.GetObject("menuGridItalic.Glyph"), System.Drawing.Image)
    Me.menuGridItalic.Id = 34
    Me.menuGridItalic.Name = "menuGridItalic"
    Me.menuGridMoveTo.Caption = "Move to Folder..."
    Me.menuGridMoveTo.Id = 35
    Me.menuGridMoveTo.Name = "menuGridMoveTo"
    Me.menuGridMoveTo.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
    Me.menuGridCopyTo.Caption = "Copy to Folder..."
    Me.menuGridCopyTo.Id = 36
    Me.menuGridCopyTo.Name = "menuGridCopyTo"
    Me.menuGridCopyTo.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
    Me.menuGridExpandAllSubTasks.Caption = "Expand Subtasks"
    Me.menuGridExpandAllSubTasks.Glyph = CType(resources.GetObject("menuGridExpandAllSubTasks.Glyph"), System.Drawing.Image)
    Me.menuGridExpandAllSubTasks.Id = 37
    Me.menuGridExpandAllSubTasks.Name = "menuGridExpandAllSubTasks"
    Me.menuGridCollapseAllSubTasks.Caption = "Collapse all Subtasks"
    Me.menuGridCollapseAllSubTasks.Glyph = CType(resources.GetObject("menuGridCollapseAllSubTasks.Glyph"), System.Drawing.Image)
    Me.menuGridCollapseAllSubTasks.Id = 38
    Me.menuGridCollapseAllSubTasks.Name = "menuGridCollapseAllSubTasks"
    Me.menuGridExpandAll.Caption = "E&xpand All"
    Me.menuGridExpandAll.Glyph = CType(resources.GetObject("menuGridExpandAll.Glyph"), System.Drawing.Image)
    Me.menuGridExpandAll.Id = 39
    Me.menuGridExpandAll.Name = "menuGridExpandAll"
    Me.menuGridExpandAll.Tag = "expand"
    Me.menuGridCollapseAll.Caption = "C&ollapse All"
    Me.menuGridCollapseAll.Glyph = CType(resources.GetObject("menuGridCollapseAll.Glyph"), System.Drawing.Image)
    Me.menuGridCollapseAll.Id = 40
    Me.menuGridCollapseAll.Name = "menuGridCollapseAll"
    Me.menuGridCollapseAll.Tag = "collapse"
    Me.BarButtonItem2.Caption = "Sort..."
    Me.BarButtonItem2.Glyph = CType(resources.GetObject("BarButtonItem2.Glyph"), System.Drawing.Image)
    Me.BarButtonItem2.Id = 41
    Me.BarButtonItem2.Name = "BarButtonItem2"
    Me.BarButtonItem2.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
    Me.menuChangeIcon.ActAsDropDown = True
    Me.menuChangeIcon.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
    Me.menuChangeIcon.Caption = "Change Icon"
    Me.menuChangeIcon.DropDownControl = Me.iconContainer
    Me.menuChangeIcon.Id = 60
    Me.menuChangeIcon.Name = "menuChangeIcon"
    Me.iconContainer.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.iconContainer.CloseOnLostFocus = False
    Me.iconContainer.CloseOnOuterMouseClick = False
    Me.iconContainer.Controls.Add(Me.iconPicker1)
    Me.iconContainer.Location = New System.Drawing.Point(900, 412)
    Me.iconContainer.Manager = Me.BarManager1
    Me.iconContainer.Name = "iconContainer"
    Me.iconContainer.Size = New System.Drawing.Size(60, 40)
    Me.iconContainer.TabIndex = 14
    Me.iconContainer.Visible = False
    Me.iconPicker1.Location = New System.Drawing.Point(0, 0)
    Me.iconPicker1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
    Me.iconPicker1.LookAndFeel.UseDefaultLookAndFeel = False
    Me.iconPicker1.LookAndFeel.UseWindowsXPTheme = False
    Me.iconPicker1.Name = "iconPicker1"
    Me.iconPicker1.Size = New System.Drawing.Size(372, 328)
    Me.iconPicker1.TabIndex = 0
    Me.defaultIconMenu.Caption = "De&fault Icon"
    Me.defaultIconMenu.Id = 67
    Me.defaultIconMenu.Name = "defaultIconMenu"
    Me.fontColorMenu.ActAsDropDown = True
    Me.fontColorMenu.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
    Me.fontColorMenu.Caption = "Font Color"
    Me.fontColorMenu.DropDownControl = Me.popupContainerForecolor
    Me.fontColorMenu.Glyph = CType(resources.GetObject("fontColorMenu.Glyph"), System.Drawing.Image)
    Me.fontColorMenu.Id = 68
    Me.fontColorMenu.Name = "fontColorMenu"
    Me.backGroundColorMenu.ActAsDropDown = True
    Me.backGroundColorMenu.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
    Me.backGroundColorMenu.Caption = "Background Color"
    Me.backGroundColorMenu.DropDownControl = Me.popupContainerBackcolor
    Me.backGroundColorMenu.Glyph = CType(resources.GetObject("backGroundColorMenu.Glyph"), System.Drawing.Image)
    Me.backGroundColorMenu.Id = 69
    Me.backGroundColorMenu.Name = "backGroundColorMenu"
    Me.menuRaisePriority.Caption = "Raise Priority"
    Me.menuRaisePriority.Glyph = CType(resources.GetObject("menuRaisePriority.Glyph"), System.Drawing.Image)
    Me.menuRaisePriority.Id = 70
    Me.menuRaisePriority.Name = "menuRaisePriority"
    Me.menuLowerPriority.Caption = "Lower Priority"
    Me.menuLowerPriority.Glyph = CType(resources.GetObject("menuLowerPriority.Glyph"), System.Drawing.Image)
    Me.menuLowerPriority.Id = 71
    Me.menuLowerPriority.Name = "menuLowerPriority"
    Me.menuOutdent.Caption = "Move Left"
    Me.menuOutdent.Glyph = CType(resources.GetObject("menuOutdent.Glyph"), System.Drawing.Image)
    Me.menuOutdent.Id = 72
    Me.menuOutdent.Name = "menuOutdent"
    Me.menuOutdent.Tag = "levelup"
    Me.menuIndent.Caption = "Move Right"
    Me.menuIndent.Glyph = CType(resources.GetObject("menuIndent.Glyph"), System.Drawing.Image)
    Me.menuIndent.Id = 73
    Me.menuIndent.Name = "menuIndent"
    Me.menuIndent.Tag = "leveldown"
    Me.menuPercentUp.Caption = "% Up"
    Me.menuPercentUp.Glyph = CType(resources.GetObject("menuPercentUp.Glyph"), System.Drawing.Image)
    Me.menuPercentUp.Id = 79
    Me.menuPercentUp.Name = "menuPercentUp"
    Me.menuPercentDown.Caption = "% Down"
    Me.menuPercentDown.Glyph = CType(resources.GetObject("menuPercentDown.Glyph"), System.Drawing.Image)
    Me.menuPercentDown.Id = 80
    Me.menuPercentDown.Name = "menuPercentDown"
    Me.menuPercent100.Caption = "100%"
    Me.menuPercent100.Id = 82
    Me.menuPercent100.Name = "menuPercent100"
    Me.menuPercent100.Tag = 100
    Me.menuPercent0.Caption = "&0%"
    Me.menuPercent0.Id = 83
    Me.menuPercent0.Name = "menuPercent0"
    Me.menuPercent0.Tag = 0
    Me.menuPercent10.Caption = "&10%"
    Me.menuPercent10.Id = 84
    Me.menuPercent10.Name = "menuPercent10"
    Me.menuPercent10.Tag = 10
    Me.menuPercent20.Caption = "&20%"
    Me.menuPercent20.Id = 85
    Me.menuPercent20.Name = "menuPercent20"
    Me.menuPercent20.Tag = 20
    Me.menuPercent30.Caption = "&30%"
    Me.menuPercent30.Id = 86
    Me.menuPercent30.Name = "menuPercent30"
    Me.menuPercent30.Tag = 30
    Me.menuPercent40.Caption = "&40%"
    Me.menuPercent40.Id = 87
    Me.menuPercent40.Name = "menuPercent40"
    Me.menuPercent40.Tag = 40
    Me.menuPercent50.Caption = "&50%"
    Me.menuPercent50.Id = 88
    Me.menuPercent50.Name = "menuPercent50"
    Me.menuPercent50.Tag = 50
    Me.menuPercent60.Caption = "&60%"
    Me.menuPercent60.Id = 89
    Me.menuPercent60.Name = "menuPercent60"
    Me.menuPercent60.Tag = 60
    Me.menuPercent70.Caption = "&70%"
    Me.menuPercent70.Id = 90
    Me.menuPercent70.Name = "menuPercent70"
    Me.menuPercent70.Tag = 70
    Me.menuPercent80.Caption = "&80%"
    Me.menuPercent80.Id = 91
    Me.menuPercent80.Name = "menuPercent80"
    Me.menuPercent80.Tag = 80
    Me.menuPercent90.Caption = "&90%"
    Me.menuPercent90.Id = 92
    Me.menuPercent90.Name = "menuPercent90"
    Me.menuPercent90.Tag = 90
    Me.BarCheckItem1.Caption = "BarCheckItem1"
    Me.BarCheckItem1.Id = 95
    Me.BarCheckItem1.Name = "BarCheckItem1"
    Me.BarButtonItem3.Caption = "BarButtonItem3"
    Me.BarButtonItem3.Glyph = CType(resources.GetObject("BarButtonItem3.Glyph"), System.Drawing.Image)
    Me.BarButtonItem3.Id = 101
    Me.BarButtonItem3.Name = "BarButtonItem3"
    Me.BarButtonItem3.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
    Me.BarStaticItem1.Caption = "Quick Add"
    Me.BarStaticItem1.Id = 104
    Me.BarStaticItem1.Name = "BarStaticItem1"
    Me.BarStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
    Me.menuSelectAll.Caption = "Select All"
    Me.menuSelectAll.Id = 107
    Me.menuSelectAll.Name = "menuSelectAll"
    Me.menuSetPriorityNone.Caption = "N&one"
    Me.menuSetPriorityNone.Id = 108
    Me.menuSetPriorityNone.Name = "menuSetPriorityNone"
    Me.menuSetPriorityNone.Tag = 0
    Me.menuSetPriorityLow.Caption = "&Low"
    Me.menuSetPriorityLow.Glyph = CType(resources.GetObject("menuSetPriorityLow.Glyph"), System.Drawing.Image)
    Me.menuSetPriorityLow.Id = 109
    Me.menuSetPriorityLow.Name = "menuSetPriorityLow"
    Me.menuSetPriorityLow.Tag = 1
    Me.menuSetPriorityHigh.Caption = "&High"
    Me.menuSetPriorityHigh.Glyph = CType(resources.GetObject("menuSetPriorityHigh.Glyph"), System.Drawing.Image)
    Me.menuSetPriorityHigh.Id = 110
    Me.menuSetPriorityHigh.Name = "menuSetPriorityHigh"
    Me.menuSetPriorityHigh.Tag = 3
    Me.menuSetPriorityNormal.Caption = "&Normal"
    Me.menuSetPriorityNormal.Glyph = CType(resources.GetObject("menuSetPriorityNormal.Glyph"), System.Drawing.Image)
    Me.menuSetPriorityNormal.Id = 111
    Me.menuSetPriorityNormal.Name = "menuSetPriorityNormal"
    Me.menuSetPriorityNormal.Tag = 2
    Me.menuSetPriorityUrgent.Caption = "&Urgent"
    Me.menuSetPriorityUrgent.Glyph = CType(resources.GetObject("menuSetPriorityUrgent.Glyph"), System.Drawing.Image)
    Me.menuSetPriorityUrgent.Id = 112
    Me.menuSetPriorityUrgent.Name = "menuSetPriorityUrgent"
    Me.menuSetPriorityUrgent.Tag = 4
    Me.menuSetPriority.Caption = "Priority"
    Me.menuSetPriority.Id = 113
    Me.menuSetPriority.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.menuSetPriorityNone), New DevExpress.XtraBars.LinkPersistInfo(Me.menuSetPriorityLow, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuSetPriorityNormal), New DevExpress.XtraBars.LinkPersistInfo(Me.menuSetPriorityHigh), New DevExpress.XtraBars.LinkPersistInfo(Me.menuSetPriorityUrgent)})
    Me.menuSetPriority.Name = "menuSetPriority"
    Me.popupDueDate.Caption = "Due Date"
    Me.popupDueDate.Glyph = CType(resources.GetObject("popupDueDate.Glyph"), System.Drawing.Image)
    Me.popupDueDate.Id = 114
    Me.popupDueDate.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.menuDueDateNone), New DevExpress.XtraBars.LinkPersistInfo(Me.popupDueToday, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popupDueTomorrow), New DevExpress.XtraBars.LinkPersistInfo(Me.popupDueDayAfterTomorrow), New DevExpress.XtraBars.LinkPersistInfo(Me.popupDueUpcomingFriday, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popupDueNextMonday), New DevExpress.XtraBars.LinkPersistInfo(Me.popupDueOneWeek, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popupDueTwoWeeks), New DevExpress.XtraBars.LinkPersistInfo(Me.popupDueLastDayOfMonth, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popupDueFirstDayOfNextMonth), New DevExpress.XtraBars.LinkPersistInfo(Me.popupDueOneMonth), New DevExpress.XtraBars.LinkPersistInfo(Me.popupDueTwoMonths), New DevExpress.XtraBars.LinkPersistInfo(Me.popupDueThreeMonths), New DevExpress.XtraBars.LinkPersistInfo(Me.popupDueLastDayOfThisYear, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popupDueOneYearFromToday)})
    Me.popupDueDate.Name = "popupDueDate"
    Me.menuDueDateNone.Caption = "None"
    Me.menuDueDateNone.Id = 138
    Me.menuDueDateNone.Name = "menuDueDateNone"
    Me.popupDueToday.Caption = "Today"
    Me.popupDueToday.Id = 115
    Me.popupDueToday.Name = "popupDueToday"
    Me.popupDueTomorrow.Caption = "Tomorrow"
    Me.popupDueTomorrow.Id = 116
    Me.popupDueTomorrow.Name = "popupDueTomorrow"
    Me.popupDueDayAfterTomorrow.Caption = "Day after Tomorrow"
    Me.popupDueDayAfterTomorrow.Id = 119
    Me.popupDueDayAfterTomorrow.Name = "popupDueDayAfterTomorrow"
    Me.popupDueUpcomingFriday.Caption = "Upcoming Friday"
    Me.popupDueUpcomingFriday.Id = 117
    Me.popupDueUpcomingFriday.Name = "popupDueUpcomingFriday"
    Me.popupDueNextMonday.Caption = "Upcoming Monday"
    Me.popupDueNextMonday.Id = 118
    Me.popupDueNextMonday.Name = "popupDueNextMonday"
    Me.popupDueOneWeek.Caption = "One Week from Today"
    Me.popupDueOneWeek.Id = 120
    Me.popupDueOneWeek.Name = "popupDueOneWeek"
    Me.popupDueTwoWeeks.Caption = "Two Weeks from Today"
    Me.popupDueTwoWeeks.Id = 121
    Me.popupDueTwoWeeks.Name = "popupDueTwoWeeks"
    Me.popupDueLastDayOfMonth.Caption = "Last Day of this Month"
    Me.popupDueLastDayOfMonth.Id = 122
    Me.popupDueLastDayOfMonth.Name = "popupDueLastDayOfMonth"
    Me.popupDueFirstDayOfNextMonth.Caption = "First Day of Next Month"
    Me.popupDueFirstDayOfNextMonth.Id = 123
    Me.popupDueFirstDayOfNextMonth.Name = "popupDueFirstDayOfNextMonth"
    Me.popupDueOneMonth.Caption = "One Month from Today"
    Me.popupDueOneMonth.Id = 129
    Me.popupDueOneMonth.Name = "popupDueOneMonth"
    Me.popupDueTwoMonths.Caption = "Two Months from Today"
    Me.popupDueTwoMonths.Id = 124
    Me.popupDueTwoMonths.Name = "popupDueTwoMonths"
    Me.popupDueThreeMonths.Caption = "Three Months from Today"
    Me.popupDueThreeMonths.Id = 125
    Me.popupDueThreeMonths.Name = "popupDueThreeMonths"
    Me.popupDueLastDayOfThisYear.Caption = "Last Day of this Year"
    Me.popupDueLastDayOfThisYear.Id = 127
    Me.popupDueLastDayOfThisYear.Name = "popupDueLastDayOfThisYear"
    Me.popupDueOneYearFromToday.Caption = "One Year from Today"
    Me.popupDueOneYearFromToday.Id = 126
    Me.popupDueOneYearFromToday.Name = "popupDueOneYearFromToday"
    Me.BarButtonItem20.Caption = "Custom"
    Me.BarButtonItem20.Id = 128
    Me.BarButtonItem20.Name = "BarButtonItem20"
    Me.BarButtonItem7.Caption = "Prioritize"
    Me.BarButtonItem7.Id = 131
    Me.BarButtonItem7.Name = "BarButtonItem7"
    Me.menuCompleted.Caption = "Completed"
    Me.menuCompleted.Id = 134
    Me.menuCompleted.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.menuUncomplete), New DevExpress.XtraBars.LinkPersistInfo(Me.menuCompletedToday, True)})
    Me.menuCompleted.Name = "menuCompleted"
    Me.menuUncomplete.Caption = "&Uncompleted"
    Me.menuUncomplete.Id = 137
    Me.menuUncomplete.Name = "menuUncomplete"
    Me.menuCompletedToday.Caption = "&Now"
    Me.menuCompletedToday.Id = 135
    Me.menuCompletedToday.Name = "menuCompletedToday"
    Me.BarButtonItem8.Caption = "Time to Complete"
    Me.BarButtonItem8.CloseSubMenuOnClick = False
    Me.BarButtonItem8.Id = 158
    Me.BarButtonItem8.Name = "BarButtonItem8"
    Me.popupPercentCompleteMain.Caption = "Percent Complete"
    Me.popupPercentCompleteMain.Id = 164
    Me.popupPercentCompleteMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.menuPercent100), New DevExpress.XtraBars.LinkPersistInfo(Me.menuPercent0), New DevExpress.XtraBars.LinkPersistInfo(Me.menuPercent10, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuPercent20), New DevExpress.XtraBars.LinkPersistInfo(Me.menuPercent30), New DevExpress.XtraBars.LinkPersistInfo(Me.menuPercent40), New DevExpress.XtraBars.LinkPersistInfo(Me.menuPercent50), New DevExpress.XtraBars.LinkPersistInfo(Me.menuPercent60), New DevExpress.XtraBars.LinkPersistInfo(Me.menuPercent70), New DevExpress.XtraBars.LinkPersistInfo(Me.menuPercent80), New DevExpress.XtraBars.LinkPersistInfo(Me.menuPercent90), New DevExpress.XtraBars.LinkPersistInfo(Me.menuPercent100)})
    Me.popupPercentCompleteMain.Name = "popupPercentCompleteMain"
    Me.popupCategory.Caption = "Category"
    Me.popupCategory.Id = 165
    Me.popupCategory.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popupCatCustom)})
    Me.popupCategory.Name = "popupCategory"
    Me.popupCatCustom.Caption = "&Custom..."
    Me.popupCatCustom.Id = 166
    Me.popupCatCustom.Name = "popupCatCustom"
    Me.popupOwner.Caption = "Owner"
    Me.popupOwner.Id = 167
    End Sub
#End Region

End Class
