<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CategoryDialog
    Inherits TaskPilot.BaseForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents pnlContainer As System.Windows.Forms.Panel
    Friend WithEvents cmdClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents borderControl1 As TaskPilot.BorderControl
    Friend WithEvents cmdOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents optAlpha As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optUser As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents groupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtAdd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    Friend WithEvents pnlPanel1 As System.Windows.Forms.Panel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CategoryDialog))
        Me.pnlContainer = New System.Windows.Forms.Panel
        Me.cmdClose = New DevExpress.XtraEditors.SimpleButton
        Me.borderControl1 = New TaskPilot.BorderControl
        Me.cmdOK = New DevExpress.XtraEditors.SimpleButton
        Me.optAlpha = New DevExpress.XtraEditors.CheckEdit
        Me.optUser = New DevExpress.XtraEditors.CheckEdit
        Me.groupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.txtAdd = New DevExpress.XtraEditors.TextEdit
        Me.lblLabel1 = New System.Windows.Forms.Label
        Me.pnlPanel1 = New System.Windows.Forms.Panel
        CType(Me.optAlpha.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.groupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupControl1.SuspendLayout()
        CType(Me.txtAdd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlContainer
        '
        Me.pnlContainer.AutoScroll = True
        Me.pnlContainer.BackColor = System.Drawing.Color.Transparent
        Me.pnlContainer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlContainer.DockPadding.Top = 10
        Me.pnlContainer.Location = New System.Drawing.Point(0, 65)
        Me.pnlContainer.Name = "pnlContainer"
        Me.pnlContainer.Size = New System.Drawing.Size(394, 251)
        Me.pnlContainer.TabIndex = 1
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(324, 384)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(64, 23)
        Me.cmdClose.TabIndex = 15
        Me.cmdClose.Text = "Cancel"
        '
        'borderControl1
        '
        Me.borderControl1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.borderControl1.BorderStyle = TaskPilot.BorderControlBorderStyle.Border
        Me.borderControl1.CaptionLocation = New System.Drawing.Point(107, 5)
        Me.borderControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.borderControl1.DragFormByHeader = True
        Me.borderControl1.EnterKeyTabsNextControl = True
        Me.borderControl1.HeaderBackColor = System.Drawing.Color.White
        Me.borderControl1.HeaderFont = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.borderControl1.HeaderGradientColor1 = System.Drawing.Color.White
        Me.borderControl1.HeaderGradientColor2 = System.Drawing.Color.White
        Me.borderControl1.HeaderImage = CType(resources.GetObject("borderControl1.HeaderImage"), System.Drawing.Image)
        Me.borderControl1.HeaderImageLocation = New System.Drawing.Point(3, -4)
        Me.borderControl1.Location = New System.Drawing.Point(0, 0)
        Me.borderControl1.Name = "borderControl1"
        Me.borderControl1.RoundCorners = TaskPilot.RoundCorners.None
        Me.borderControl1.ShowCloseButton = True
        Me.borderControl1.ShowCollapseButton = False
        Me.borderControl1.Size = New System.Drawing.Size(394, 33)
        Me.borderControl1.TabIndex = 22
        Me.borderControl1.Text = "Categories"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(252, 384)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(64, 23)
        Me.cmdOK.TabIndex = 23
        Me.cmdOK.Text = "OK"
        '
        'optAlpha
        '
        Me.optAlpha.Location = New System.Drawing.Point(16, 24)
        Me.optAlpha.Name = "optAlpha"
        '
        'optAlpha.Properties
        '
        Me.optAlpha.Properties.Caption = "Alphabetical"
        Me.optAlpha.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optAlpha.Properties.RadioGroupIndex = 0
        Me.optAlpha.Size = New System.Drawing.Size(92, 19)
        Me.optAlpha.TabIndex = 2500
        Me.optAlpha.TabStop = False
        '
        'optUser
        '
        Me.optUser.Location = New System.Drawing.Point(116, 24)
        Me.optUser.Name = "optUser"
        '
        'optUser.Properties
        '
        Me.optUser.Properties.Caption = "User Defined"
        Me.optUser.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optUser.Properties.RadioGroupIndex = 0
        Me.optUser.Size = New System.Drawing.Size(92, 19)
        Me.optUser.TabIndex = 2600
        Me.optUser.TabStop = False
        '
        'groupControl1
        '
        Me.groupControl1.Controls.Add(Me.optAlpha)
        Me.groupControl1.Controls.Add(Me.optUser)
        Me.groupControl1.Location = New System.Drawing.Point(4, 320)
        Me.groupControl1.Name = "groupControl1"
        Me.groupControl1.Size = New System.Drawing.Size(216, 48)
        Me.groupControl1.TabIndex = 27
        Me.groupControl1.Text = "Display Order"
        '
        'txtAdd
        '
        Me.txtAdd.EditValue = " Click here to add a new item"
        Me.txtAdd.Location = New System.Drawing.Point(52, 7)
        Me.txtAdd.Name = "txtAdd"
        '
        'txtAdd.Properties
        '
        Me.txtAdd.Properties.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.txtAdd.Properties.Appearance.Options.UseForeColor = True
        Me.txtAdd.Size = New System.Drawing.Size(220, 20)
        Me.txtAdd.TabIndex = 0
        '
        'lblLabel1
        '
        Me.lblLabel1.AutoSize = True
        Me.lblLabel1.Location = New System.Drawing.Point(6, 10)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(37, 16)
        Me.lblLabel1.TabIndex = 29
        Me.lblLabel1.Text = "Name:"
        '
        'pnlPanel1
        '
        Me.pnlPanel1.Controls.Add(Me.txtAdd)
        Me.pnlPanel1.Controls.Add(Me.lblLabel1)
        Me.pnlPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPanel1.Location = New System.Drawing.Point(0, 33)
        Me.pnlPanel1.Name = "pnlPanel1"
        Me.pnlPanel1.Size = New System.Drawing.Size(394, 32)
        Me.pnlPanel1.TabIndex = 30
        '
        'CategoryDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(394, 410)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlContainer)
        Me.Controls.Add(Me.pnlPanel1)
        Me.Controls.Add(Me.groupControl1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.borderControl1)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        LookAndFeel.UseDefaultLookAndFeel = False
        LookAndFeel.UseWindowsXPTheme = False
        Me.Name = "CategoryDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.optAlpha.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.groupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupControl1.ResumeLayout(False)
        CType(Me.txtAdd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
