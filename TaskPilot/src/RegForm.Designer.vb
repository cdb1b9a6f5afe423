Partial Class RegForm
    Inherits BaseForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents pnlPanel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlPanel2 As System.Windows.Forms.Panel
    Friend WithEvents picPictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblLabel2 As System.Windows.Forms.Label
    Friend WithEvents cmdActivate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents cmdPurchase As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRequestLostKey As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tmrTimer1 As System.Windows.Forms.Timer
    Friend WithEvents lblDaysLeft As System.Windows.Forms.Label
    Friend WithEvents cmdClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdTaskPilotWebsite As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdPaste As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblWait As System.Windows.Forms.Label
    Friend WithEvents grpFailed As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblFailed As System.Windows.Forms.Label
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    Friend WithEvents textEdit1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents textEdit2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents textEdit3 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents textEdit4 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents textEdit5 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents textEdit6 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents textEdit7 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents textEdit8 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents textEdit9 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents textEdit10 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents textEdit11 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents textEdit12 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RegForm))
        Me.pnlPanel1 = New System.Windows.Forms.Panel()
        Me.pnlPanel2 = New System.Windows.Forms.Panel()
        Me.picPictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.lblLabel2 = New System.Windows.Forms.Label()
        Me.cmdActivate = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdPurchase = New DevExpress.XtraEditors.SimpleButton()
        Me.lblDaysLeft = New System.Windows.Forms.Label()
        Me.cmdRequestLostKey = New DevExpress.XtraEditors.SimpleButton()
        Me.tmrTimer1 = New System.Windows.Forms.Timer(Me.components)
        Me.cmdClose = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdTaskPilotWebsite = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdPaste = New DevExpress.XtraEditors.SimpleButton()
        Me.lblWait = New System.Windows.Forms.Label()
        Me.grpFailed = New DevExpress.XtraEditors.GroupControl()
        Me.lblFailed = New System.Windows.Forms.Label()
        Me.lblLabel1 = New System.Windows.Forms.Label()
        Me.textEdit1 = New DevExpress.XtraEditors.TextEdit()
        Me.textEdit2 = New DevExpress.XtraEditors.TextEdit()
        Me.textEdit3 = New DevExpress.XtraEditors.TextEdit()
        Me.textEdit4 = New DevExpress.XtraEditors.TextEdit()
        Me.textEdit5 = New DevExpress.XtraEditors.TextEdit()
        Me.textEdit6 = New DevExpress.XtraEditors.TextEdit()
        Me.textEdit7 = New DevExpress.XtraEditors.TextEdit()
        Me.textEdit8 = New DevExpress.XtraEditors.TextEdit()
        Me.textEdit9 = New DevExpress.XtraEditors.TextEdit()
        Me.textEdit10 = New DevExpress.XtraEditors.TextEdit()
        Me.textEdit11 = New DevExpress.XtraEditors.TextEdit()
        Me.textEdit12 = New DevExpress.XtraEditors.TextEdit()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.pnlPanel1.SuspendLayout()
        CType(Me.grpFailed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFailed.SuspendLayout()
        CType(Me.textEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.textEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.textEdit3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.textEdit4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.textEdit5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.textEdit6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.textEdit7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.textEdit8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.textEdit9.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.textEdit10.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.textEdit11.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.textEdit12.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlPanel1
        '
        Me.pnlPanel1.BackColor = System.Drawing.Color.White
        Me.pnlPanel1.Controls.Add(Me.pnlPanel2)
        Me.pnlPanel1.Controls.Add(Me.picPictureBox1)
        Me.pnlPanel1.Controls.Add(Me.lblTitle)
        Me.pnlPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPanel1.Location = New System.Drawing.Point(0, 0)
        Me.pnlPanel1.Name = "pnlPanel1"
        Me.pnlPanel1.Size = New System.Drawing.Size(453, 36)
        Me.pnlPanel1.TabIndex = 14
        '
        'pnlPanel2
        '
        Me.pnlPanel2.BackColor = System.Drawing.Color.Silver
        Me.pnlPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPanel2.Location = New System.Drawing.Point(0, 35)
        Me.pnlPanel2.Name = "pnlPanel2"
        Me.pnlPanel2.Size = New System.Drawing.Size(453, 1)
        Me.pnlPanel2.TabIndex = 14
        '
        'picPictureBox1
        '
        Me.picPictureBox1.Image = CType(resources.GetObject("picPictureBox1.Image"), System.Drawing.Image)
        Me.picPictureBox1.Location = New System.Drawing.Point(2, -2)
        Me.picPictureBox1.Name = "picPictureBox1"
        Me.picPictureBox1.Size = New System.Drawing.Size(100, 40)
        Me.picPictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picPictureBox1.TabIndex = 10
        Me.picPictureBox1.TabStop = False
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(111, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(265, 23)
        Me.lblTitle.TabIndex = 11
        Me.lblTitle.Text = "TaskPilot Registration"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdCancel
        '
        Me.cmdCancel.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Appearance.Options.UseFont = True
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.Location = New System.Drawing.Point(272, 156)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(176, 28)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.TabStop = False
        Me.cmdCancel.Text = "&Continue Trial Use"
        '
        'lblLabel2
        '
        Me.lblLabel2.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel2.Location = New System.Drawing.Point(7, 62)
        Me.lblLabel2.Name = "lblLabel2"
        Me.lblLabel2.Size = New System.Drawing.Size(128, 15)
        Me.lblLabel2.TabIndex = 19
        Me.lblLabel2.Text = "License Key:"
        '
        'cmdActivate
        '
        Me.cmdActivate.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdActivate.Appearance.Options.UseFont = True
        Me.cmdActivate.Image = CType(resources.GetObject("cmdActivate.Image"), System.Drawing.Image)
        Me.cmdActivate.Location = New System.Drawing.Point(112, 112)
        Me.cmdActivate.Name = "cmdActivate"
        Me.cmdActivate.Size = New System.Drawing.Size(336, 26)
        Me.cmdActivate.TabIndex = 1
        Me.cmdActivate.Text = "&Unlock TaskPilot"
        '
        'cmdPurchase
        '
        Me.cmdPurchase.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPurchase.Appearance.Options.UseFont = True
        Me.cmdPurchase.Image = CType(resources.GetObject("cmdPurchase.Image"), System.Drawing.Image)
        Me.cmdPurchase.Location = New System.Drawing.Point(4, 156)
        Me.cmdPurchase.Name = "cmdPurchase"
        Me.cmdPurchase.Size = New System.Drawing.Size(260, 28)
        Me.cmdPurchase.TabIndex = 2
        Me.cmdPurchase.Text = "&Purchase Product License"
        '
        'lblDaysLeft
        '
        Me.lblDaysLeft.BackColor = System.Drawing.Color.Transparent
        Me.lblDaysLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDaysLeft.ForeColor = System.Drawing.Color.Red
        Me.lblDaysLeft.Location = New System.Drawing.Point(8, 38)
        Me.lblDaysLeft.Name = "lblDaysLeft"
        Me.lblDaysLeft.Size = New System.Drawing.Size(428, 19)
        Me.lblDaysLeft.TabIndex = 29
        Me.lblDaysLeft.Text = "Days left of trial use"
        Me.lblDaysLeft.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdRequestLostKey
        '
        Me.cmdRequestLostKey.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRequestLostKey.Appearance.Options.UseFont = True
        Me.cmdRequestLostKey.Image = CType(resources.GetObject("cmdRequestLostKey.Image"), System.Drawing.Image)
        Me.cmdRequestLostKey.Location = New System.Drawing.Point(4, 188)
        Me.cmdRequestLostKey.Name = "cmdRequestLostKey"
        Me.cmdRequestLostKey.Size = New System.Drawing.Size(124, 28)
        Me.cmdRequestLostKey.TabIndex = 4
        Me.cmdRequestLostKey.Text = "&Recover Lost Key"
        '
        'tmrTimer1
        '
        Me.tmrTimer1.Interval = 1000
        '
        'cmdClose
        '
        Me.cmdClose.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.Appearance.Options.UseFont = True
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(373, 188)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 28)
        Me.cmdClose.TabIndex = 6
        Me.cmdClose.Text = "Close"
        '
        'cmdTaskPilotWebsite
        '
        Me.cmdTaskPilotWebsite.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTaskPilotWebsite.Appearance.Options.UseFont = True
        Me.cmdTaskPilotWebsite.Image = CType(resources.GetObject("cmdTaskPilotWebsite.Image"), System.Drawing.Image)
        Me.cmdTaskPilotWebsite.Location = New System.Drawing.Point(132, 188)
        Me.cmdTaskPilotWebsite.Name = "cmdTaskPilotWebsite"
        Me.cmdTaskPilotWebsite.Size = New System.Drawing.Size(132, 28)
        Me.cmdTaskPilotWebsite.TabIndex = 5
        Me.cmdTaskPilotWebsite.Text = "&TaskPilot Website"
        '
        'cmdPaste
        '
        Me.cmdPaste.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPaste.Appearance.Options.UseFont = True
        Me.cmdPaste.Image = CType(resources.GetObject("cmdPaste.Image"), System.Drawing.Image)
        Me.cmdPaste.Location = New System.Drawing.Point(4, 112)
        Me.cmdPaste.Name = "cmdPaste"
        Me.cmdPaste.Size = New System.Drawing.Size(84, 26)
        Me.cmdPaste.TabIndex = 37
        Me.cmdPaste.Text = "Paste Key"
        '
        'lblWait
        '
        Me.lblWait.BackColor = System.Drawing.Color.Transparent
        Me.lblWait.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWait.ForeColor = System.Drawing.Color.Blue
        Me.lblWait.Location = New System.Drawing.Point(252, 138)
        Me.lblWait.Name = "lblWait"
        Me.lblWait.Size = New System.Drawing.Size(196, 19)
        Me.lblWait.TabIndex = 38
        Me.lblWait.Text = "Validating key...please wait"
        Me.lblWait.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblWait.Visible = False
        '
        'grpFailed
        '
        Me.grpFailed.Appearance.ForeColor = System.Drawing.Color.Red
        Me.grpFailed.Appearance.Options.UseForeColor = True
        Me.grpFailed.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.grpFailed.AppearanceCaption.ForeColor = System.Drawing.Color.Red
        Me.grpFailed.AppearanceCaption.Options.UseFont = True
        Me.grpFailed.AppearanceCaption.Options.UseForeColor = True
        Me.grpFailed.Controls.Add(Me.lblFailed)
        Me.grpFailed.Location = New System.Drawing.Point(3, 248)
        Me.grpFailed.Name = "grpFailed"
        Me.grpFailed.Size = New System.Drawing.Size(446, 68)
        Me.grpFailed.TabIndex = 39
        Me.grpFailed.Text = "Activation Failed!!!"
        Me.grpFailed.Visible = False
        '
        'lblFailed
        '
        Me.lblFailed.BackColor = System.Drawing.Color.Transparent
        Me.lblFailed.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFailed.ForeColor = System.Drawing.Color.Blue
        Me.lblFailed.Location = New System.Drawing.Point(5, 20)
        Me.lblFailed.Name = "lblFailed"
        Me.lblFailed.Size = New System.Drawing.Size(435, 47)
        Me.lblFailed.TabIndex = 30
        Me.lblFailed.Text = "Failed"
        '
        'lblLabel1
        '
        Me.lblLabel1.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabel1.ForeColor = System.Drawing.Color.Purple
        Me.lblLabel1.Location = New System.Drawing.Point(4, 220)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(256, 19)
        Me.lblLabel1.TabIndex = 41
        Me.lblLabel1.Text = "Free version Upgrades for Life!!"
        '
        'textEdit1
        '
        Me.textEdit1.EditValue = ""
        Me.textEdit1.Location = New System.Drawing.Point(9, 76)
        Me.textEdit1.Name = "textEdit1"
        Me.textEdit1.Properties.Appearance.Options.UseTextOptions = True
        Me.textEdit1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.textEdit1.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textEdit1.Properties.MaxLength = 4
        Me.textEdit1.Size = New System.Drawing.Size(32, 20)
        Me.textEdit1.TabIndex = 42
        Me.textEdit1.Tag = "0"
        '
        'textEdit2
        '
        Me.textEdit2.EditValue = ""
        Me.textEdit2.Location = New System.Drawing.Point(45, 76)
        Me.textEdit2.Name = "textEdit2"
        Me.textEdit2.Properties.Appearance.Options.UseTextOptions = True
        Me.textEdit2.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.textEdit2.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textEdit2.Properties.MaxLength = 4
        Me.textEdit2.Size = New System.Drawing.Size(32, 20)
        Me.textEdit2.TabIndex = 43
        Me.textEdit2.Tag = "1"
        '
        'textEdit3
        '
        Me.textEdit3.EditValue = ""
        Me.textEdit3.Location = New System.Drawing.Point(81, 76)
        Me.textEdit3.Name = "textEdit3"
        Me.textEdit3.Properties.Appearance.Options.UseTextOptions = True
        Me.textEdit3.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.textEdit3.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textEdit3.Properties.MaxLength = 4
        Me.textEdit3.Size = New System.Drawing.Size(32, 20)
        Me.textEdit3.TabIndex = 44
        Me.textEdit3.Tag = "2"
        '
        'textEdit4
        '
        Me.textEdit4.EditValue = ""
        Me.textEdit4.Location = New System.Drawing.Point(117, 76)
        Me.textEdit4.Name = "textEdit4"
        Me.textEdit4.Properties.Appearance.Options.UseTextOptions = True
        Me.textEdit4.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.textEdit4.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textEdit4.Properties.MaxLength = 4
        Me.textEdit4.Size = New System.Drawing.Size(32, 20)
        Me.textEdit4.TabIndex = 45
        Me.textEdit4.Tag = "3"
        '
        'textEdit5
        '
        Me.textEdit5.EditValue = ""
        Me.textEdit5.Location = New System.Drawing.Point(153, 76)
        Me.textEdit5.Name = "textEdit5"
        Me.textEdit5.Properties.Appearance.Options.UseTextOptions = True
        Me.textEdit5.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.textEdit5.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textEdit5.Properties.MaxLength = 4
        Me.textEdit5.Size = New System.Drawing.Size(32, 20)
        Me.textEdit5.TabIndex = 46
        Me.textEdit5.Tag = "4"
        '
        'textEdit6
        '
        Me.textEdit6.EditValue = ""
        Me.textEdit6.Location = New System.Drawing.Point(189, 76)
        Me.textEdit6.Name = "textEdit6"
        Me.textEdit6.Properties.Appearance.Options.UseTextOptions = True
        Me.textEdit6.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.textEdit6.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textEdit6.Properties.MaxLength = 4
        Me.textEdit6.Size = New System.Drawing.Size(32, 20)
        Me.textEdit6.TabIndex = 47
        Me.textEdit6.Tag = "5"
        '
        'textEdit7
        '
        Me.textEdit7.EditValue = ""
        Me.textEdit7.Location = New System.Drawing.Point(225, 76)
        Me.textEdit7.Name = "textEdit7"
        Me.textEdit7.Properties.Appearance.Options.UseTextOptions = True
        Me.textEdit7.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.textEdit7.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textEdit7.Properties.MaxLength = 4
        Me.textEdit7.Size = New System.Drawing.Size(32, 20)
        Me.textEdit7.TabIndex = 48
        Me.textEdit7.Tag = "6"
        '
        'textEdit8
        '
        Me.textEdit8.EditValue = ""
        Me.textEdit8.Location = New System.Drawing.Point(261, 76)
        Me.textEdit8.Name = "textEdit8"
        Me.textEdit8.Properties.Appearance.Options.UseTextOptions = True
        Me.textEdit8.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.textEdit8.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textEdit8.Properties.MaxLength = 4
        Me.textEdit8.Size = New System.Drawing.Size(32, 20)
        Me.textEdit8.TabIndex = 49
        Me.textEdit8.Tag = "7"
        '
        'textEdit9
        '
        Me.textEdit9.EditValue = ""
        Me.textEdit9.Location = New System.Drawing.Point(297, 76)
        Me.textEdit9.Name = "textEdit9"
        Me.textEdit9.Properties.Appearance.Options.UseTextOptions = True
        Me.textEdit9.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.textEdit9.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textEdit9.Properties.MaxLength = 4
        Me.textEdit9.Size = New System.Drawing.Size(32, 20)
        Me.textEdit9.TabIndex = 50
        Me.textEdit9.Tag = "8"
        '
        'textEdit10
        '
        Me.textEdit10.EditValue = ""
        Me.textEdit10.Location = New System.Drawing.Point(333, 76)
        Me.textEdit10.Name = "textEdit10"
        Me.textEdit10.Properties.Appearance.Options.UseTextOptions = True
        Me.textEdit10.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.textEdit10.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textEdit10.Properties.MaxLength = 4
        Me.textEdit10.Size = New System.Drawing.Size(32, 20)
        Me.textEdit10.TabIndex = 51
        Me.textEdit10.Tag = "9"
        '
        'textEdit11
        '
        Me.textEdit11.EditValue = ""
        Me.textEdit11.Location = New System.Drawing.Point(369, 76)
        Me.textEdit11.Name = "textEdit11"
        Me.textEdit11.Properties.Appearance.Options.UseTextOptions = True
        Me.textEdit11.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.textEdit11.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textEdit11.Properties.MaxLength = 4
        Me.textEdit11.Size = New System.Drawing.Size(32, 20)
        Me.textEdit11.TabIndex = 52
        Me.textEdit11.Tag = "10"
        '
        'textEdit12
        '
        Me.textEdit12.EditValue = ""
        Me.textEdit12.Location = New System.Drawing.Point(405, 76)
        Me.textEdit12.Name = "textEdit12"
        Me.textEdit12.Properties.Appearance.Options.UseTextOptions = True
        Me.textEdit12.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.textEdit12.Properties.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.textEdit12.Properties.MaxLength = 4
        Me.textEdit12.Size = New System.Drawing.Size(32, 20)
        Me.textEdit12.TabIndex = 53
        Me.textEdit12.Tag = "11"
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Location = New System.Drawing.Point(316, 220)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(128, 15)
        Me.lblVersion.TabIndex = 54
        Me.lblVersion.Text = "lblVersion"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'RegForm
        '
        Me.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(453, 240)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.textEdit12)
        Me.Controls.Add(Me.textEdit11)
        Me.Controls.Add(Me.textEdit10)
        Me.Controls.Add(Me.textEdit9)
        Me.Controls.Add(Me.textEdit8)
        Me.Controls.Add(Me.textEdit7)
        Me.Controls.Add(Me.textEdit6)
        Me.Controls.Add(Me.textEdit5)
        Me.Controls.Add(Me.textEdit4)
        Me.Controls.Add(Me.textEdit3)
        Me.Controls.Add(Me.textEdit2)
        Me.Controls.Add(Me.textEdit1)
        Me.Controls.Add(Me.lblLabel1)
        Me.Controls.Add(Me.grpFailed)
        Me.Controls.Add(Me.cmdPaste)
        Me.Controls.Add(Me.cmdTaskPilotWebsite)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdRequestLostKey)
        Me.Controls.Add(Me.cmdPurchase)
        Me.Controls.Add(Me.cmdActivate)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.pnlPanel1)
        Me.Controls.Add(Me.lblLabel2)
        Me.Controls.Add(Me.lblDaysLeft)
        Me.Controls.Add(Me.lblWait)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RegForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TaskPilot Registration"
        Me.TopMost = True
        Me.pnlPanel1.ResumeLayout(False)
        CType(Me.grpFailed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFailed.ResumeLayout(False)
        CType(Me.textEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.textEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.textEdit3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.textEdit4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.textEdit5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.textEdit6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.textEdit7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.textEdit8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.textEdit9.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.textEdit10.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.textEdit11.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.textEdit12.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
