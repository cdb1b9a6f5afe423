Partial Class UnlockCurrentLicense
    Inherits BaseForm

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UnlockCurrentLicense))
        Me.pnlPanel1 = New System.Windows.Forms.Panel()
        Me.pnlPanel2 = New System.Windows.Forms.Panel()
        Me.picPictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.cmdClose = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdPurchase = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdActivate = New DevExpress.XtraEditors.SimpleButton()
        Me.lblLabel1 = New System.Windows.Forms.Label()
        Me.lblComputerInfo = New System.Windows.Forms.Label()
        Me.lblLabel4 = New System.Windows.Forms.Label()
        Me.lblLabel2 = New System.Windows.Forms.Label()
        Me.pnlPanel1.SuspendLayout()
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
        Me.pnlPanel1.Size = New System.Drawing.Size(374, 36)
        Me.pnlPanel1.TabIndex = 15
        '
        'pnlPanel2
        '
        Me.pnlPanel2.BackColor = System.Drawing.Color.Silver
        Me.pnlPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPanel2.Location = New System.Drawing.Point(0, 35)
        Me.pnlPanel2.Name = "pnlPanel2"
        Me.pnlPanel2.Size = New System.Drawing.Size(374, 1)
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
        Me.lblTitle.Size = New System.Drawing.Size(252, 23)
        Me.lblTitle.TabIndex = 11
        Me.lblTitle.Text = "Unlock License"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(64, 256)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(248, 26)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "Cancel"
        '
        'cmdPurchase
        '
        Me.cmdPurchase.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPurchase.Appearance.Options.UseFont = True
        Me.cmdPurchase.Image = CType(resources.GetObject("cmdPurchase.Image"), System.Drawing.Image)
        Me.cmdPurchase.Location = New System.Drawing.Point(64, 156)
        Me.cmdPurchase.Name = "cmdPurchase"
        Me.cmdPurchase.Size = New System.Drawing.Size(248, 28)
        Me.cmdPurchase.TabIndex = 0
        Me.cmdPurchase.Text = "&Purchase additional Product License"
        '
        'cmdActivate
        '
        Me.cmdActivate.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdActivate.Appearance.Options.UseFont = True
        Me.cmdActivate.Image = CType(resources.GetObject("cmdActivate.Image"), System.Drawing.Image)
        Me.cmdActivate.Location = New System.Drawing.Point(64, 207)
        Me.cmdActivate.Name = "cmdActivate"
        Me.cmdActivate.Size = New System.Drawing.Size(248, 26)
        Me.cmdActivate.TabIndex = 1
        Me.cmdActivate.Text = "&Deactivate from other computer"
        '
        'lblLabel1
        '
        Me.lblLabel1.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabel1.Location = New System.Drawing.Point(8, 44)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(356, 44)
        Me.lblLabel1.TabIndex = 19
        Me.lblLabel1.Text = "The License key you submitted has already been activated on another computer syst" & _
        "em with the following information:"
        Me.lblLabel1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblComputerInfo
        '
        Me.lblComputerInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblComputerInfo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComputerInfo.ForeColor = System.Drawing.Color.Blue
        Me.lblComputerInfo.Location = New System.Drawing.Point(9, 94)
        Me.lblComputerInfo.Name = "lblComputerInfo"
        Me.lblComputerInfo.Size = New System.Drawing.Size(356, 50)
        Me.lblComputerInfo.TabIndex = 20
        Me.lblComputerInfo.Text = "Computer Name: WORKSTATION01"
        Me.lblComputerInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLabel4
        '
        Me.lblLabel4.AutoSize = True
        Me.lblLabel4.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabel4.Location = New System.Drawing.Point(176, 188)
        Me.lblLabel4.Name = "lblLabel4"
        Me.lblLabel4.Size = New System.Drawing.Size(25, 18)
        Me.lblLabel4.TabIndex = 23
        Me.lblLabel4.Text = "OR"
        '
        'lblLabel2
        '
        Me.lblLabel2.AutoSize = True
        Me.lblLabel2.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabel2.Location = New System.Drawing.Point(176, 237)
        Me.lblLabel2.Name = "lblLabel2"
        Me.lblLabel2.Size = New System.Drawing.Size(25, 18)
        Me.lblLabel2.TabIndex = 24
        Me.lblLabel2.Text = "OR"
        '
        'UnlockCurrentLicense
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(374, 290)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblLabel2)
        Me.Controls.Add(Me.lblLabel4)
        Me.Controls.Add(Me.lblComputerInfo)
        Me.Controls.Add(Me.lblLabel1)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdPurchase)
        Me.Controls.Add(Me.cmdActivate)
        Me.Controls.Add(Me.pnlPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UnlockCurrentLicense"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TopMost = True
        Me.pnlPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlPanel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlPanel2 As System.Windows.Forms.Panel
    Friend WithEvents picPictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents cmdClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdPurchase As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdActivate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    Friend WithEvents lblComputerInfo As System.Windows.Forms.Label
    Friend WithEvents lblLabel4 As System.Windows.Forms.Label
    Friend WithEvents lblLabel2 As System.Windows.Forms.Label
End Class
