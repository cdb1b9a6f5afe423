<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BulkAddFolders
    Inherits BaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    Friend WithEvents borderControl1 As BorderControl
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lblLabel4 As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtFolders As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents chkRoot As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSubFolders As DevExpress.XtraEditors.CheckEdit
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BulkAddFolders))
        Me.borderControl1 = New TaskPilot.BorderControl
        Me.lblLabel4 = New System.Windows.Forms.Label
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.cmdOK = New DevExpress.XtraEditors.SimpleButton
        Me.txtFolders = New DevExpress.XtraEditors.MemoEdit
        Me.chkRoot = New DevExpress.XtraEditors.CheckEdit
        Me.chkSubFolders = New DevExpress.XtraEditors.CheckEdit
        Me.borderControl1.SuspendLayout()
        CType(Me.txtFolders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRoot.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubFolders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'borderControl1
        '
        Me.borderControl1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.borderControl1.BorderStyle = TaskPilot.BorderControlBorderStyle.Border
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
        Me.borderControl1.RoundCorners = TaskPilot.RoundCorners.None
        Me.borderControl1.ShowCloseButton = False
        Me.borderControl1.ShowCollapseButton = False
        Me.borderControl1.Size = New System.Drawing.Size(322, 33)
        Me.borderControl1.TabIndex = 23
        '
        'lblLabel4
        '
        Me.lblLabel4.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel4.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabel4.Location = New System.Drawing.Point(108, 6)
        Me.lblLabel4.Name = "lblLabel4"
        Me.lblLabel4.Size = New System.Drawing.Size(196, 23)
        Me.lblLabel4.TabIndex = 12
        Me.lblLabel4.Text = "Bulk Add Folders"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(252, 294)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(64, 23)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdOK.Location = New System.Drawing.Point(180, 294)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(64, 23)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        '
        'txtFolders
        '
        Me.txtFolders.EditValue = ""
        Me.txtFolders.Location = New System.Drawing.Point(4, 36)
        Me.txtFolders.Name = "txtFolders"
        Me.txtFolders.Size = New System.Drawing.Size(313, 188)
        Me.txtFolders.TabIndex = 0
        '
        'chkRoot
        '
        Me.chkRoot.Location = New System.Drawing.Point(12, 232)
        Me.chkRoot.Name = "chkRoot"
        Me.chkRoot.Properties.Caption = "Create as Root Folders"
        Me.chkRoot.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.chkRoot.Properties.RadioGroupIndex = 1
        Me.chkRoot.Size = New System.Drawing.Size(204, 19)
        Me.chkRoot.TabIndex = 24
        Me.chkRoot.TabStop = False
        '
        'chkSubFolders
        '
        Me.chkSubFolders.Location = New System.Drawing.Point(12, 260)
        Me.chkSubFolders.Name = "chkSubFolders"
        Me.chkSubFolders.Properties.Caption = "Create as Subfolders for ""{0}"""
        Me.chkSubFolders.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.chkSubFolders.Properties.RadioGroupIndex = 1
        Me.chkSubFolders.Size = New System.Drawing.Size(300, 19)
        Me.chkSubFolders.TabIndex = 25
        Me.chkSubFolders.TabStop = False
        '
        'BulkAddFolders
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(322, 322)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkSubFolders)
        Me.Controls.Add(Me.chkRoot)
        Me.Controls.Add(Me.txtFolders)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.borderControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(200, 200)
        Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BulkAddFolders"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.borderControl1.ResumeLayout(False)
        CType(Me.txtFolders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRoot.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubFolders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
