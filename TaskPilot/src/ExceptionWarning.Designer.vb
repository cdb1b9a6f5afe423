Partial Class ExceptionWarning
    Inherits BaseForm

    'Form overrides dispose to clean up the component list.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    Friend WithEvents lblLabel2 As System.Windows.Forms.Label
    Friend WithEvents txtError As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents chkShowError As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents borderControl1 As TaskPilot.BorderControl
    Friend WithEvents chkSend As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdView As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PopupControlContainer1 As DevExpress.XtraBars.PopupControlContainer
    Friend WithEvents cmdClose As DevExpress.XtraEditors.SimpleButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ExceptionWarning))
        Me.lblLabel1 = New System.Windows.Forms.Label
        Me.lblLabel2 = New System.Windows.Forms.Label
        Me.txtError = New DevExpress.XtraEditors.MemoEdit
        Me.chkShowError = New DevExpress.XtraEditors.CheckEdit
        Me.borderControl1 = New TaskPilot.BorderControl
        Me.chkSend = New DevExpress.XtraEditors.CheckEdit
        Me.cmdView = New DevExpress.XtraEditors.SimpleButton
        Me.PopupControlContainer1 = New DevExpress.XtraBars.PopupControlContainer
        Me.cmdClose = New DevExpress.XtraEditors.SimpleButton
        CType(Me.txtError.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowError.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSend.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupControlContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PopupControlContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblLabel1
        '
        Me.lblLabel1.AutoSize = True
        Me.lblLabel1.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabel1.Location = New System.Drawing.Point(8, 44)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(263, 17)
        Me.lblLabel1.TabIndex = 15
        Me.lblLabel1.Text = "An error has occorred in the Application."
        '
        'lblLabel2
        '
        Me.lblLabel2.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabel2.Location = New System.Drawing.Point(8, 64)
        Me.lblLabel2.Name = "lblLabel2"
        Me.lblLabel2.Size = New System.Drawing.Size(320, 44)
        Me.lblLabel2.TabIndex = 16
        Me.lblLabel2.Text = "Should the error persist, please restart TaskPilot and contact Northwind Labs at s" & _
        "upport@helpdesk.example for an updated version."
        '
        'txtError
        '
        Me.txtError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtError.EditValue = ""
        Me.txtError.Location = New System.Drawing.Point(0, 0)
        Me.txtError.Name = "txtError"
        Me.txtError.Properties.Appearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtError.Properties.Appearance.Options.UseFont = True
        Me.txtError.Properties.ReadOnly = True
        Me.txtError.Properties.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtError.Properties.WordWrap = False
        Me.txtError.Size = New System.Drawing.Size(632, 292)
        Me.txtError.TabIndex = 4
        '
        'chkShowError
        '
        Me.chkShowError.Location = New System.Drawing.Point(12, 120)
        Me.chkShowError.Name = "chkShowError"
        Me.chkShowError.Properties.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowError.Properties.Appearance.Options.UseFont = True
        Me.chkShowError.Properties.Caption = "Always display application errors"
        Me.chkShowError.Size = New System.Drawing.Size(232, 19)
        Me.chkShowError.TabIndex = 19
        Me.chkShowError.TabStop = False
        '
        'borderControl1
        '
        Me.borderControl1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Int32), CType(CType(176, Byte), Int32), CType(CType(208, Byte), Int32))
        Me.borderControl1.BorderStyle = TaskPilot.BorderControlBorderStyle.Border
        Me.borderControl1.CaptionLocation = New System.Drawing.Point(107, 5)
        Me.borderControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.borderControl1.DragFormByHeader = True
        Me.borderControl1.EnterKeyTabsNextControl = True
        Me.borderControl1.FillColor = System.Drawing.Color.Gold
        Me.borderControl1.HeaderBackColor = System.Drawing.Color.Gold
        Me.borderControl1.HeaderFont = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.borderControl1.HeaderGradientColor1 = System.Drawing.Color.Gold
        Me.borderControl1.HeaderGradientColor2 = System.Drawing.Color.Gold
        Me.borderControl1.HeaderImage = CType(resources.GetObject("borderControl1.HeaderImage"), System.Drawing.Image)
        Me.borderControl1.HeaderImageLocation = New System.Drawing.Point(3, -4)
        Me.borderControl1.Location = New System.Drawing.Point(0, 0)
        Me.borderControl1.Name = "borderControl1"
        Me.borderControl1.RoundCorners = TaskPilot.RoundCorners.None
        Me.borderControl1.ShowCloseButton = True
        Me.borderControl1.ShowCollapseButton = False
        Me.borderControl1.Size = New System.Drawing.Size(320, 33)
        Me.borderControl1.TabIndex = 23
        Me.borderControl1.Text = "TaskPilot Error"
        '
        'chkSend
        '
        Me.chkSend.EditValue = True
        Me.chkSend.Location = New System.Drawing.Point(12, 144)
        Me.chkSend.Name = "chkSend"
        Me.chkSend.Properties.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSend.Properties.Appearance.Options.UseFont = True
        Me.chkSend.Properties.Caption = "Send error message to Northwind Labs"
        Me.chkSend.Size = New System.Drawing.Size(268, 19)
        Me.chkSend.TabIndex = 24
        Me.chkSend.TabStop = False
        '
        'cmdView
        '
        Me.cmdView.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdView.Appearance.Options.UseFont = True
        Me.cmdView.Location = New System.Drawing.Point(44, 168)
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(188, 22)
        Me.cmdView.TabIndex = 25
        Me.cmdView.Text = "View Information Being Sent"
        '
        'PopupControlContainer1
        '
        Me.PopupControlContainer1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PopupControlContainer1.CloseOnLostFocus = False
        Me.PopupControlContainer1.CloseOnOuterMouseClick = False
        Me.PopupControlContainer1.Controls.Add(Me.cmdClose)
        Me.PopupControlContainer1.Controls.Add(Me.txtError)
        Me.PopupControlContainer1.Location = New System.Drawing.Point(16, 204)
        Me.PopupControlContainer1.Manager = Nothing
        Me.PopupControlContainer1.Name = "PopupControlContainer1"
        Me.PopupControlContainer1.Size = New System.Drawing.Size(632, 324)
        Me.PopupControlContainer1.TabIndex = 26
        Me.PopupControlContainer1.Text = "PopupControlContainer1"
        Me.PopupControlContainer1.Visible = False
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(524, 296)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(100, 24)
        Me.cmdClose.TabIndex = 5
        Me.cmdClose.Text = "Close"
        '
        'ExceptionWarning
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(320, 196)
        Me.ControlBox = False
        Me.Controls.Add(Me.PopupControlContainer1)
        Me.Controls.Add(Me.cmdView)
        Me.Controls.Add(Me.chkSend)
        Me.Controls.Add(Me.borderControl1)
        Me.Controls.Add(Me.chkShowError)
        Me.Controls.Add(Me.lblLabel2)
        Me.Controls.Add(Me.lblLabel1)
        Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExceptionWarning"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        CType(Me.txtError.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowError.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSend.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupControlContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PopupControlContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
