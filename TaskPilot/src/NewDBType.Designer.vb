<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewDBType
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
    Friend WithEvents lblFileCaption As System.Windows.Forms.Label
    Friend WithEvents txtFile As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblFolder As System.Windows.Forms.Label
    Friend WithEvents radioType As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents listTemplates As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents lblNoTemplates As System.Windows.Forms.Label
    Friend WithEvents cmdOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.borderControl1 = New TaskPilot.BorderControl
        Me.lblFileCaption = New System.Windows.Forms.Label
        Me.txtFile = New DevExpress.XtraEditors.TextEdit
        Me.lblFolder = New System.Windows.Forms.Label
        Me.radioType = New DevExpress.XtraEditors.RadioGroup
        Me.listTemplates = New DevExpress.XtraEditors.ListBoxControl
        Me.lblNoTemplates = New System.Windows.Forms.Label
        Me.cmdOK = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        CType(Me.txtFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.radioType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.listTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'borderControl1
        '
        Me.borderControl1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.borderControl1.BorderStyle = TaskPilot.BorderControlBorderStyle.Border
        Me.borderControl1.CaptionLocation = New System.Drawing.Point(12, 5)
        Me.borderControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.borderControl1.DragFormByHeader = True
        Me.borderControl1.EnterKeyTabsNextControl = True
        Me.borderControl1.HeaderBackColor = System.Drawing.Color.White
        Me.borderControl1.HeaderFont = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.borderControl1.HeaderGradientColor1 = System.Drawing.Color.White
        Me.borderControl1.HeaderGradientColor2 = System.Drawing.Color.White
        Me.borderControl1.Location = New System.Drawing.Point(0, 0)
        Me.borderControl1.Name = "borderControl1"
        Me.borderControl1.RoundCorners = TaskPilot.RoundCorners.None
        Me.borderControl1.ShowCloseButton = True
        Me.borderControl1.ShowCollapseButton = False
        Me.borderControl1.Size = New System.Drawing.Size(360, 33)
        Me.borderControl1.TabIndex = 10
        Me.borderControl1.Text = "New Database"
        '
        'lblFileCaption
        '
        Me.lblFileCaption.AutoSize = True
        Me.lblFileCaption.Location = New System.Drawing.Point(12, 46)
        Me.lblFileCaption.Name = "lblFileCaption"
        Me.lblFileCaption.Size = New System.Drawing.Size(56, 14)
        Me.lblFileCaption.TabIndex = 11
        Me.lblFileCaption.Text = "Database:"
        '
        'txtFile
        '
        Me.txtFile.EditValue = ""
        Me.txtFile.Location = New System.Drawing.Point(80, 43)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.Properties.ReadOnly = True
        Me.txtFile.Size = New System.Drawing.Size(268, 20)
        Me.txtFile.TabIndex = 12
        Me.txtFile.TabStop = False
        '
        'lblFolder
        '
        Me.lblFolder.AutoEllipsis = True
        Me.lblFolder.ForeColor = System.Drawing.Color.DimGray
        Me.lblFolder.Location = New System.Drawing.Point(80, 66)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.Size = New System.Drawing.Size(268, 16)
        Me.lblFolder.TabIndex = 13
        '
        'radioType
        '
        Me.radioType.EditValue = 0
        Me.radioType.Location = New System.Drawing.Point(12, 90)
        Me.radioType.Name = "radioType"
        Me.radioType.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Blank database"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "From a template:")})
        Me.radioType.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        Me.radioType.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.radioType.Properties.LookAndFeel.UseWindowsXPTheme = False
        Me.radioType.Size = New System.Drawing.Size(336, 52)
        Me.radioType.TabIndex = 0
        '
        'listTemplates
        '
        Me.listTemplates.Enabled = False
        Me.listTemplates.Location = New System.Drawing.Point(28, 148)
        Me.listTemplates.Name = "listTemplates"
        Me.listTemplates.Size = New System.Drawing.Size(320, 116)
        Me.listTemplates.TabIndex = 1
        '
        'lblNoTemplates
        '
        Me.lblNoTemplates.ForeColor = System.Drawing.Color.DimGray
        Me.lblNoTemplates.Location = New System.Drawing.Point(28, 268)
        Me.lblNoTemplates.Name = "lblNoTemplates"
        Me.lblNoTemplates.Size = New System.Drawing.Size(320, 16)
        Me.lblNoTemplates.TabIndex = 14
        Me.lblNoTemplates.Text = "No templates yet. File > Save As Template makes one."
        Me.lblNoTemplates.Visible = False
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(212, 292)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(64, 23)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(284, 292)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(64, 23)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        '
        'NewDBType
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(360, 324)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblNoTemplates)
        Me.Controls.Add(Me.listTemplates)
        Me.Controls.Add(Me.radioType)
        Me.Controls.Add(Me.lblFolder)
        Me.Controls.Add(Me.txtFile)
        Me.Controls.Add(Me.lblFileCaption)
        Me.Controls.Add(Me.borderControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NewDBType"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "New Database"
        CType(Me.txtFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.radioType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.listTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
