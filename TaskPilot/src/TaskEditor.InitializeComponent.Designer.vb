Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository

Partial Public Class TaskEditor
    Inherits TaskPilot.BaseForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TaskEditor))
        Dim TimeRuler1 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler
        Dim TimeRuler2 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler
        Dim TimeRuler3 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler
        Dim TimeRuler4 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler
        Me.lblLabel1 = New System.Windows.Forms.Label
        Me.txtSubject = New DevExpress.XtraEditors.TextEdit
        Me.popupContainerReminder = New DevExpress.XtraEditors.PopupContainerControl
        Me.panelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.lblLabel10 = New System.Windows.Forms.Label
        Me.cmdReminderOneMonth = New DevExpress.XtraEditors.SimpleButton
        Me.toolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.picReccurring = New System.Windows.Forms.PictureBox
        Me.cmdReminderTwoWeeks = New DevExpress.XtraEditors.SimpleButton
        Me.cmdReminderOneWeek = New DevExpress.XtraEditors.SimpleButton
        Me.cmdReminderThreeDays = New DevExpress.XtraEditors.SimpleButton
        Me.cmdReminderTwoDays = New DevExpress.XtraEditors.SimpleButton
        Me.cmdReminderOneDay = New DevExpress.XtraEditors.SimpleButton
        Me.reminderNavigator = New DevExpress.XtraScheduler.DateNavigator
        Me.ReminderScheduler = New DevExpress.XtraScheduler.SchedulerControl
        Me.schedulerStorage1 = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.chkDefaultTime = New DevExpress.XtraEditors.CheckEdit
        Me.cmdSubtractFifteenMinutes = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAddFifteenMinutes = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancelReminder = New DevExpress.XtraEditors.SimpleButton
        Me.cmdOKReminder = New DevExpress.XtraEditors.SimpleButton
        Me.timeEdit1 = New DevExpress.XtraEditors.TimeEdit
        Me.listReminderTimes = New DevExpress.XtraEditors.ListBoxControl
        Me.dtCompleted = New DevExpress.XtraEditors.DateEdit
        Me.lblLabel5 = New System.Windows.Forms.Label
        Me.popupReminder = New DevExpress.XtraEditors.PopupContainerEdit
        Me.lblLabel4 = New System.Windows.Forms.Label
        Me.tmrTimer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblLabel11 = New System.Windows.Forms.Label
        Me.dtStart = New DevExpress.XtraEditors.DateEdit
        Me.spinPercent = New DevExpress.XtraEditors.SpinEdit
        Me.lblLabel8 = New System.Windows.Forms.Label
        Me.cboImportance = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblLabel2 = New System.Windows.Forms.Label
        Me.cboPriority = New DevExpress.XtraEditors.ImageComboBoxEdit
        Me.priorityImages = New System.Windows.Forms.ImageList(Me.components)
        Me.lblLabel3 = New System.Windows.Forms.Label
        Me.cboCategory = New DevExpress.XtraEditors.ImageComboBoxEdit
        Me.lblLabel6 = New System.Windows.Forms.Label
        Me.groupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.lblPercent = New System.Windows.Forms.Label
        Me.lblCreateDate = New System.Windows.Forms.Label
        Me.lblLabel14 = New System.Windows.Forms.Label
        Me.cboStatus = New DevExpress.XtraEditors.ImageComboBoxEdit
        Me.lblLabel13 = New System.Windows.Forms.Label
        Me.lblLabel7 = New System.Windows.Forms.Label
        Me.cboOwner = New DevExpress.XtraEditors.ImageComboBoxEdit
        Me.lblLabel12 = New System.Windows.Forms.Label
        Me.groupControl3 = New DevExpress.XtraEditors.GroupControl
        Me.chkReminder = New DevExpress.XtraEditors.CheckEdit
        Me.popupContainerEditDueDate = New DevExpress.XtraEditors.PopupContainerEdit
        Me.popupContainerDueDate = New DevExpress.XtraEditors.PopupContainerControl
        Me.dueDateNavigator = New DevExpress.XtraScheduler.DateNavigator
        Me.DueDatesScheduler = New DevExpress.XtraScheduler.SchedulerControl
        Me.lblLabel9 = New System.Windows.Forms.Label
        Me.spinDueDate = New DevExpress.XtraEditors.SpinEdit
        Me.cmdApplyDueDateDays = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDue_OneMonthFromToday = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDue_OneYearFromToday = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDue_LastDayOfMonth = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDue_FirstDayOfNextMonth = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDue_NextMonday = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDue_UpcomingFriday = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDue_OneWeekFromToday = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDue_DayAfterTomorrow = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDue_Tomorrow = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDue_Today = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancelDueDate = New DevExpress.XtraEditors.SimpleButton
        Me.cmdOKDueDate = New DevExpress.XtraEditors.SimpleButton
        Me.panelControl2 = New DevExpress.XtraEditors.PanelControl
        Me.tabMain = New DevExpress.XtraTab.XtraTabControl
        Me.tabNotes = New DevExpress.XtraTab.XtraTabPage
        Me.textEditorNotes = New TextEditor
        Me.tabDescription = New DevExpress.XtraTab.XtraTabPage
        Me.textEditorDescription = New TextEditor
        Me.tabAttachments = New DevExpress.XtraTab.XtraTabPage
        Me.documentEditor1 = New DocumentEditor
        Me.tabLinks = New DevExpress.XtraTab.XtraTabPage
        Me.tPLinksGrid1 = New TPLinks.TPLinksGrid
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.cmdHelp = New DevExpress.XtraEditors.SimpleButton
        Me.cmdSaveClose = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.borderControl1 = New BorderControl
        Me.categoryImages = New System.Windows.Forms.ImageList(Me.components)
        Me.statusImages = New System.Windows.Forms.ImageList(Me.components)
        Me.ownerImages = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdRecurrence = New DevExpress.XtraEditors.SimpleButton
        CType(Me.txtSubject.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupContainerReminder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.popupContainerReminder.SuspendLayout()
        CType(Me.panelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelControl1.SuspendLayout()
        CType(Me.reminderNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReminderScheduler, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.schedulerStorage1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefaultTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.listReminderTimes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtCompleted.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupReminder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spinPercent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboImportance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPriority.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCategory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.groupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupControl1.SuspendLayout()
        CType(Me.cboStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboOwner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.groupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupControl3.SuspendLayout()
        CType(Me.chkReminder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupContainerEditDueDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupContainerDueDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.popupContainerDueDate.SuspendLayout()
        CType(Me.dueDateNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DueDatesScheduler, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spinDueDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelControl2.SuspendLayout()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.tabNotes.SuspendLayout()
        Me.tabDescription.SuspendLayout()
        Me.tabAttachments.SuspendLayout()
        Me.tabLinks.SuspendLayout()
        Me.borderControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblLabel1
        '
        Me.lblLabel1.AutoSize = True
        Me.lblLabel1.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel1.Location = New System.Drawing.Point(8, 39)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(41, 16)
        Me.lblLabel1.TabIndex = 0
        Me.lblLabel1.Text = "&Subject"
        '
        'txtSubject
        '
        Me.txtSubject.EditValue = ""
        Me.HelpProvider1.SetHelpString(Me.txtSubject, "Subject or Title of Task. Length is unlimited.")
        Me.txtSubject.Location = New System.Drawing.Point(56, 36)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSubject.Properties.Appearance.Options.UseFont = True
        Me.HelpProvider1.SetShowHelp(Me.txtSubject, True)
        Me.txtSubject.Size = New System.Drawing.Size(620, 20)
        Me.txtSubject.TabIndex = 1
        '
        'popupContainerReminder
        '
        Me.popupContainerReminder.Controls.Add(Me.panelControl1)
        Me.popupContainerReminder.Controls.Add(Me.reminderNavigator)
        Me.popupContainerReminder.Controls.Add(Me.chkDefaultTime)
        Me.popupContainerReminder.Controls.Add(Me.cmdSubtractFifteenMinutes)
        Me.popupContainerReminder.Controls.Add(Me.cmdAddFifteenMinutes)
        Me.popupContainerReminder.Controls.Add(Me.cmdCancelReminder)
        Me.popupContainerReminder.Controls.Add(Me.cmdOKReminder)
        Me.popupContainerReminder.Controls.Add(Me.timeEdit1)
        Me.popupContainerReminder.Controls.Add(Me.listReminderTimes)
        Me.popupContainerReminder.Location = New System.Drawing.Point(728, 264)
        Me.popupContainerReminder.Name = "popupContainerReminder"
        Me.popupContainerReminder.Size = New System.Drawing.Size(416, 214)
        Me.popupContainerReminder.TabIndex = 10
        '
        'panelControl1
        '
        Me.panelControl1.Controls.Add(Me.lblLabel10)
        Me.panelControl1.Controls.Add(Me.cmdReminderOneMonth)
        Me.panelControl1.Controls.Add(Me.cmdReminderTwoWeeks)
        Me.panelControl1.Controls.Add(Me.cmdReminderOneWeek)
        Me.panelControl1.Controls.Add(Me.cmdReminderThreeDays)
        Me.panelControl1.Controls.Add(Me.cmdReminderTwoDays)
        Me.panelControl1.Controls.Add(Me.cmdReminderOneDay)
        Me.panelControl1.Location = New System.Drawing.Point(136, 4)
        Me.panelControl1.Name = "panelControl1"
        Me.panelControl1.Size = New System.Drawing.Size(92, 201)
        Me.panelControl1.TabIndex = 27
        Me.panelControl1.Text = "PanelControl1"
        '
        'lblLabel10
        '
        Me.lblLabel10.Location = New System.Drawing.Point(8, 2)
        Me.lblLabel10.Name = "lblLabel10"
        Me.lblLabel10.Size = New System.Drawing.Size(80, 24)
        Me.lblLabel10.TabIndex = 6
        Me.lblLabel10.Text = "Days before Due Date"
        Me.lblLabel10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdReminderOneMonth
        '
        Me.cmdReminderOneMonth.Location = New System.Drawing.Point(8, 172)
        Me.cmdReminderOneMonth.Name = "cmdReminderOneMonth"
        Me.cmdReminderOneMonth.Size = New System.Drawing.Size(76, 23)
        Me.cmdReminderOneMonth.TabIndex = 5
        Me.cmdReminderOneMonth.Text = "One Month"
        Me.cmdReminderOneMonth.ToolTipController = Me.toolTipController1
        '
        'picReccurring
        '
        Me.picReccurring.BackColor = System.Drawing.Color.Transparent
        Me.picReccurring.Image = CType(resources.GetObject("picReccurring.Image"), System.Drawing.Image)
        Me.picReccurring.Location = New System.Drawing.Point(112, 4)
        Me.picReccurring.Name = "picReccurring"
        Me.picReccurring.Size = New System.Drawing.Size(24, 24)
        Me.picReccurring.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picReccurring.TabIndex = 1
        Me.picReccurring.TabStop = False
        Me.toolTipController1.SetToolTip(Me.picReccurring, "This Task is reccurring")
        Me.picReccurring.Visible = False
        '
        'cmdReminderTwoWeeks
        '
        Me.cmdReminderTwoWeeks.Location = New System.Drawing.Point(8, 144)
        Me.cmdReminderTwoWeeks.Name = "cmdReminderTwoWeeks"
        Me.cmdReminderTwoWeeks.Size = New System.Drawing.Size(76, 23)
        Me.cmdReminderTwoWeeks.TabIndex = 4
        Me.cmdReminderTwoWeeks.Text = "Two Weeks"
        Me.cmdReminderTwoWeeks.ToolTipController = Me.toolTipController1
        '
        'cmdReminderOneWeek
        '
        Me.cmdReminderOneWeek.Location = New System.Drawing.Point(8, 116)
        Me.cmdReminderOneWeek.Name = "cmdReminderOneWeek"
        Me.cmdReminderOneWeek.Size = New System.Drawing.Size(76, 23)
        Me.cmdReminderOneWeek.TabIndex = 3
        Me.cmdReminderOneWeek.Text = "One Week"
        Me.cmdReminderOneWeek.ToolTipController = Me.toolTipController1
        '
        'cmdReminderThreeDays
        '
        Me.cmdReminderThreeDays.Location = New System.Drawing.Point(8, 88)
        Me.cmdReminderThreeDays.Name = "cmdReminderThreeDays"
        Me.cmdReminderThreeDays.Size = New System.Drawing.Size(76, 23)
        Me.cmdReminderThreeDays.TabIndex = 2
        Me.cmdReminderThreeDays.Text = "Three Days"
        Me.cmdReminderThreeDays.ToolTipController = Me.toolTipController1
        '
        'cmdReminderTwoDays
        '
        Me.cmdReminderTwoDays.Location = New System.Drawing.Point(8, 60)
        Me.cmdReminderTwoDays.Name = "cmdReminderTwoDays"
        Me.cmdReminderTwoDays.Size = New System.Drawing.Size(76, 23)
        Me.cmdReminderTwoDays.TabIndex = 1
        Me.cmdReminderTwoDays.Text = "Two Days"
        Me.cmdReminderTwoDays.ToolTipController = Me.toolTipController1
        '
        'cmdReminderOneDay
        '
        Me.cmdReminderOneDay.Location = New System.Drawing.Point(8, 32)
        Me.cmdReminderOneDay.Name = "cmdReminderOneDay"
        Me.cmdReminderOneDay.Size = New System.Drawing.Size(76, 23)
        Me.cmdReminderOneDay.TabIndex = 0
        Me.cmdReminderOneDay.Text = "One Day"
        Me.cmdReminderOneDay.ToolTipController = Me.toolTipController1
        '
        'reminderNavigator
        '
        Me.reminderNavigator.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.reminderNavigator.Location = New System.Drawing.Point(237, 4)
        Me.reminderNavigator.Multiselect = False
        Me.reminderNavigator.Name = "reminderNavigator"
        Me.reminderNavigator.SchedulerControl = Me.ReminderScheduler
        Me.reminderNavigator.ShowTodayButton = False
        Me.reminderNavigator.ShowWeekNumbers = False
        Me.reminderNavigator.Size = New System.Drawing.Size(174, 140)
        Me.reminderNavigator.TabIndex = 26
        Me.reminderNavigator.WeekNumberRule = CType(-1, DevExpress.XtraEditors.Controls.WeekNumberRule)
        '
        'ReminderScheduler
        '
        Me.ReminderScheduler.Location = New System.Drawing.Point(920, 500)
        Me.ReminderScheduler.Name = "ReminderScheduler"
        Me.ReminderScheduler.Size = New System.Drawing.Size(136, 80)
        Me.ReminderScheduler.Start = New Date(2005, 11, 21, 0, 0, 0, 0)
        Me.ReminderScheduler.Storage = Me.schedulerStorage1
        Me.ReminderScheduler.TabIndex = 15
        Me.ReminderScheduler.Text = "SchedulerControl2"
        Me.ReminderScheduler.Views.DayView.TimeRulers.AddRange(New DevExpress.XtraScheduler.TimeRuler() {TimeRuler1})
        Me.ReminderScheduler.Views.DayView.VisibleTime.Duration = System.TimeSpan.Parse("1.00:00:00")
        Me.ReminderScheduler.Views.DayView.WorkTime.Duration = System.TimeSpan.Parse("09:00:00")
        CType(Me.ReminderScheduler.Views.WorkWeekView, DevExpress.XtraScheduler.DayView).TimeRulers.AddRange(New DevExpress.XtraScheduler.TimeRuler() {TimeRuler2})
        CType(Me.ReminderScheduler.Views.WorkWeekView, DevExpress.XtraScheduler.DayView).VisibleTime.Duration = System.TimeSpan.Parse("1.00:00:00")
        CType(Me.ReminderScheduler.Views.WorkWeekView, DevExpress.XtraScheduler.DayView).WorkTime.Duration = System.TimeSpan.Parse("09:00:00")
        Me.ReminderScheduler.Visible = False
        '
        'chkDefaultTime
        '
        Me.chkDefaultTime.Location = New System.Drawing.Point(8, 188)
        Me.chkDefaultTime.Name = "chkDefaultTime"
        Me.chkDefaultTime.Properties.Caption = "Set as Default Time"
        Me.chkDefaultTime.Size = New System.Drawing.Size(140, 18)
        Me.chkDefaultTime.TabIndex = 19
        '
        'cmdSubtractFifteenMinutes
        '
        Me.cmdSubtractFifteenMinutes.Location = New System.Drawing.Point(96, 58)
        Me.cmdSubtractFifteenMinutes.Name = "cmdSubtractFifteenMinutes"
        Me.cmdSubtractFifteenMinutes.Size = New System.Drawing.Size(32, 23)
        Me.cmdSubtractFifteenMinutes.TabIndex = 18
        Me.cmdSubtractFifteenMinutes.Text = "-15"
        Me.cmdSubtractFifteenMinutes.ToolTip = "Subtract 15 minutes"
        Me.cmdSubtractFifteenMinutes.ToolTipController = Me.toolTipController1
        '
        'cmdAddFifteenMinutes
        '
        Me.cmdAddFifteenMinutes.Location = New System.Drawing.Point(96, 32)
        Me.cmdAddFifteenMinutes.Name = "cmdAddFifteenMinutes"
        Me.cmdAddFifteenMinutes.Size = New System.Drawing.Size(32, 23)
        Me.cmdAddFifteenMinutes.TabIndex = 17
        Me.cmdAddFifteenMinutes.Text = "+15"
        Me.cmdAddFifteenMinutes.ToolTip = "Add 15 minutes"
        Me.cmdAddFifteenMinutes.ToolTipController = Me.toolTipController1
        '
        'cmdCancelReminder
        '
        Me.cmdCancelReminder.Location = New System.Drawing.Point(352, 180)
        Me.cmdCancelReminder.Name = "cmdCancelReminder"
        Me.cmdCancelReminder.Size = New System.Drawing.Size(60, 23)
        Me.cmdCancelReminder.TabIndex = 8
        Me.cmdCancelReminder.Text = "Cancel"
        Me.cmdCancelReminder.ToolTipController = Me.toolTipController1
        '
        'cmdOKReminder
        '
        Me.cmdOKReminder.Location = New System.Drawing.Point(240, 180)
        Me.cmdOKReminder.Name = "cmdOKReminder"
        Me.cmdOKReminder.Size = New System.Drawing.Size(96, 23)
        Me.cmdOKReminder.TabIndex = 7
        Me.cmdOKReminder.Text = "OK"
        Me.cmdOKReminder.ToolTipController = Me.toolTipController1
        '
        'timeEdit1
        '
        Me.timeEdit1.EditValue = New Date(2005, 3, 29, 0, 0, 0, 0)
        Me.timeEdit1.Location = New System.Drawing.Point(8, 4)
        Me.timeEdit1.Name = "timeEdit1"
        Me.timeEdit1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.timeEdit1.Properties.Appearance.Options.UseFont = True
        Me.timeEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton("default", DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "now", 30, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "now")})
        Me.timeEdit1.Properties.Mask.EditMask = "t"
        Me.timeEdit1.Properties.UseCtrlIncrement = False
        Me.timeEdit1.Size = New System.Drawing.Size(120, 22)
        Me.timeEdit1.TabIndex = 15
        '
        'listReminderTimes
        '
        Me.listReminderTimes.ItemHeight = 16
        Me.listReminderTimes.Location = New System.Drawing.Point(8, 28)
        Me.listReminderTimes.Name = "listReminderTimes"
        Me.listReminderTimes.Size = New System.Drawing.Size(84, 156)
        Me.listReminderTimes.TabIndex = 13
        '
        'dtCompleted
        '
        Me.dtCompleted.EditValue = New Date(2005, 3, 8, 0, 0, 0, 0)
        Me.HelpProvider1.SetHelpString(Me.dtCompleted, "Completed Date")
        Me.dtCompleted.Location = New System.Drawing.Point(112, 29)
        Me.dtCompleted.Name = "dtCompleted"
        Me.dtCompleted.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtCompleted.Properties.Appearance.Options.UseFont = True
        Me.dtCompleted.Properties.Appearance.Options.UseTextOptions = True
        Me.dtCompleted.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.dtCompleted.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete, "Clear", -1, True, True, True, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "Clear Date", "clear"), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "Now", 40, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "today")})
        Me.dtCompleted.Properties.DisplayFormat.FormatString = "g"
        Me.dtCompleted.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.dtCompleted.Properties.EditFormat.FormatString = "g"
        Me.dtCompleted.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.dtCompleted.Properties.Mask.EditMask = "g"
        Me.HelpProvider1.SetShowHelp(Me.dtCompleted, True)
        Me.dtCompleted.Size = New System.Drawing.Size(228, 20)
        Me.dtCompleted.TabIndex = 1
        Me.dtCompleted.TabStop = False
        '
        'lblLabel5
        '
        Me.lblLabel5.AutoSize = True
        Me.lblLabel5.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel5.Location = New System.Drawing.Point(6, 36)
        Me.lblLabel5.Name = "lblLabel5"
        Me.lblLabel5.Size = New System.Drawing.Size(52, 16)
        Me.lblLabel5.TabIndex = 2
        Me.lblLabel5.Text = "&Reminder"
        '
        'popupReminder
        '
        Me.popupReminder.EditValue = ""
        Me.popupReminder.Location = New System.Drawing.Point(92, 32)
        Me.popupReminder.Name = "popupReminder"
        Me.popupReminder.Properties.Appearance.Options.UseTextOptions = True
        Me.popupReminder.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.popupReminder.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete, "Clear", -1, True, True, True, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "clear"), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "+ 15 min", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "plus")})
        Me.popupReminder.Properties.PopupControl = Me.popupContainerReminder
        Me.popupReminder.Properties.PopupSizeable = False
        Me.popupReminder.Properties.ShowPopupCloseButton = False
        Me.HelpProvider1.SetShowHelp(Me.popupReminder, True)
        Me.popupReminder.Size = New System.Drawing.Size(564, 20)
        Me.popupReminder.TabIndex = 3
        '
        'lblLabel4
        '
        Me.lblLabel4.AutoSize = True
        Me.lblLabel4.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel4.Location = New System.Drawing.Point(6, 10)
        Me.lblLabel4.Name = "lblLabel4"
        Me.lblLabel4.Size = New System.Drawing.Size(51, 16)
        Me.lblLabel4.TabIndex = 0
        Me.lblLabel4.Text = "D&ue Date"
        '
        'lblLabel11
        '
        Me.lblLabel11.AutoSize = True
        Me.lblLabel11.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel11.Location = New System.Drawing.Point(6, 9)
        Me.lblLabel11.Name = "lblLabel11"
        Me.lblLabel11.Size = New System.Drawing.Size(55, 16)
        Me.lblLabel11.TabIndex = 9
        Me.lblLabel11.Text = "Start Date"
        '
        'dtStart
        '
        Me.dtStart.EditValue = New Date(2005, 3, 8, 0, 0, 0, 0)
        Me.HelpProvider1.SetHelpString(Me.dtStart, "Completed Date")
        Me.dtStart.Location = New System.Drawing.Point(112, 5)
        Me.dtStart.Name = "dtStart"
        Me.dtStart.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtStart.Properties.Appearance.Options.UseFont = True
        Me.dtStart.Properties.Appearance.Options.UseTextOptions = True
        Me.dtStart.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.dtStart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete, "Clear", -1, True, True, True, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "Clear Date", "clear"), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "Now", 40, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "Start Now", "now")})
        Me.dtStart.Properties.DisplayFormat.FormatString = "g"
        Me.dtStart.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.dtStart.Properties.EditFormat.FormatString = "g"
        Me.dtStart.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.dtStart.Properties.Mask.EditMask = "g"
        Me.HelpProvider1.SetShowHelp(Me.dtStart, True)
        Me.dtStart.Size = New System.Drawing.Size(228, 20)
        Me.dtStart.TabIndex = 8
        Me.dtStart.TabStop = False
        '
        'spinPercent
        '
        Me.spinPercent.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spinPercent.Location = New System.Drawing.Point(427, 29)
        Me.spinPercent.Name = "spinPercent"
        Me.spinPercent.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton("add", DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "100%", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "100percent"), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete, "", -1, True, True, True, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "clear")})
        Me.spinPercent.Properties.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.spinPercent.Properties.IsFloatValue = False
        Me.spinPercent.Properties.Mask.EditMask = "N00"
        Me.spinPercent.Properties.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        Me.spinPercent.Properties.UseCtrlIncrement = False
        Me.spinPercent.Size = New System.Drawing.Size(116, 20)
        Me.spinPercent.TabIndex = 7
        '
        'lblLabel8
        '
        Me.lblLabel8.AutoSize = True
        Me.lblLabel8.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel8.Location = New System.Drawing.Point(348, 33)
        Me.lblLabel8.Name = "lblLabel8"
        Me.lblLabel8.Size = New System.Drawing.Size(72, 16)
        Me.lblLabel8.TabIndex = 6
        Me.lblLabel8.Text = "% Compl&eted"
        '
        'cboImportance
        '
        Me.cboImportance.EditValue = ""
        Me.cboImportance.Location = New System.Drawing.Point(428, 81)
        Me.cboImportance.Name = "cboImportance"
        Me.cboImportance.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete, "", -1, True, True, True, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "Clear Importance", "clear")})
        Me.cboImportance.Properties.Items.AddRange(New Object() {"A", "B", "C"})
        Me.cboImportance.Size = New System.Drawing.Size(116, 20)
        Me.cboImportance.TabIndex = 5
        '
        'lblLabel2
        '
        Me.lblLabel2.AutoSize = True
        Me.lblLabel2.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel2.Location = New System.Drawing.Point(348, 85)
        Me.lblLabel2.Name = "lblLabel2"
        Me.lblLabel2.Size = New System.Drawing.Size(62, 16)
        Me.lblLabel2.TabIndex = 4
        Me.lblLabel2.Text = "I&mportance"
        '
        'cboPriority
        '
        Me.cboPriority.EditValue = ""
        Me.HelpProvider1.SetHelpString(Me.cboPriority, "Priority level of Task")
        Me.cboPriority.Location = New System.Drawing.Point(428, 57)
        Me.cboPriority.Name = "cboPriority"
        Me.cboPriority.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete, "Clear", -1, True, True, True, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "Clear Priority", "clear")})
        Me.cboPriority.Properties.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Low", 1, 3), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Normal", 2, 0), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("High", 3, 1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Urgent", 4, 2)})
        Me.cboPriority.Properties.SmallImages = Me.priorityImages
        Me.HelpProvider1.SetShowHelp(Me.cboPriority, True)
        Me.cboPriority.Size = New System.Drawing.Size(116, 20)
        Me.cboPriority.TabIndex = 3
        '
        'priorityImages
        '
        Me.priorityImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.priorityImages.ImageSize = New System.Drawing.Size(16, 16)
        Me.priorityImages.ImageStream = CType(resources.GetObject("priorityImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.priorityImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'lblLabel3
        '
        Me.lblLabel3.AutoSize = True
        Me.lblLabel3.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel3.Location = New System.Drawing.Point(348, 61)
        Me.lblLabel3.Name = "lblLabel3"
        Me.lblLabel3.Size = New System.Drawing.Size(39, 16)
        Me.lblLabel3.TabIndex = 2
        Me.lblLabel3.Text = "&Priority"
        '
        'cboCategory
        '
        Me.cboCategory.EditValue = ""
        Me.HelpProvider1.SetHelpString(Me.cboCategory, "Category associated to this Task")
        Me.cboCategory.Location = New System.Drawing.Point(68, 57)
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete, "", -1, True, True, True, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "clear"), New DevExpress.XtraEditors.Controls.EditorButton("custom", DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis)})
        Me.HelpProvider1.SetShowHelp(Me.cboCategory, True)
        Me.cboCategory.Size = New System.Drawing.Size(270, 20)
        Me.cboCategory.TabIndex = 3
        '
        'lblLabel6
        '
        Me.lblLabel6.AutoSize = True
        Me.lblLabel6.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel6.Location = New System.Drawing.Point(6, 61)
        Me.lblLabel6.Name = "lblLabel6"
        Me.lblLabel6.Size = New System.Drawing.Size(49, 16)
        Me.lblLabel6.TabIndex = 2
        Me.lblLabel6.Text = "&Category"
        '
        'groupControl1
        '
        Me.groupControl1.AppearanceCaption.ForeColor = System.Drawing.Color.Blue
        Me.groupControl1.AppearanceCaption.Options.UseForeColor = True
        Me.groupControl1.Controls.Add(Me.lblPercent)
        Me.groupControl1.Controls.Add(Me.lblCreateDate)
        Me.groupControl1.Controls.Add(Me.lblLabel14)
        Me.groupControl1.Controls.Add(Me.cboStatus)
        Me.groupControl1.Controls.Add(Me.lblLabel13)
        Me.groupControl1.Controls.Add(Me.lblLabel7)
        Me.groupControl1.Controls.Add(Me.cboOwner)
        Me.groupControl1.Controls.Add(Me.lblLabel12)
        Me.groupControl1.Controls.Add(Me.lblLabel6)
        Me.groupControl1.Controls.Add(Me.cboCategory)
        Me.groupControl1.Controls.Add(Me.lblLabel11)
        Me.groupControl1.Controls.Add(Me.dtCompleted)
        Me.groupControl1.Controls.Add(Me.dtStart)
        Me.groupControl1.Controls.Add(Me.lblLabel3)
        Me.groupControl1.Controls.Add(Me.lblLabel2)
        Me.groupControl1.Controls.Add(Me.cboPriority)
        Me.groupControl1.Controls.Add(Me.cboImportance)
        Me.groupControl1.Controls.Add(Me.lblLabel8)
        Me.groupControl1.Controls.Add(Me.spinPercent)
        Me.groupControl1.Location = New System.Drawing.Point(4, 59)
        Me.groupControl1.Name = "groupControl1"
        Me.groupControl1.ShowCaption = False
        Me.groupControl1.Size = New System.Drawing.Size(672, 130)
        Me.groupControl1.TabIndex = 2
        Me.groupControl1.Text = "Details"
        '
        'lblPercent
        '
        Me.lblPercent.Location = New System.Drawing.Point(360, 109)
        Me.lblPercent.Name = "lblPercent"
        Me.lblPercent.Size = New System.Drawing.Size(88, 16)
        Me.lblPercent.TabIndex = 15
        Me.lblPercent.Text = "lblPercent"
        Me.lblPercent.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCreateDate
        '
        Me.lblCreateDate.AutoSize = True
        Me.lblCreateDate.BackColor = System.Drawing.Color.Transparent
        Me.lblCreateDate.Location = New System.Drawing.Point(428, 9)
        Me.lblCreateDate.Name = "lblCreateDate"
        Me.lblCreateDate.TabIndex = 14
        Me.lblCreateDate.Text = "Create Date Holder"
        '
        'lblLabel14
        '
        Me.lblLabel14.AutoSize = True
        Me.lblLabel14.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel14.Location = New System.Drawing.Point(348, 9)
        Me.lblLabel14.Name = "lblLabel14"
        Me.lblLabel14.Size = New System.Drawing.Size(64, 16)
        Me.lblLabel14.TabIndex = 13
        Me.lblLabel14.Text = "Create Date"
        '
        'cboStatus
        '
        Me.cboStatus.EditValue = ""
        Me.HelpProvider1.SetHelpString(Me.cboStatus, "Category associated to this Task")
        Me.cboStatus.Location = New System.Drawing.Point(68, 81)
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete, "", -1, True, True, True, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "clear"), New DevExpress.XtraEditors.Controls.EditorButton("custom", DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis)})
        Me.HelpProvider1.SetShowHelp(Me.cboStatus, True)
        Me.cboStatus.Size = New System.Drawing.Size(270, 20)
        Me.cboStatus.TabIndex = 12
        '
        'lblLabel13
        '
        Me.lblLabel13.AutoSize = True
        Me.lblLabel13.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel13.Location = New System.Drawing.Point(6, 85)
        Me.lblLabel13.Name = "lblLabel13"
        Me.lblLabel13.Size = New System.Drawing.Size(35, 16)
        Me.lblLabel13.TabIndex = 11
        Me.lblLabel13.Text = "Status"
        '
        'lblLabel7
        '
        Me.lblLabel7.AutoSize = True
        Me.lblLabel7.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel7.Location = New System.Drawing.Point(6, 33)
        Me.lblLabel7.Name = "lblLabel7"
        Me.lblLabel7.Size = New System.Drawing.Size(84, 16)
        Me.lblLabel7.TabIndex = 10
        Me.lblLabel7.Text = "Completed Date"
        '
        'cboOwner
        '
        Me.cboOwner.EditValue = ""
        Me.HelpProvider1.SetHelpString(Me.cboOwner, "Category associated to this Task")
        Me.cboOwner.Location = New System.Drawing.Point(68, 105)
        Me.cboOwner.Name = "cboOwner"
        Me.cboOwner.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete, "", -1, True, True, True, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "clear"), New DevExpress.XtraEditors.Controls.EditorButton("custom", DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis)})
        Me.HelpProvider1.SetShowHelp(Me.cboOwner, True)
        Me.cboOwner.Size = New System.Drawing.Size(270, 20)
        Me.cboOwner.TabIndex = 5
        '
        'lblLabel12
        '
        Me.lblLabel12.AutoSize = True
        Me.lblLabel12.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel12.Location = New System.Drawing.Point(6, 109)
        Me.lblLabel12.Name = "lblLabel12"
        Me.lblLabel12.Size = New System.Drawing.Size(37, 16)
        Me.lblLabel12.TabIndex = 4
        Me.lblLabel12.Text = "Owner"
        '
        'groupControl3
        '
        Me.groupControl3.AppearanceCaption.ForeColor = System.Drawing.Color.Blue
        Me.groupControl3.AppearanceCaption.Options.UseForeColor = True
        Me.groupControl3.Controls.Add(Me.chkReminder)
        Me.groupControl3.Controls.Add(Me.lblLabel5)
        Me.groupControl3.Controls.Add(Me.popupReminder)
        Me.groupControl3.Controls.Add(Me.lblLabel4)
        Me.groupControl3.Controls.Add(Me.popupContainerEditDueDate)
        Me.groupControl3.Location = New System.Drawing.Point(4, 192)
        Me.groupControl3.Name = "groupControl3"
        Me.groupControl3.ShowCaption = False
        Me.groupControl3.Size = New System.Drawing.Size(672, 59)
        Me.groupControl3.TabIndex = 4
        Me.groupControl3.Text = "Dates"
        '
        'chkReminder
        '
        Me.chkReminder.Location = New System.Drawing.Point(68, 33)
        Me.chkReminder.Name = "chkReminder"
        Me.chkReminder.Properties.AllowFocused = False
        Me.chkReminder.Properties.Caption = ""
        Me.chkReminder.Size = New System.Drawing.Size(20, 19)
        Me.chkReminder.TabIndex = 4
        '
        'popupContainerEditDueDate
        '
        Me.popupContainerEditDueDate.EditValue = ""
        Me.popupContainerEditDueDate.Location = New System.Drawing.Point(68, 6)
        Me.popupContainerEditDueDate.Name = "popupContainerEditDueDate"
        Me.popupContainerEditDueDate.Properties.Appearance.Options.UseTextOptions = True
        Me.popupContainerEditDueDate.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.popupContainerEditDueDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton("dropdown", DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete, "", -1, True, True, True, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "clear"), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "+", 15, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "add"), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "-", 15, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "subtract"), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "Recurrence", 80, True, True, False, DevExpress.Utils.HorzAlignment.Near, CType(resources.GetObject("resource"), System.Drawing.Bitmap), New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "recurrence")})
        Me.popupContainerEditDueDate.Properties.PopupControl = Me.popupContainerDueDate
        Me.popupContainerEditDueDate.Properties.PopupSizeable = False
        Me.popupContainerEditDueDate.Properties.ShowPopupCloseButton = False
        Me.popupContainerEditDueDate.Size = New System.Drawing.Size(588, 22)
        Me.popupContainerEditDueDate.TabIndex = 1
        '
        'popupContainerDueDate
        '
        Me.popupContainerDueDate.Controls.Add(Me.dueDateNavigator)
        Me.popupContainerDueDate.Controls.Add(Me.lblLabel9)
        Me.popupContainerDueDate.Controls.Add(Me.spinDueDate)
        Me.popupContainerDueDate.Controls.Add(Me.cmdApplyDueDateDays)
        Me.popupContainerDueDate.Controls.Add(Me.cmdDue_OneMonthFromToday)
        Me.popupContainerDueDate.Controls.Add(Me.cmdDue_OneYearFromToday)
        Me.popupContainerDueDate.Controls.Add(Me.cmdDue_LastDayOfMonth)
        Me.popupContainerDueDate.Controls.Add(Me.cmdDue_FirstDayOfNextMonth)
        Me.popupContainerDueDate.Controls.Add(Me.cmdDue_NextMonday)
        Me.popupContainerDueDate.Controls.Add(Me.cmdDue_UpcomingFriday)
        Me.popupContainerDueDate.Controls.Add(Me.cmdDue_OneWeekFromToday)
        Me.popupContainerDueDate.Controls.Add(Me.cmdDue_DayAfterTomorrow)
        Me.popupContainerDueDate.Controls.Add(Me.cmdDue_Tomorrow)
        Me.popupContainerDueDate.Controls.Add(Me.cmdDue_Today)
        Me.popupContainerDueDate.Controls.Add(Me.cmdCancelDueDate)
        Me.popupContainerDueDate.Controls.Add(Me.cmdOKDueDate)
        Me.popupContainerDueDate.Location = New System.Drawing.Point(736, 52)
        Me.popupContainerDueDate.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.popupContainerDueDate.LookAndFeel.UseDefaultLookAndFeel = False
        Me.popupContainerDueDate.LookAndFeel.UseWindowsXPTheme = False
        Me.popupContainerDueDate.Name = "popupContainerDueDate"
        Me.popupContainerDueDate.Size = New System.Drawing.Size(460, 192)
        Me.popupContainerDueDate.TabIndex = 13
        '
        'dueDateNavigator
        '
        Me.dueDateNavigator.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dueDateNavigator.Location = New System.Drawing.Point(276, 8)
        Me.dueDateNavigator.Multiselect = False
        Me.dueDateNavigator.Name = "dueDateNavigator"
        Me.dueDateNavigator.SchedulerControl = Me.DueDatesScheduler
        Me.dueDateNavigator.ShowTodayButton = False
        Me.dueDateNavigator.ShowWeekNumbers = False
        Me.dueDateNavigator.Size = New System.Drawing.Size(176, 140)
        Me.dueDateNavigator.TabIndex = 25
        Me.dueDateNavigator.WeekNumberRule = CType(-1, DevExpress.XtraEditors.Controls.WeekNumberRule)
        '
        'DueDatesScheduler
        '
        Me.DueDatesScheduler.Location = New System.Drawing.Point(692, 496)
        Me.DueDatesScheduler.Name = "DueDatesScheduler"
        Me.DueDatesScheduler.Size = New System.Drawing.Size(184, 88)
        Me.DueDatesScheduler.Start = New Date(2005, 11, 21, 0, 0, 0, 0)
        Me.DueDatesScheduler.Storage = Me.schedulerStorage1
        Me.DueDatesScheduler.TabIndex = 14
        Me.DueDatesScheduler.Text = "SchedulerControl1"
        Me.DueDatesScheduler.Views.DayView.TimeRulers.AddRange(New DevExpress.XtraScheduler.TimeRuler() {TimeRuler3})
        Me.DueDatesScheduler.Views.DayView.VisibleTime.Duration = System.TimeSpan.Parse("1.00:00:00")
        Me.DueDatesScheduler.Views.DayView.WorkTime.Duration = System.TimeSpan.Parse("09:00:00")
        CType(Me.DueDatesScheduler.Views.WorkWeekView, DevExpress.XtraScheduler.DayView).TimeRulers.AddRange(New DevExpress.XtraScheduler.TimeRuler() {TimeRuler4})
        CType(Me.DueDatesScheduler.Views.WorkWeekView, DevExpress.XtraScheduler.DayView).VisibleTime.Duration = System.TimeSpan.Parse("1.00:00:00")
        CType(Me.DueDatesScheduler.Views.WorkWeekView, DevExpress.XtraScheduler.DayView).WorkTime.Duration = System.TimeSpan.Parse("09:00:00")
        Me.DueDatesScheduler.Visible = False
        '
        'lblLabel9
        '
        Me.lblLabel9.AutoSize = True
        Me.lblLabel9.Location = New System.Drawing.Point(8, 164)
        Me.lblLabel9.Name = "lblLabel9"
        Me.lblLabel9.Size = New System.Drawing.Size(33, 16)
        Me.lblLabel9.TabIndex = 23
        Me.lblLabel9.Text = "Days:"
        '
        'spinDueDate
        '
        Me.spinDueDate.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spinDueDate.Location = New System.Drawing.Point(44, 160)
        Me.spinDueDate.Name = "spinDueDate"
        Me.spinDueDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.spinDueDate.Properties.IsFloatValue = False
        Me.spinDueDate.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.spinDueDate.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.spinDueDate.Properties.LookAndFeel.UseWindowsXPTheme = False
        Me.spinDueDate.Properties.Mask.EditMask = "N00"
        Me.spinDueDate.Properties.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        Me.spinDueDate.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spinDueDate.Properties.UseCtrlIncrement = False
        Me.spinDueDate.Size = New System.Drawing.Size(48, 20)
        Me.spinDueDate.TabIndex = 22
        '
        'cmdApplyDueDateDays
        '
        Me.cmdApplyDueDateDays.Location = New System.Drawing.Point(100, 159)
        Me.cmdApplyDueDateDays.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.cmdApplyDueDateDays.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdApplyDueDateDays.LookAndFeel.UseWindowsXPTheme = False
        Me.cmdApplyDueDateDays.Name = "cmdApplyDueDateDays"
        Me.cmdApplyDueDateDays.Size = New System.Drawing.Size(44, 22)
        Me.cmdApplyDueDateDays.TabIndex = 21
        Me.cmdApplyDueDateDays.Text = "Apply"
        '
        'cmdDue_OneMonthFromToday
        '
        Me.cmdDue_OneMonthFromToday.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdDue_OneMonthFromToday.Appearance.Options.UseForeColor = True
        Me.cmdDue_OneMonthFromToday.Location = New System.Drawing.Point(144, 96)
        Me.cmdDue_OneMonthFromToday.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.cmdDue_OneMonthFromToday.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdDue_OneMonthFromToday.LookAndFeel.UseWindowsXPTheme = False
        Me.cmdDue_OneMonthFromToday.Name = "cmdDue_OneMonthFromToday"
        Me.cmdDue_OneMonthFromToday.Size = New System.Drawing.Size(128, 23)
        Me.cmdDue_OneMonthFromToday.TabIndex = 19
        Me.cmdDue_OneMonthFromToday.Text = "One Month from Today"
        '
        'cmdDue_OneYearFromToday
        '
        Me.cmdDue_OneYearFromToday.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdDue_OneYearFromToday.Appearance.Options.UseForeColor = True
        Me.cmdDue_OneYearFromToday.Location = New System.Drawing.Point(144, 124)
        Me.cmdDue_OneYearFromToday.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.cmdDue_OneYearFromToday.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdDue_OneYearFromToday.LookAndFeel.UseWindowsXPTheme = False
        Me.cmdDue_OneYearFromToday.Name = "cmdDue_OneYearFromToday"
        Me.cmdDue_OneYearFromToday.Size = New System.Drawing.Size(128, 23)
        Me.cmdDue_OneYearFromToday.TabIndex = 18
        Me.cmdDue_OneYearFromToday.Text = "One Year from Today"
        '
        'cmdDue_LastDayOfMonth
        '
        Me.cmdDue_LastDayOfMonth.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.cmdDue_LastDayOfMonth.Appearance.Options.UseForeColor = True
        Me.cmdDue_LastDayOfMonth.Location = New System.Drawing.Point(144, 36)
        Me.cmdDue_LastDayOfMonth.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.cmdDue_LastDayOfMonth.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdDue_LastDayOfMonth.LookAndFeel.UseWindowsXPTheme = False
        Me.cmdDue_LastDayOfMonth.Name = "cmdDue_LastDayOfMonth"
        Me.cmdDue_LastDayOfMonth.Size = New System.Drawing.Size(128, 23)
        Me.cmdDue_LastDayOfMonth.TabIndex = 17
        Me.cmdDue_LastDayOfMonth.Text = "Last day this Month"
        '
        'cmdDue_FirstDayOfNextMonth
        '
        Me.cmdDue_FirstDayOfNextMonth.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.cmdDue_FirstDayOfNextMonth.Appearance.Options.UseForeColor = True
        Me.cmdDue_FirstDayOfNextMonth.Location = New System.Drawing.Point(144, 64)
        Me.cmdDue_FirstDayOfNextMonth.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.cmdDue_FirstDayOfNextMonth.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdDue_FirstDayOfNextMonth.LookAndFeel.UseWindowsXPTheme = False
        Me.cmdDue_FirstDayOfNextMonth.Name = "cmdDue_FirstDayOfNextMonth"
        Me.cmdDue_FirstDayOfNextMonth.Size = New System.Drawing.Size(128, 23)
        Me.cmdDue_FirstDayOfNextMonth.TabIndex = 16
        Me.cmdDue_FirstDayOfNextMonth.Text = "First day next Month"
        '
        'cmdDue_NextMonday
        '
        Me.cmdDue_NextMonday.Location = New System.Drawing.Point(4, 124)
        Me.cmdDue_NextMonday.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.cmdDue_NextMonday.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdDue_NextMonday.LookAndFeel.UseWindowsXPTheme = False
        Me.cmdDue_NextMonday.Name = "cmdDue_NextMonday"
        Me.cmdDue_NextMonday.Size = New System.Drawing.Size(120, 23)
        Me.cmdDue_NextMonday.TabIndex = 15
        Me.cmdDue_NextMonday.Text = "Upcoming Monday"
        '
        'cmdDue_UpcomingFriday
        '
        Me.cmdDue_UpcomingFriday.Location = New System.Drawing.Point(4, 96)
        Me.cmdDue_UpcomingFriday.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.cmdDue_UpcomingFriday.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdDue_UpcomingFriday.LookAndFeel.UseWindowsXPTheme = False
        Me.cmdDue_UpcomingFriday.Name = "cmdDue_UpcomingFriday"
        Me.cmdDue_UpcomingFriday.Size = New System.Drawing.Size(120, 23)
        Me.cmdDue_UpcomingFriday.TabIndex = 14
        Me.cmdDue_UpcomingFriday.Text = "Upcoming Friday"
        '
        'cmdDue_OneWeekFromToday
        '
        Me.cmdDue_OneWeekFromToday.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.cmdDue_OneWeekFromToday.Appearance.Options.UseForeColor = True
        Me.cmdDue_OneWeekFromToday.Location = New System.Drawing.Point(144, 8)
        Me.cmdDue_OneWeekFromToday.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.cmdDue_OneWeekFromToday.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdDue_OneWeekFromToday.LookAndFeel.UseWindowsXPTheme = False
        Me.cmdDue_OneWeekFromToday.Name = "cmdDue_OneWeekFromToday"
        Me.cmdDue_OneWeekFromToday.Size = New System.Drawing.Size(128, 23)
        Me.cmdDue_OneWeekFromToday.TabIndex = 13
        Me.cmdDue_OneWeekFromToday.Text = "One week from Today"
        '
        'cmdDue_DayAfterTomorrow
        '
        Me.cmdDue_DayAfterTomorrow.Appearance.ForeColor = System.Drawing.Color.Green
        Me.cmdDue_DayAfterTomorrow.Appearance.Options.UseForeColor = True
        Me.cmdDue_DayAfterTomorrow.Location = New System.Drawing.Point(4, 64)
        Me.cmdDue_DayAfterTomorrow.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.cmdDue_DayAfterTomorrow.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdDue_DayAfterTomorrow.LookAndFeel.UseWindowsXPTheme = False
        Me.cmdDue_DayAfterTomorrow.Name = "cmdDue_DayAfterTomorrow"
        Me.cmdDue_DayAfterTomorrow.Size = New System.Drawing.Size(120, 23)
        Me.cmdDue_DayAfterTomorrow.TabIndex = 12
        Me.cmdDue_DayAfterTomorrow.Text = "Day after tomorrow"
        '
        'cmdDue_Tomorrow
        '
        Me.cmdDue_Tomorrow.Appearance.ForeColor = System.Drawing.Color.Green
        Me.cmdDue_Tomorrow.Appearance.Options.UseForeColor = True
        Me.cmdDue_Tomorrow.Location = New System.Drawing.Point(4, 36)
        Me.cmdDue_Tomorrow.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.cmdDue_Tomorrow.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdDue_Tomorrow.LookAndFeel.UseWindowsXPTheme = False
        Me.cmdDue_Tomorrow.Name = "cmdDue_Tomorrow"
        Me.cmdDue_Tomorrow.Size = New System.Drawing.Size(120, 23)
        Me.cmdDue_Tomorrow.TabIndex = 11
        Me.cmdDue_Tomorrow.Text = "Tomorrow"
        '
        'cmdDue_Today
        '
        Me.cmdDue_Today.Appearance.ForeColor = System.Drawing.Color.Green
        Me.cmdDue_Today.Appearance.Options.UseForeColor = True
        Me.cmdDue_Today.Location = New System.Drawing.Point(4, 8)
        Me.cmdDue_Today.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.cmdDue_Today.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdDue_Today.LookAndFeel.UseWindowsXPTheme = False
        Me.cmdDue_Today.Name = "cmdDue_Today"
        Me.cmdDue_Today.Size = New System.Drawing.Size(120, 23)
        Me.cmdDue_Today.TabIndex = 10
        Me.cmdDue_Today.Text = "Today"
        '
        'cmdCancelDueDate
        '
        Me.cmdCancelDueDate.Location = New System.Drawing.Point(390, 160)
        Me.cmdCancelDueDate.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.cmdCancelDueDate.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdCancelDueDate.LookAndFeel.UseWindowsXPTheme = False
        Me.cmdCancelDueDate.Name = "cmdCancelDueDate"
        Me.cmdCancelDueDate.Size = New System.Drawing.Size(60, 23)
        Me.cmdCancelDueDate.TabIndex = 9
        Me.cmdCancelDueDate.Text = "Cancel"
        '
        'cmdOKDueDate
        '
        Me.cmdOKDueDate.Location = New System.Drawing.Point(280, 160)
        Me.cmdOKDueDate.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.cmdOKDueDate.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdOKDueDate.LookAndFeel.UseWindowsXPTheme = False
        Me.cmdOKDueDate.Name = "cmdOKDueDate"
        Me.cmdOKDueDate.Size = New System.Drawing.Size(96, 23)
        Me.cmdOKDueDate.TabIndex = 8
        Me.cmdOKDueDate.Text = "OK"
        '
        'panelControl2
        '
        Me.panelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.panelControl2.Controls.Add(Me.tabMain)
        Me.panelControl2.Location = New System.Drawing.Point(4, 256)
        Me.panelControl2.Name = "panelControl2"
        Me.panelControl2.Size = New System.Drawing.Size(672, 274)
        Me.panelControl2.TabIndex = 12
        Me.panelControl2.Text = "PanelControl2"
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabNotes)
        Me.tabMain.Controls.Add(Me.tabDescription)
        Me.tabMain.Controls.Add(Me.tabAttachments)
        Me.tabMain.Controls.Add(Me.tabLinks)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedTabPage = Me.tabNotes
        Me.tabMain.Size = New System.Drawing.Size(672, 274)
        Me.tabMain.TabIndex = 0
        Me.tabMain.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabNotes, Me.tabDescription, Me.tabAttachments, Me.tabLinks})
        Me.tabMain.Text = "XtraTabControl1"
        '
        'tabNotes
        '
        Me.tabNotes.Controls.Add(Me.textEditorNotes)
        Me.tabNotes.Image = CType(resources.GetObject("tabNotes.Image"), System.Drawing.Image)
        Me.tabNotes.Name = "tabNotes"
        Me.tabNotes.Size = New System.Drawing.Size(663, 242)
        Me.tabNotes.Text = "Notes"
        '
        'textEditorNotes
        '
        Me.textEditorNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.textEditorNotes.HasChanged = False
        Me.textEditorNotes.IsLoaded = False
        Me.textEditorNotes.Location = New System.Drawing.Point(0, 0)
        Me.textEditorNotes.Name = "textEditorNotes"
        Me.textEditorNotes.Size = New System.Drawing.Size(663, 242)
        Me.textEditorNotes.TabIndex = 0
        '
        'tabDescription
        '
        Me.tabDescription.Controls.Add(Me.textEditorDescription)
        Me.tabDescription.Image = CType(resources.GetObject("tabDescription.Image"), System.Drawing.Image)
        Me.tabDescription.Name = "tabDescription"
        Me.tabDescription.Size = New System.Drawing.Size(663, 242)
        Me.tabDescription.Text = "Description"
        '
        'textEditorDescription
        '
        Me.textEditorDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.textEditorDescription.HasChanged = False
        Me.textEditorDescription.IsLoaded = False
        Me.textEditorDescription.Location = New System.Drawing.Point(0, 0)
        Me.textEditorDescription.Name = "textEditorDescription"
        Me.textEditorDescription.Size = New System.Drawing.Size(663, 242)
        Me.textEditorDescription.TabIndex = 0
        '
        'tabAttachments
        '
        Me.tabAttachments.Controls.Add(Me.documentEditor1)
        Me.tabAttachments.Image = CType(resources.GetObject("tabAttachments.Image"), System.Drawing.Image)
        Me.tabAttachments.Name = "tabAttachments"
        Me.tabAttachments.Size = New System.Drawing.Size(663, 242)
        Me.tabAttachments.Text = "Attachments"
        '
        'documentEditor1
        '
        Me.documentEditor1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.documentEditor1.Appearance.Options.UseFont = True
        Me.documentEditor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.documentEditor1.DocumentSection = Nothing
        Me.documentEditor1.Location = New System.Drawing.Point(0, 0)
        Me.documentEditor1.Name = "documentEditor1"
        Me.documentEditor1.Size = New System.Drawing.Size(663, 242)
        Me.documentEditor1.TabIndex = 0
        '
        'tabLinks
        '
        Me.tabLinks.Controls.Add(Me.tPLinksGrid1)
        Me.tabLinks.Image = CType(resources.GetObject("tabLinks.Image"), System.Drawing.Image)
        Me.tabLinks.Name = "tabLinks"
        Me.tabLinks.Size = New System.Drawing.Size(663, 242)
        Me.tabLinks.Text = "Links"
        '
        'tPLinksGrid1
        '
        Me.tPLinksGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tPLinksGrid1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tPLinksGrid1.Location = New System.Drawing.Point(0, 0)
        Me.tPLinksGrid1.Name = "tPLinksGrid1"
        Me.tPLinksGrid1.Size = New System.Drawing.Size(663, 242)
        Me.tPLinksGrid1.TabIndex = 0
        '
        'cmdHelp
        '
        Me.cmdHelp.Image = CType(resources.GetObject("cmdHelp.Image"), System.Drawing.Image)
        Me.cmdHelp.Location = New System.Drawing.Point(4, 533)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(72, 26)
        Me.cmdHelp.TabIndex = 5
        Me.cmdHelp.TabStop = False
        Me.cmdHelp.Text = "Help"
        '
        'cmdSaveClose
        '
        Me.cmdSaveClose.Image = CType(resources.GetObject("cmdSaveClose.Image"), System.Drawing.Image)
        Me.cmdSaveClose.Location = New System.Drawing.Point(542, 533)
        Me.cmdSaveClose.Name = "cmdSaveClose"
        Me.cmdSaveClose.Size = New System.Drawing.Size(60, 26)
        Me.cmdSaveClose.TabIndex = 7
        Me.cmdSaveClose.Text = "Save"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(610, 533)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(60, 26)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "Cancel"
        '
        'borderControl1
        '
        Me.borderControl1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.borderControl1.BorderStyle = TaskPilot.BorderControlBorderStyle.Border
        Me.borderControl1.CaptionLocation = New System.Drawing.Point(164, 5)
        Me.borderControl1.Controls.Add(Me.picReccurring)
        Me.borderControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.borderControl1.DragFormByHeader = True
        Me.borderControl1.EnterKeyTabsNextControl = True
        Me.borderControl1.HeaderBackColor = System.Drawing.Color.White
        Me.borderControl1.HeaderFont = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.borderControl1.HeaderGradientColor1 = System.Drawing.Color.White
        Me.borderControl1.HeaderGradientColor2 = System.Drawing.Color.White
        Me.borderControl1.HeaderImage = CType(resources.GetObject("borderControl1.HeaderImage"), System.Drawing.Image)
        Me.borderControl1.HeaderImageLocation = New System.Drawing.Point(3, -4)
        Me.borderControl1.Location = New System.Drawing.Point(0, 0)
        Me.borderControl1.Name = "borderControl1"
        Me.borderControl1.RoundCorners = TaskPilot.RoundCorners.None
        Me.borderControl1.ShowCollapseButton = False
        Me.borderControl1.Size = New System.Drawing.Size(681, 33)
        Me.borderControl1.TabIndex = 0
        Me.borderControl1.Text = "Task Editor"
        '
        'categoryImages
        '
        Me.categoryImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.categoryImages.ImageSize = New System.Drawing.Size(16, 16)
        Me.categoryImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'statusImages
        '
        Me.statusImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.statusImages.ImageSize = New System.Drawing.Size(16, 16)
        Me.statusImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'ownerImages
        '
        Me.ownerImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ownerImages.ImageSize = New System.Drawing.Size(16, 16)
        Me.ownerImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'cmdRecurrence
        '
        Me.cmdRecurrence.Image = CType(resources.GetObject("cmdRecurrence.Image"), System.Drawing.Image)
        Me.cmdRecurrence.Location = New System.Drawing.Point(92, 533)
        Me.cmdRecurrence.Name = "cmdRecurrence"
        Me.cmdRecurrence.Size = New System.Drawing.Size(108, 26)
        Me.cmdRecurrence.TabIndex = 16
        Me.cmdRecurrence.TabStop = False
        Me.cmdRecurrence.Text = "Recurrence"
        '
        'TaskEditor
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(681, 562)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdRecurrence)
        Me.Controls.Add(Me.ReminderScheduler)
        Me.Controls.Add(Me.DueDatesScheduler)
        Me.Controls.Add(Me.borderControl1)
        Me.Controls.Add(Me.popupContainerDueDate)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSaveClose)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.panelControl2)
        Me.Controls.Add(Me.groupControl3)
        Me.Controls.Add(Me.popupContainerReminder)
        Me.Controls.Add(Me.groupControl1)
        Me.Controls.Add(Me.txtSubject)
        Me.Controls.Add(Me.lblLabel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TaskEditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.txtSubject.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupContainerReminder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popupContainerReminder.ResumeLayout(False)
        CType(Me.panelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelControl1.ResumeLayout(False)
        CType(Me.reminderNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReminderScheduler, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.schedulerStorage1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefaultTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.listReminderTimes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtCompleted.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupReminder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spinPercent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboImportance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPriority.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCategory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.groupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupControl1.ResumeLayout(False)
        CType(Me.cboStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboOwner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.groupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupControl3.ResumeLayout(False)
        CType(Me.chkReminder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupContainerEditDueDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupContainerDueDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popupContainerDueDate.ResumeLayout(False)
        CType(Me.dueDateNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DueDatesScheduler, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spinDueDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelControl2.ResumeLayout(False)
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.tabNotes.ResumeLayout(False)
        Me.tabDescription.ResumeLayout(False)
        Me.tabAttachments.ResumeLayout(False)
        Me.tabLinks.ResumeLayout(False)
        Me.borderControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
