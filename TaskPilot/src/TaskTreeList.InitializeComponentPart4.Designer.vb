Partial Public Class TaskTreeList
    Inherits DevExpress.XtraEditors.XtraUserControl

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TaskTreeList))
      Dim TimeRuler1 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler()
      Dim TimeRuler2 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler()
		Me.popupOwner.Name = "popupOwner"
		Me.popupStatus.Caption = "Status"
		Me.popupStatus.Id = 169
		Me.popupStatus.Name = "popupStatus"
		Me.BarSubItem1.Caption = "BarSubItem1"
		Me.BarSubItem1.Id = 173
		Me.BarSubItem1.Name = "BarSubItem1"
		Me.BarSubItem2.Caption = "Recurrence"
		Me.BarSubItem2.Glyph = CType(resources.GetObject("BarSubItem2.Glyph"), System.Drawing.Image)
		Me.BarSubItem2.Id = 174
		Me.BarSubItem2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popupCreateNextRecurringTask)})
		Me.BarSubItem2.Name = "BarSubItem2"
		Me.popupCreateNextRecurringTask.Caption = "Create Next Recurring Task"
		Me.popupCreateNextRecurringTask.Id = 175
		Me.popupCreateNextRecurringTask.Name = "popupCreateNextRecurringTask"
		Me.popupColumnEdit_SortAsc.Caption = "Sort Ascending"
		Me.popupColumnEdit_SortAsc.Glyph = CType(resources.GetObject("popupColumnEdit_SortAsc.Glyph"), System.Drawing.Image)
		Me.popupColumnEdit_SortAsc.Id = 176
		Me.popupColumnEdit_SortAsc.Name = "popupColumnEdit_SortAsc"
		Me.popupColumnEdit_SortDesc.Caption = "Sort Descending"
		Me.popupColumnEdit_SortDesc.Glyph = CType(resources.GetObject("popupColumnEdit_SortDesc.Glyph"), System.Drawing.Image)
		Me.popupColumnEdit_SortDesc.Id = 177
		Me.popupColumnEdit_SortDesc.Name = "popupColumnEdit_SortDesc"
		Me.popupColumnEdit_ColumnChooser.ActAsDropDown = True
		Me.popupColumnEdit_ColumnChooser.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
		Me.popupColumnEdit_ColumnChooser.Caption = "Column Selector"
		Me.popupColumnEdit_ColumnChooser.DropDownControl = Me.puColumns
		Me.popupColumnEdit_ColumnChooser.Glyph = CType(resources.GetObject("popupColumnEdit_ColumnChooser.Glyph"), System.Drawing.Image)
		Me.popupColumnEdit_ColumnChooser.Id = 178
		Me.popupColumnEdit_ColumnChooser.Name = "popupColumnEdit_ColumnChooser"
		Me.popupColumnEdit_BestFit.Caption = "Best Fit"
		Me.popupColumnEdit_BestFit.Glyph = CType(resources.GetObject("popupColumnEdit_BestFit.Glyph"), System.Drawing.Image)
		Me.popupColumnEdit_BestFit.Id = 179
		Me.popupColumnEdit_BestFit.Name = "popupColumnEdit_BestFit"
		Me.popupColumnEdit_BestFitAll.Caption = "Best Fit (all columns)"
		Me.popupColumnEdit_BestFitAll.Id = 180
		Me.popupColumnEdit_BestFitAll.Name = "popupColumnEdit_BestFitAll"
		Me.popupColumnEdit_Hide.Caption = "Hide Column"
		Me.popupColumnEdit_Hide.Id = 182
		Me.popupColumnEdit_Hide.Name = "popupColumnEdit_Hide"
		Me.popupColumnEdit_KeepLayout.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
		Me.popupColumnEdit_KeepLayout.Caption = "Custom Column Layout"
		Me.popupColumnEdit_KeepLayout.Id = 183
		Me.popupColumnEdit_KeepLayout.Name = "popupColumnEdit_KeepLayout"
		Me.popupColumnEdit_SaveLayoutToDatabase.Caption = "Set as Database Default"
		Me.popupColumnEdit_SaveLayoutToDatabase.Id = 184
		Me.popupColumnEdit_SaveLayoutToDatabase.Name = "popupColumnEdit_SaveLayoutToDatabase"
		Me.popupColumnEdit_Rename.Caption = "Caption"
		Me.popupColumnEdit_Rename.Edit = Me.columnCaptionEdit
		Me.popupColumnEdit_Rename.Id = 185
		Me.popupColumnEdit_Rename.Name = "popupColumnEdit_Rename"
		Me.popupColumnEdit_Rename.Width = 100
		Me.columnCaptionEdit.AutoHeight = False
		Me.columnCaptionEdit.Name = "columnCaptionEdit"
		Me.popupGoTo.Caption = "&Go to"
		Me.popupGoTo.Glyph = CType(resources.GetObject("popupGoTo.Glyph"), System.Drawing.Image)
		Me.popupGoTo.Id = 188
		Me.popupGoTo.Name = "popupGoTo"
		Me.RepositoryItemColorEdit1.AutoHeight = False
		Me.RepositoryItemColorEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		Me.RepositoryItemColorEdit1.Name = "RepositoryItemColorEdit1"
		Me.RepositoryItemColorEdit2.AutoHeight = False
		Me.RepositoryItemColorEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		Me.RepositoryItemColorEdit2.Name = "RepositoryItemColorEdit2"
		Me.RepositoryItemPopupContainerEdit2.AutoHeight = False
		Me.RepositoryItemPopupContainerEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		Me.RepositoryItemPopupContainerEdit2.Name = "RepositoryItemPopupContainerEdit2"
		Me.RepositoryItemCheckEdit1.AutoHeight = False
		Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
		Me.textEditorNotes.Dock = System.Windows.Forms.DockStyle.Fill
		Me.textEditorNotes.HasChanged = False
		Me.textEditorNotes.IsLoaded = False
		Me.textEditorNotes.Location = New System.Drawing.Point(0, 0)
		Me.textEditorNotes.Name = "textEditorNotes"
		Me.textEditorNotes.Size = New System.Drawing.Size(1266, 122)
		Me.textEditorNotes.TabIndex = 0
		Me.textEditorDescription.Dock = System.Windows.Forms.DockStyle.Fill
		Me.textEditorDescription.HasChanged = True
		Me.textEditorDescription.IsLoaded = False
		Me.textEditorDescription.Location = New System.Drawing.Point(0, 0)
		Me.textEditorDescription.Name = "textEditorDescription"
		Me.textEditorDescription.Size = New System.Drawing.Size(1266, 122)
		Me.textEditorDescription.TabIndex = 0
		Me.documentEditor1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.documentEditor1.Appearance.Options.UseFont = True
		Me.documentEditor1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.documentEditor1.DocumentSection = Nothing
		Me.documentEditor1.Location = New System.Drawing.Point(0, 0)
		Me.documentEditor1.Name = "documentEditor1"
		Me.documentEditor1.Size = New System.Drawing.Size(1266, 122)
		Me.documentEditor1.TabIndex = 0
		Me.imgImageList1.ImageSize = New System.Drawing.Size(16, 16)
		Me.imgImageList1.ImageStream = CType(resources.GetObject("imgImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.imgImageList1.TransparentColor = System.Drawing.Color.Transparent
		Me.puGrid.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.menuGridNewTask), New DevExpress.XtraBars.LinkPersistInfo(Me.menuGridNewSubtask), New DevExpress.XtraBars.LinkPersistInfo(Me.menuGridEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.popupGoTo), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem2, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popupDueDate, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuCompleted), New DevExpress.XtraBars.LinkPersistInfo(Me.popupCategory), New DevExpress.XtraBars.LinkPersistInfo(Me.popupOwner), New DevExpress.XtraBars.LinkPersistInfo(Me.popupStatus), New DevExpress.XtraBars.LinkPersistInfo(Me.menuSetPriority), New DevExpress.XtraBars.LinkPersistInfo(Me.popupPercentCompleteMain), New DevExpress.XtraBars.LinkPersistInfo(Me.menuGridBold, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuGridItalic), New DevExpress.XtraBars.LinkPersistInfo(Me.menuGridClearFormatting), New DevExpress.XtraBars.LinkPersistInfo(Me.backGroundColorMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.fontColorMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.menuGridExpandAll, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuGridCollapseAll), New DevExpress.XtraBars.LinkPersistInfo(Me.menuGridExpandAllSubTasks, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuChangeIcon, True), New DevExpress.XtraBars.LinkPersistInfo(Me.defaultIconMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.menuRaisePriority, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuLowerPriority), New DevExpress.XtraBars.LinkPersistInfo(Me.menuOutdent, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuIndent), New DevExpress.XtraBars.LinkPersistInfo(Me.menuPercentUp, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuPercentDown), New DevExpress.XtraBars.LinkPersistInfo(Me.menuSelectAll, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuGridDelete, True)})
		Me.puGrid.Manager = Me.BarManager1
		Me.puGrid.Name = "puGrid"
		Me.CategoryImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
		Me.CategoryImageList.ImageSize = New System.Drawing.Size(16, 16)
		Me.CategoryImageList.TransparentColor = System.Drawing.Color.Transparent
		Me.pnlQuickAdd.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
		Me.pnlQuickAdd.Controls.Add(Me.pnlListRecursively)
		Me.pnlQuickAdd.Controls.Add(Me.chkSubTask)
		Me.pnlQuickAdd.Controls.Add(Me.dtQuickAdd)
		Me.pnlQuickAdd.Controls.Add(Me.txtQuickAdd)
		Me.pnlQuickAdd.Controls.Add(Me.pnlNotice)
		Me.pnlQuickAdd.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnlQuickAdd.DockPadding.All = 2
		Me.pnlQuickAdd.Location = New System.Drawing.Point(1, 95)
		Me.pnlQuickAdd.Name = "pnlQuickAdd"
		Me.pnlQuickAdd.Size = New System.Drawing.Size(1272, 25)
		Me.pnlQuickAdd.TabIndex = 18
		Me.pnlListRecursively.Controls.Add(Me.chkListRecursively)
		Me.pnlListRecursively.Dock = System.Windows.Forms.DockStyle.Right
		Me.pnlListRecursively.Location = New System.Drawing.Point(1166, 2)
		Me.pnlListRecursively.Name = "pnlListRecursively"
		Me.pnlListRecursively.Size = New System.Drawing.Size(104, 21)
		Me.pnlListRecursively.TabIndex = 33
		Me.chkListRecursively.Location = New System.Drawing.Point(4, 2)
		Me.chkListRecursively.Name = "chkListRecursively"
		Me.chkListRecursively.Properties.Caption = "List Recursively"
		Me.chkListRecursively.Size = New System.Drawing.Size(108, 18)
		Me.chkListRecursively.TabIndex = 0
		Me.chkSubTask.Location = New System.Drawing.Point(0, 3)
		Me.chkSubTask.Name = "chkSubTask"
		Me.chkSubTask.Properties.AllowFocused = False
		Me.chkSubTask.Properties.Caption = "sub"
		Me.chkSubTask.Size = New System.Drawing.Size(44, 18)
		Me.chkSubTask.TabIndex = 2
		Me.chkSubTask.TabStop = False
		Me.chkSubTask.ToolTip = "Create as Subtask of current Task"
		Me.dtQuickAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.dtQuickAdd.EditValue = New Date(2005, 8, 11, 0, 0, 0, 0)
		Me.dtQuickAdd.Location = New System.Drawing.Point(1068, 2)
		Me.dtQuickAdd.Name = "dtQuickAdd"
		Me.dtQuickAdd.Properties.Appearance.Options.UseTextOptions = True
		Me.dtQuickAdd.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.dtQuickAdd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
		Me.dtQuickAdd.Size = New System.Drawing.Size(96, 20)
		Me.dtQuickAdd.TabIndex = 1
		Me.txtQuickAdd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtQuickAdd.EditValue = QUICK_ADD_TEXT
		Me.txtQuickAdd.Location = New System.Drawing.Point(44, 2)
		Me.txtQuickAdd.Name = "txtQuickAdd"
		Me.txtQuickAdd.Properties.Appearance.ForeColor = System.Drawing.SystemColors.GrayText
		Me.txtQuickAdd.Properties.Appearance.Options.UseForeColor = True
		Me.txtQuickAdd.Size = New System.Drawing.Size(1022, 20)
		Me.txtQuickAdd.TabIndex = 0
		Me.pnlNotice.BackColor = System.Drawing.SystemColors.Info
		Me.pnlNotice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.pnlNotice.Controls.Add(Me.lblLabel3)
		Me.pnlNotice.Location = New System.Drawing.Point(0, 21)
		Me.pnlNotice.Name = "pnlNotice"
		Me.pnlNotice.Size = New System.Drawing.Size(948, 3)
		Me.pnlNotice.TabIndex = 32
		Me.pnlNotice.Visible = False
		Me.lblLabel3.Location = New System.Drawing.Point(4, 3)
		Me.lblLabel3.Name = "lblLabel3"
		Me.lblLabel3.Size = New System.Drawing.Size(444, 16)
		Me.lblLabel3.TabIndex = 0
		Me.lblLabel3.Text = "To Drag Tasks within the same folder hold down the ""Ctrl"" button while dragging."
		Me.tmrCalendarDates.Interval = 10000.0R
		Me.tmrCalendarDates.SynchronizingObject = Me
		Me.OwnerImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
		Me.OwnerImageList.ImageSize = New System.Drawing.Size(16, 16)
		Me.OwnerImageList.TransparentColor = System.Drawing.Color.Transparent
		Me.statusImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
		Me.statusImageList.ImageSize = New System.Drawing.Size(16, 16)
		Me.statusImageList.TransparentColor = System.Drawing.Color.Transparent
		Me.puColumnEdit.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popupColumnEdit_SortAsc), New DevExpress.XtraBars.LinkPersistInfo(Me.popupColumnEdit_SortDesc), New DevExpress.XtraBars.LinkPersistInfo(Me.popupColumnEdit_ColumnChooser, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popupColumnEdit_Hide), New DevExpress.XtraBars.LinkPersistInfo(Me.popupColumnEdit_BestFit, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popupColumnEdit_BestFitAll), New DevExpress.XtraBars.LinkPersistInfo(Me.popupColumnEdit_KeepLayout, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popupColumnEdit_SaveLayoutToDatabase), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.popupColumnEdit_Rename, "", True, True, True, 90)})
		Me.puColumnEdit.Manager = Me.BarManager1
		Me.puColumnEdit.Name = "puColumnEdit"
		Me.pnlTree.Controls.Add(Me.treeList1)
		Me.pnlTree.Controls.Add(Me.pnlCustomLayout)
		Me.pnlTree.Location = New System.Drawing.Point(36, 180)
		Me.pnlTree.Name = "pnlTree"
		Me.pnlTree.Size = New System.Drawing.Size(604, 184)
		Me.pnlTree.TabIndex = 32
		Me.pnlCustomLayout.BackColor = System.Drawing.SystemColors.Info
		Me.pnlCustomLayout.Controls.Add(Me.lblCustomColumns)
		Me.pnlCustomLayout.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnlCustomLayout.Location = New System.Drawing.Point(0, 0)
		Me.pnlCustomLayout.Name = "pnlCustomLayout"
		Me.pnlCustomLayout.Size = New System.Drawing.Size(604, 12)
		Me.pnlCustomLayout.TabIndex = 33
		Me.lblCustomColumns.BackColor = System.Drawing.Color.Transparent
		Me.lblCustomColumns.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCustomColumns.Location = New System.Drawing.Point(3, 1)
		Me.lblCustomColumns.Name = "lblCustomColumns"
		Me.lblCustomColumns.Size = New System.Drawing.Size(209, 15)
		Me.lblCustomColumns.TabIndex = 0
		Me.lblCustomColumns.Text = "Custom Column Layout Defined For This Folder"
		Me.barFormat.BarName = "Task Format"
		Me.barFormat.DockCol = 0
		Me.barFormat.DockRow = 2
		Me.barFormat.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
		Me.barFormat.Text = "Task Format"
		Me.tabTaskDetails.Controls.Add(Me.tabNotes)
		Me.tabTaskDetails.Controls.Add(Me.tabDescription)
		Me.tabTaskDetails.Controls.Add(Me.tabAttachments)
		Me.tabTaskDetails.Controls.Add(Me.tabLinks)
		Me.tabTaskDetails.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.tabTaskDetails.Location = New System.Drawing.Point(1, 554)
		Me.tabTaskDetails.Name = "tabTaskDetails"
		Me.tabTaskDetails.SelectedTabPage = Me.tabNotes
		Me.tabTaskDetails.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.[False]
		Me.tabTaskDetails.Size = New System.Drawing.Size(1272, 150)
		Me.tabTaskDetails.TabIndex = 35
		Me.tabTaskDetails.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabNotes, Me.tabDescription, Me.tabAttachments, Me.tabLinks})
		Me.tabTaskDetails.Text = "XtraTabControl1"
		Me.tabNotes.Controls.Add(Me.textEditorNotes)
		Me.tabNotes.Image = CType(resources.GetObject("tabNotes.Image"), System.Drawing.Image)
		Me.tabNotes.Name = "tabNotes"
		Me.tabNotes.Size = New System.Drawing.Size(1266, 122)
		Me.tabNotes.Tag = "notes"
		Me.tabNotes.Text = "Notes"
		Me.tabDescription.Controls.Add(Me.textEditorDescription)
		Me.tabDescription.Image = CType(resources.GetObject("tabDescription.Image"), System.Drawing.Image)
		Me.tabDescription.Name = "tabDescription"
		Me.tabDescription.Size = New System.Drawing.Size(1266, 122)
		Me.tabDescription.Tag = "description"
		Me.tabDescription.Text = "Description"
		Me.tabAttachments.Controls.Add(Me.documentEditor1)
		Me.tabAttachments.Image = CType(resources.GetObject("tabAttachments.Image"), System.Drawing.Image)
		Me.tabAttachments.Name = "tabAttachments"
		Me.tabAttachments.Size = New System.Drawing.Size(1266, 122)
		Me.tabAttachments.Tag = "attachments"
		Me.tabAttachments.Text = "Attachments"
		Me.tabLinks.Image = CType(resources.GetObject("tabLinks.Image"), System.Drawing.Image)
		Me.tabLinks.Name = "tabLinks"
		Me.tabLinks.Size = New System.Drawing.Size(1266, 122)
		Me.tabLinks.Tag = "links"
		Me.tabLinks.Text = "Links"
		Me.tabMain.Controls.Add(Me.tabTreeView)
		Me.tabMain.Controls.Add(Me.tabCalendar)
		Me.tabMain.Location = New System.Drawing.Point(16, 400)
		Me.tabMain.Name = "tabMain"
		Me.tabMain.SelectedTabPage = Me.tabTreeView
		Me.tabMain.Size = New System.Drawing.Size(304, 112)
		Me.tabMain.TabIndex = 38
		Me.tabMain.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabTreeView, Me.tabCalendar})
		Me.tabMain.Text = "XtraTabControl1"
		Me.tabMain.Visible = False
		Me.tabTreeView.Image = CType(resources.GetObject("tabTreeView.Image"), System.Drawing.Image)
		Me.tabTreeView.Name = "tabTreeView"
		Me.tabTreeView.Size = New System.Drawing.Size(298, 84)
		Me.tabTreeView.Text = "Tree View"
		Me.tabCalendar.Controls.Add(Me.cal)
		Me.tabCalendar.Controls.Add(Me.dateNavDaily)
		Me.tabCalendar.Controls.Add(Me.splitterControl1)
		Me.tabCalendar.Controls.Add(Me.groupControl1)
		Me.tabCalendar.Controls.Add(Me.pnlCalMain)
		Me.tabCalendar.Image = CType(resources.GetObject("tabCalendar.Image"), System.Drawing.Image)
		Me.tabCalendar.Name = "tabCalendar"
		Me.tabCalendar.Size = New System.Drawing.Size(298, 84)
		Me.tabCalendar.Text = "Calendar"
		Me.cal.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Month
		Me.cal.Dock = System.Windows.Forms.DockStyle.Fill
		Me.cal.Location = New System.Drawing.Point(164, 120)
		Me.cal.Name = "cal"
		Me.cal.OptionsBehavior.ShowRemindersForm = False
		Me.cal.Size = New System.Drawing.Size(-42, -36)
		Me.cal.Start = New Date(2006, 2, 20, 0, 0, 0, 0)
		Me.cal.Storage = Me.calStorage
		Me.cal.TabIndex = 3
		Me.cal.Text = "SchedulerControl1"
		Me.cal.Views.DayView.TimeRulers.AddRange(New DevExpress.XtraScheduler.TimeRuler() {TimeRuler1})
		Me.cal.Views.DayView.VisibleTime.Duration = System.TimeSpan.Parse("1.00:00:00")
		Me.cal.Views.DayView.WorkTime.Duration = System.TimeSpan.Parse("09:00:00")
		Me.cal.Views.MonthView.WeekCount = 5
		Me.cal.Views.WorkWeekView.TimeRulers.AddRange(New DevExpress.XtraScheduler.TimeRuler() {TimeRuler2})
		Me.cal.Views.WorkWeekView.VisibleTime.Duration = System.TimeSpan.Parse("1.00:00:00")
		Me.cal.Views.WorkWeekView.WorkTime.Duration = System.TimeSpan.Parse("09:00:00")
		Me.calStorage.Appointments.Mappings.AllDay = "AllDayEvent"
		Me.calStorage.Appointments.Mappings.[End] = "Completed"
		Me.calStorage.Appointments.Mappings.Start = "StartDate"
		Me.calStorage.Appointments.Mappings.Subject = "Name"
		Me.calStorage.EnableReminders = False
		Me.dateNavDaily.Dock = System.Windows.Forms.DockStyle.Right
		Me.dateNavDaily.Location = New System.Drawing.Point(122, 120)
		Me.dateNavDaily.Name = "dateNavDaily"
		Me.dateNavDaily.SchedulerControl = Me.cal
		Me.dateNavDaily.ShowTodayButton = False
		Me.dateNavDaily.ShowWeekNumbers = False
		Me.dateNavDaily.Size = New System.Drawing.Size(176, -36)
		Me.dateNavDaily.TabIndex = 10
		Me.dateNavDaily.Visible = False
		Me.dateNavDaily.WeekNumberRule = DevExpress.XtraEditors.Controls.WeekNumberRule.[Default]
		Me.splitterControl1.Location = New System.Drawing.Point(160, 120)
		Me.splitterControl1.Name = "splitterControl1"
		Me.splitterControl1.Size = New System.Drawing.Size(4, -36)
		Me.splitterControl1.TabIndex = 2
		Me.splitterControl1.TabStop = False
		Me.groupControl1.Dock = System.Windows.Forms.DockStyle.Left
		Me.groupControl1.Location = New System.Drawing.Point(0, 120)
		Me.groupControl1.Name = "groupControl1"
		Me.groupControl1.Size = New System.Drawing.Size(160, -36)
		Me.groupControl1.TabIndex = 9
		Me.groupControl1.Text = "Unspecified Tasks"
		Me.pnlCalMain.Controls.Add(Me.pnlCalMonth)
		Me.pnlCalMain.Controls.Add(Me.pnlCalWorkWeek)
		Me.pnlCalMain.Controls.Add(Me.pnlCalWeek)
		Me.pnlCalMain.Controls.Add(Me.pnlCalDaily)
		Me.pnlCalMain.Controls.Add(Me.pnlCalLeft)
		Me.pnlCalMain.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnlCalMain.Location = New System.Drawing.Point(0, 0)
		Me.pnlCalMain.Name = "pnlCalMain"
		Me.pnlCalMain.Size = New System.Drawing.Size(298, 120)
		Me.pnlCalMain.TabIndex = 8
		Me.pnlCalMonth.Controls.Add(Me.chkCompressWeekEnd)
		Me.pnlCalMonth.Controls.Add(Me.chkShowWeekend)
		Me.pnlCalMonth.Controls.Add(Me.lblWeeksCount)
		Me.pnlCalMonth.Controls.Add(Me.spinWeekCount)
		Me.pnlCalMonth.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnlCalMonth.Location = New System.Drawing.Point(203, 84)
		Me.pnlCalMonth.Name = "pnlCalMonth"
		Me.pnlCalMonth.Size = New System.Drawing.Size(95, 28)
		Me.pnlCalMonth.TabIndex = 7
		Me.pnlCalMonth.Visible = False
		Me.chkCompressWeekEnd.Location = New System.Drawing.Point(112, 6)
		Me.chkCompressWeekEnd.Name = "chkCompressWeekEnd"
		Me.chkCompressWeekEnd.Properties.Caption = "Compress Weekend"
		Me.chkCompressWeekEnd.Size = New System.Drawing.Size(120, 18)
		Me.chkCompressWeekEnd.TabIndex = 6
		Me.chkShowWeekend.Location = New System.Drawing.Point(4, 6)
		Me.chkShowWeekend.Name = "chkShowWeekend"
		Me.chkShowWeekend.Properties.Caption = "Show Weekend"
		Me.chkShowWeekend.Size = New System.Drawing.Size(112, 18)
		Me.chkShowWeekend.TabIndex = 5
		Me.lblWeeksCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblWeeksCount.AutoSize = True
		Me.lblWeeksCount.Location = New System.Drawing.Point(-63, 8)
		Me.lblWeeksCount.Name = "lblWeeksCount"
		Me.lblWeeksCount.Size = New System.Drawing.Size(69, 17)
		Me.lblWeeksCount.TabIndex = 4
		Me.lblWeeksCount.Text = "Week Count:"
		Me.spinWeekCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.spinWeekCount.EditValue = New Decimal(New Integer() {5, 0, 0, 0})
		Me.spinWeekCount.Location = New System.Drawing.Point(17, 4)
		Me.spinWeekCount.Name = "spinWeekCount"
		Me.spinWeekCount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
		Me.spinWeekCount.Properties.IsFloatValue = False
		Me.spinWeekCount.Properties.Mask.EditMask = "N00"
		Me.spinWeekCount.Properties.MaxValue = New Decimal(New Integer() {10, 0, 0, 0})
		Me.spinWeekCount.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
		Me.spinWeekCount.Properties.UseCtrlIncrement = False
		Me.spinWeekCount.Size = New System.Drawing.Size(75, 20)
		Me.spinWeekCount.TabIndex = 3
		Me.pnlCalWorkWeek.Controls.Add(Me.chkWorkWeekWorkTimeOnly)
		Me.pnlCalWorkWeek.Controls.Add(Me.weekDaysCheckEdit1)
		Me.pnlCalWorkWeek.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnlCalWorkWeek.Location = New System.Drawing.Point(203, 56)
		Me.pnlCalWorkWeek.Name = "pnlCalWorkWeek"
		Me.pnlCalWorkWeek.Size = New System.Drawing.Size(95, 28)
		Me.pnlCalWorkWeek.TabIndex = 6
		Me.pnlCalWorkWeek.Visible = False
		Me.chkWorkWeekWorkTimeOnly.Location = New System.Drawing.Point(4, 6)
		Me.chkWorkWeekWorkTimeOnly.Name = "chkWorkWeekWorkTimeOnly"
		Me.chkWorkWeekWorkTimeOnly.Properties.Caption = "Work Time Only"
		Me.chkWorkWeekWorkTimeOnly.Size = New System.Drawing.Size(100, 18)
		Me.chkWorkWeekWorkTimeOnly.TabIndex = 46
		Me.weekDaysCheckEdit1.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.weekDaysCheckEdit1.Appearance.Options.UseBackColor = True
		Me.weekDaysCheckEdit1.Location = New System.Drawing.Point(136, 6)
		Me.weekDaysCheckEdit1.Name = "weekDaysCheckEdit1"
		Me.weekDaysCheckEdit1.Size = New System.Drawing.Size(496, 20)
		Me.weekDaysCheckEdit1.TabIndex = 1
		Me.pnlCalWeek.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnlCalWeek.Location = New System.Drawing.Point(203, 28)
		Me.pnlCalWeek.Name = "pnlCalWeek"
		Me.pnlCalWeek.Size = New System.Drawing.Size(95, 28)
		Me.pnlCalWeek.TabIndex = 5
		Me.pnlCalWeek.Visible = False
		Me.pnlCalDaily.Controls.Add(Me.chkShowWorkTimeOnly)
		Me.pnlCalDaily.Controls.Add(Me.lblDaysCount)
		Me.pnlCalDaily.Controls.Add(Me.spinDaysCount)
		Me.pnlCalDaily.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnlCalDaily.Location = New System.Drawing.Point(203, 0)
		Me.pnlCalDaily.Name = "pnlCalDaily"
		Me.pnlCalDaily.Size = New System.Drawing.Size(95, 28)
		Me.pnlCalDaily.TabIndex = 4
		Me.chkShowWorkTimeOnly.Location = New System.Drawing.Point(4, 6)
		Me.chkShowWorkTimeOnly.Name = "chkShowWorkTimeOnly"
		Me.chkShowWorkTimeOnly.Properties.Caption = "Work Time Only"
		Me.chkShowWorkTimeOnly.Size = New System.Drawing.Size(108, 18)
		Me.chkShowWorkTimeOnly.TabIndex = 45
		Me.lblDaysCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblDaysCount.AutoSize = True
		Me.lblDaysCount.Location = New System.Drawing.Point(-59, 8)
		Me.lblDaysCount.Name = "lblDaysCount"
		Me.lblDaysCount.Size = New System.Drawing.Size(65, 17)
		Me.lblDaysCount.TabIndex = 44
		Me.lblDaysCount.Text = "Days Count:"
		Me.spinDaysCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.spinDaysCount.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
		Me.spinDaysCount.Location = New System.Drawing.Point(17, 4)
		Me.spinDaysCount.Name = "spinDaysCount"
	End Sub

End Class
