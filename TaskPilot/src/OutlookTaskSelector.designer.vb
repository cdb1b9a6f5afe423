<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OutlookTaskSelector
    Inherits BaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents borderControl1 As BorderControl
    Friend WithEvents lblLabel4 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(OutlookTaskSelector))
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.cmdOK = New DevExpress.XtraEditors.SimpleButton
        Me.borderControl1 = New BorderControl
        Me.lblLabel4 = New System.Windows.Forms.Label
        Me.pnlContainer = New DevExpress.XtraEditors.PanelControl
        Me.cmdSelectAll = New DevExpress.XtraEditors.SimpleButton
        Me.cmdUnselect = New DevExpress.XtraEditors.SimpleButton
        Me.borderControl1.SuspendLayout()
        CType(Me.pnlContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(312, 252)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(64, 23)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(240, 252)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(64, 23)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "OK"
        '
        'borderControl1
        '
        Me.borderControl1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.borderControl1.BorderStyle = BorderControlBorderStyle.Border
        Me.borderControl1.CaptionLocation = New System.Drawing.Point(40, 2)
        Me.borderControl1.Controls.Add(Me.lblLabel4)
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
        Me.borderControl1.RoundCorners = RoundCorners.None
        Me.borderControl1.ShowCollapseButton = False
        Me.borderControl1.Size = New System.Drawing.Size(382, 33)
        Me.borderControl1.TabIndex = 23
        '
        'lblLabel4
        '
        Me.lblLabel4.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel4.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabel4.Location = New System.Drawing.Point(108, 6)
        Me.lblLabel4.Name = "lblLabel4"
        Me.lblLabel4.Size = New System.Drawing.Size(256, 23)
        Me.lblLabel4.TabIndex = 12
        Me.lblLabel4.Text = "Import Outlook Tasks"
        '
        'pnlContainer
        '
        Me.pnlContainer.AutoScroll = True
        Me.pnlContainer.Location = New System.Drawing.Point(4, 36)
        Me.pnlContainer.Name = "pnlContainer"
        Me.pnlContainer.Size = New System.Drawing.Size(373, 172)
        Me.pnlContainer.TabIndex = 24
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.Image = CType(resources.GetObject("cmdSelectAll.Image"), System.Drawing.Image)
        Me.cmdSelectAll.Location = New System.Drawing.Point(4, 212)
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.Size = New System.Drawing.Size(80, 23)
        Me.cmdSelectAll.TabIndex = 25
        Me.cmdSelectAll.Text = "Select All"
        '
        'cmdUnselect
        '
        Me.cmdUnselect.Image = CType(resources.GetObject("cmdUnselect.Image"), System.Drawing.Image)
        Me.cmdUnselect.Location = New System.Drawing.Point(96, 212)
        Me.cmdUnselect.Name = "cmdUnselect"
        Me.cmdUnselect.Size = New System.Drawing.Size(95, 23)
        Me.cmdUnselect.TabIndex = 26
        Me.cmdUnselect.Text = "Unselect All"
        '
        'OutlookTaskSelector
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(382, 278)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdUnselect)
        Me.Controls.Add(Me.cmdSelectAll)
        Me.Controls.Add(Me.pnlContainer)
        Me.Controls.Add(Me.borderControl1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(400, 200)
        Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.WindowsXP
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OutlookTaskSelector"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.borderControl1.ResumeLayout(False)
        CType(Me.pnlContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlContainer As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdSelectAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdUnselect As DevExpress.XtraEditors.SimpleButton
End Class
