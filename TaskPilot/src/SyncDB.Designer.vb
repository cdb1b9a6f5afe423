Partial Class SyncDB
   Inherits BaseForm

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose( disposing As Boolean )
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose( disposing )
	End Sub

       Friend WithEvents borderControl1 As BorderControl
       Friend WithEvents lblLabel4 As Label
       Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
       Friend WithEvents cmdFullSync As DevExpress.XtraEditors.SimpleButton
       Friend WithEvents cmdUpdateCurrent As DevExpress.XtraEditors.SimpleButton
       Friend WithEvents cmdUpdateRemote As DevExpress.XtraEditors.SimpleButton
   'Required by the Windows Form Designer
   Private components As System.ComponentModel.IContainer

   'NOTE: The following procedure is required by the Windows Form Designer
   'It can be modified using the Windows Form Designer.  
   'Do not modify it using the code editor.
   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
       Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SyncDB))
       Me.borderControl1 = New TaskPilot.BorderControl
       Me.lblLabel4 = New System.Windows.Forms.Label
       Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
       Me.cmdFullSync = New DevExpress.XtraEditors.SimpleButton
       Me.cmdUpdateCurrent = New DevExpress.XtraEditors.SimpleButton
       Me.cmdUpdateRemote = New DevExpress.XtraEditors.SimpleButton
       Me.borderControl1.SuspendLayout()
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
       Me.borderControl1.HideOnCloseClick = True
       Me.borderControl1.Location = New System.Drawing.Point(0, 0)
       Me.borderControl1.Name = "borderControl1"
       Me.borderControl1.RoundCorners = TaskPilot.RoundCorners.None
       Me.borderControl1.ShowCloseButton = False
       Me.borderControl1.ShowCollapseButton = False
       Me.borderControl1.Size = New System.Drawing.Size(404, 33)
       Me.borderControl1.TabIndex = 4
       '
       'lblLabel4
       '
       Me.lblLabel4.BackColor = System.Drawing.Color.Transparent
       Me.lblLabel4.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.lblLabel4.Location = New System.Drawing.Point(108, 6)
       Me.lblLabel4.Name = "lblLabel4"
       Me.lblLabel4.Size = New System.Drawing.Size(196, 23)
       Me.lblLabel4.TabIndex = 0
       Me.lblLabel4.Text = "Sync Databases"
       '
       'cmdCancel
       '
       Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
       Me.cmdCancel.Location = New System.Drawing.Point(332, 228)
       Me.cmdCancel.Name = "cmdCancel"
       Me.cmdCancel.Size = New System.Drawing.Size(64, 23)
       Me.cmdCancel.TabIndex = 3
       Me.cmdCancel.Text = "Cancel"
       '
       'cmdFullSync
       '
       Me.cmdFullSync.Appearance.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.cmdFullSync.Appearance.ForeColor = System.Drawing.Color.Red
       Me.cmdFullSync.Appearance.Options.UseFont = True
       Me.cmdFullSync.Appearance.Options.UseForeColor = True
       Me.cmdFullSync.Image = CType(resources.GetObject("cmdFullSync.Image"), System.Drawing.Image)
       Me.cmdFullSync.Location = New System.Drawing.Point(8, 40)
       Me.cmdFullSync.Name = "cmdFullSync"
       Me.cmdFullSync.Size = New System.Drawing.Size(388, 52)
       Me.cmdFullSync.TabIndex = 0
       Me.cmdFullSync.TabStop = False
       Me.cmdFullSync.Text = "Make both databases identical"
       '
       'cmdUpdateCurrent
       '
       Me.cmdUpdateCurrent.Appearance.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.cmdUpdateCurrent.Appearance.ForeColor = System.Drawing.Color.Blue
       Me.cmdUpdateCurrent.Appearance.Options.UseFont = True
       Me.cmdUpdateCurrent.Appearance.Options.UseForeColor = True
       Me.cmdUpdateCurrent.Appearance.Options.UseTextOptions = True
       Me.cmdUpdateCurrent.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
       Me.cmdUpdateCurrent.Image = CType(resources.GetObject("cmdUpdateCurrent.Image"), System.Drawing.Image)
       Me.cmdUpdateCurrent.Location = New System.Drawing.Point(8, 100)
       Me.cmdUpdateCurrent.Name = "cmdUpdateCurrent"
       Me.cmdUpdateCurrent.Size = New System.Drawing.Size(388, 52)
       Me.cmdUpdateCurrent.TabIndex = 1
       Me.cmdUpdateCurrent.TabStop = False
       Me.cmdUpdateCurrent.Text = "Update Current database to match Remote database"
       '
       'cmdUpdateRemote
       '
       Me.cmdUpdateRemote.Appearance.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.cmdUpdateRemote.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
       Me.cmdUpdateRemote.Appearance.Options.UseFont = True
       Me.cmdUpdateRemote.Appearance.Options.UseForeColor = True
       Me.cmdUpdateRemote.Appearance.Options.UseTextOptions = True
       Me.cmdUpdateRemote.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
       Me.cmdUpdateRemote.Image = CType(resources.GetObject("cmdUpdateRemote.Image"), System.Drawing.Image)
       Me.cmdUpdateRemote.Location = New System.Drawing.Point(8, 164)
       Me.cmdUpdateRemote.Name = "cmdUpdateRemote"
       Me.cmdUpdateRemote.Size = New System.Drawing.Size(388, 52)
       Me.cmdUpdateRemote.TabIndex = 2
       Me.cmdUpdateRemote.TabStop = False
       Me.cmdUpdateRemote.Text = "Update Remote database to match Current database"
       '
       'SyncDB
       '
       Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
       Me.CancelButton = Me.cmdCancel
       Me.ClientSize = New System.Drawing.Size(404, 256)
       Me.ControlBox = False
       Me.Controls.Add(Me.cmdUpdateRemote)
       Me.Controls.Add(Me.cmdUpdateCurrent)
       Me.Controls.Add(Me.cmdFullSync)
       Me.Controls.Add(Me.cmdCancel)
       Me.Controls.Add(Me.borderControl1)
       Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
       Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.WindowsXP
       Me.LookAndFeel.UseDefaultLookAndFeel = False
       Me.LookAndFeel.UseWindowsXPTheme = False
       Me.MaximizeBox = False
       Me.MinimizeBox = False
       Me.Name = "SyncDB"
       Me.ShowInTaskbar = False
       Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
       Me.borderControl1.ResumeLayout(False)
       Me.ResumeLayout(False)

   End Sub

End Class
