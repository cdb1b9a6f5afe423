Imports QUAVELOR.ApplicationHelper

Partial Class TaskSorter

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows Form Designer generated code "


    Friend WithEvents borderControl1 As BorderControl
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents listCurrent As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents listFixed As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents cmdStart As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblTop As System.Windows.Forms.Label
    Friend WithEvents lblBottom As System.Windows.Forms.Label
    Friend WithEvents cmdTop As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdBottom As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblLabel3 As System.Windows.Forms.Label
    Friend WithEvents cmdRestart As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents wizard1 As ActiproSoftware.Wizard.Wizard
    Friend WithEvents pageStart As ActiproSoftware.Wizard.WizardPage
    Friend WithEvents pageProcess As ActiproSoftware.Wizard.WizardPage
    Friend WithEvents pageEnd As ActiproSoftware.Wizard.WizardPage
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    Friend WithEvents lblLabel2 As System.Windows.Forms.Label
    Friend WithEvents lblLabel4 As System.Windows.Forms.Label
    Friend WithEvents lblLabel5 As System.Windows.Forms.Label
    Friend WithEvents lblLabel6 As System.Windows.Forms.Label
    Friend WithEvents hlpHelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents progressBarControl1 As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents pnlBottom As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlTop As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblLabel7 As System.Windows.Forms.Label
    Friend WithEvents lblLabel8 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer


    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TaskSorter))
        Dim windowsClassicWizardRenderer1 As ActiproSoftware.Wizard.WindowsClassicWizardRenderer = New ActiproSoftware.Wizard.WindowsClassicWizardRenderer
        Me.borderControl1 = New BorderControl
        Me.lblHeader = New System.Windows.Forms.Label
        Me.listCurrent = New DevExpress.XtraEditors.ListBoxControl
        Me.listFixed = New DevExpress.XtraEditors.ListBoxControl
        Me.cmdRestart = New DevExpress.XtraEditors.SimpleButton
        Me.cmdBottom = New DevExpress.XtraEditors.SimpleButton
        Me.cmdTop = New DevExpress.XtraEditors.SimpleButton
        Me.pnlBottom = New DevExpress.XtraEditors.PanelControl
        Me.lblBottom = New System.Windows.Forms.Label
        Me.pnlTop = New DevExpress.XtraEditors.PanelControl
        Me.lblTop = New System.Windows.Forms.Label
        Me.cmdStart = New DevExpress.XtraEditors.SimpleButton
        Me.lblLabel3 = New System.Windows.Forms.Label
        Me.wizard1 = New ActiproSoftware.Wizard.Wizard
        Me.pageStart = New ActiproSoftware.Wizard.WizardPage
        Me.lblLabel8 = New System.Windows.Forms.Label
        Me.lblLabel7 = New System.Windows.Forms.Label
        Me.lblLabel2 = New System.Windows.Forms.Label
        Me.lblLabel1 = New System.Windows.Forms.Label
        Me.pageProcess = New ActiproSoftware.Wizard.WizardPage
        Me.progressBarControl1 = New DevExpress.XtraEditors.ProgressBarControl
        Me.lblLabel4 = New System.Windows.Forms.Label
        Me.pageEnd = New ActiproSoftware.Wizard.WizardPage
        Me.lblLabel6 = New System.Windows.Forms.Label
        Me.lblLabel5 = New System.Windows.Forms.Label
        Me.hlpHelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.borderControl1.SuspendLayout()
        CType(Me.listCurrent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.listFixed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        CType(Me.pnlTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTop.SuspendLayout()
        CType(Me.wizard1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pageStart.SuspendLayout()
        Me.pageProcess.SuspendLayout()
        CType(Me.progressBarControl1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pageEnd.SuspendLayout()
        Me.SuspendLayout()
        '
        'borderControl1
        '
        Me.borderControl1.BorderColor = System.Drawing.Color.FromArgb(CType(179, Byte), CType(176, Byte), CType(208, Byte))
        Me.borderControl1.BorderStyle = BorderControlBorderStyle.Border
        Me.borderControl1.CaptionLocation = New System.Drawing.Point(40, 2)
        Me.borderControl1.Controls.Add(Me.lblHeader)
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
        Me.borderControl1.Size = New System.Drawing.Size(594, 33)
        Me.borderControl1.TabIndex = 0
        '
        'lblHeader
        '
        Me.lblHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(112, 6)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(470, 25)
        Me.lblHeader.TabIndex = 0
        Me.lblHeader.Text = "Importance Analyzer"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'listCurrent
        '
        Me.listCurrent.ItemHeight = 16
        Me.listCurrent.Location = New System.Drawing.Point(4, 4)
        Me.listCurrent.Name = "listCurrent"
        Me.listCurrent.Size = New System.Drawing.Size(360, 216)
        Me.listCurrent.TabIndex = 12
        '
        'listFixed
        '
        Me.listFixed.ItemHeight = 16
        Me.listFixed.Location = New System.Drawing.Point(4, 4)
        Me.listFixed.Name = "listFixed"
        Me.listFixed.Size = New System.Drawing.Size(368, 216)
        Me.listFixed.TabIndex = 15
        '
        'cmdRestart
        '
        Me.cmdRestart.Enabled = False
        Me.cmdRestart.Image = CType(resources.GetObject("cmdRestart.Image"), System.Drawing.Image)
        Me.cmdRestart.Location = New System.Drawing.Point(472, 168)
        Me.cmdRestart.Name = "cmdRestart"
        Me.cmdRestart.Size = New System.Drawing.Size(76, 26)
        Me.cmdRestart.TabIndex = 3
        Me.cmdRestart.Text = "&Restart"
        '
        'cmdBottom
        '
        Me.cmdBottom.Enabled = False
        Me.cmdBottom.Image = CType(resources.GetObject("cmdBottom.Image"), System.Drawing.Image)
        Me.cmdBottom.Location = New System.Drawing.Point(24, 86)
        Me.cmdBottom.Name = "cmdBottom"
        Me.cmdBottom.Size = New System.Drawing.Size(48, 26)
        Me.cmdBottom.TabIndex = 1
        '
        'cmdTop
        '
        Me.cmdTop.Enabled = False
        Me.cmdTop.Image = CType(resources.GetObject("cmdTop.Image"), System.Drawing.Image)
        Me.cmdTop.Location = New System.Drawing.Point(24, 50)
        Me.cmdTop.Name = "cmdTop"
        Me.cmdTop.Size = New System.Drawing.Size(48, 26)
        Me.cmdTop.TabIndex = 0
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.lblBottom)
        Me.pnlBottom.Location = New System.Drawing.Point(80, 87)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(472, 24)
        Me.pnlBottom.TabIndex = 13
        Me.pnlBottom.Text = "PanelControl2"
        '
        'lblBottom
        '
        Me.lblBottom.Location = New System.Drawing.Point(7, 6)
        Me.lblBottom.Name = "lblBottom"
        Me.lblBottom.Size = New System.Drawing.Size(265, 16)
        Me.lblBottom.TabIndex = 0
        Me.lblBottom.Text = "Label1"
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.lblTop)
        Me.pnlTop.Location = New System.Drawing.Point(80, 51)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(472, 24)
        Me.pnlTop.TabIndex = 12
        Me.pnlTop.Text = "PanelControl2"
        '
        'lblTop
        '
        Me.lblTop.Location = New System.Drawing.Point(7, 6)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(265, 16)
        Me.lblTop.TabIndex = 0
        Me.lblTop.Text = "Label1"
        '
        'cmdStart
        '
        Me.cmdStart.Image = CType(resources.GetObject("cmdStart.Image"), System.Drawing.Image)
        Me.cmdStart.Location = New System.Drawing.Point(252, 168)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(60, 26)
        Me.cmdStart.TabIndex = 2
        Me.cmdStart.Text = "&Start"
        '
        'lblLabel3
        '
        Me.lblLabel3.ForeColor = System.Drawing.Color.Blue
        Me.lblLabel3.Location = New System.Drawing.Point(24, 34)
        Me.lblLabel3.Name = "lblLabel3"
        Me.lblLabel3.Size = New System.Drawing.Size(360, 16)
        Me.lblLabel3.TabIndex = 16
        Me.lblLabel3.Text = "Select which Task is more important by clicking the arrow buttons"
        '
        'wizard1
        '
        Me.wizard1.ButtonFlatStyle = System.Windows.Forms.FlatStyle.System
        Me.wizard1.CausesValidation = False
        Me.wizard1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wizard1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.wizard1.Location = New System.Drawing.Point(0, 33)
        Me.wizard1.Name = "wizard1"
        Me.wizard1.Pages.AddRange(New ActiproSoftware.Wizard.WizardPage() {Me.pageStart, Me.pageProcess, Me.pageEnd})
        Me.wizard1.Renderer = windowsClassicWizardRenderer1
        Me.wizard1.Size = New System.Drawing.Size(594, 357)
        Me.wizard1.TabIndex = 1
        '
        'pageStart
        '
        Me.pageStart.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pageStart.BackColor = System.Drawing.Color.White
        Me.pageStart.BackgroundFill = New ActiproSoftware.Drawing.SolidColorBackgroundFill(System.Drawing.Color.White)
        Me.pageStart.Controls.Add(Me.lblLabel8)
        Me.pageStart.Controls.Add(Me.lblLabel7)
        Me.pageStart.Controls.Add(Me.lblLabel2)
        Me.pageStart.Controls.Add(Me.lblLabel1)
        Me.pageStart.Controls.Add(Me.listCurrent)
        Me.pageStart.InteriorPageHeaderBackgroundFill = New ActiproSoftware.Drawing.SolidColorBackgroundFill(System.Drawing.Color.WhiteSmoke)
        Me.pageStart.InteriorPageHeaderImage = CType(resources.GetObject("pageStart.InteriorPageHeaderImage"), System.Drawing.Image)
        Me.pageStart.Location = New System.Drawing.Point(16, 76)
        Me.pageStart.Name = "pageStart"
        Me.pageStart.NextButtonEnabled = ActiproSoftware.Wizard.WizardButtonEnabledDefault.False
        Me.pageStart.PageCaption = "Task Importance Sorting "
        Me.pageStart.PageDescription = "Sort Tasks by thoroughly analyzing the importance of each item against all other " & _
            "items in the current list"
        Me.pageStart.PageTitleBarText = ""
        Me.pageStart.Size = New System.Drawing.Size(562, 226)
        Me.pageStart.TabIndex = 13
        '
        'lblLabel8
        '
        Me.lblLabel8.ForeColor = System.Drawing.Color.Blue
        Me.lblLabel8.Location = New System.Drawing.Point(372, 152)
        Me.lblLabel8.Name = "lblLabel8"
        Me.lblLabel8.Size = New System.Drawing.Size(184, 68)
        Me.lblLabel8.TabIndex = 16
        Me.lblLabel8.Text = "Example: You pick which is more important between the two, Task 1 or Task 2. Then" & _
            " you pick the importance between Task 1 and Task 3...and so on"
        '
        'lblLabel7
        '
        Me.lblLabel7.Location = New System.Drawing.Point(372, 116)
        Me.lblLabel7.Name = "lblLabel7"
        Me.lblLabel7.Size = New System.Drawing.Size(184, 28)
        Me.lblLabel7.TabIndex = 15
        Me.lblLabel7.Text = "Each Task is chosen against all other Tasks."
        '
        'lblLabel2
        '
        Me.lblLabel2.Location = New System.Drawing.Point(372, 64)
        Me.lblLabel2.Name = "lblLabel2"
        Me.lblLabel2.Size = New System.Drawing.Size(184, 56)
        Me.lblLabel2.TabIndex = 14
        Me.lblLabel2.Text = "Nothing will be saved until the analyzing is finished and you are at the last pag" & _
            "e of this wizard."
        '
        'lblLabel1
        '
        Me.lblLabel1.Location = New System.Drawing.Point(372, 8)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(184, 56)
        Me.lblLabel1.TabIndex = 13
        Me.lblLabel1.Text = "To begin thoroughly analyzing the importance of your tasks click the Next button."
        '
        'pageProcess
        '
        Me.pageProcess.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pageProcess.BackColor = System.Drawing.Color.White
        Me.pageProcess.BackgroundFill = New ActiproSoftware.Drawing.SolidColorBackgroundFill(System.Drawing.Color.White)
        Me.pageProcess.Controls.Add(Me.progressBarControl1)
        Me.pageProcess.Controls.Add(Me.cmdStart)
        Me.pageProcess.Controls.Add(Me.lblLabel4)
        Me.pageProcess.Controls.Add(Me.cmdRestart)
        Me.pageProcess.Controls.Add(Me.cmdTop)
        Me.pageProcess.Controls.Add(Me.pnlBottom)
        Me.pageProcess.Controls.Add(Me.lblLabel3)
        Me.pageProcess.Controls.Add(Me.pnlTop)
        Me.pageProcess.Controls.Add(Me.cmdBottom)
        Me.pageProcess.InteriorPageHeaderBackgroundFill = New ActiproSoftware.Drawing.SolidColorBackgroundFill(System.Drawing.Color.WhiteSmoke)
        Me.pageProcess.InteriorPageHeaderImage = CType(resources.GetObject("pageProcess.InteriorPageHeaderImage"), System.Drawing.Image)
        Me.pageProcess.Location = New System.Drawing.Point(16, 76)
        Me.pageProcess.Name = "pageProcess"
        Me.pageProcess.NextButtonEnabled = ActiproSoftware.Wizard.WizardButtonEnabledDefault.True
        Me.pageProcess.PageCaption = "Task Importance Sorting - Analyze Steps"
        Me.pageProcess.PageDescription = "Step through which Task is more important"
        Me.pageProcess.PageTitleBarText = ""
        Me.pageProcess.Size = New System.Drawing.Size(856, 283)
        Me.pageProcess.TabIndex = 0
        '
        'progressBarControl1
        '
        Me.progressBarControl1.Location = New System.Drawing.Point(24, 124)
        Me.progressBarControl1.Name = "progressBarControl1"
        Me.progressBarControl1.Size = New System.Drawing.Size(528, 16)
        Me.progressBarControl1.TabIndex = 19
        Me.progressBarControl1.TabStop = False
        '
        'lblLabel4
        '
        Me.lblLabel4.Location = New System.Drawing.Point(8, 168)
        Me.lblLabel4.Name = "lblLabel4"
        Me.lblLabel4.Size = New System.Drawing.Size(228, 44)
        Me.lblLabel4.TabIndex = 18
        Me.lblLabel4.Text = "Click the Start button to begin the process of analyzing the iimportance among al" & _
            "l your tasks."
        '
        'pageEnd
        '
        Me.pageEnd.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pageEnd.BackColor = System.Drawing.Color.White
        Me.pageEnd.BackgroundFill = New ActiproSoftware.Drawing.SolidColorBackgroundFill(System.Drawing.Color.White)
        Me.pageEnd.Controls.Add(Me.lblLabel6)
        Me.pageEnd.Controls.Add(Me.lblLabel5)
        Me.pageEnd.Controls.Add(Me.listFixed)
        Me.pageEnd.InteriorPageHeaderBackgroundFill = New ActiproSoftware.Drawing.SolidColorBackgroundFill(System.Drawing.Color.WhiteSmoke)
        Me.pageEnd.InteriorPageHeaderImage = CType(resources.GetObject("pageEnd.InteriorPageHeaderImage"), System.Drawing.Image)
        Me.pageEnd.Location = New System.Drawing.Point(16, 76)
        Me.pageEnd.Name = "pageEnd"
        Me.pageEnd.PageCaption = "Task Importance Sorting - Completed"
        Me.pageEnd.PageDescription = "Tasks are ready for saving"
        Me.pageEnd.PageTitleBarText = ""
        Me.pageEnd.Size = New System.Drawing.Size(856, 283)
        Me.pageEnd.TabIndex = 15
        '
        'lblLabel6
        '
        Me.lblLabel6.Location = New System.Drawing.Point(376, 120)
        Me.lblLabel6.Name = "lblLabel6"
        Me.lblLabel6.Size = New System.Drawing.Size(176, 56)
        Me.lblLabel6.TabIndex = 17
        Me.lblLabel6.Text = "Click the Finish button to save the current values for Importance and view the lis" & _
            "t of tasks sorted by Importance value."
        '
        'lblLabel5
        '
        Me.lblLabel5.Location = New System.Drawing.Point(376, 36)
        Me.lblLabel5.Name = "lblLabel5"
        Me.lblLabel5.Size = New System.Drawing.Size(176, 56)
        Me.lblLabel5.TabIndex = 16
        Me.lblLabel5.Text = "Analyzing is finished and the prepared sorting order is ready for saving."
        '
        'TaskSorter
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(594, 390)
        Me.ControlBox = False
        Me.Controls.Add(Me.wizard1)
        Me.Controls.Add(Me.borderControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TaskSorter"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.borderControl1.ResumeLayout(False)
        CType(Me.listCurrent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.listFixed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.pnlTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTop.ResumeLayout(False)
        CType(Me.wizard1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pageStart.ResumeLayout(False)
        Me.pageProcess.ResumeLayout(False)
        CType(Me.progressBarControl1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pageEnd.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
