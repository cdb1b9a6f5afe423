Partial Class Notifier
    Inherits BaseForm

    Friend WithEvents tmrTimer1 As System.Windows.Forms.Timer
    Friend WithEvents panelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents borderControl1 As BorderControl
    Friend WithEvents cmdOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents picHeader As System.Windows.Forms.PictureBox
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents picPictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblNotification As System.Windows.Forms.Label
    Friend WithEvents pnlPanel1 As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents chkUserSetting As DevExpress.XtraEditors.CheckEdit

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Notifier))
        Me.chkUserSetting = New DevExpress.XtraEditors.CheckEdit
        Me.lblNotification = New System.Windows.Forms.Label
        Me.tmrTimer1 = New System.Windows.Forms.Timer(Me.components)
        Me.picHeader = New System.Windows.Forms.PictureBox
        Me.cmdOK = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.panelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.pnlPanel1 = New System.Windows.Forms.Panel
        Me.borderControl1 = New BorderControl
        Me.lblTitle = New System.Windows.Forms.Label
        Me.picPictureBox1 = New System.Windows.Forms.PictureBox
        CType(Me.chkUserSetting.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelControl1.SuspendLayout()
        Me.borderControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkUserSetting
        '
        Me.chkUserSetting.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUserSetting.Location = New System.Drawing.Point(8, 140)
        Me.chkUserSetting.Name = "chkUserSetting"
        Me.chkUserSetting.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUserSetting.Properties.Appearance.Options.UseBackColor = True
        Me.chkUserSetting.Properties.Caption = "chkUserSetting"
        Me.chkUserSetting.Size = New System.Drawing.Size(380, 19)
        Me.chkUserSetting.TabIndex = 4
        Me.chkUserSetting.TabStop = False
        Me.chkUserSetting.Visible = False
        '
        'lblNotification
        '
        Me.lblNotification.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNotification.BackColor = System.Drawing.Color.Transparent
        Me.lblNotification.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotification.Location = New System.Drawing.Point(12, 52)
        Me.lblNotification.Name = "lblNotification"
        Me.lblNotification.Size = New System.Drawing.Size(400, 52)
        Me.lblNotification.TabIndex = 0
        Me.lblNotification.Text = "Notice to User goes here..."
        Me.lblNotification.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tmrTimer1
        '
        Me.tmrTimer1.Interval = 3000
        '
        'picHeader
        '
        Me.picHeader.BackColor = System.Drawing.Color.Transparent
        Me.picHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picHeader.Location = New System.Drawing.Point(8, 6)
        Me.picHeader.Name = "picHeader"
        Me.picHeader.Size = New System.Drawing.Size(40, 40)
        Me.picHeader.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picHeader.TabIndex = 5
        Me.picHeader.TabStop = False
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(176, 108)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(64, 27)
        Me.cmdOK.TabIndex = 13
        Me.cmdOK.Text = "OK"
        Me.cmdOK.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(248, 108)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(64, 27)
        Me.cmdCancel.TabIndex = 14
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.Visible = False
        '
        'panelControl1
        '
        Me.panelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.panelControl1.Controls.Add(Me.picHeader)
        Me.panelControl1.Controls.Add(Me.pnlPanel1)
        Me.panelControl1.Controls.Add(Me.borderControl1)
        Me.panelControl1.Controls.Add(Me.lblNotification)
        Me.panelControl1.Controls.Add(Me.chkUserSetting)
        Me.panelControl1.Controls.Add(Me.cmdOK)
        Me.panelControl1.Controls.Add(Me.cmdCancel)
        Me.panelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelControl1.Location = New System.Drawing.Point(0, 0)
        Me.panelControl1.Name = "panelControl1"
        Me.panelControl1.Size = New System.Drawing.Size(422, 162)
        Me.panelControl1.TabIndex = 15
        Me.panelControl1.Text = "PanelControl1"
        '
        'pnlPanel1
        '
        Me.pnlPanel1.BackColor = System.Drawing.Color.Silver
        Me.pnlPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPanel1.Location = New System.Drawing.Point(10, 8)
        Me.pnlPanel1.Name = "pnlPanel1"
        Me.pnlPanel1.Size = New System.Drawing.Size(40, 40)
        Me.pnlPanel1.TabIndex = 23
        '
        'borderControl1
        '
        Me.borderControl1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.borderControl1.BorderStyle = BorderControlBorderStyle.Border
        Me.borderControl1.CaptionLocation = New System.Drawing.Point(40, 2)
        Me.borderControl1.Controls.Add(Me.lblTitle)
        Me.borderControl1.Controls.Add(Me.picPictureBox1)
        Me.borderControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.borderControl1.DragFormByHeader = True
        Me.borderControl1.EnterKeyTabsNextControl = True
        Me.borderControl1.HeaderBackColor = System.Drawing.Color.White
        Me.borderControl1.HeaderFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.borderControl1.HeaderGradientColor1 = System.Drawing.Color.White
        Me.borderControl1.HeaderGradientColor2 = System.Drawing.Color.White
        Me.borderControl1.HeaderImageLocation = New System.Drawing.Point(3, -4)
        Me.borderControl1.HideOnCloseClick = True
        Me.borderControl1.Location = New System.Drawing.Point(0, 0)
        Me.borderControl1.Name = "borderControl1"
        Me.borderControl1.RoundCorners = RoundCorners.None
        Me.borderControl1.ShowCollapseButton = False
        Me.borderControl1.Size = New System.Drawing.Size(422, 32)
        Me.borderControl1.TabIndex = 22
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(60, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(252, 20)
        Me.lblTitle.TabIndex = 12
        Me.lblTitle.Text = "TaskPilot Info"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picPictureBox1
        '
        Me.picPictureBox1.Image = CType(resources.GetObject("picPictureBox1.Image"), System.Drawing.Image)
        Me.picPictureBox1.Location = New System.Drawing.Point(319, 2)
        Me.picPictureBox1.Name = "picPictureBox1"
        Me.picPictureBox1.Size = New System.Drawing.Size(99, 28)
        Me.picPictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picPictureBox1.TabIndex = 23
        Me.picPictureBox1.TabStop = False
        '
        'Notifier
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(422, 162)
        Me.ControlBox = False
        Me.Controls.Add(Me.panelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        LookAndFeel.UseDefaultLookAndFeel = False
        LookAndFeel.UseWindowsXPTheme = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Notifier"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.chkUserSetting.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelControl1.ResumeLayout(False)
        Me.borderControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
