Partial Class RecurringTaskEditor
    Inherits BaseForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents monthlyRecurrenceControl1 As DevExpress.XtraScheduler.UI.MonthlyRecurrenceControl
    Friend WithEvents weeklyRecurrenceControl1 As DevExpress.XtraScheduler.UI.WeeklyRecurrenceControl
    Friend WithEvents yearlyRecurrenceControl1 As DevExpress.XtraScheduler.UI.YearlyRecurrenceControl

    Friend WithEvents dailyRecurrenceControl1 As DevExpress.XtraScheduler.UI.DailyRecurrenceControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents borderControl1 As TaskPilot.BorderControl
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents optDaily As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optWeekly As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optMonthly As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optYearly As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents panelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents panelControl2 As DevExpress.XtraEditors.PanelControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RecurringTaskEditor))
        Me.monthlyRecurrenceControl1 = New DevExpress.XtraScheduler.UI.MonthlyRecurrenceControl
        Me.weeklyRecurrenceControl1 = New DevExpress.XtraScheduler.UI.WeeklyRecurrenceControl
        Me.yearlyRecurrenceControl1 = New DevExpress.XtraScheduler.UI.YearlyRecurrenceControl
        Me.dailyRecurrenceControl1 = New DevExpress.XtraScheduler.UI.DailyRecurrenceControl
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.borderControl1 = New TaskPilot.BorderControl
        Me.lblHeader = New System.Windows.Forms.Label
        Me.optDaily = New DevExpress.XtraEditors.CheckEdit
        Me.optWeekly = New DevExpress.XtraEditors.CheckEdit
        Me.optMonthly = New DevExpress.XtraEditors.CheckEdit
        Me.optYearly = New DevExpress.XtraEditors.CheckEdit
        Me.cmdOK = New DevExpress.XtraEditors.SimpleButton
        Me.panelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.panelControl2 = New DevExpress.XtraEditors.PanelControl
        Me.borderControl1.SuspendLayout()
        CType(Me.optDaily.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optWeekly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optMonthly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optYearly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelControl1.SuspendLayout()
        CType(Me.panelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelControl2.SuspendLayout()
        Me.SuspendLayout()
        '
        'monthlyRecurrenceControl1
        '
        Me.monthlyRecurrenceControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.monthlyRecurrenceControl1.Appearance.Options.UseBackColor = True
        Me.monthlyRecurrenceControl1.Location = New System.Drawing.Point(16, 320)
        Me.monthlyRecurrenceControl1.Name = "monthlyRecurrenceControl1"
        Me.monthlyRecurrenceControl1.Size = New System.Drawing.Size(380, 76)
        Me.monthlyRecurrenceControl1.TabIndex = 0
        Me.monthlyRecurrenceControl1.Tag = "monthly"
        Me.monthlyRecurrenceControl1.Visible = False
        '
        'weeklyRecurrenceControl1
        '
        Me.weeklyRecurrenceControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.weeklyRecurrenceControl1.Appearance.Options.UseBackColor = True
        Me.weeklyRecurrenceControl1.Location = New System.Drawing.Point(8, 120)
        Me.weeklyRecurrenceControl1.Name = "weeklyRecurrenceControl1"
        Me.weeklyRecurrenceControl1.Size = New System.Drawing.Size(384, 108)
        Me.weeklyRecurrenceControl1.TabIndex = 0
        Me.weeklyRecurrenceControl1.Tag = "weekly"
        Me.weeklyRecurrenceControl1.Visible = False
        '
        'yearlyRecurrenceControl1
        '
        Me.yearlyRecurrenceControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.yearlyRecurrenceControl1.Appearance.Options.UseBackColor = True
        Me.yearlyRecurrenceControl1.Location = New System.Drawing.Point(12, 228)
        Me.yearlyRecurrenceControl1.Name = "yearlyRecurrenceControl1"
        Me.yearlyRecurrenceControl1.Size = New System.Drawing.Size(368, 76)
        Me.yearlyRecurrenceControl1.TabIndex = 0
        Me.yearlyRecurrenceControl1.Tag = "yearly"
        Me.yearlyRecurrenceControl1.Visible = False
        '
        'dailyRecurrenceControl1
        '
        Me.dailyRecurrenceControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.dailyRecurrenceControl1.Appearance.Options.UseBackColor = True
        Me.dailyRecurrenceControl1.Location = New System.Drawing.Point(8, 8)
        Me.dailyRecurrenceControl1.Name = "dailyRecurrenceControl1"
        Me.dailyRecurrenceControl1.Size = New System.Drawing.Size(348, 64)
        Me.dailyRecurrenceControl1.TabIndex = 0
        Me.dailyRecurrenceControl1.Tag = "daily"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(400, 164)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(60, 26)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "Cancel"
        '
        'borderControl1
        '
        Me.borderControl1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.borderControl1.BorderStyle = TaskPilot.BorderControlBorderStyle.Border
        Me.borderControl1.CaptionLocation = New System.Drawing.Point(40, 2)
        Me.borderControl1.Controls.Add(Me.lblHeader)
        Me.borderControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.borderControl1.DragFormByHeader = True
        Me.borderControl1.EnterKeyTabsNextControl = True
        Me.borderControl1.HeaderBackColor = System.Drawing.Color.White
        Me.borderControl1.HeaderFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.borderControl1.HeaderGradientColor1 = System.Drawing.Color.White
        Me.borderControl1.HeaderGradientColor2 = System.Drawing.Color.White
        Me.borderControl1.HeaderImage = CType(resources.GetObject("borderControl1.HeaderImage"), System.Drawing.Image)
        Me.borderControl1.HeaderImageLocation = New System.Drawing.Point(3, -4)
        Me.borderControl1.Location = New System.Drawing.Point(0, 0)
        Me.borderControl1.Name = "borderControl1"
        Me.borderControl1.RoundCorners = TaskPilot.RoundCorners.None
        Me.borderControl1.ShowCollapseButton = False
        Me.borderControl1.Size = New System.Drawing.Size(463, 33)
        Me.borderControl1.TabIndex = 10
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(112, 6)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(308, 25)
        Me.lblHeader.TabIndex = 0
        Me.lblHeader.Text = "Recurring Task"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'optDaily
        '
        Me.optDaily.EditValue = True
        Me.optDaily.Location = New System.Drawing.Point(4, 8)
        Me.optDaily.Name = "optDaily"
        Me.optDaily.Properties.Caption = "Daily"
        Me.optDaily.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optDaily.Properties.RadioGroupIndex = 1
        Me.optDaily.Size = New System.Drawing.Size(64, 19)
        Me.optDaily.TabIndex = 11
        Me.optDaily.Tag = "daily"
        '
        'optWeekly
        '
        Me.optWeekly.Location = New System.Drawing.Point(4, 36)
        Me.optWeekly.Name = "optWeekly"
        Me.optWeekly.Properties.Caption = "Weekly"
        Me.optWeekly.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optWeekly.Properties.RadioGroupIndex = 1
        Me.optWeekly.Size = New System.Drawing.Size(64, 19)
        Me.optWeekly.TabIndex = 12
        Me.optWeekly.TabStop = False
        Me.optWeekly.Tag = "weekly"
        '
        'optMonthly
        '
        Me.optMonthly.Location = New System.Drawing.Point(4, 64)
        Me.optMonthly.Name = "optMonthly"
        Me.optMonthly.Properties.Caption = "Monthly"
        Me.optMonthly.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optMonthly.Properties.RadioGroupIndex = 1
        Me.optMonthly.Size = New System.Drawing.Size(64, 19)
        Me.optMonthly.TabIndex = 13
        Me.optMonthly.TabStop = False
        Me.optMonthly.Tag = "monthly"
        '
        'optYearly
        '
        Me.optYearly.Location = New System.Drawing.Point(4, 92)
        Me.optYearly.Name = "optYearly"
        Me.optYearly.Properties.Caption = "Yearly"
        Me.optYearly.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optYearly.Properties.RadioGroupIndex = 1
        Me.optYearly.Size = New System.Drawing.Size(64, 19)
        Me.optYearly.TabIndex = 14
        Me.optYearly.TabStop = False
        Me.optYearly.Tag = "yearly"
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdOK.Location = New System.Drawing.Point(332, 164)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(60, 26)
        Me.cmdOK.TabIndex = 15
        Me.cmdOK.Text = "OK"
        '
        'panelControl1
        '
        Me.panelControl1.Controls.Add(Me.optYearly)
        Me.panelControl1.Controls.Add(Me.optDaily)
        Me.panelControl1.Controls.Add(Me.optWeekly)
        Me.panelControl1.Controls.Add(Me.optMonthly)
        Me.panelControl1.Location = New System.Drawing.Point(4, 36)
        Me.panelControl1.Name = "panelControl1"
        Me.panelControl1.Size = New System.Drawing.Size(80, 120)
        Me.panelControl1.TabIndex = 16
        Me.panelControl1.Text = "PanelControl1"
        '
        'panelControl2
        '
        Me.panelControl2.Controls.Add(Me.yearlyRecurrenceControl1)
        Me.panelControl2.Controls.Add(Me.monthlyRecurrenceControl1)
        Me.panelControl2.Controls.Add(Me.weeklyRecurrenceControl1)
        Me.panelControl2.Controls.Add(Me.dailyRecurrenceControl1)
        Me.panelControl2.Location = New System.Drawing.Point(88, 36)
        Me.panelControl2.Name = "panelControl2"
        Me.panelControl2.Size = New System.Drawing.Size(372, 120)
        Me.panelControl2.TabIndex = 17
        Me.panelControl2.Text = "PanelControl2"
        '
        'RecurringTaskEditor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(463, 194)
        Me.ControlBox = False
        Me.Controls.Add(Me.panelControl2)
        Me.Controls.Add(Me.panelControl1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.borderControl1)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.LookAndFeel.Style = CType(4, DevExpress.LookAndFeel.LookAndFeelStyle)
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RecurringTaskEditor"
        Me.borderControl1.ResumeLayout(False)
        CType(Me.optDaily.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optWeekly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optMonthly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optYearly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelControl1.ResumeLayout(False)
        CType(Me.panelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelControl2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
