<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecurrenceEditor
    Inherits BaseForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblLabel2 As System.Windows.Forms.Label
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    Friend WithEvents groupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents panelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents optRecurrenceType As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents pnlHolder As DevExpress.XtraEditors.PanelControl
    Friend WithEvents groupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents dtStartDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents cmdOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents dtEndBy As DevExpress.XtraEditors.DateEdit
    Friend WithEvents numEndAfterOccurrencesCount As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents recurrence_Monthly1 As recurrence_Monthly
    Friend WithEvents recurrence_Weekly1 As recurrence_Weekly
    Friend WithEvents recurrence_Daily1 As recurrence_Daily
    Friend WithEvents borderControl1 As BorderControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkAutoGen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents recurrence_Yearly1 As recurrence_Yearly
    Friend WithEvents optEndAfter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optEndBy As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optNoEndDate As DevExpress.XtraEditors.CheckEdit

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.borderControl1 = New BorderControl
        Me.cmdOK = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.panelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.optRecurrenceType = New DevExpress.XtraEditors.RadioGroup
        Me.groupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.pnlHolder = New DevExpress.XtraEditors.PanelControl
        Me.recurrence_Yearly1 = New TaskPilot.recurrence_Yearly
        Me.recurrence_Daily1 = New TaskPilot.recurrence_Daily
        Me.recurrence_Weekly1 = New TaskPilot.recurrence_Weekly
        Me.recurrence_Monthly1 = New TaskPilot.recurrence_Monthly
        Me.groupControl2 = New DevExpress.XtraEditors.GroupControl
        Me.chkAutoGen = New DevExpress.XtraEditors.CheckEdit
        Me.numEndAfterOccurrencesCount = New DevExpress.XtraEditors.SpinEdit
        Me.lblLabel2 = New System.Windows.Forms.Label
        Me.dtEndBy = New DevExpress.XtraEditors.DateEdit
        Me.optEndBy = New DevExpress.XtraEditors.CheckEdit
        Me.optEndAfter = New DevExpress.XtraEditors.CheckEdit
        Me.optNoEndDate = New DevExpress.XtraEditors.CheckEdit
        Me.dtStartDate = New DevExpress.XtraEditors.DateEdit
        Me.lblLabel1 = New System.Windows.Forms.Label
        Me.cmdRemove = New DevExpress.XtraEditors.SimpleButton
        CType(Me.panelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelControl1.SuspendLayout()
        CType(Me.optRecurrenceType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.groupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupControl1.SuspendLayout()
        CType(Me.pnlHolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHolder.SuspendLayout()
        CType(Me.groupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupControl2.SuspendLayout()
        CType(Me.chkAutoGen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numEndAfterOccurrencesCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtEndBy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optEndBy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optEndAfter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optNoEndDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtStartDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'borderControl1
        '
        Me.borderControl1.BorderColor = System.Drawing.Color.FromArgb(CType(179, Byte), CType(176, Byte), CType(208, Byte))
        Me.borderControl1.BorderStyle = BorderControlBorderStyle.Border
        Me.borderControl1.CaptionLocation = New System.Drawing.Point(20, 3)
        Me.borderControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.borderControl1.DragFormByHeader = True
        Me.borderControl1.EnterKeyTabsNextControl = True
        Me.borderControl1.FillBackgroundImageAngle = System.Drawing.RotateFlipType.RotateNoneFlipX
        Me.borderControl1.FillColor = System.Drawing.Color.Transparent
        Me.borderControl1.FillGradientColor1 = System.Drawing.Color.Transparent
        Me.borderControl1.FillGradientColor2 = System.Drawing.Color.Transparent
        Me.borderControl1.HeaderBackColor = System.Drawing.Color.White
        Me.borderControl1.HeaderBottomBorder = True
        Me.borderControl1.HeaderFont = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.borderControl1.HeaderGradientColor1 = System.Drawing.Color.LightSteelBlue
        Me.borderControl1.HeaderGradientColor2 = System.Drawing.Color.LightCyan
        Me.borderControl1.HeaderHeight = 22
        Me.borderControl1.HeaderImageLocation = New System.Drawing.Point(5, 3)
        Me.borderControl1.Location = New System.Drawing.Point(0, 0)
        Me.borderControl1.Name = "borderControl1"
        Me.borderControl1.RoundCorners = RoundCorners.None
        Me.borderControl1.ShowCloseButton = True
        Me.borderControl1.ShowCollapseButton = False
        Me.borderControl1.Size = New System.Drawing.Size(528, 22)
        Me.borderControl1.TabIndex = 0
        Me.borderControl1.Text = "Recurrence"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(376, 308)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(64, 23)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(452, 308)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(64, 23)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "Cancel"
        '
        'panelControl1
        '
        Me.panelControl1.Controls.Add(Me.optRecurrenceType)
        Me.panelControl1.Location = New System.Drawing.Point(8, 20)
        Me.panelControl1.Name = "panelControl1"
        Me.panelControl1.Size = New System.Drawing.Size(88, 128)
        Me.panelControl1.TabIndex = 0
        Me.panelControl1.Text = "PanelControl1"
        '
        'optRecurrenceType
        '
        Me.optRecurrenceType.EditValue = 1
        Me.optRecurrenceType.Location = New System.Drawing.Point(8, 4)
        Me.optRecurrenceType.Name = "optRecurrenceType"
        Me.optRecurrenceType.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.optRecurrenceType.Properties.Appearance.Options.UseBackColor = True
        Me.optRecurrenceType.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.optRecurrenceType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Daily"), New DevExpress.XtraEditors.Controls.RadioGroupItem(2, "Weekly"), New DevExpress.XtraEditors.Controls.RadioGroupItem(3, "Monthly"), New DevExpress.XtraEditors.Controls.RadioGroupItem(4, "Yearly")})
        Me.optRecurrenceType.Size = New System.Drawing.Size(72, 116)
        Me.optRecurrenceType.TabIndex = 0
        '
        'groupControl1
        '
        Me.groupControl1.Controls.Add(Me.pnlHolder)
        Me.groupControl1.Controls.Add(Me.panelControl1)
        Me.groupControl1.Location = New System.Drawing.Point(4, 28)
        Me.groupControl1.Name = "groupControl1"
        Me.groupControl1.Size = New System.Drawing.Size(520, 156)
        Me.groupControl1.TabIndex = 1
        Me.groupControl1.Text = "Recurrence pattern"
        '
        'pnlHolder
        '
        Me.pnlHolder.Controls.Add(Me.recurrence_Yearly1)
        Me.pnlHolder.Controls.Add(Me.recurrence_Daily1)
        Me.pnlHolder.Controls.Add(Me.recurrence_Weekly1)
        Me.pnlHolder.Controls.Add(Me.recurrence_Monthly1)
        Me.pnlHolder.Location = New System.Drawing.Point(100, 20)
        Me.pnlHolder.Name = "pnlHolder"
        Me.pnlHolder.Size = New System.Drawing.Size(412, 128)
        Me.pnlHolder.TabIndex = 1
        Me.pnlHolder.Text = "PanelControl2"
        '
        'recurrence_Yearly1
        '
        Me.recurrence_Yearly1.Location = New System.Drawing.Point(24, 396)
        Me.recurrence_Yearly1.Name = "recurrence_Yearly1"
        Me.recurrence_Yearly1.Size = New System.Drawing.Size(408, 104)
        Me.recurrence_Yearly1.TabIndex = 3
        Me.recurrence_Yearly1.Visible = False
        '
        'recurrence_Daily1
        '
        Me.recurrence_Daily1.Location = New System.Drawing.Point(4, 4)
        Me.recurrence_Daily1.Name = "recurrence_Daily1"
        Me.recurrence_Daily1.Size = New System.Drawing.Size(399, 119)
        Me.recurrence_Daily1.TabIndex = 0
        '
        'recurrence_Weekly1
        '
        Me.recurrence_Weekly1.Location = New System.Drawing.Point(20, 128)
        Me.recurrence_Weekly1.Name = "recurrence_Weekly1"
        Me.recurrence_Weekly1.Size = New System.Drawing.Size(448, 124)
        Me.recurrence_Weekly1.TabIndex = 1
        Me.recurrence_Weekly1.Visible = False
        '
        'recurrence_Monthly1
        '
        Me.recurrence_Monthly1.Location = New System.Drawing.Point(28, 260)
        Me.recurrence_Monthly1.Name = "recurrence_Monthly1"
        Me.recurrence_Monthly1.Size = New System.Drawing.Size(504, 100)
        Me.recurrence_Monthly1.TabIndex = 0
        Me.recurrence_Monthly1.Visible = False
        '
        'groupControl2
        '
        Me.groupControl2.Controls.Add(Me.chkAutoGen)
        Me.groupControl2.Controls.Add(Me.numEndAfterOccurrencesCount)
        Me.groupControl2.Controls.Add(Me.lblLabel2)
        Me.groupControl2.Controls.Add(Me.dtEndBy)
        Me.groupControl2.Controls.Add(Me.optEndBy)
        Me.groupControl2.Controls.Add(Me.optEndAfter)
        Me.groupControl2.Controls.Add(Me.optNoEndDate)
        Me.groupControl2.Controls.Add(Me.dtStartDate)
        Me.groupControl2.Controls.Add(Me.lblLabel1)
        Me.groupControl2.Location = New System.Drawing.Point(4, 188)
        Me.groupControl2.Name = "groupControl2"
        Me.groupControl2.Size = New System.Drawing.Size(520, 112)
        Me.groupControl2.TabIndex = 3
        Me.groupControl2.Text = "Range of recurrence"
        '
        'chkAutoGen
        '
        Me.chkAutoGen.Location = New System.Drawing.Point(16, 76)
        Me.chkAutoGen.Name = "chkAutoGen"
        Me.chkAutoGen.Properties.Caption = "Auto-generate Child Tasks"
        Me.chkAutoGen.Size = New System.Drawing.Size(168, 19)
        Me.chkAutoGen.TabIndex = 8
        '
        'numEndAfterOccurrencesCount
        '
        Me.numEndAfterOccurrencesCount.EditValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numEndAfterOccurrencesCount.Location = New System.Drawing.Point(300, 56)
        Me.numEndAfterOccurrencesCount.Name = "numEndAfterOccurrencesCount"
        Me.numEndAfterOccurrencesCount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.numEndAfterOccurrencesCount.Properties.IsFloatValue = False
        Me.numEndAfterOccurrencesCount.Properties.Mask.EditMask = "N00"
        Me.numEndAfterOccurrencesCount.Properties.MaxValue = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.numEndAfterOccurrencesCount.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numEndAfterOccurrencesCount.Properties.UseCtrlIncrement = False
        Me.numEndAfterOccurrencesCount.Size = New System.Drawing.Size(56, 20)
        Me.numEndAfterOccurrencesCount.TabIndex = 4
        '
        'lblLabel2
        '
        Me.lblLabel2.AutoSize = True
        Me.lblLabel2.Location = New System.Drawing.Point(368, 60)
        Me.lblLabel2.Name = "lblLabel2"
        Me.lblLabel2.Size = New System.Drawing.Size(64, 16)
        Me.lblLabel2.TabIndex = 5
        Me.lblLabel2.Text = "occurrences"
        '
        'dtEndBy
        '
        Me.dtEndBy.EditValue = New Date(2005, 11, 5, 0, 0, 0, 0)
        Me.dtEndBy.Location = New System.Drawing.Point(300, 84)
        Me.dtEndBy.Name = "dtEndBy"
        Me.dtEndBy.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.False
        Me.dtEndBy.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtEndBy.Properties.DisplayFormat.FormatString = "ddd   M/d/yyyy"
        Me.dtEndBy.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.dtEndBy.Size = New System.Drawing.Size(136, 20)
        Me.dtEndBy.TabIndex = 7
        '
        'optEndBy
        '
        Me.optEndBy.Location = New System.Drawing.Point(212, 84)
        Me.optEndBy.Name = "optEndBy"
        Me.optEndBy.Properties.Caption = "End &by:"
        Me.optEndBy.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optEndBy.Properties.RadioGroupIndex = 1
        Me.optEndBy.Size = New System.Drawing.Size(68, 19)
        Me.optEndBy.TabIndex = 6
        Me.optEndBy.TabStop = False
        '
        'optEndAfter
        '
        Me.optEndAfter.Location = New System.Drawing.Point(212, 56)
        Me.optEndAfter.Name = "optEndAfter"
        Me.optEndAfter.Properties.Caption = "&End after:"
        Me.optEndAfter.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optEndAfter.Properties.RadioGroupIndex = 1
        Me.optEndAfter.Size = New System.Drawing.Size(80, 19)
        Me.optEndAfter.TabIndex = 3
        Me.optEndAfter.TabStop = False
        '
        'optNoEndDate
        '
        Me.optNoEndDate.EditValue = True
        Me.optNoEndDate.Location = New System.Drawing.Point(212, 28)
        Me.optNoEndDate.Name = "optNoEndDate"
        Me.optNoEndDate.Properties.Caption = "&No end date"
        Me.optNoEndDate.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optNoEndDate.Properties.RadioGroupIndex = 1
        Me.optNoEndDate.Size = New System.Drawing.Size(104, 19)
        Me.optNoEndDate.TabIndex = 2
        '
        'dtStartDate
        '
        Me.dtStartDate.EditValue = New Date(2005, 11, 5, 0, 0, 0, 0)
        Me.dtStartDate.Location = New System.Drawing.Point(48, 25)
        Me.dtStartDate.Name = "dtStartDate"
        Me.dtStartDate.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.False
        Me.dtStartDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtStartDate.Properties.DisplayFormat.FormatString = "ddd   M/d/yyyy"
        Me.dtStartDate.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.dtStartDate.Size = New System.Drawing.Size(136, 20)
        Me.dtStartDate.TabIndex = 1
        '
        'lblLabel1
        '
        Me.lblLabel1.AutoSize = True
        Me.lblLabel1.Location = New System.Drawing.Point(8, 28)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(32, 16)
        Me.lblLabel1.TabIndex = 0
        Me.lblLabel1.Text = "&Start:"
        '
        'cmdRemove
        '
        Me.cmdRemove.Location = New System.Drawing.Point(8, 308)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(120, 23)
        Me.cmdRemove.TabIndex = 4
        Me.cmdRemove.Text = "&Remove Recurrence"
        '
        'RecurrenceEditor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(528, 334)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.groupControl2)
        Me.Controls.Add(Me.groupControl1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.borderControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RecurrenceEditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.panelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelControl1.ResumeLayout(False)
        CType(Me.optRecurrenceType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.groupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupControl1.ResumeLayout(False)
        CType(Me.pnlHolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHolder.ResumeLayout(False)
        CType(Me.groupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupControl2.ResumeLayout(False)
        CType(Me.chkAutoGen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numEndAfterOccurrencesCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtEndBy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optEndBy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optEndAfter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optNoEndDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtStartDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
