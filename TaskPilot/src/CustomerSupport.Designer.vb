Partial Class CustomerSupport

#Region " Windows Form Designer generated code "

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
    Friend WithEvents cmdOK As DevExpress.XtraEditors.SimpleButton

    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents groupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents groupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    Friend WithEvents lblLabel2 As System.Windows.Forms.Label
    Friend WithEvents lblLabel3 As System.Windows.Forms.Label
    Friend WithEvents lblLabel4 As System.Windows.Forms.Label
    Friend WithEvents lblLabel5 As System.Windows.Forms.Label
    Friend WithEvents txtFeedback As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents txtFirstName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtLastName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtEmail As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkContactMe As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboSubject As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents borderControl1 As TaskPilot.BorderControl
    Friend WithEvents lblLabel7 As System.Windows.Forms.Label
    Friend WithEvents lblLabel8 As System.Windows.Forms.Label
    Friend WithEvents cmdViewFeedback As DevExpress.XtraEditors.SimpleButton

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CustomerSupport))
        Me.cmdOK = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.groupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.lblLabel8 = New System.Windows.Forms.Label
        Me.lblLabel7 = New System.Windows.Forms.Label
        Me.cboSubject = New DevExpress.XtraEditors.ComboBoxEdit
        Me.txtFeedback = New DevExpress.XtraEditors.MemoEdit
        Me.lblLabel5 = New System.Windows.Forms.Label
        Me.lblLabel4 = New System.Windows.Forms.Label
        Me.groupControl2 = New DevExpress.XtraEditors.GroupControl
        Me.chkContactMe = New DevExpress.XtraEditors.CheckEdit
        Me.txtEmail = New DevExpress.XtraEditors.TextEdit
        Me.txtLastName = New DevExpress.XtraEditors.TextEdit
        Me.txtFirstName = New DevExpress.XtraEditors.TextEdit
        Me.lblLabel3 = New System.Windows.Forms.Label
        Me.lblLabel2 = New System.Windows.Forms.Label
        Me.lblLabel1 = New System.Windows.Forms.Label
        Me.borderControl1 = New TaskPilot.BorderControl
        Me.cmdViewFeedback = New DevExpress.XtraEditors.SimpleButton
        CType(Me.groupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupControl1.SuspendLayout()
        CType(Me.cboSubject.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFeedback.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.groupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupControl2.SuspendLayout()
        CType(Me.chkContactMe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLastName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFirstName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(596, 478)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 25)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(680, 478)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        '
        'groupControl1
        '
        Me.groupControl1.Appearance.ForeColor = System.Drawing.Color.Red
        Me.groupControl1.Appearance.Options.UseForeColor = True
        Me.groupControl1.Controls.Add(Me.lblLabel8)
        Me.groupControl1.Controls.Add(Me.lblLabel7)
        Me.groupControl1.Controls.Add(Me.cboSubject)
        Me.groupControl1.Controls.Add(Me.txtFeedback)
        Me.groupControl1.Controls.Add(Me.lblLabel5)
        Me.groupControl1.Controls.Add(Me.lblLabel4)
        Me.groupControl1.Location = New System.Drawing.Point(4, 40)
        Me.groupControl1.Name = "groupControl1"
        Me.groupControl1.Size = New System.Drawing.Size(756, 348)
        Me.groupControl1.TabIndex = 1
        Me.groupControl1.Text = "Required"
        '
        'lblLabel8
        '
        Me.lblLabel8.AutoSize = True
        Me.lblLabel8.ForeColor = System.Drawing.Color.Red
        Me.lblLabel8.Location = New System.Drawing.Point(52, 31)
        Me.lblLabel8.Name = "lblLabel8"
        Me.lblLabel8.Size = New System.Drawing.Size(10, 16)
        Me.lblLabel8.TabIndex = 7
        Me.lblLabel8.Text = "*"
        '
        'lblLabel7
        '
        Me.lblLabel7.AutoSize = True
        Me.lblLabel7.ForeColor = System.Drawing.Color.Red
        Me.lblLabel7.Location = New System.Drawing.Point(68, 63)
        Me.lblLabel7.Name = "lblLabel7"
        Me.lblLabel7.Size = New System.Drawing.Size(10, 16)
        Me.lblLabel7.TabIndex = 6
        Me.lblLabel7.Text = "*"
        '
        'cboSubject
        '
        Me.cboSubject.EditValue = ""
        Me.cboSubject.Location = New System.Drawing.Point(84, 24)
        Me.cboSubject.Name = "cboSubject"
        Me.cboSubject.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSubject.Properties.Items.AddRange(New Object() {"Enhancement Request", "General Support Request", "Report a Bug", "Submit a Testimony", "Billing", "Installation", "Other"})
        Me.cboSubject.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboSubject.Size = New System.Drawing.Size(247, 20)
        Me.cboSubject.TabIndex = 1
        '
        'txtFeedback
        '
        Me.txtFeedback.EditValue = ""
        Me.txtFeedback.Location = New System.Drawing.Point(84, 56)
        Me.txtFeedback.Name = "txtFeedback"
        Me.txtFeedback.Properties.MaxLength = 1000
        Me.txtFeedback.Size = New System.Drawing.Size(664, 284)
        Me.txtFeedback.TabIndex = 3
        '
        'lblLabel5
        '
        Me.lblLabel5.AutoSize = True
        Me.lblLabel5.ForeColor = System.Drawing.Color.Black
        Me.lblLabel5.Location = New System.Drawing.Point(6, 60)
        Me.lblLabel5.Name = "lblLabel5"
        Me.lblLabel5.Size = New System.Drawing.Size(60, 16)
        Me.lblLabel5.TabIndex = 2
        Me.lblLabel5.Text = "&Description"
        '
        'lblLabel4
        '
        Me.lblLabel4.AutoSize = True
        Me.lblLabel4.ForeColor = System.Drawing.Color.Black
        Me.lblLabel4.Location = New System.Drawing.Point(6, 28)
        Me.lblLabel4.Name = "lblLabel4"
        Me.lblLabel4.Size = New System.Drawing.Size(41, 16)
        Me.lblLabel4.TabIndex = 0
        Me.lblLabel4.Text = "&Subject"
        '
        'groupControl2
        '
        Me.groupControl2.Controls.Add(Me.chkContactMe)
        Me.groupControl2.Controls.Add(Me.txtEmail)
        Me.groupControl2.Controls.Add(Me.txtLastName)
        Me.groupControl2.Controls.Add(Me.txtFirstName)
        Me.groupControl2.Controls.Add(Me.lblLabel3)
        Me.groupControl2.Controls.Add(Me.lblLabel2)
        Me.groupControl2.Controls.Add(Me.lblLabel1)
        Me.groupControl2.Location = New System.Drawing.Point(4, 392)
        Me.groupControl2.Name = "groupControl2"
        Me.groupControl2.Size = New System.Drawing.Size(756, 76)
        Me.groupControl2.TabIndex = 2
        Me.groupControl2.Text = "Optional"
        '
        'chkContactMe
        '
        Me.chkContactMe.Location = New System.Drawing.Point(384, 48)
        Me.chkContactMe.Name = "chkContactMe"
        Me.chkContactMe.Properties.Caption = "&Please respond to my request"
        Me.chkContactMe.Size = New System.Drawing.Size(220, 19)
        Me.chkContactMe.TabIndex = 6
        '
        'txtEmail
        '
        Me.txtEmail.EditValue = ""
        Me.txtEmail.Location = New System.Drawing.Point(384, 24)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline)
        Me.txtEmail.Properties.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.txtEmail.Properties.Appearance.Options.UseFont = True
        Me.txtEmail.Properties.Appearance.Options.UseForeColor = True
        Me.txtEmail.Properties.MaxLength = 100
        Me.txtEmail.Size = New System.Drawing.Size(364, 20)
        Me.txtEmail.TabIndex = 5
        '
        'txtLastName
        '
        Me.txtLastName.EditValue = ""
        Me.txtLastName.Location = New System.Drawing.Point(84, 48)
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Properties.MaxLength = 50
        Me.txtLastName.Size = New System.Drawing.Size(247, 20)
        Me.txtLastName.TabIndex = 3
        '
        'txtFirstName
        '
        Me.txtFirstName.EditValue = ""
        Me.txtFirstName.Location = New System.Drawing.Point(84, 24)
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Properties.MaxLength = 50
        Me.txtFirstName.Size = New System.Drawing.Size(247, 20)
        Me.txtFirstName.TabIndex = 1
        '
        'lblLabel3
        '
        Me.lblLabel3.AutoSize = True
        Me.lblLabel3.Location = New System.Drawing.Point(348, 28)
        Me.lblLabel3.Name = "lblLabel3"
        Me.lblLabel3.Size = New System.Drawing.Size(31, 16)
        Me.lblLabel3.TabIndex = 4
        Me.lblLabel3.Text = "&Email"
        '
        'lblLabel2
        '
        Me.lblLabel2.AutoSize = True
        Me.lblLabel2.Location = New System.Drawing.Point(8, 52)
        Me.lblLabel2.Name = "lblLabel2"
        Me.lblLabel2.Size = New System.Drawing.Size(57, 16)
        Me.lblLabel2.TabIndex = 2
        Me.lblLabel2.Text = "&Last Name"
        '
        'lblLabel1
        '
        Me.lblLabel1.AutoSize = True
        Me.lblLabel1.Location = New System.Drawing.Point(8, 28)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(58, 16)
        Me.lblLabel1.TabIndex = 0
        Me.lblLabel1.Text = "&First Name"
        '
        'borderControl1
        '
        Me.borderControl1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.borderControl1.BorderStyle = TaskPilot.BorderControlBorderStyle.Border
        Me.borderControl1.CaptionLocation = New System.Drawing.Point(110, 5)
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
        Me.borderControl1.ShowCollapseButton = False
        Me.borderControl1.Size = New System.Drawing.Size(766, 33)
        Me.borderControl1.TabIndex = 0
        Me.borderControl1.Text = "Customer Feedback"
        '
        'cmdViewFeedback
        '
        Me.cmdViewFeedback.Location = New System.Drawing.Point(8, 478)
        Me.cmdViewFeedback.Name = "cmdViewFeedback"
        Me.cmdViewFeedback.Size = New System.Drawing.Size(136, 25)
        Me.cmdViewFeedback.TabIndex = 5
        Me.cmdViewFeedback.Text = "View Feedback Items"
        '
        'CustomerSupport
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(766, 508)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdViewFeedback)
        Me.Controls.Add(Me.borderControl1)
        Me.Controls.Add(Me.groupControl2)
        Me.Controls.Add(Me.groupControl1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(100, 100)
        Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(648, 340)
        Me.Name = "CustomerSupport"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.groupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupControl1.ResumeLayout(False)
        CType(Me.cboSubject.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFeedback.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.groupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupControl2.ResumeLayout(False)
        CType(Me.chkContactMe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLastName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFirstName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
