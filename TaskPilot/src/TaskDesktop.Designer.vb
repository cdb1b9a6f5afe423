Partial Public Class TaskDesktop
	Inherits BaseForm

Private components As System.ComponentModel.IContainer

'Form overrides dispose to clean up the component list.
Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
	If disposing Then
		If Not (components Is Nothing) Then
			components.Dispose()
		End If
	End If
	MyBase.Dispose(disposing)
End Sub

Friend WithEvents borderControl1 As BorderControl
Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton
Friend WithEvents txtTask As DevExpress.XtraEditors.TextEdit

Friend WithEvents lblLabel1 As System.Windows.Forms.Label

'NOTE: The following procedure is required by the Windows Form Designer
'It can be modified using the Windows Form Designer.  
'Do not modify it using the code editor.
<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
	Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TaskDesktop))
	Me.borderControl1 = New BorderControl()
	Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton()
	Me.txtTask = New DevExpress.XtraEditors.TextEdit()
	Me.lblLabel1 = New System.Windows.Forms.Label()
	CType(Me.txtTask.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
	Me.SuspendLayout()
	' 
	' borderControl1
	' 
	Me.borderControl1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(208, Byte), Integer))
	Me.borderControl1.BorderStyle = BorderControlBorderStyle.Border
	Me.borderControl1.CaptionLocation = New System.Drawing.Point(20, 3)
	Me.borderControl1.Dock = System.Windows.Forms.DockStyle.Top
	Me.borderControl1.DragFormByHeader = True
	Me.borderControl1.EnterKeyTabsNextControl = True
	Me.borderControl1.FillBackgroundImageAngle = System.Drawing.RotateFlipType.RotateNoneFlipX
	Me.borderControl1.FillColor = System.Drawing.Color.Transparent
	Me.borderControl1.FillGradientColor1 = System.Drawing.Color.Transparent
	Me.borderControl1.FillGradientColor2 = System.Drawing.Color.Transparent
	Me.borderControl1.HeaderBackColor = System.Drawing.Color.White
	Me.borderControl1.HeaderBottomBorder = True
	Me.borderControl1.HeaderFont = New System.Drawing.Font("Arial", 12.0F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
	Me.borderControl1.HeaderGradientColor1 = System.Drawing.Color.LightSteelBlue
	Me.borderControl1.HeaderGradientColor2 = System.Drawing.Color.AliceBlue
	Me.borderControl1.HeaderHeight = 22
	Me.borderControl1.HeaderImage = CType(resources.GetObject("borderControl1.HeaderImage"), System.Drawing.Image)
	Me.borderControl1.HeaderImageLocation = New System.Drawing.Point(5, 3)
	Me.borderControl1.Location = New System.Drawing.Point(0, 0)
	Me.borderControl1.Name = "borderControl1"
	Me.borderControl1.RoundCorners = RoundCorners.None
	Me.borderControl1.ShowCloseButton = True
	Me.borderControl1.ShowCollapseButton = False
	Me.borderControl1.Size = New System.Drawing.Size(504, 22)
	Me.borderControl1.TabIndex = 1
	Me.borderControl1.Text = "TaskPilot"
	' 
	' cmdAdd
	' 
	Me.cmdAdd.Location = New System.Drawing.Point(328, 40)
	Me.cmdAdd.Name = "cmdAdd"
	Me.cmdAdd.Size = New System.Drawing.Size(44, 22)
	Me.cmdAdd.TabIndex = 2
	Me.cmdAdd.Text = "Add"
	' 
	' txtTask
	' 
	Me.txtTask.EditValue = ""
	Me.txtTask.Location = New System.Drawing.Point(4, 42)
	Me.txtTask.Name = "txtTask"
	Me.txtTask.Size = New System.Drawing.Size(316, 20)
	Me.txtTask.TabIndex = 3
	' 
	' lblLabel1
	' 
	Me.lblLabel1.BackColor = System.Drawing.Color.Transparent
	Me.lblLabel1.Location = New System.Drawing.Point(4, 26)
	Me.lblLabel1.Name = "lblLabel1"
	Me.lblLabel1.Size = New System.Drawing.Size(184, 16)
	Me.lblLabel1.TabIndex = 4
	Me.lblLabel1.Text = "Quick-add Task:"
	' 
	' TaskDesktop
	' 
	Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
	Me.ClientSize = New System.Drawing.Size(504, 94)
	Me.ControlBox = False
	Me.Controls.Add(Me.txtTask)
	Me.Controls.Add(Me.cmdAdd)
	Me.Controls.Add(Me.borderControl1)
	Me.Controls.Add(Me.lblLabel1)
	Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
	Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
	Me.LookAndFeel.UseDefaultLookAndFeel = False
	Me.LookAndFeel.UseWindowsXPTheme = False
	Me.MaximizeBox = False
	Me.MinimizeBox = False
	Me.Name = "TaskDesktop"
	Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
	CType(Me.txtTask.Properties, System.ComponentModel.ISupportInitialize).EndInit()
	Me.ResumeLayout(False)

End Sub
End Class
