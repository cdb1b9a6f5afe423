Partial Public Class ChangeHistory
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlPanel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlPanel3 As System.Windows.Forms.Panel
    Friend WithEvents textControl1 As TXTextControl.TextControl
    Friend WithEvents borderControl1 As BorderControl
    Friend WithEvents tmrTimer1 As System.Windows.Forms.Timer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ChangeHistory))
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.pnlPanel1 = New System.Windows.Forms.Panel
        Me.textControl1 = New TXTextControl.TextControl
        Me.pnlPanel3 = New System.Windows.Forms.Panel
        Me.borderControl1 = New BorderControl
        Me.tmrTimer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlPanel1.SuspendLayout()
        Me.pnlPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(540, 8)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "Close"
        '
        'pnlPanel1
        '
        Me.pnlPanel1.BackColor = System.Drawing.Color.Gray
        Me.pnlPanel1.Controls.Add(Me.textControl1)
        Me.pnlPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPanel1.DockPadding.Bottom = 6
        Me.pnlPanel1.DockPadding.Left = 6
        Me.pnlPanel1.DockPadding.Right = 6
        Me.pnlPanel1.DockPadding.Top = 3
        Me.pnlPanel1.Location = New System.Drawing.Point(0, 33)
        Me.pnlPanel1.Name = "pnlPanel1"
        Me.pnlPanel1.Size = New System.Drawing.Size(632, 297)
        Me.pnlPanel1.TabIndex = 8
        '
        'textControl1
        '
        Me.textControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.textControl1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.textControl1.Location = New System.Drawing.Point(6, 3)
        Me.textControl1.Name = "textControl1"
        Me.textControl1.Size = New System.Drawing.Size(620, 288)
        Me.textControl1.TabIndex = 2
        '
        'pnlPanel3
        '
        Me.pnlPanel3.Controls.Add(Me.cmdCancel)
        Me.pnlPanel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPanel3.Location = New System.Drawing.Point(0, 330)
        Me.pnlPanel3.Name = "pnlPanel3"
        Me.pnlPanel3.Size = New System.Drawing.Size(632, 36)
        Me.pnlPanel3.TabIndex = 9
        Me.pnlPanel3.Visible = False
        '
        'borderControl1
        '
        Me.borderControl1.BorderColor = System.Drawing.Color.FromArgb(CType(179, Byte), CType(176, Byte), CType(208, Byte))
        Me.borderControl1.BorderStyle = BorderControlBorderStyle.Border
        Me.borderControl1.CaptionLocation = New System.Drawing.Point(110, 6)
        Me.borderControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.borderControl1.DragFormByHeader = True
        Me.borderControl1.EnterKeyTabsNextControl = True
        Me.borderControl1.HeaderBackColor = System.Drawing.Color.White
        Me.borderControl1.HeaderFont = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.borderControl1.HeaderGradientColor1 = System.Drawing.Color.White
        Me.borderControl1.HeaderGradientColor2 = System.Drawing.Color.White
        Me.borderControl1.HeaderImage = CType(resources.GetObject("borderControl1.HeaderImage"), System.Drawing.Image)
        Me.borderControl1.HeaderImageLocation = New System.Drawing.Point(3, -4)
        Me.borderControl1.Location = New System.Drawing.Point(0, 0)
        Me.borderControl1.Name = "borderControl1"
        Me.borderControl1.RoundCorners = RoundCorners.None
        Me.borderControl1.ShowCloseButton = True
        Me.borderControl1.ShowCollapseButton = False
        Me.borderControl1.Size = New System.Drawing.Size(632, 33)
        Me.borderControl1.TabIndex = 23
        Me.borderControl1.Text = "TaskPilot Pro Version History"
        '
        'tmrTimer1
        '
        Me.tmrTimer1.Enabled = True
        Me.tmrTimer1.Interval = 200
        '
        'ChangeHistory
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(632, 366)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlPanel1)
        Me.Controls.Add(Me.borderControl1)
        Me.Controls.Add(Me.pnlPanel3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(200, 60)
        Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = False
        Me.Name = "ChangeHistory"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlPanel1.ResumeLayout(False)
        Me.pnlPanel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
