<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class About
    Inherits BaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents linkQuavelor As System.Windows.Forms.LinkLabel
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents linkSupport As System.Windows.Forms.LinkLabel
    Friend WithEvents picPictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents picPictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents simpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlPanel1 As System.Windows.Forms.Panel
    Friend WithEvents picPictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pnlPanel2 As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblKey As System.Windows.Forms.Label
    Friend WithEvents lblSerialNo As System.Windows.Forms.Label
    Friend WithEvents cmdCopy As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents panelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents panelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents panelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents panelHeader As DevExpress.XtraEditors.PanelControl
    Friend WithEvents panelControl4 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblKeyHeader As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(About))
        Me.picPictureBox3 = New System.Windows.Forms.PictureBox
        Me.picPictureBox2 = New System.Windows.Forms.PictureBox
        Me.linkSupport = New System.Windows.Forms.LinkLabel
        Me.lblVersion = New System.Windows.Forms.Label
        Me.linkQuavelor = New System.Windows.Forms.LinkLabel
        Me.simpleButton1 = New DevExpress.XtraEditors.SimpleButton
        Me.pnlPanel1 = New System.Windows.Forms.Panel
        Me.picPictureBox1 = New System.Windows.Forms.PictureBox
        Me.pnlPanel2 = New System.Windows.Forms.Panel
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblKey = New System.Windows.Forms.Label
        Me.lblSerialNo = New System.Windows.Forms.Label
        Me.lblKeyHeader = New System.Windows.Forms.Label
        Me.cmdCopy = New DevExpress.XtraEditors.SimpleButton
        Me.panelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.panelControl2 = New DevExpress.XtraEditors.PanelControl
        Me.panelControl3 = New DevExpress.XtraEditors.PanelControl
        Me.panelHeader = New DevExpress.XtraEditors.PanelControl
        Me.panelControl4 = New DevExpress.XtraEditors.PanelControl
        Me.pnlPanel1.SuspendLayout()
        CType(Me.panelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelControl1.SuspendLayout()
        CType(Me.panelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelControl2.SuspendLayout()
        CType(Me.panelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelControl3.SuspendLayout()
        CType(Me.panelHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panelControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelControl4.SuspendLayout()
        Me.SuspendLayout()
        '
        'picPictureBox3
        '
        Me.picPictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.picPictureBox3.Image = CType(resources.GetObject("picPictureBox3.Image"), System.Drawing.Image)
        Me.picPictureBox3.Location = New System.Drawing.Point(84, 171)
        Me.picPictureBox3.Name = "picPictureBox3"
        Me.picPictureBox3.Size = New System.Drawing.Size(16, 16)
        Me.picPictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picPictureBox3.TabIndex = 8
        Me.picPictureBox3.TabStop = False
        '
        'picPictureBox2
        '
        Me.picPictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.picPictureBox2.Image = CType(resources.GetObject("picPictureBox2.Image"), System.Drawing.Image)
        Me.picPictureBox2.Location = New System.Drawing.Point(196, 171)
        Me.picPictureBox2.Name = "picPictureBox2"
        Me.picPictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.picPictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picPictureBox2.TabIndex = 7
        Me.picPictureBox2.TabStop = False
        '
        'linkSupport
        '
        Me.linkSupport.BackColor = System.Drawing.Color.Transparent
        Me.linkSupport.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.linkSupport.Location = New System.Drawing.Point(100, 171)
        Me.linkSupport.Name = "linkSupport"
        Me.linkSupport.Size = New System.Drawing.Size(84, 15)
        Me.linkSupport.TabIndex = 6
        Me.linkSupport.TabStop = True
        Me.linkSupport.Text = "Email Support"
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Location = New System.Drawing.Point(4, 4)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(41, 16)
        Me.lblVersion.TabIndex = 1
        Me.lblVersion.Text = "Version"
        '
        'linkQuavelor
        '
        Me.linkQuavelor.BackColor = System.Drawing.Color.Transparent
        Me.linkQuavelor.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.linkQuavelor.Location = New System.Drawing.Point(216, 171)
        Me.linkQuavelor.Name = "linkQuavelor"
        Me.linkQuavelor.Size = New System.Drawing.Size(128, 17)
        Me.linkQuavelor.TabIndex = 0
        Me.linkQuavelor.TabStop = True
        Me.linkQuavelor.Text = "TaskPilot Home Page"
        '
        'simpleButton1
        '
        Me.simpleButton1.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.simpleButton1.Appearance.Options.UseFont = True
        Me.simpleButton1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.simpleButton1.Location = New System.Drawing.Point(396, 187)
        Me.simpleButton1.Name = "simpleButton1"
        Me.simpleButton1.Size = New System.Drawing.Size(48, 22)
        Me.simpleButton1.TabIndex = 11
        Me.simpleButton1.Text = "Close"
        '
        'pnlPanel1
        '
        Me.pnlPanel1.BackColor = System.Drawing.Color.White
        Me.pnlPanel1.Controls.Add(Me.picPictureBox1)
        Me.pnlPanel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlPanel1.Location = New System.Drawing.Point(0, 14)
        Me.pnlPanel1.Name = "pnlPanel1"
        Me.pnlPanel1.Size = New System.Drawing.Size(76, 200)
        Me.pnlPanel1.TabIndex = 13
        '
        'picPictureBox1
        '
        Me.picPictureBox1.Image = CType(resources.GetObject("picPictureBox1.Image"), System.Drawing.Image)
        Me.picPictureBox1.Location = New System.Drawing.Point(0, 4)
        Me.picPictureBox1.Name = "picPictureBox1"
        Me.picPictureBox1.Size = New System.Drawing.Size(80, 200)
        Me.picPictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picPictureBox1.TabIndex = 0
        Me.picPictureBox1.TabStop = False
        '
        'pnlPanel2
        '
        Me.pnlPanel2.BackColor = System.Drawing.Color.Gray
        Me.pnlPanel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlPanel2.Location = New System.Drawing.Point(76, 14)
        Me.pnlPanel2.Name = "pnlPanel2"
        Me.pnlPanel2.Size = New System.Drawing.Size(1, 200)
        Me.pnlPanel2.TabIndex = 14
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(2, 2)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(356, 20)
        Me.lblTitle.TabIndex = 15
        Me.lblTitle.Text = "This application is registered to:"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKey
        '
        Me.lblKey.BackColor = System.Drawing.Color.Transparent
        Me.lblKey.Location = New System.Drawing.Point(32, 4)
        Me.lblKey.Name = "lblKey"
        Me.lblKey.Size = New System.Drawing.Size(312, 32)
        Me.lblKey.TabIndex = 19
        Me.lblKey.Text = "Key:"
        '
        'lblSerialNo
        '
        Me.lblSerialNo.BackColor = System.Drawing.Color.Transparent
        Me.lblSerialNo.Location = New System.Drawing.Point(4, 4)
        Me.lblSerialNo.Name = "lblSerialNo"
        Me.lblSerialNo.Size = New System.Drawing.Size(185, 15)
        Me.lblSerialNo.TabIndex = 20
        Me.lblSerialNo.Text = "Serial No.:"
        '
        'lblKeyHeader
        '
        Me.lblKeyHeader.AutoSize = True
        Me.lblKeyHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblKeyHeader.Location = New System.Drawing.Point(4, 4)
        Me.lblKeyHeader.Name = "lblKeyHeader"
        Me.lblKeyHeader.Size = New System.Drawing.Size(26, 16)
        Me.lblKeyHeader.TabIndex = 21
        Me.lblKeyHeader.Text = "Key:"
        '
        'cmdCopy
        '
        Me.cmdCopy.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopy.Appearance.Options.UseFont = True
        Me.cmdCopy.Location = New System.Drawing.Point(284, 40)
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Size = New System.Drawing.Size(68, 20)
        Me.cmdCopy.TabIndex = 22
        Me.cmdCopy.Text = "Copy Key"
        Me.cmdCopy.Visible = False
        '
        'panelControl1
        '
        Me.panelControl1.Controls.Add(Me.lblSerialNo)
        Me.panelControl1.Location = New System.Drawing.Point(84, 115)
        Me.panelControl1.Name = "panelControl1"
        Me.panelControl1.Size = New System.Drawing.Size(360, 20)
        Me.panelControl1.TabIndex = 23
        Me.panelControl1.Text = "PanelControl1"
        '
        'panelControl2
        '
        Me.panelControl2.Controls.Add(Me.lblKeyHeader)
        Me.panelControl2.Controls.Add(Me.lblKey)
        Me.panelControl2.Controls.Add(Me.cmdCopy)
        Me.panelControl2.Location = New System.Drawing.Point(84, 47)
        Me.panelControl2.Name = "panelControl2"
        Me.panelControl2.Size = New System.Drawing.Size(360, 64)
        Me.panelControl2.TabIndex = 24
        Me.panelControl2.Text = "PanelControl2"
        '
        'panelControl3
        '
        Me.panelControl3.Controls.Add(Me.lblVersion)
        Me.panelControl3.Location = New System.Drawing.Point(84, 139)
        Me.panelControl3.Name = "panelControl3"
        Me.panelControl3.Size = New System.Drawing.Size(360, 20)
        Me.panelControl3.TabIndex = 25
        Me.panelControl3.Text = "PanelControl3"
        '
        'panelHeader
        '
        Me.panelHeader.Appearance.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.panelHeader.Appearance.Options.UseBackColor = True
        Me.panelHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.panelHeader.Location = New System.Drawing.Point(0, 0)
        Me.panelHeader.LookAndFeel.UseDefaultLookAndFeel = False
        Me.panelHeader.LookAndFeel.UseWindowsXPTheme = False
        Me.panelHeader.Name = "panelHeader"
        Me.panelHeader.Size = New System.Drawing.Size(450, 14)
        Me.panelHeader.TabIndex = 26
        '
        'panelControl4
        '
        Me.panelControl4.Controls.Add(Me.lblTitle)
        Me.panelControl4.Location = New System.Drawing.Point(84, 16)
        Me.panelControl4.Name = "panelControl4"
        Me.panelControl4.Size = New System.Drawing.Size(360, 24)
        Me.panelControl4.TabIndex = 27
        Me.panelControl4.Text = "PanelControl4"
        '
        'About
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.simpleButton1
        Me.ClientSize = New System.Drawing.Size(450, 214)
        Me.ControlBox = False
        Me.Controls.Add(Me.panelControl4)
        Me.Controls.Add(Me.panelControl3)
        Me.Controls.Add(Me.panelControl2)
        Me.Controls.Add(Me.panelControl1)
        Me.Controls.Add(Me.pnlPanel2)
        Me.Controls.Add(Me.pnlPanel1)
        Me.Controls.Add(Me.simpleButton1)
        Me.Controls.Add(Me.linkSupport)
        Me.Controls.Add(Me.linkQuavelor)
        Me.Controls.Add(Me.picPictureBox2)
        Me.Controls.Add(Me.picPictureBox3)
        Me.Controls.Add(Me.panelHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = False
        Me.Name = "About"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pnlPanel1.ResumeLayout(False)
        CType(Me.panelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelControl1.ResumeLayout(False)
        CType(Me.panelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelControl2.ResumeLayout(False)
        CType(Me.panelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelControl3.ResumeLayout(False)
        CType(Me.panelHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panelControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelControl4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
