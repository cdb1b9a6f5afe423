Partial Class JournalEditor

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents picTimer As System.Windows.Forms.PictureBox
    Friend WithEvents cmdPauseTimer As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdStartTimer As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cboDuration As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblLabel5 As System.Windows.Forms.Label
    Friend WithEvents dtStart As DevExpress.XtraEditors.DateEdit
    Friend WithEvents lblLabel4 As System.Windows.Forms.Label
    Friend WithEvents txtCompany As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    Friend WithEvents cboEntryType As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtDescription As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents lblLabel3 As System.Windows.Forms.Label
    Friend WithEvents lblLabel2 As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents formCaption1 As FormCaption
    Friend WithEvents tmrTimer As System.Timers.Timer
    Friend WithEvents tmrFocus As System.Windows.Forms.Timer
    Friend WithEvents cboTime As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmdNow As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlContainer As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlPanel1 As System.Windows.Forms.Panel
    Friend WithEvents txtSubject As DevExpress.XtraEditors.TextEdit

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(JournalEditor))
        Me.picTimer = New System.Windows.Forms.PictureBox()
        Me.cmdPauseTimer = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdStartTimer = New DevExpress.XtraEditors.SimpleButton()
        Me.cboDuration = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblLabel5 = New System.Windows.Forms.Label()
        Me.dtStart = New DevExpress.XtraEditors.DateEdit()
        Me.lblLabel4 = New System.Windows.Forms.Label()
        Me.txtCompany = New DevExpress.XtraEditors.TextEdit()
        Me.lblLabel1 = New System.Windows.Forms.Label()
        Me.cboEntryType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtDescription = New DevExpress.XtraEditors.MemoEdit()
        Me.lblLabel3 = New System.Windows.Forms.Label()
        Me.cmdOK = New DevExpress.XtraEditors.SimpleButton()
        Me.lblLabel2 = New System.Windows.Forms.Label()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.formCaption1 = New FormCaption()
        Me.tmrTimer = New System.Timers.Timer()
        Me.tmrFocus = New System.Windows.Forms.Timer(Me.components)
        Me.cboTime = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmdNow = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlContainer = New System.Windows.Forms.Panel()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.txtSubject = New DevExpress.XtraEditors.TextEdit()
        Me.pnlPanel1 = New System.Windows.Forms.Panel()
        CType(Me.cboDuration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCompany.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEntryType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmrTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlContainer.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        CType(Me.txtSubject.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'picTimer
        '
        Me.picTimer.BackColor = System.Drawing.Color.Transparent
        Me.picTimer.Image = CType(resources.GetObject("picTimer.Image"), System.Drawing.Image)
        Me.picTimer.Location = New System.Drawing.Point(420, 48)
        Me.picTimer.Name = "picTimer"
        Me.picTimer.Size = New System.Drawing.Size(40, 40)
        Me.picTimer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picTimer.TabIndex = 35
        Me.picTimer.TabStop = False
        Me.picTimer.Visible = False
        '
        'cmdPauseTimer
        '
        Me.cmdPauseTimer.AllowFocus = False
        Me.cmdPauseTimer.Enabled = False
        Me.cmdPauseTimer.Location = New System.Drawing.Point(340, 60)
        Me.cmdPauseTimer.Name = "cmdPauseTimer"
        Me.cmdPauseTimer.Size = New System.Drawing.Size(76, 20)
        Me.cmdPauseTimer.TabIndex = 34
        Me.cmdPauseTimer.Text = "Pause Timer"
        Me.cmdPauseTimer.Visible = False
        '
        'cmdStartTimer
        '
        Me.cmdStartTimer.AllowFocus = False
        Me.cmdStartTimer.Location = New System.Drawing.Point(260, 60)
        Me.cmdStartTimer.Name = "cmdStartTimer"
        Me.cmdStartTimer.Size = New System.Drawing.Size(76, 20)
        Me.cmdStartTimer.TabIndex = 33
        Me.cmdStartTimer.Text = "Start Timer"
        Me.cmdStartTimer.Visible = False
        '
        'cboDuration
        '
        Me.cboDuration.EditValue = ""
        Me.cboDuration.Location = New System.Drawing.Point(76, 60)
        Me.cboDuration.Name = "cboDuration"
        Me.cboDuration.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDuration.Size = New System.Drawing.Size(172, 20)
        Me.cboDuration.TabIndex = 32
        '
        'lblLabel5
        '
        Me.lblLabel5.AutoSize = True
        Me.lblLabel5.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel5.Location = New System.Drawing.Point(4, 64)
        Me.lblLabel5.Name = "lblLabel5"
        Me.lblLabel5.Size = New System.Drawing.Size(51, 16)
        Me.lblLabel5.TabIndex = 31
        Me.lblLabel5.Text = "Duration:"
        '
        'dtStart
        '
        Me.dtStart.EditValue = New Date(2005, 3, 8, 0, 0, 0, 0)
        Me.dtStart.Location = New System.Drawing.Point(76, 32)
        Me.dtStart.Name = "dtStart"
        Me.dtStart.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtStart.Properties.Appearance.Options.UseFont = True
        Me.dtStart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtStart.Properties.DisplayFormat.FormatString = "D"
        Me.dtStart.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.dtStart.Size = New System.Drawing.Size(172, 20)
        Me.dtStart.TabIndex = 30
        Me.dtStart.TabStop = False
        '
        'lblLabel4
        '
        Me.lblLabel4.AutoSize = True
        Me.lblLabel4.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel4.Location = New System.Drawing.Point(4, 36)
        Me.lblLabel4.Name = "lblLabel4"
        Me.lblLabel4.Size = New System.Drawing.Size(60, 16)
        Me.lblLabel4.TabIndex = 29
        Me.lblLabel4.Text = "Start Time:"
        '
        'txtCompany
        '
        Me.txtCompany.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCompany.EditValue = ""
        Me.txtCompany.Location = New System.Drawing.Point(336, 4)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(240, 20)
        Me.txtCompany.TabIndex = 28
        '
        'lblLabel1
        '
        Me.lblLabel1.AutoSize = True
        Me.lblLabel1.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel1.Location = New System.Drawing.Point(260, 8)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(55, 16)
        Me.lblLabel1.TabIndex = 27
        Me.lblLabel1.Text = "Company:"
        '
        'cboEntryType
        '
        Me.cboEntryType.EditValue = ""
        Me.cboEntryType.Location = New System.Drawing.Point(76, 4)
        Me.cboEntryType.Name = "cboEntryType"
        Me.cboEntryType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboEntryType.Size = New System.Drawing.Size(172, 20)
        Me.cboEntryType.TabIndex = 26
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.EditValue = ""
        Me.txtDescription.Location = New System.Drawing.Point(8, 88)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(568, 203)
        Me.txtDescription.TabIndex = 22
        '
        'lblLabel3
        '
        Me.lblLabel3.AutoSize = True
        Me.lblLabel3.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel3.Location = New System.Drawing.Point(4, 8)
        Me.lblLabel3.Name = "lblLabel3"
        Me.lblLabel3.Size = New System.Drawing.Size(62, 16)
        Me.lblLabel3.TabIndex = 21
        Me.lblLabel3.Text = "Entry Type:"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(440, 4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(60, 24)
        Me.cmdOK.TabIndex = 23
        Me.cmdOK.Text = "OK"
        '
        'lblLabel2
        '
        Me.lblLabel2.AutoSize = True
        Me.lblLabel2.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel2.Location = New System.Drawing.Point(4, 8)
        Me.lblLabel2.Name = "lblLabel2"
        Me.lblLabel2.Size = New System.Drawing.Size(45, 16)
        Me.lblLabel2.TabIndex = 20
        Me.lblLabel2.Text = "Subject:"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(508, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(60, 24)
        Me.cmdCancel.TabIndex = 24
        Me.cmdCancel.Text = "Cancel"
        '
        'formCaption1
        '
        Me.formCaption1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.formCaption1.BorderStyle = BorderControlBorderStyle.Border
        Me.formCaption1.CaptionLocation = New System.Drawing.Point(40, 6)
        Me.formCaption1.Dock = System.Windows.Forms.DockStyle.Top
        Me.formCaption1.DragFormByHeader = True
        Me.formCaption1.EnterKeyTabsNextControl = True
        Me.formCaption1.HeaderFont = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.formCaption1.HeaderGradientColor1 = System.Drawing.Color.Gray
        Me.formCaption1.HeaderGradientColor2 = System.Drawing.Color.White
        Me.formCaption1.HeaderHeight = 30
        Me.formCaption1.HeaderImage = CType(resources.GetObject("formCaption1.HeaderImage"), System.Drawing.Image)
        Me.formCaption1.HeaderImageLocation = New System.Drawing.Point(10, 4)
        Me.formCaption1.Location = New System.Drawing.Point(0, 0)
        Me.formCaption1.Name = "formCaption1"
        Me.formCaption1.RoundCorners = RoundCorners.None
        Me.formCaption1.ShowCloseButton = True
        Me.formCaption1.ShowCollapseButton = False
        Me.formCaption1.Size = New System.Drawing.Size(580, 30)
        Me.formCaption1.TabIndex = 36
        Me.formCaption1.Text = "TaskPilot Journal"
        '
        'tmrTimer
        '
        Me.tmrTimer.Interval = 300.0R
        Me.tmrTimer.SynchronizingObject = Me
        '
        'cboTime
        '
        Me.cboTime.EditValue = ""
        Me.cboTime.Location = New System.Drawing.Point(260, 32)
        Me.cboTime.Name = "cboTime"
        Me.cboTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboTime.Properties.Mask.EditMask = "t"
        Me.cboTime.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.cboTime.Properties.Mask.ShowPlaceHolders = False
        Me.cboTime.Size = New System.Drawing.Size(72, 20)
        Me.cboTime.TabIndex = 37
        '
        'cmdNow
        '
        Me.cmdNow.AllowFocus = False
        Me.cmdNow.Location = New System.Drawing.Point(340, 32)
        Me.cmdNow.Name = "cmdNow"
        Me.cmdNow.Size = New System.Drawing.Size(40, 20)
        Me.cmdNow.TabIndex = 38
        Me.cmdNow.Text = "Now"
        '
        'pnlContainer
        '
        Me.pnlContainer.BackColor = System.Drawing.Color.Transparent
        Me.pnlContainer.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboDuration, Me.lblLabel1, Me.cmdStartTimer, Me.txtDescription, Me.cboEntryType, Me.lblLabel5, Me.cboTime, Me.txtCompany, Me.lblLabel3, Me.lblLabel4, Me.cmdPauseTimer, Me.cmdNow, Me.dtStart, Me.picTimer})
        Me.pnlContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlContainer.Location = New System.Drawing.Point(0, 57)
        Me.pnlContainer.Name = "pnlContainer"
        Me.pnlContainer.Size = New System.Drawing.Size(580, 295)
        Me.pnlContainer.TabIndex = 40
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.Transparent
        Me.pnlTop.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtSubject, Me.lblLabel2})
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 30)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(580, 27)
        Me.pnlTop.TabIndex = 41
        '
        'txtSubject
        '
        Me.txtSubject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSubject.EditValue = ""
        Me.txtSubject.Location = New System.Drawing.Point(76, 4)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(500, 20)
        Me.txtSubject.TabIndex = 21
        '
        'pnlPanel1
        '
        Me.pnlPanel1.BackColor = System.Drawing.Color.Transparent
        Me.pnlPanel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdCancel, Me.cmdOK})
        Me.pnlPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPanel1.Location = New System.Drawing.Point(0, 352)
        Me.pnlPanel1.Name = "pnlPanel1"
        Me.pnlPanel1.Size = New System.Drawing.Size(580, 32)
        Me.pnlPanel1.TabIndex = 42
        '
        'JournalEditor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(580, 384)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlContainer)
        Me.Controls.Add(Me.pnlPanel1)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.formCaption1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "JournalEditor"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.cboDuration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCompany.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEntryType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmrTimer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlContainer.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        CType(Me.txtSubject.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
