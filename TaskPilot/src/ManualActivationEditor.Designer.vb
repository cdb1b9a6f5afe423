Partial Class ManualActivationEditor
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

    Friend WithEvents pnlPanel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlPanel2 As System.Windows.Forms.Panel
    Friend WithEvents picPictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtKey As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents txtHardwareKey As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents txtReturnKey As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents cmdPasteKey As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCopyHardwareKey As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdPasteKeyCode As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents groupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    Friend WithEvents groupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdActivate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdGenKey As DevExpress.XtraEditors.SimpleButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ManualActivationEditor))
        Me.pnlPanel1 = New System.Windows.Forms.Panel
        Me.pnlPanel2 = New System.Windows.Forms.Panel
        Me.picPictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblTitle = New System.Windows.Forms.Label
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.txtKey = New DevExpress.XtraEditors.MemoEdit
        Me.txtHardwareKey = New DevExpress.XtraEditors.MemoEdit
        Me.txtReturnKey = New DevExpress.XtraEditors.MemoEdit
        Me.cmdPasteKey = New DevExpress.XtraEditors.SimpleButton
        Me.cmdGenKey = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCopyHardwareKey = New DevExpress.XtraEditors.SimpleButton
        Me.cmdPasteKeyCode = New DevExpress.XtraEditors.SimpleButton
        Me.groupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.lblLabel1 = New System.Windows.Forms.Label
        Me.groupControl2 = New DevExpress.XtraEditors.GroupControl
        Me.cmdActivate = New DevExpress.XtraEditors.SimpleButton
        Me.pnlPanel1.SuspendLayout()
        CType(Me.txtKey.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHardwareKey.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReturnKey.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.groupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupControl1.SuspendLayout()
        CType(Me.groupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupControl2.SuspendLayout()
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
        Me.pnlPanel1.Size = New System.Drawing.Size(426, 36)
        Me.pnlPanel1.TabIndex = 15
        '
        'pnlPanel2
        '
        Me.pnlPanel2.BackColor = System.Drawing.Color.Silver
        Me.pnlPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPanel2.Location = New System.Drawing.Point(0, 35)
        Me.pnlPanel2.Name = "pnlPanel2"
        Me.pnlPanel2.Size = New System.Drawing.Size(426, 1)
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
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(111, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(265, 23)
        Me.lblTitle.TabIndex = 11
        Me.lblTitle.Text = "Manual Activation"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdCancel
        '
        Me.cmdCancel.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Appearance.Options.UseFont = True
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(344, 508)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 18
        Me.cmdCancel.Text = "Close"
        '
        'txtKey
        '
        Me.txtKey.EditValue = ""
        Me.txtKey.Location = New System.Drawing.Point(12, 52)
        Me.txtKey.Name = "txtKey"
        Me.txtKey.Properties.Appearance.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKey.Properties.Appearance.Options.UseFont = True
        Me.txtKey.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtKey.Size = New System.Drawing.Size(390, 34)
        Me.txtKey.TabIndex = 21
        '
        'txtHardwareKey
        '
        Me.txtHardwareKey.EditValue = ""
        Me.txtHardwareKey.Location = New System.Drawing.Point(12, 131)
        Me.txtHardwareKey.Name = "txtHardwareKey"
        Me.txtHardwareKey.Properties.Appearance.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHardwareKey.Properties.Appearance.Options.UseFont = True
        Me.txtHardwareKey.Properties.ReadOnly = True
        Me.txtHardwareKey.Size = New System.Drawing.Size(390, 64)
        Me.txtHardwareKey.TabIndex = 28
        '
        'txtReturnKey
        '
        Me.txtReturnKey.EditValue = ""
        Me.txtReturnKey.Location = New System.Drawing.Point(12, 52)
        Me.txtReturnKey.Name = "txtReturnKey"
        Me.txtReturnKey.Properties.Appearance.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReturnKey.Properties.Appearance.Options.UseFont = True
        Me.txtReturnKey.Properties.ReadOnly = True
        Me.txtReturnKey.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtReturnKey.Size = New System.Drawing.Size(390, 64)
        Me.txtReturnKey.TabIndex = 39
        '
        'cmdPasteKey
        '
        Me.cmdPasteKey.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPasteKey.Appearance.Options.UseFont = True
        Me.cmdPasteKey.Appearance.Options.UseTextOptions = True
        Me.cmdPasteKey.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.cmdPasteKey.Location = New System.Drawing.Point(8, 24)
        Me.cmdPasteKey.Name = "cmdPasteKey"
        Me.cmdPasteKey.Size = New System.Drawing.Size(400, 24)
        Me.cmdPasteKey.TabIndex = 54
        Me.cmdPasteKey.Text = "1.  Paste License Key....................click here"
        '
        'cmdGenKey
        '
        Me.cmdGenKey.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGenKey.Appearance.Options.UseFont = True
        Me.cmdGenKey.Appearance.Options.UseTextOptions = True
        Me.cmdGenKey.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.cmdGenKey.Enabled = False
        Me.cmdGenKey.Location = New System.Drawing.Point(8, 103)
        Me.cmdGenKey.Name = "cmdGenKey"
        Me.cmdGenKey.Size = New System.Drawing.Size(400, 24)
        Me.cmdGenKey.TabIndex = 55
        Me.cmdGenKey.Text = "2.  Generate Hardware key............click here"
        '
        'cmdCopyHardwareKey
        '
        Me.cmdCopyHardwareKey.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCopyHardwareKey.Appearance.Options.UseFont = True
        Me.cmdCopyHardwareKey.Appearance.Options.UseTextOptions = True
        Me.cmdCopyHardwareKey.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.cmdCopyHardwareKey.Enabled = False
        Me.cmdCopyHardwareKey.Location = New System.Drawing.Point(8, 211)
        Me.cmdCopyHardwareKey.Name = "cmdCopyHardwareKey"
        Me.cmdCopyHardwareKey.Size = New System.Drawing.Size(400, 24)
        Me.cmdCopyHardwareKey.TabIndex = 56
        Me.cmdCopyHardwareKey.Text = "3.  Copy Hardware key..................click here"
        '
        'cmdPasteKeyCode
        '
        Me.cmdPasteKeyCode.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPasteKeyCode.Appearance.ForeColor = System.Drawing.Color.Green
        Me.cmdPasteKeyCode.Appearance.Options.UseFont = True
        Me.cmdPasteKeyCode.Appearance.Options.UseForeColor = True
        Me.cmdPasteKeyCode.Appearance.Options.UseTextOptions = True
        Me.cmdPasteKeyCode.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.cmdPasteKeyCode.Location = New System.Drawing.Point(8, 24)
        Me.cmdPasteKeyCode.Name = "cmdPasteKeyCode"
        Me.cmdPasteKeyCode.Size = New System.Drawing.Size(400, 24)
        Me.cmdPasteKeyCode.TabIndex = 57
        Me.cmdPasteKeyCode.Text = "5.  Paste unlocking keycode......click here"
        '
        'groupControl1
        '
        Me.groupControl1.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupControl1.Appearance.Options.UseFont = True
        Me.groupControl1.AppearanceCaption.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupControl1.AppearanceCaption.ForeColor = System.Drawing.Color.Blue
        Me.groupControl1.AppearanceCaption.Options.UseFont = True
        Me.groupControl1.AppearanceCaption.Options.UseForeColor = True
        Me.groupControl1.Controls.Add(Me.lblLabel1)
        Me.groupControl1.Controls.Add(Me.txtHardwareKey)
        Me.groupControl1.Controls.Add(Me.txtKey)
        Me.groupControl1.Controls.Add(Me.cmdPasteKey)
        Me.groupControl1.Controls.Add(Me.cmdGenKey)
        Me.groupControl1.Controls.Add(Me.cmdCopyHardwareKey)
        Me.groupControl1.Location = New System.Drawing.Point(4, 40)
        Me.groupControl1.Name = "groupControl1"
        Me.groupControl1.Size = New System.Drawing.Size(417, 280)
        Me.groupControl1.TabIndex = 58
        Me.groupControl1.Text = "Hardware Key Generation"
        '
        'lblLabel1
        '
        Me.lblLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabel1.Location = New System.Drawing.Point(12, 243)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(392, 28)
        Me.lblLabel1.TabIndex = 57
        Me.lblLabel1.Text = "Send an email to unlock@vendor.example with the generated hardware key and a c" & _
            "orresponding unlocking key will be sent back."
        '
        'groupControl2
        '
        Me.groupControl2.AppearanceCaption.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groupControl2.AppearanceCaption.ForeColor = System.Drawing.Color.Blue
        Me.groupControl2.AppearanceCaption.Options.UseFont = True
        Me.groupControl2.AppearanceCaption.Options.UseForeColor = True
        Me.groupControl2.Controls.Add(Me.cmdActivate)
        Me.groupControl2.Controls.Add(Me.txtReturnKey)
        Me.groupControl2.Controls.Add(Me.cmdPasteKeyCode)
        Me.groupControl2.Location = New System.Drawing.Point(4, 328)
        Me.groupControl2.Name = "groupControl2"
        Me.groupControl2.Size = New System.Drawing.Size(417, 168)
        Me.groupControl2.TabIndex = 59
        Me.groupControl2.Text = "Unlock Application"
        '
        'cmdActivate
        '
        Me.cmdActivate.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdActivate.Appearance.Options.UseFont = True
        Me.cmdActivate.Appearance.Options.UseTextOptions = True
        Me.cmdActivate.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.cmdActivate.Enabled = False
        Me.cmdActivate.Location = New System.Drawing.Point(8, 133)
        Me.cmdActivate.Name = "cmdActivate"
        Me.cmdActivate.Size = New System.Drawing.Size(400, 24)
        Me.cmdActivate.TabIndex = 58
        Me.cmdActivate.Text = "6.  Activate Application..............click here"
        '
        'ManualActivationEditor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(426, 538)
        Me.ControlBox = False
        Me.Controls.Add(Me.groupControl2)
        Me.Controls.Add(Me.groupControl1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.pnlPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ManualActivationEditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.pnlPanel1.ResumeLayout(False)
        CType(Me.txtKey.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHardwareKey.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReturnKey.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.groupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupControl1.ResumeLayout(False)
        CType(Me.groupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupControl2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
