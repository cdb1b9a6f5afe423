Partial Class StartupDatabase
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

	Friend WithEvents picPictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents lblLabel1 As System.Windows.Forms.Label
	Friend WithEvents radioGroup1 As DevExpress.XtraEditors.RadioGroup
	Friend WithEvents cmdOK As DevExpress.XtraEditors.SimpleButton
	Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
	Friend WithEvents lblCaption As System.Windows.Forms.Label

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
           Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(StartupDatabase))
           Me.picPictureBox1 = New System.Windows.Forms.PictureBox
           Me.lblLabel1 = New System.Windows.Forms.Label
           Me.lblCaption = New System.Windows.Forms.Label
           Me.radioGroup1 = New DevExpress.XtraEditors.RadioGroup
           Me.cmdOK = New DevExpress.XtraEditors.SimpleButton
           Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
           CType(Me.radioGroup1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
           Me.SuspendLayout()
           '
           'picPictureBox1
           '
           Me.picPictureBox1.Image = CType(resources.GetObject("picPictureBox1.Image"), System.Drawing.Image)
           Me.picPictureBox1.Location = New System.Drawing.Point(4, -4)
           Me.picPictureBox1.Name = "picPictureBox1"
           Me.picPictureBox1.Size = New System.Drawing.Size(200, 80)
           Me.picPictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
           Me.picPictureBox1.TabIndex = 0
           Me.picPictureBox1.TabStop = False
           '
           'lblLabel1
           '
           Me.lblLabel1.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.lblLabel1.Location = New System.Drawing.Point(12, 72)
           Me.lblLabel1.Name = "lblLabel1"
           Me.lblLabel1.Size = New System.Drawing.Size(236, 23)
           Me.lblLabel1.TabIndex = 1
           Me.lblLabel1.Text = "Welcome to TaskPilot"
           '
           'lblCaption
           '
           Me.lblCaption.Location = New System.Drawing.Point(12, 104)
           Me.lblCaption.Name = "lblCaption"
           Me.lblCaption.Size = New System.Drawing.Size(210, 28)
           Me.lblCaption.TabIndex = 2
           Me.lblCaption.Text = "To start out you need to open an existing database or create a new one."
           '
           'radioGroup1
           '
           Me.radioGroup1.EditValue = 2
           Me.radioGroup1.Location = New System.Drawing.Point(36, 140)
           Me.radioGroup1.Name = "radioGroup1"
           Me.radioGroup1.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Create New Database"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Open Existing Database"), New DevExpress.XtraEditors.Controls.RadioGroupItem(2, "Open Sample Database")})
           Me.radioGroup1.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
           Me.radioGroup1.Properties.LookAndFeel.UseDefaultLookAndFeel = False
           Me.radioGroup1.Properties.LookAndFeel.UseWindowsXPTheme = False
           Me.radioGroup1.Size = New System.Drawing.Size(176, 92)
           Me.radioGroup1.TabIndex = 0
           '
           'cmdOK
           '
           Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
           Me.cmdOK.Location = New System.Drawing.Point(76, 256)
           Me.cmdOK.Name = "cmdOK"
           Me.cmdOK.Size = New System.Drawing.Size(64, 23)
           Me.cmdOK.TabIndex = 1
           Me.cmdOK.Text = "OK"
           '
           'cmdCancel
           '
           Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
           Me.cmdCancel.Location = New System.Drawing.Point(148, 256)
           Me.cmdCancel.Name = "cmdCancel"
           Me.cmdCancel.Size = New System.Drawing.Size(64, 23)
           Me.cmdCancel.TabIndex = 2
           Me.cmdCancel.Text = "Cancel"
           '
           'StartupDatabase
           '
           Me.AcceptButton = Me.cmdOK
           Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
           Me.CancelButton = Me.cmdCancel
           Me.ClientSize = New System.Drawing.Size(232, 290)
           Me.ControlBox = False
           Me.Controls.Add(Me.cmdCancel)
           Me.Controls.Add(Me.cmdOK)
           Me.Controls.Add(Me.radioGroup1)
           Me.Controls.Add(Me.lblCaption)
           Me.Controls.Add(Me.lblLabel1)
           Me.Controls.Add(Me.picPictureBox1)
           Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
           Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
           Me.LookAndFeel.UseDefaultLookAndFeel = False
           Me.LookAndFeel.UseWindowsXPTheme = False
           Me.MaximizeBox = False
           Me.MinimizeBox = False
           Me.Name = "StartupDatabase"
           Me.ShowInTaskbar = False
           Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
           Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
           CType(Me.radioGroup1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
           Me.ResumeLayout(False)

       End Sub

End Class
