Partial Class DemoWizard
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

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	Friend WithEvents wizard1 As ActiproSoftware.Wizard.Wizard
	Friend WithEvents borderControl1 As TaskPilot.BorderControl
	Friend WithEvents lblLabel4 As System.Windows.Forms.Label
	Friend WithEvents WizardWelcomePage1 As ActiproSoftware.Wizard.WizardWelcomePage
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents picPictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents picPictureBox2 As System.Windows.Forms.PictureBox
	Friend WithEvents picPictureBox3 As System.Windows.Forms.PictureBox
	Friend WithEvents picPictureBox4 As System.Windows.Forms.PictureBox
	Friend WithEvents WizardPage1 As ActiproSoftware.Wizard.WizardPage
	Friend WithEvents WizardPage2 As ActiproSoftware.Wizard.WizardPage
	Friend WithEvents WizardPage3 As ActiproSoftware.Wizard.WizardPage
	Friend WithEvents WizardPage4 As ActiproSoftware.Wizard.WizardPage
	Friend WithEvents pageOverview As ActiproSoftware.Wizard.WizardPage
	Friend WithEvents WizardPage5 As ActiproSoftware.Wizard.WizardPage
	Friend WithEvents WizardPage6 As ActiproSoftware.Wizard.WizardPage
	Friend WithEvents WizardPage7 As ActiproSoftware.Wizard.WizardPage
	Friend WithEvents WizardPage8 As ActiproSoftware.Wizard.WizardPage
	Friend WithEvents WizardPage9 As ActiproSoftware.Wizard.WizardPage
	Friend WithEvents WizardPage10 As ActiproSoftware.Wizard.WizardPage
	Friend WithEvents WizardPage12 As ActiproSoftware.Wizard.WizardPage
	Friend WithEvents WizardPage13 As ActiproSoftware.Wizard.WizardPage
	Friend WithEvents WizardPage14 As ActiproSoftware.Wizard.WizardPage
	Friend WithEvents WizardPage15 As ActiproSoftware.Wizard.WizardPage
	Friend WithEvents WizardPage16 As ActiproSoftware.Wizard.WizardPage
	Friend WithEvents WizardPage17 As ActiproSoftware.Wizard.WizardPage
	Friend WithEvents pageContextMenu As ActiproSoftware.Wizard.WizardPage
	Friend WithEvents picFinish As System.Windows.Forms.PictureBox

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim renderer As ActiproSoftware.Wizard.WindowsClassicWizardRenderer = New ActiproSoftware.Wizard.WindowsClassicWizardRenderer()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DemoWizard))
		Me.wizard1 = New ActiproSoftware.Wizard.Wizard()
		Me.WizardWelcomePage1 = New ActiproSoftware.Wizard.WizardWelcomePage()
		Me.picPictureBox4 = New System.Windows.Forms.PictureBox()
		Me.picPictureBox2 = New System.Windows.Forms.PictureBox()
		Me.picPictureBox1 = New System.Windows.Forms.PictureBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.picPictureBox3 = New System.Windows.Forms.PictureBox()
		Me.pageOverview = New ActiproSoftware.Wizard.WizardPage()
		Me.WizardPage2 = New ActiproSoftware.Wizard.WizardPage()
		Me.WizardPage3 = New ActiproSoftware.Wizard.WizardPage()
		Me.WizardPage4 = New ActiproSoftware.Wizard.WizardPage()
		Me.WizardPage5 = New ActiproSoftware.Wizard.WizardPage()
		Me.WizardPage6 = New ActiproSoftware.Wizard.WizardPage()
		Me.WizardPage7 = New ActiproSoftware.Wizard.WizardPage()
		Me.WizardPage8 = New ActiproSoftware.Wizard.WizardPage()
		Me.WizardPage9 = New ActiproSoftware.Wizard.WizardPage()
		Me.WizardPage10 = New ActiproSoftware.Wizard.WizardPage()
		Me.WizardPage12 = New ActiproSoftware.Wizard.WizardPage()
		Me.WizardPage13 = New ActiproSoftware.Wizard.WizardPage()
		Me.WizardPage14 = New ActiproSoftware.Wizard.WizardPage()
		Me.WizardPage15 = New ActiproSoftware.Wizard.WizardPage()
		Me.pageContextMenu = New ActiproSoftware.Wizard.WizardPage()
		Me.WizardPage16 = New ActiproSoftware.Wizard.WizardPage()
		Me.WizardPage17 = New ActiproSoftware.Wizard.WizardPage()
		Me.picFinish = New System.Windows.Forms.PictureBox()
		Me.borderControl1 = New TaskPilot.BorderControl()
		Me.lblLabel4 = New System.Windows.Forms.Label()
		Me.WizardPage1 = New ActiproSoftware.Wizard.WizardPage()
		CType(Me.wizard1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.WizardWelcomePage1.SuspendLayout()
		Me.WizardPage17.SuspendLayout()
		Me.borderControl1.SuspendLayout()
		Me.SuspendLayout()
		'
		'wizard1
		'
		Me.wizard1.ButtonFlatStyle = System.Windows.Forms.FlatStyle.System
		Me.wizard1.CancelButtonText = "Close"
		Me.wizard1.CausesValidation = False
		Me.wizard1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.wizard1.HelpButtonTabIndex = 4
		Me.wizard1.Location = New System.Drawing.Point(0, 33)
		Me.wizard1.Name = "wizard1"
		Me.wizard1.Pages.AddRange(New ActiproSoftware.Wizard.WizardPage() {Me.WizardWelcomePage1, Me.pageOverview, Me.WizardPage2, Me.WizardPage3, Me.WizardPage4, Me.WizardPage5, Me.WizardPage6, Me.WizardPage7, Me.WizardPage8, Me.WizardPage9, Me.WizardPage10, Me.WizardPage12, Me.WizardPage13, Me.WizardPage14, Me.WizardPage15, Me.pageContextMenu, Me.WizardPage16, Me.WizardPage17})
		renderer.WizardInteriorPageDefaultBackgroundFill = New ActiproSoftware.Drawing.SolidColorBackgroundFill(System.Drawing.Color.White)
		renderer.WizardInteriorPageHeaderDefaultImage = CType(resources.GetObject("resource.WizardInteriorPageHeaderDefaultImage"), System.Drawing.Image)
		Me.wizard1.Renderer = renderer
		Me.wizard1.Size = New System.Drawing.Size(686, 481)
		Me.wizard1.TabIndex = 0
		'
		'WizardWelcomePage1
		'
		Me.WizardWelcomePage1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardWelcomePage1.BackColor = System.Drawing.SystemColors.Window
		Me.WizardWelcomePage1.Controls.Add(Me.picPictureBox4)
		Me.WizardWelcomePage1.Controls.Add(Me.picPictureBox2)
		Me.WizardWelcomePage1.Controls.Add(Me.picPictureBox1)
		Me.WizardWelcomePage1.Controls.Add(Me.Label2)
		Me.WizardWelcomePage1.Controls.Add(Me.Label1)
		Me.WizardWelcomePage1.Controls.Add(Me.picPictureBox3)
		Me.WizardWelcomePage1.HelpButtonVisible = False
		Me.WizardWelcomePage1.IsInteriorPage = False
		Me.WizardWelcomePage1.Location = New System.Drawing.Point(0, 0)
		Me.WizardWelcomePage1.Name = "WizardWelcomePage1"
		Me.WizardWelcomePage1.PageCaption = ""
		Me.WizardWelcomePage1.PageDescription = ""
		Me.WizardWelcomePage1.Size = New System.Drawing.Size(686, 442)
		Me.WizardWelcomePage1.TabIndex = 13
		Me.WizardWelcomePage1.WatermarkImage = CType(resources.GetObject("WizardWelcomePage1.WatermarkImage"), System.Drawing.Image)
		Me.WizardWelcomePage1.WatermarkImageLocation = New System.Drawing.Point(20, 18)
		Me.WizardWelcomePage1.WatermarkWidth = 80
		'
		'picPictureBox4
		'
		Me.picPictureBox4.Image = CType(resources.GetObject("picPictureBox4.Image"), System.Drawing.Image)
		Me.picPictureBox4.Location = New System.Drawing.Point(92, 368)
		Me.picPictureBox4.Name = "picPictureBox4"
		Me.picPictureBox4.Size = New System.Drawing.Size(147, 56)
		Me.picPictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.picPictureBox4.TabIndex = 6
		Me.picPictureBox4.TabStop = False
		'
		'picPictureBox2
		'
		Me.picPictureBox2.Image = CType(resources.GetObject("picPictureBox2.Image"), System.Drawing.Image)
		Me.picPictureBox2.Location = New System.Drawing.Point(528, 44)
		Me.picPictureBox2.Name = "picPictureBox2"
		Me.picPictureBox2.Size = New System.Drawing.Size(148, 128)
		Me.picPictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.picPictureBox2.TabIndex = 4
		Me.picPictureBox2.TabStop = False
		'
		'picPictureBox1
		'
		Me.picPictureBox1.Image = CType(resources.GetObject("picPictureBox1.Image"), System.Drawing.Image)
		Me.picPictureBox1.Location = New System.Drawing.Point(536, 180)
		Me.picPictureBox1.Name = "picPictureBox1"
		Me.picPictureBox1.Size = New System.Drawing.Size(149, 146)
		Me.picPictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.picPictureBox1.TabIndex = 3
		Me.picPictureBox1.TabStop = False
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(112, 28)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(440, 32)
		Me.Label2.TabIndex = 1
		Me.Label2.Text = "This Demo Wizard will walk you through a quick setup of your TaskPilot applicati" & _
			"on as well as how to begin using this application with ease."
		'
		'Label1
		'
		Me.Label1.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold)
		Me.Label1.Location = New System.Drawing.Point(84, 4)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(309, 28)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Welcome to the TaskPilot Demo"
		'
		'picPictureBox3
		'
		Me.picPictureBox3.Image = CType(resources.GetObject("picPictureBox3.Image"), System.Drawing.Image)
		Me.picPictureBox3.Location = New System.Drawing.Point(92, 60)
		Me.picPictureBox3.Name = "picPictureBox3"
		Me.picPictureBox3.Size = New System.Drawing.Size(462, 349)
		Me.picPictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.picPictureBox3.TabIndex = 5
		Me.picPictureBox3.TabStop = False
		'
		'pageOverview
		'
		Me.pageOverview.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.pageOverview.BackColor = System.Drawing.Color.White
		Me.pageOverview.HelpButtonVisible = False
		Me.pageOverview.Location = New System.Drawing.Point(16, 76)
		Me.pageOverview.Name = "pageOverview"
		Me.pageOverview.PageCaption = "TaskPilot Overview"
		Me.pageOverview.PageDescription = "General Overview of the TaskPilot application"
		Me.pageOverview.PageTitleBarText = "TaskPilot Overview"
		Me.pageOverview.Size = New System.Drawing.Size(1040, 531)
		Me.pageOverview.TabIndex = 18
		Me.pageOverview.Tag = "Demo01.png"
		'
		'WizardPage2
		'
		Me.WizardPage2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardPage2.BackColor = System.Drawing.Color.White
		Me.WizardPage2.HelpButtonVisible = False
		Me.WizardPage2.Location = New System.Drawing.Point(16, 76)
		Me.WizardPage2.Name = "WizardPage2"
		Me.WizardPage2.PageCaption = "First Things First...Create a Database File"
		Me.WizardPage2.PageDescription = "A database file is the holder for all the Tasks and other information"
		Me.WizardPage2.PageTitleBarText = "Create a Database File"
		Me.WizardPage2.Size = New System.Drawing.Size(1040, 531)
		Me.WizardPage2.TabIndex = 14
		Me.WizardPage2.Tag = "Demo02.png"
		'
		'WizardPage3
		'
		Me.WizardPage3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardPage3.BackColor = System.Drawing.Color.White
		Me.WizardPage3.BackgroundFill = New ActiproSoftware.Drawing.SolidColorBackgroundFill(System.Drawing.Color.White)
		Me.WizardPage3.HelpButtonVisible = False
		Me.WizardPage3.Location = New System.Drawing.Point(16, 76)
		Me.WizardPage3.Name = "WizardPage3"
		Me.WizardPage3.PageCaption = "First Things First...Create a Database File (continued)"
		Me.WizardPage3.PageDescription = "Define the type, name, and location of your database file"
		Me.WizardPage3.PageTitleBarText = "Create Database"
		Me.WizardPage3.Size = New System.Drawing.Size(1040, 531)
		Me.WizardPage3.TabIndex = 16
		Me.WizardPage3.Tag = "Demo03.png"
		'
		'WizardPage4
		'
		Me.WizardPage4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardPage4.BackColor = System.Drawing.Color.White
		Me.WizardPage4.BackgroundFill = New ActiproSoftware.Drawing.SolidColorBackgroundFill(System.Drawing.Color.White)
		Me.WizardPage4.HelpButtonVisible = False
		Me.WizardPage4.Location = New System.Drawing.Point(16, 76)
		Me.WizardPage4.Name = "WizardPage4"
		Me.WizardPage4.PageCaption = "First Things First...Create a Database File (continued)"
		Me.WizardPage4.PageDescription = "Define the name and location of your database file."
		Me.WizardPage4.PageTitleBarText = "Create Database File"
		Me.WizardPage4.Size = New System.Drawing.Size(1040, 531)
		Me.WizardPage4.TabIndex = 17
		Me.WizardPage4.Tag = "Demo04.png"
		'
		'WizardPage5
		'
		Me.WizardPage5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardPage5.BackColor = System.Drawing.Color.White
		Me.WizardPage5.BackgroundFill = New ActiproSoftware.Drawing.SolidColorBackgroundFill(System.Drawing.Color.White)
		Me.WizardPage5.HelpButtonVisible = False
		Me.WizardPage5.Location = New System.Drawing.Point(16, 76)
		Me.WizardPage5.Name = "WizardPage5"
		Me.WizardPage5.PageCaption = "Create a Folder"
		Me.WizardPage5.PageDescription = "Folders are holders for all Tasks and other information"
		Me.WizardPage5.PageTitleBarText = "Create Folder"
		Me.WizardPage5.Size = New System.Drawing.Size(1040, 531)
		Me.WizardPage5.TabIndex = 19
		Me.WizardPage5.Tag = "Demo05.png"
		'
		'WizardPage6
		'
		Me.WizardPage6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardPage6.BackColor = System.Drawing.Color.White
		Me.WizardPage6.BackgroundFill = New ActiproSoftware.Drawing.SolidColorBackgroundFill(System.Drawing.Color.White)
		Me.WizardPage6.HelpButtonVisible = False
		Me.WizardPage6.Location = New System.Drawing.Point(16, 76)
		Me.WizardPage6.Name = "WizardPage6"
		Me.WizardPage6.PageCaption = "Create a Task"
		Me.WizardPage6.PageDescription = "Tasks are the base item in this application. Each Task is defined separately."
		Me.WizardPage6.PageTitleBarText = "Create Task"
		Me.WizardPage6.Size = New System.Drawing.Size(1040, 531)
		Me.WizardPage6.TabIndex = 20
		Me.WizardPage6.Tag = "Demo06.png"
		'
		'WizardPage7
		'
		Me.WizardPage7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardPage7.BackColor = System.Drawing.Color.White
		Me.WizardPage7.BackgroundFill = New ActiproSoftware.Drawing.SolidColorBackgroundFill(System.Drawing.Color.White)
		Me.WizardPage7.HelpButtonVisible = False
		Me.WizardPage7.Location = New System.Drawing.Point(16, 76)
		Me.WizardPage7.Name = "WizardPage7"
		Me.WizardPage7.PageCaption = "New Task Properties"
		Me.WizardPage7.PageDescription = "Filling in the Task properties is easy with the Task Editor popup"
		Me.WizardPage7.PageTitleBarText = "New Task Properties"
		Me.WizardPage7.Size = New System.Drawing.Size(1040, 531)
		Me.WizardPage7.TabIndex = 21
		Me.WizardPage7.Tag = "Demo07.png"
		'
		'WizardPage8
		'
		Me.WizardPage8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardPage8.BackColor = System.Drawing.Color.White
		Me.WizardPage8.BackgroundFill = New ActiproSoftware.Drawing.SolidColorBackgroundFill(System.Drawing.Color.White)
		Me.WizardPage8.HelpButtonVisible = False
		Me.WizardPage8.Location = New System.Drawing.Point(16, 76)
		Me.WizardPage8.Name = "WizardPage8"
		Me.WizardPage8.PageCaption = "Folder Overview - Sorting"
		Me.WizardPage8.PageDescription = "Sorting Folders allows for the folder list to be set as you need"
		Me.WizardPage8.PageTitleBarText = "Folder Overview"
		Me.WizardPage8.Size = New System.Drawing.Size(1040, 531)
		Me.WizardPage8.TabIndex = 22
		Me.WizardPage8.Tag = "Demo08.png"
		'
		'WizardPage9
		'
		Me.WizardPage9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardPage9.BackColor = System.Drawing.Color.White
		Me.WizardPage9.BackgroundFill = New ActiproSoftware.Drawing.SolidColorBackgroundFill(System.Drawing.Color.White)
		Me.WizardPage9.HelpButtonVisible = False
		Me.WizardPage9.Location = New System.Drawing.Point(16, 76)
		Me.WizardPage9.Name = "WizardPage9"
		Me.WizardPage9.PageCaption = "Folder Overview - Outlining"
		Me.WizardPage9.PageDescription = "Outlining of the Folders gives you an organized look and feel to the Folder list " & _
			"layout"
		Me.WizardPage9.PageTitleBarText = "Folder Overview - Outlining"
		Me.WizardPage9.Size = New System.Drawing.Size(1040, 531)
		Me.WizardPage9.TabIndex = 23
		Me.WizardPage9.Tag = "Demo09.png"
		'
		'WizardPage10
		'
		Me.WizardPage10.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardPage10.BackColor = System.Drawing.Color.White
		Me.WizardPage10.BackgroundFill = New ActiproSoftware.Drawing.SolidColorBackgroundFill(System.Drawing.Color.White)
		Me.WizardPage10.HelpButtonVisible = False
		Me.WizardPage10.Location = New System.Drawing.Point(16, 76)
		Me.WizardPage10.Name = "WizardPage10"
		Me.WizardPage10.PageCaption = "Folder Overview - Icons"
		Me.WizardPage10.PageDescription = "Icons can be changed per database as a default as well as per folder."
		Me.WizardPage10.PageTitleBarText = "Folder Overview - Icons"
		Me.WizardPage10.Size = New System.Drawing.Size(1040, 531)
		Me.WizardPage10.TabIndex = 24
		Me.WizardPage10.Tag = "Demo10.png"
		'
		'WizardPage12
		'
		Me.WizardPage12.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardPage12.BackColor = System.Drawing.Color.White
		Me.WizardPage12.BackgroundFill = New ActiproSoftware.Drawing.SolidColorBackgroundFill(System.Drawing.Color.White)
		Me.WizardPage12.HelpButtonVisible = False
		Me.WizardPage12.Location = New System.Drawing.Point(16, 76)
		Me.WizardPage12.Name = "WizardPage12"
		Me.WizardPage12.PageCaption = "Task Overview  (continued)"
		Me.WizardPage12.PageDescription = "Tasks are the base of this application. With Tasks you can set reminders, deadlin" & _
			"es, track percentages, etc."
		Me.WizardPage12.PageTitleBarText = "Task Overview  (continued)"
		Me.WizardPage12.Size = New System.Drawing.Size(1040, 531)
		Me.WizardPage12.TabIndex = 26
		Me.WizardPage12.Tag = "Demo11.png"
		'
		'WizardPage13
		'
		Me.WizardPage13.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardPage13.BackColor = System.Drawing.Color.White
		Me.WizardPage13.BackgroundFill = New ActiproSoftware.Drawing.SolidColorBackgroundFill(System.Drawing.Color.White)
		Me.WizardPage13.HelpButtonVisible = False
		Me.WizardPage13.Location = New System.Drawing.Point(16, 76)
		Me.WizardPage13.Name = "WizardPage13"
		Me.WizardPage13.PageCaption = "Task Overview (continued)"
		Me.WizardPage13.PageDescription = "Tasks are the base of this application. With Tasks you can set reminders, deadlin" & _
			"es, track percentages, etc."
		Me.WizardPage13.PageTitleBarText = "Task Overview (continued)"
		Me.WizardPage13.Size = New System.Drawing.Size(1040, 531)
		Me.WizardPage13.TabIndex = 27
		Me.WizardPage13.Tag = "Demo12.png"
		'
		'WizardPage14
		'
		Me.WizardPage14.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardPage14.BackColor = System.Drawing.Color.White
		Me.WizardPage14.BackgroundFill = New ActiproSoftware.Drawing.SolidColorBackgroundFill(System.Drawing.Color.White)
		Me.WizardPage14.HelpButtonVisible = False
		Me.WizardPage14.Location = New System.Drawing.Point(16, 76)
		Me.WizardPage14.Name = "WizardPage14"
		Me.WizardPage14.PageCaption = "Task Overview (continued)"
		Me.WizardPage14.PageDescription = "Tasks are the base of this application. With Tasks you can set reminders, deadlin" & _
			"es, track percentages, etc."
		Me.WizardPage14.PageTitleBarText = "Task Overview (continued)"
		Me.WizardPage14.Size = New System.Drawing.Size(1040, 531)
		Me.WizardPage14.TabIndex = 28
		Me.WizardPage14.Tag = "Demo13.png"
		'
		'WizardPage15
		'
		Me.WizardPage15.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardPage15.BackColor = System.Drawing.Color.White
		Me.WizardPage15.BackgroundFill = New ActiproSoftware.Drawing.SolidColorBackgroundFill(System.Drawing.Color.White)
		Me.WizardPage15.HelpButtonVisible = False
		Me.WizardPage15.Location = New System.Drawing.Point(16, 76)
		Me.WizardPage15.Name = "WizardPage15"
		Me.WizardPage15.PageCaption = "Task Overview (continued)"
		Me.WizardPage15.PageDescription = "Tasks are the base of this application. With Tasks you can set reminders, deadlin" & _
			"es, track percentages, etc."
		Me.WizardPage15.PageTitleBarText = "Task Overview (continued)"
		Me.WizardPage15.Size = New System.Drawing.Size(1040, 531)
		Me.WizardPage15.TabIndex = 29
		Me.WizardPage15.Tag = "Demo14.png"
		'
		'pageContextMenu
		'
		Me.pageContextMenu.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.pageContextMenu.BackColor = System.Drawing.Color.White
		Me.pageContextMenu.BackgroundFill = New ActiproSoftware.Drawing.SolidColorBackgroundFill(System.Drawing.Color.White)
		Me.pageContextMenu.HelpButtonVisible = False
		Me.pageContextMenu.Location = New System.Drawing.Point(16, 76)
		Me.pageContextMenu.Name = "pageContextMenu"
		Me.pageContextMenu.PageCaption = "Context Menus"
		Me.pageContextMenu.PageDescription = "Context menus provide quick access to common functions"
		Me.pageContextMenu.PageTitleBarText = "Context Menus"
		Me.pageContextMenu.Size = New System.Drawing.Size(1040, 531)
		Me.pageContextMenu.TabIndex = 32
		Me.pageContextMenu.Tag = "Demo15.png"
		'
		'WizardPage16
		'
		Me.WizardPage16.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardPage16.BackColor = System.Drawing.Color.White
		Me.WizardPage16.BackgroundFill = New ActiproSoftware.Drawing.SolidColorBackgroundFill(System.Drawing.Color.White)
		Me.WizardPage16.HelpButtonVisible = False
		Me.WizardPage16.Location = New System.Drawing.Point(16, 76)
		Me.WizardPage16.Name = "WizardPage16"
		Me.WizardPage16.PageCaption = "Support"
		Me.WizardPage16.PageDescription = "Get support for TaskPilot by email or the TaskPilot website"
		Me.WizardPage16.PageTitleBarText = "Support"
		Me.WizardPage16.Size = New System.Drawing.Size(1040, 531)
		Me.WizardPage16.TabIndex = 30
		Me.WizardPage16.Tag = "Demo16.png"
		'
		'WizardPage17
		'
		Me.WizardPage17.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardPage17.BackColor = System.Drawing.SystemColors.Window
		Me.WizardPage17.Controls.Add(Me.picFinish)
		Me.WizardPage17.HelpButtonVisible = False
		Me.WizardPage17.IsInteriorPage = False
		Me.WizardPage17.Location = New System.Drawing.Point(0, 0)
		Me.WizardPage17.Name = "WizardPage17"
		Me.WizardPage17.Size = New System.Drawing.Size(686, 442)
		Me.WizardPage17.TabIndex = 31
		Me.WizardPage17.Tag = "Demo17.png"
		'
		'picFinish
		'
		Me.picFinish.Location = New System.Drawing.Point(-4, -8)
		Me.picFinish.Name = "picFinish"
		Me.picFinish.Size = New System.Drawing.Size(700, 500)
		Me.picFinish.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.picFinish.TabIndex = 0
		Me.picFinish.TabStop = False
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
		Me.borderControl1.ShowCollapseButton = False
		Me.borderControl1.Size = New System.Drawing.Size(686, 33)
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
		Me.lblLabel4.Text = "TaskPilot Demo"
		'
		'WizardPage1
		'
		Me.WizardPage1.Location = New System.Drawing.Point(17, 76)
		Me.WizardPage1.Name = "WizardPage1"
		Me.WizardPage1.Size = New System.Drawing.Size(660, 374)
		Me.WizardPage1.TabIndex = 14
		'
		'DemoWizard
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
		Me.ClientSize = New System.Drawing.Size(686, 514)
		Me.ControlBox = False
		Me.Controls.Add(Me.wizard1)
		Me.Controls.Add(Me.borderControl1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
		Me.LookAndFeel.UseDefaultLookAndFeel = False
		Me.LookAndFeel.UseWindowsXPTheme = False
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "DemoWizard"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		CType(Me.wizard1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.WizardWelcomePage1.ResumeLayout(False)
		Me.WizardPage17.ResumeLayout(False)
		Me.borderControl1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
