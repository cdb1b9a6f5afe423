Partial Class ApplicationOptions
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

    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    Friend WithEvents TreeListColumn1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents chkStartup As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDoubleClickEditing As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkConfirmFolderDelete As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDatabaseOpenOnStartup As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkProcessReminders As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowErrors As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboLookAndFeel As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents chkPerformCompletedTaskActions As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkLineoutText As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSetFontColorGray As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAlternatingColors As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAutoCheckVersion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowSubFolderTasks As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents picPictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents chkFullFolderPath As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkHideNoTaskFolders As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkTaskPercentageCompleted As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowTaskParenthesis As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowUncompleted As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents picPictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents lblLabel3 As System.Windows.Forms.Label
    Friend WithEvents chkDisplayTaskCount As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents colorTaskCount As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents cmdClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdApply As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlGeneral As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlAppearance As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlTasks As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlFormattingTasks As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblLabel4 As System.Windows.Forms.Label
    Friend WithEvents lblLabel9 As System.Windows.Forms.Label
    Friend WithEvents lblLabel10 As System.Windows.Forms.Label
    Friend WithEvents lblLabel12 As System.Windows.Forms.Label
    Friend WithEvents pnlDatabase As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblLabel13 As System.Windows.Forms.Label
    Friend WithEvents pnlFolders As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlAppearanceFolders As DevExpress.XtraEditors.PanelControl
    Friend WithEvents borderTop As BorderControl
    Friend WithEvents borderBottom As BorderControl
    Friend WithEvents lblLabel5 As System.Windows.Forms.Label
    Friend WithEvents listStyles As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents cmdApplyStyle As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents treeListTaskStyles As DevExpress.XtraTreeList.TreeList
    Friend WithEvents TreeListColumn5 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents TreeListColumn6 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents TreeListColumn7 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents pnlPanel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlPanel2 As System.Windows.Forms.Panel
    Friend WithEvents pnlPanel3 As System.Windows.Forms.Panel
    Friend WithEvents chkOverdueTask As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShrink As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlPanel4 As System.Windows.Forms.Panel
    Friend WithEvents pnlPanel5 As System.Windows.Forms.Panel
    Friend WithEvents pnlPanel6 As System.Windows.Forms.Panel
    Friend WithEvents NavBarControl1 As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents navGeneral As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents navGeneralApplication As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents navGeneralDatabase As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents navBehavior As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents navBehaviorFolders As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents navBehaviorTasks As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents navAppearance As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents navAppearanceApplication As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents navAppearanceFolders As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents navAppearanceTasks As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents lblLabel6 As System.Windows.Forms.Label
    Friend WithEvents lblLabel7 As System.Windows.Forms.Label
    Friend WithEvents panelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblLabel11 As System.Windows.Forms.Label
    Friend WithEvents panelControl4 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlPanel7 As System.Windows.Forms.Panel
    Friend WithEvents pnlPanel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkCheckParentTask As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckChildTasks As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlHeader As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblMainHeader As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ApplicationOptions))
        Me.lblLabel1 = New System.Windows.Forms.Label
        Me.TreeListColumn1 = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.chkAutoCheckVersion = New DevExpress.XtraEditors.CheckEdit
        Me.cboLookAndFeel = New DevExpress.XtraEditors.ComboBoxEdit
        Me.chkShowErrors = New DevExpress.XtraEditors.CheckEdit
        Me.chkStartup = New DevExpress.XtraEditors.CheckEdit
        Me.chkPerformCompletedTaskActions = New DevExpress.XtraEditors.CheckEdit
        Me.chkDoubleClickEditing = New DevExpress.XtraEditors.CheckEdit
        Me.chkProcessReminders = New DevExpress.XtraEditors.CheckEdit
        Me.chkLineoutText = New DevExpress.XtraEditors.CheckEdit
        Me.chkSetFontColorGray = New DevExpress.XtraEditors.CheckEdit
        Me.chkAlternatingColors = New DevExpress.XtraEditors.CheckEdit
        Me.chkShowSubFolderTasks = New DevExpress.XtraEditors.CheckEdit
        Me.picPictureBox4 = New System.Windows.Forms.PictureBox
        Me.chkFullFolderPath = New DevExpress.XtraEditors.CheckEdit
        Me.chkConfirmFolderDelete = New DevExpress.XtraEditors.CheckEdit
        Me.chkHideNoTaskFolders = New DevExpress.XtraEditors.CheckEdit
        Me.chkTaskPercentageCompleted = New DevExpress.XtraEditors.CheckEdit
        Me.chkShowTaskParenthesis = New DevExpress.XtraEditors.CheckEdit
        Me.chkShowUncompleted = New DevExpress.XtraEditors.CheckEdit
        Me.picPictureBox3 = New System.Windows.Forms.PictureBox
        Me.lblLabel3 = New System.Windows.Forms.Label
        Me.chkDisplayTaskCount = New DevExpress.XtraEditors.CheckEdit
        Me.colorTaskCount = New DevExpress.XtraEditors.ColorEdit
        Me.chkDatabaseOpenOnStartup = New DevExpress.XtraEditors.CheckEdit
        Me.borderTop = New BorderControl
        Me.cmdClose = New DevExpress.XtraEditors.SimpleButton
        Me.cmdApply = New DevExpress.XtraEditors.SimpleButton
        Me.cmdOK = New DevExpress.XtraEditors.SimpleButton
        Me.borderBottom = New BorderControl
        Me.pnlPanel6 = New System.Windows.Forms.Panel
        Me.pnlPanel5 = New System.Windows.Forms.Panel
        Me.pnlPanel4 = New System.Windows.Forms.Panel
        Me.pnlGeneral = New DevExpress.XtraEditors.PanelControl
        Me.lblLabel4 = New System.Windows.Forms.Label
        Me.pnlAppearance = New DevExpress.XtraEditors.PanelControl
        Me.lblLabel9 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.pnlTasks = New DevExpress.XtraEditors.PanelControl
        Me.pnlPanel8 = New System.Windows.Forms.Panel
        Me.lblLabel10 = New System.Windows.Forms.Label
        Me.chkOverdueTask = New DevExpress.XtraEditors.CheckEdit
        Me.pnlFormattingTasks = New DevExpress.XtraEditors.PanelControl
        Me.pnlPanel2 = New System.Windows.Forms.Panel
        Me.treeListTaskStyles = New DevExpress.XtraTreeList.TreeList
        Me.TreeListColumn5 = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.TreeListColumn6 = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.TreeListColumn7 = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.pnlPanel3 = New System.Windows.Forms.Panel
        Me.pnlPanel7 = New System.Windows.Forms.Panel
        Me.cmdApplyStyle = New DevExpress.XtraEditors.SimpleButton
        Me.listStyles = New DevExpress.XtraEditors.ListBoxControl
        Me.pnlPanel1 = New System.Windows.Forms.Panel
        Me.lblLabel5 = New System.Windows.Forms.Label
        Me.lblLabel12 = New System.Windows.Forms.Label
        Me.pnlDatabase = New DevExpress.XtraEditors.PanelControl
        Me.chkShrink = New DevExpress.XtraEditors.CheckEdit
        Me.lblLabel13 = New System.Windows.Forms.Label
        Me.pnlFolders = New DevExpress.XtraEditors.PanelControl
        Me.panelControl4 = New DevExpress.XtraEditors.PanelControl
        Me.pnlAppearanceFolders = New DevExpress.XtraEditors.PanelControl
        Me.lblLabel7 = New System.Windows.Forms.Label
        Me.NavBarControl1 = New DevExpress.XtraNavBar.NavBarControl
        Me.navGeneral = New DevExpress.XtraNavBar.NavBarGroup
        Me.navGeneralApplication = New DevExpress.XtraNavBar.NavBarItem
        Me.navGeneralDatabase = New DevExpress.XtraNavBar.NavBarItem
        Me.navBehavior = New DevExpress.XtraNavBar.NavBarGroup
        Me.navBehaviorFolders = New DevExpress.XtraNavBar.NavBarItem
        Me.navBehaviorTasks = New DevExpress.XtraNavBar.NavBarItem
        Me.navAppearance = New DevExpress.XtraNavBar.NavBarGroup
        Me.navAppearanceApplication = New DevExpress.XtraNavBar.NavBarItem
        Me.navAppearanceFolders = New DevExpress.XtraNavBar.NavBarItem
        Me.navAppearanceTasks = New DevExpress.XtraNavBar.NavBarItem
        Me.lblLabel6 = New System.Windows.Forms.Label
        Me.panelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.chkCheckChildTasks = New DevExpress.XtraEditors.CheckEdit
        Me.chkCheckParentTask = New DevExpress.XtraEditors.CheckEdit
        Me.lblLabel11 = New System.Windows.Forms.Label
        Me.pnlHeader = New DevExpress.XtraEditors.PanelControl
        Me.lblMainHeader = New System.Windows.Forms.Label
        CType(Me.chkAutoCheckVersion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLookAndFeel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowErrors.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStartup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPerformCompletedTaskActions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDoubleClickEditing.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProcessReminders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLineoutText.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSetFontColorGray.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlternatingColors.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowSubFolderTasks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFullFolderPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkConfirmFolderDelete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHideNoTaskFolders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTaskPercentageCompleted.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowTaskParenthesis.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowUncompleted.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDisplayTaskCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.colorTaskCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDatabaseOpenOnStartup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.borderBottom.SuspendLayout()
        Me.pnlPanel6.SuspendLayout()
        Me.pnlPanel5.SuspendLayout()
        Me.pnlPanel4.SuspendLayout()
        CType(Me.pnlGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGeneral.SuspendLayout()
        CType(Me.pnlAppearance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAppearance.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.pnlTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTasks.SuspendLayout()
        Me.pnlPanel8.SuspendLayout()
        CType(Me.chkOverdueTask.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlFormattingTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFormattingTasks.SuspendLayout()
        Me.pnlPanel2.SuspendLayout()
        CType(Me.treeListTaskStyles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPanel3.SuspendLayout()
        Me.pnlPanel7.SuspendLayout()
        CType(Me.listStyles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPanel1.SuspendLayout()
        CType(Me.pnlDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDatabase.SuspendLayout()
        CType(Me.chkShrink.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlFolders, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFolders.SuspendLayout()
        CType(Me.panelControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelControl4.SuspendLayout()
        CType(Me.pnlAppearanceFolders, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAppearanceFolders.SuspendLayout()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelControl1.SuspendLayout()
        CType(Me.chkCheckChildTasks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckParentTask.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblLabel1
        '
        Me.lblLabel1.AutoSize = True
        Me.lblLabel1.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel1.Location = New System.Drawing.Point(8, 12)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(66, 16)
        Me.lblLabel1.TabIndex = 0
        Me.lblLabel1.Text = "Current Skin"
        '
        'TreeListColumn1
        '
        Me.TreeListColumn1.Name = "TreeListColumn1"
        '
        'chkAutoCheckVersion
        '
        Me.chkAutoCheckVersion.Location = New System.Drawing.Point(8, 64)
        Me.chkAutoCheckVersion.Name = "chkAutoCheckVersion"
        Me.chkAutoCheckVersion.Properties.Caption = "Automatically Check for available update after startup"
        Me.chkAutoCheckVersion.Size = New System.Drawing.Size(316, 19)
        Me.chkAutoCheckVersion.TabIndex = 4
        '
        'cboLookAndFeel
        '
        Me.cboLookAndFeel.EditValue = ""
        Me.cboLookAndFeel.Location = New System.Drawing.Point(80, 8)
        Me.cboLookAndFeel.Name = "cboLookAndFeel"
        Me.cboLookAndFeel.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboLookAndFeel.Properties.Items.AddRange(New Object() {"Caramel", "Asphalt World", "Liquid Sky", "Coffee", "Stardust", "Glass Oceans", "Office XP", "Office 2000", "Windows XP", "Office 2003", "Money Twins"})
        Me.cboLookAndFeel.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboLookAndFeel.Size = New System.Drawing.Size(176, 20)
        Me.cboLookAndFeel.TabIndex = 1
        '
        'chkShowErrors
        '
        Me.chkShowErrors.Location = New System.Drawing.Point(8, 40)
        Me.chkShowErrors.Name = "chkShowErrors"
        Me.chkShowErrors.Properties.Caption = "Show all Error messages"
        Me.chkShowErrors.Size = New System.Drawing.Size(240, 19)
        Me.chkShowErrors.TabIndex = 3
        '
        'chkStartup
        '
        Me.chkStartup.Location = New System.Drawing.Point(8, 16)
        Me.chkStartup.Name = "chkStartup"
        Me.chkStartup.Properties.Caption = "Run application on Windows Startup"
        Me.chkStartup.Size = New System.Drawing.Size(216, 19)
        Me.chkStartup.TabIndex = 2
        '
        'chkPerformCompletedTaskActions
        '
        Me.chkPerformCompletedTaskActions.Location = New System.Drawing.Point(8, 40)
        Me.chkPerformCompletedTaskActions.Name = "chkPerformCompletedTaskActions"
        Me.chkPerformCompletedTaskActions.Properties.Caption = "Perform these actions when Task is checked as Completed"
        Me.chkPerformCompletedTaskActions.Size = New System.Drawing.Size(308, 19)
        Me.chkPerformCompletedTaskActions.TabIndex = 22
        '
        'chkDoubleClickEditing
        '
        Me.chkDoubleClickEditing.Location = New System.Drawing.Point(8, 64)
        Me.chkDoubleClickEditing.Name = "chkDoubleClickEditing"
        Me.chkDoubleClickEditing.Properties.Caption = "Allow editing directly in the Task List"
        Me.chkDoubleClickEditing.Size = New System.Drawing.Size(244, 19)
        Me.chkDoubleClickEditing.TabIndex = 21
        '
        'chkProcessReminders
        '
        Me.chkProcessReminders.Location = New System.Drawing.Point(8, 88)
        Me.chkProcessReminders.Name = "chkProcessReminders"
        Me.chkProcessReminders.Properties.Caption = "Display Task Reminders"
        Me.chkProcessReminders.Size = New System.Drawing.Size(168, 19)
        Me.chkProcessReminders.TabIndex = 0
        '
        'chkLineoutText
        '
        Me.chkLineoutText.Location = New System.Drawing.Point(28, 60)
        Me.chkLineoutText.Name = "chkLineoutText"
        Me.chkLineoutText.Properties.Caption = "Strikeout Row Text"
        Me.chkLineoutText.Size = New System.Drawing.Size(308, 19)
        Me.chkLineoutText.TabIndex = 25
        '
        'chkSetFontColorGray
        '
        Me.chkSetFontColorGray.Location = New System.Drawing.Point(28, 84)
        Me.chkSetFontColorGray.Name = "chkSetFontColorGray"
        Me.chkSetFontColorGray.Properties.Caption = "Set font color gray"
        Me.chkSetFontColorGray.Size = New System.Drawing.Size(308, 19)
        Me.chkSetFontColorGray.TabIndex = 26
        '
        'chkAlternatingColors
        '
        Me.chkAlternatingColors.Location = New System.Drawing.Point(4, 8)
        Me.chkAlternatingColors.Name = "chkAlternatingColors"
        Me.chkAlternatingColors.Properties.Caption = "Alternating Colors"
        Me.chkAlternatingColors.Size = New System.Drawing.Size(156, 19)
        Me.chkAlternatingColors.TabIndex = 20
        '
        'chkShowSubFolderTasks
        '
        Me.chkShowSubFolderTasks.Location = New System.Drawing.Point(8, 40)
        Me.chkShowSubFolderTasks.Name = "chkShowSubFolderTasks"
        Me.chkShowSubFolderTasks.Properties.Caption = "Show all subfolders tasks"
        Me.chkShowSubFolderTasks.Size = New System.Drawing.Size(260, 19)
        Me.chkShowSubFolderTasks.TabIndex = 14
        '
        'picPictureBox4
        '
        Me.picPictureBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picPictureBox4.Image = CType(resources.GetObject("picPictureBox4.Image"), System.Drawing.Image)
        Me.picPictureBox4.Location = New System.Drawing.Point(8, 8)
        Me.picPictureBox4.Name = "picPictureBox4"
        Me.picPictureBox4.Size = New System.Drawing.Size(343, 39)
        Me.picPictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picPictureBox4.TabIndex = 13
        Me.picPictureBox4.TabStop = False
        '
        'chkFullFolderPath
        '
        Me.chkFullFolderPath.Location = New System.Drawing.Point(20, 56)
        Me.chkFullFolderPath.Name = "chkFullFolderPath"
        Me.chkFullFolderPath.Properties.Caption = "Show full Folder path"
        Me.chkFullFolderPath.Size = New System.Drawing.Size(224, 19)
        Me.chkFullFolderPath.TabIndex = 12
        '
        'chkConfirmFolderDelete
        '
        Me.chkConfirmFolderDelete.Location = New System.Drawing.Point(8, 16)
        Me.chkConfirmFolderDelete.Name = "chkConfirmFolderDelete"
        Me.chkConfirmFolderDelete.Properties.Caption = "Confirm before deleting Folder"
        Me.chkConfirmFolderDelete.Size = New System.Drawing.Size(208, 19)
        Me.chkConfirmFolderDelete.TabIndex = 11
        '
        'chkHideNoTaskFolders
        '
        Me.chkHideNoTaskFolders.Location = New System.Drawing.Point(52, 298)
        Me.chkHideNoTaskFolders.Name = "chkHideNoTaskFolders"
        Me.chkHideNoTaskFolders.Properties.Caption = "Do not show numbers when Folder has no Tasks"
        Me.chkHideNoTaskFolders.Size = New System.Drawing.Size(280, 19)
        Me.chkHideNoTaskFolders.TabIndex = 7
        '
        'chkTaskPercentageCompleted
        '
        Me.chkTaskPercentageCompleted.Location = New System.Drawing.Point(52, 270)
        Me.chkTaskPercentageCompleted.Name = "chkTaskPercentageCompleted"
        Me.chkTaskPercentageCompleted.Properties.Caption = "Display percentage completed"
        Me.chkTaskPercentageCompleted.Size = New System.Drawing.Size(256, 19)
        Me.chkTaskPercentageCompleted.TabIndex = 6
        '
        'chkShowTaskParenthesis
        '
        Me.chkShowTaskParenthesis.Location = New System.Drawing.Point(52, 242)
        Me.chkShowTaskParenthesis.Name = "chkShowTaskParenthesis"
        Me.chkShowTaskParenthesis.Properties.Caption = "Display values in parenthesis"
        Me.chkShowTaskParenthesis.Size = New System.Drawing.Size(212, 19)
        Me.chkShowTaskParenthesis.TabIndex = 5
        '
        'chkShowUncompleted
        '
        Me.chkShowUncompleted.Location = New System.Drawing.Point(52, 214)
        Me.chkShowUncompleted.Name = "chkShowUncompleted"
        Me.chkShowUncompleted.Properties.Caption = "Show Quantity Uncompleted"
        Me.chkShowUncompleted.Size = New System.Drawing.Size(224, 19)
        Me.chkShowUncompleted.TabIndex = 4
        '
        'picPictureBox3
        '
        Me.picPictureBox3.Image = CType(resources.GetObject("picPictureBox3.Image"), System.Drawing.Image)
        Me.picPictureBox3.Location = New System.Drawing.Point(8, 14)
        Me.picPictureBox3.Name = "picPictureBox3"
        Me.picPictureBox3.Size = New System.Drawing.Size(234, 130)
        Me.picPictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picPictureBox3.TabIndex = 3
        Me.picPictureBox3.TabStop = False
        '
        'lblLabel3
        '
        Me.lblLabel3.AutoSize = True
        Me.lblLabel3.Location = New System.Drawing.Point(56, 186)
        Me.lblLabel3.Name = "lblLabel3"
        Me.lblLabel3.Size = New System.Drawing.Size(58, 16)
        Me.lblLabel3.TabIndex = 2
        Me.lblLabel3.Text = "Label color"
        '
        'chkDisplayTaskCount
        '
        Me.chkDisplayTaskCount.Location = New System.Drawing.Point(28, 154)
        Me.chkDisplayTaskCount.Name = "chkDisplayTaskCount"
        Me.chkDisplayTaskCount.Properties.Caption = "Display Task Summary"
        Me.chkDisplayTaskCount.Size = New System.Drawing.Size(184, 19)
        Me.chkDisplayTaskCount.TabIndex = 0
        '
        'colorTaskCount
        '
        Me.colorTaskCount.EditValue = System.Drawing.Color.Empty
        Me.colorTaskCount.Location = New System.Drawing.Point(120, 182)
        Me.colorTaskCount.Name = "colorTaskCount"
        Me.colorTaskCount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.colorTaskCount.Size = New System.Drawing.Size(160, 20)
        Me.colorTaskCount.TabIndex = 1
        '
        'chkDatabaseOpenOnStartup
        '
        Me.chkDatabaseOpenOnStartup.Location = New System.Drawing.Point(8, 16)
        Me.chkDatabaseOpenOnStartup.Name = "chkDatabaseOpenOnStartup"
        Me.chkDatabaseOpenOnStartup.Properties.Caption = "Open last used database on application startup"
        Me.chkDatabaseOpenOnStartup.Size = New System.Drawing.Size(264, 19)
        Me.chkDatabaseOpenOnStartup.TabIndex = 15
        '
        'borderTop
        '
        Me.borderTop.BorderColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.borderTop.BorderStyle = BorderControlBorderStyle.Border
        Me.borderTop.CaptionLocation = New System.Drawing.Point(170, 5)
        Me.borderTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.borderTop.DragFormByHeader = True
        Me.borderTop.EnterKeyTabsNextControl = True
        Me.borderTop.HeaderBackColor = System.Drawing.Color.White
        Me.borderTop.HeaderFont = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.borderTop.HeaderGradientColor1 = System.Drawing.Color.White
        Me.borderTop.HeaderGradientColor2 = System.Drawing.Color.White
        Me.borderTop.HeaderImage = CType(resources.GetObject("borderTop.HeaderImage"), System.Drawing.Image)
        Me.borderTop.HeaderImageLocation = New System.Drawing.Point(3, -4)
        Me.borderTop.Location = New System.Drawing.Point(0, 0)
        Me.borderTop.Name = "borderTop"
        Me.borderTop.RoundCorners = RoundCorners.None
        Me.borderTop.ShowCollapseButton = False
        Me.borderTop.Size = New System.Drawing.Size(1066, 33)
        Me.borderTop.TabIndex = 21
        Me.borderTop.Text = "TaskPilot Pro Options"
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(8, 4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(72, 24)
        Me.cmdClose.TabIndex = 22
        Me.cmdClose.Text = "Cancel"
        '
        'cmdApply
        '
        Me.cmdApply.Location = New System.Drawing.Point(8, 4)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(72, 24)
        Me.cmdApply.TabIndex = 23
        Me.cmdApply.Text = "&Apply"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(8, 4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(72, 24)
        Me.cmdOK.TabIndex = 24
        Me.cmdOK.Text = "OK"
        '
        'borderBottom
        '
        Me.borderBottom.BorderColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.borderBottom.BorderStyle = BorderControlBorderStyle.Border
        Me.borderBottom.CaptionLocation = New System.Drawing.Point(120, 5)
        Me.borderBottom.Controls.Add(Me.pnlPanel6)
        Me.borderBottom.Controls.Add(Me.pnlPanel5)
        Me.borderBottom.Controls.Add(Me.pnlPanel4)
        Me.borderBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.borderBottom.EnterKeyTabsNextControl = True
        Me.borderBottom.HeaderBackColor = System.Drawing.Color.White
        Me.borderBottom.HeaderFont = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.borderBottom.HeaderGradientColor1 = System.Drawing.Color.White
        Me.borderBottom.HeaderGradientColor2 = System.Drawing.Color.White
        Me.borderBottom.HeaderImageLocation = New System.Drawing.Point(3, -4)
        Me.borderBottom.Location = New System.Drawing.Point(0, 497)
        Me.borderBottom.Name = "borderBottom"
        Me.borderBottom.RoundCorners = RoundCorners.None
        Me.borderBottom.ShowCollapseButton = False
        Me.borderBottom.Size = New System.Drawing.Size(1066, 33)
        Me.borderBottom.TabIndex = 26
        '
        'pnlPanel6
        '
        Me.pnlPanel6.BackColor = System.Drawing.Color.Transparent
        Me.pnlPanel6.Controls.Add(Me.cmdOK)
        Me.pnlPanel6.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlPanel6.Location = New System.Drawing.Point(814, 0)
        Me.pnlPanel6.Name = "pnlPanel6"
        Me.pnlPanel6.Size = New System.Drawing.Size(84, 33)
        Me.pnlPanel6.TabIndex = 27
        '
        'pnlPanel5
        '
        Me.pnlPanel5.BackColor = System.Drawing.Color.Transparent
        Me.pnlPanel5.Controls.Add(Me.cmdClose)
        Me.pnlPanel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlPanel5.Location = New System.Drawing.Point(898, 0)
        Me.pnlPanel5.Name = "pnlPanel5"
        Me.pnlPanel5.Size = New System.Drawing.Size(84, 33)
        Me.pnlPanel5.TabIndex = 26
        '
        'pnlPanel4
        '
        Me.pnlPanel4.BackColor = System.Drawing.Color.Transparent
        Me.pnlPanel4.Controls.Add(Me.cmdApply)
        Me.pnlPanel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlPanel4.Location = New System.Drawing.Point(982, 0)
        Me.pnlPanel4.Name = "pnlPanel4"
        Me.pnlPanel4.Size = New System.Drawing.Size(84, 33)
        Me.pnlPanel4.TabIndex = 25
        '
        'pnlGeneral
        '
        Me.pnlGeneral.Controls.Add(Me.chkAutoCheckVersion)
        Me.pnlGeneral.Controls.Add(Me.chkShowErrors)
        Me.pnlGeneral.Controls.Add(Me.chkStartup)
        Me.pnlGeneral.Controls.Add(Me.lblLabel4)
        Me.pnlGeneral.Location = New System.Drawing.Point(152, 76)
        Me.pnlGeneral.Name = "pnlGeneral"
        Me.pnlGeneral.Size = New System.Drawing.Size(536, 40)
        Me.pnlGeneral.TabIndex = 27
        Me.pnlGeneral.Tag = "General.Application"
        Me.pnlGeneral.Text = "PanelControl2"
        '
        'lblLabel4
        '
        Me.lblLabel4.AutoSize = True
        Me.lblLabel4.ForeColor = System.Drawing.Color.Red
        Me.lblLabel4.Location = New System.Drawing.Point(8, 4)
        Me.lblLabel4.Name = "lblLabel4"
        Me.lblLabel4.Size = New System.Drawing.Size(101, 16)
        Me.lblLabel4.TabIndex = 32
        Me.lblLabel4.Text = "General.Application"
        Me.lblLabel4.Visible = False
        '
        'pnlAppearance
        '
        Me.pnlAppearance.Controls.Add(Me.lblLabel9)
        Me.pnlAppearance.Controls.Add(Me.Panel2)
        Me.pnlAppearance.Location = New System.Drawing.Point(160, 320)
        Me.pnlAppearance.Name = "pnlAppearance"
        Me.pnlAppearance.Size = New System.Drawing.Size(540, 52)
        Me.pnlAppearance.TabIndex = 28
        Me.pnlAppearance.Tag = "Appearance.Application"
        Me.pnlAppearance.Text = "PanelControl2"
        Me.pnlAppearance.Visible = False
        '
        'lblLabel9
        '
        Me.lblLabel9.AutoSize = True
        Me.lblLabel9.ForeColor = System.Drawing.Color.Red
        Me.lblLabel9.Location = New System.Drawing.Point(4, 2)
        Me.lblLabel9.Name = "lblLabel9"
        Me.lblLabel9.Size = New System.Drawing.Size(121, 16)
        Me.lblLabel9.TabIndex = 34
        Me.lblLabel9.Text = "Appearance.Application"
        Me.lblLabel9.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cboLookAndFeel)
        Me.Panel2.Controls.Add(Me.lblLabel1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(2, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(536, 38)
        Me.Panel2.TabIndex = 35
        '
        'pnlTasks
        '
        Me.pnlTasks.Controls.Add(Me.pnlPanel8)
        Me.pnlTasks.Controls.Add(Me.pnlFormattingTasks)
        Me.pnlTasks.Location = New System.Drawing.Point(164, 172)
        Me.pnlTasks.Name = "pnlTasks"
        Me.pnlTasks.Size = New System.Drawing.Size(516, 24)
        Me.pnlTasks.TabIndex = 29
        Me.pnlTasks.Tag = "Appearance.Tasks"
        Me.pnlTasks.Text = "PanelControl2"
        Me.pnlTasks.Visible = False
        '
        'pnlPanel8
        '
        Me.pnlPanel8.Controls.Add(Me.lblLabel10)
        Me.pnlPanel8.Controls.Add(Me.chkPerformCompletedTaskActions)
        Me.pnlPanel8.Controls.Add(Me.chkLineoutText)
        Me.pnlPanel8.Controls.Add(Me.chkSetFontColorGray)
        Me.pnlPanel8.Controls.Add(Me.chkOverdueTask)
        Me.pnlPanel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPanel8.Location = New System.Drawing.Point(2, 2)
        Me.pnlPanel8.Name = "pnlPanel8"
        Me.pnlPanel8.Size = New System.Drawing.Size(512, 110)
        Me.pnlPanel8.TabIndex = 36
        '
        'lblLabel10
        '
        Me.lblLabel10.AutoSize = True
        Me.lblLabel10.ForeColor = System.Drawing.Color.Red
        Me.lblLabel10.Location = New System.Drawing.Point(4, 4)
        Me.lblLabel10.Name = "lblLabel10"
        Me.lblLabel10.Size = New System.Drawing.Size(95, 16)
        Me.lblLabel10.TabIndex = 35
        Me.lblLabel10.Text = "Appearance.Tasks"
        Me.lblLabel10.Visible = False
        '
        'chkOverdueTask
        '
        Me.chkOverdueTask.Location = New System.Drawing.Point(8, 16)
        Me.chkOverdueTask.Name = "chkOverdueTask"
        Me.chkOverdueTask.Properties.Caption = "Change Font color to Red for overdue Tasks"
        Me.chkOverdueTask.Size = New System.Drawing.Size(324, 19)
        Me.chkOverdueTask.TabIndex = 27
        '
        'pnlFormattingTasks
        '
        Me.pnlFormattingTasks.Controls.Add(Me.pnlPanel2)
        Me.pnlFormattingTasks.Controls.Add(Me.listStyles)
        Me.pnlFormattingTasks.Controls.Add(Me.pnlPanel1)
        Me.pnlFormattingTasks.Location = New System.Drawing.Point(20, 136)
        Me.pnlFormattingTasks.Name = "pnlFormattingTasks"
        Me.pnlFormattingTasks.Size = New System.Drawing.Size(372, 160)
        Me.pnlFormattingTasks.TabIndex = 30
        Me.pnlFormattingTasks.Tag = ""
        Me.pnlFormattingTasks.Text = "PanelControl2"
        '
        'pnlPanel2
        '
        Me.pnlPanel2.Controls.Add(Me.treeListTaskStyles)
        Me.pnlPanel2.Controls.Add(Me.pnlPanel3)
        Me.pnlPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPanel2.Location = New System.Drawing.Point(135, 22)
        Me.pnlPanel2.Name = "pnlPanel2"
        Me.pnlPanel2.Size = New System.Drawing.Size(235, 136)
        Me.pnlPanel2.TabIndex = 22
        '
        'treeListTaskStyles
        '
        Me.treeListTaskStyles.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TreeListColumn5, Me.TreeListColumn6, Me.TreeListColumn7})
        Me.treeListTaskStyles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeListTaskStyles.Location = New System.Drawing.Point(0, 0)
        Me.treeListTaskStyles.Name = "treeListTaskStyles"
        Me.treeListTaskStyles.BeginUnboundLoad()
        Me.treeListTaskStyles.AppendNode(New Object() {"Get car washed", Nothing, "High"}, -1)
        Me.treeListTaskStyles.AppendNode(New Object() {"Buy soap", Nothing, Nothing}, 0)
        Me.treeListTaskStyles.AppendNode(New Object() {"Fix Door", "2/12/2005", Nothing}, -1)
        Me.treeListTaskStyles.AppendNode(New Object() {"Send flowers", Nothing, "High"}, -1)
        Me.treeListTaskStyles.AppendNode(New Object() {"Find flourist", Nothing, Nothing}, 3)
        Me.treeListTaskStyles.EndUnboundLoad()
        Me.treeListTaskStyles.Size = New System.Drawing.Size(235, 104)
        Me.treeListTaskStyles.TabIndex = 3
        '
        'TreeListColumn5
        '
        Me.TreeListColumn5.Caption = "Subject"
        Me.TreeListColumn5.FieldName = "Subject"
        Me.TreeListColumn5.Name = "TreeListColumn5"
        Me.TreeListColumn5.VisibleIndex = 0
        '
        'TreeListColumn6
        '
        Me.TreeListColumn6.Caption = "Due Date"
        Me.TreeListColumn6.FieldName = "Due Date"
        Me.TreeListColumn6.Name = "TreeListColumn6"
        Me.TreeListColumn6.VisibleIndex = 1
        '
        'TreeListColumn7
        '
        Me.TreeListColumn7.Caption = "Priority"
        Me.TreeListColumn7.FieldName = "Priority"
        Me.TreeListColumn7.Name = "TreeListColumn7"
        Me.TreeListColumn7.VisibleIndex = 2
        '
        'pnlPanel3
        '
        Me.pnlPanel3.Controls.Add(Me.pnlPanel7)
        Me.pnlPanel3.Controls.Add(Me.chkAlternatingColors)
        Me.pnlPanel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPanel3.Location = New System.Drawing.Point(0, 104)
        Me.pnlPanel3.Name = "pnlPanel3"
        Me.pnlPanel3.Size = New System.Drawing.Size(235, 32)
        Me.pnlPanel3.TabIndex = 0
        '
        'pnlPanel7
        '
        Me.pnlPanel7.Controls.Add(Me.cmdApplyStyle)
        Me.pnlPanel7.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlPanel7.Location = New System.Drawing.Point(119, 0)
        Me.pnlPanel7.Name = "pnlPanel7"
        Me.pnlPanel7.Size = New System.Drawing.Size(116, 32)
        Me.pnlPanel7.TabIndex = 21
        '
        'cmdApplyStyle
        '
        Me.cmdApplyStyle.Location = New System.Drawing.Point(44, 4)
        Me.cmdApplyStyle.Name = "cmdApplyStyle"
        Me.cmdApplyStyle.Size = New System.Drawing.Size(64, 23)
        Me.cmdApplyStyle.TabIndex = 2
        Me.cmdApplyStyle.Text = "Apply"
        '
        'listStyles
        '
        Me.listStyles.Dock = System.Windows.Forms.DockStyle.Left
        Me.listStyles.ItemHeight = 16
        Me.listStyles.Location = New System.Drawing.Point(2, 22)
        Me.listStyles.Name = "listStyles"
        Me.listStyles.Size = New System.Drawing.Size(133, 136)
        Me.listStyles.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.listStyles.TabIndex = 1
        '
        'pnlPanel1
        '
        Me.pnlPanel1.Controls.Add(Me.lblLabel5)
        Me.pnlPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPanel1.Location = New System.Drawing.Point(2, 2)
        Me.pnlPanel1.Name = "pnlPanel1"
        Me.pnlPanel1.Size = New System.Drawing.Size(368, 20)
        Me.pnlPanel1.TabIndex = 21
        '
        'lblLabel5
        '
        Me.lblLabel5.Location = New System.Drawing.Point(4, 4)
        Me.lblLabel5.Name = "lblLabel5"
        Me.lblLabel5.Size = New System.Drawing.Size(116, 16)
        Me.lblLabel5.TabIndex = 0
        Me.lblLabel5.Text = "Styles"
        '
        'lblLabel12
        '
        Me.lblLabel12.ForeColor = System.Drawing.Color.Red
        Me.lblLabel12.Location = New System.Drawing.Point(8, 0)
        Me.lblLabel12.Name = "lblLabel12"
        Me.lblLabel12.Size = New System.Drawing.Size(104, 16)
        Me.lblLabel12.TabIndex = 37
        Me.lblLabel12.Text = "General.Database"
        Me.lblLabel12.Visible = False
        '
        'pnlDatabase
        '
        Me.pnlDatabase.Controls.Add(Me.chkShrink)
        Me.pnlDatabase.Controls.Add(Me.chkDatabaseOpenOnStartup)
        Me.pnlDatabase.Controls.Add(Me.lblLabel12)
        Me.pnlDatabase.Location = New System.Drawing.Point(156, 132)
        Me.pnlDatabase.Name = "pnlDatabase"
        Me.pnlDatabase.Size = New System.Drawing.Size(532, 24)
        Me.pnlDatabase.TabIndex = 38
        Me.pnlDatabase.Tag = "General.Database"
        Me.pnlDatabase.Text = "PanelControl2"
        Me.pnlDatabase.Visible = False
        '
        'chkShrink
        '
        Me.chkShrink.Location = New System.Drawing.Point(8, 40)
        Me.chkShrink.Name = "chkShrink"
        Me.chkShrink.Properties.Caption = "Shrink database when closing application or database"
        Me.chkShrink.Size = New System.Drawing.Size(296, 19)
        Me.chkShrink.TabIndex = 16
        '
        'lblLabel13
        '
        Me.lblLabel13.AutoSize = True
        Me.lblLabel13.ForeColor = System.Drawing.Color.Red
        Me.lblLabel13.Location = New System.Drawing.Point(4, 4)
        Me.lblLabel13.Name = "lblLabel13"
        Me.lblLabel13.Size = New System.Drawing.Size(87, 16)
        Me.lblLabel13.TabIndex = 39
        Me.lblLabel13.Text = "Behavior.Folders"
        Me.lblLabel13.Visible = False
        '
        'pnlFolders
        '
        Me.pnlFolders.Controls.Add(Me.panelControl4)
        Me.pnlFolders.Controls.Add(Me.chkConfirmFolderDelete)
        Me.pnlFolders.Controls.Add(Me.chkShowSubFolderTasks)
        Me.pnlFolders.Controls.Add(Me.lblLabel13)
        Me.pnlFolders.Location = New System.Drawing.Point(160, 248)
        Me.pnlFolders.Name = "pnlFolders"
        Me.pnlFolders.Size = New System.Drawing.Size(540, 36)
        Me.pnlFolders.TabIndex = 40
        Me.pnlFolders.Tag = "Behavior.Folders"
        Me.pnlFolders.Text = "PanelControl2"
        Me.pnlFolders.Visible = False
        '
        'panelControl4
        '
        Me.panelControl4.Controls.Add(Me.picPictureBox4)
        Me.panelControl4.Controls.Add(Me.chkFullFolderPath)
        Me.panelControl4.Location = New System.Drawing.Point(8, 64)
        Me.panelControl4.Name = "panelControl4"
        Me.panelControl4.Size = New System.Drawing.Size(360, 80)
        Me.panelControl4.TabIndex = 40
        Me.panelControl4.Text = "PanelControl4"
        '
        'pnlAppearanceFolders
        '
        Me.pnlAppearanceFolders.Controls.Add(Me.lblLabel7)
        Me.pnlAppearanceFolders.Controls.Add(Me.chkHideNoTaskFolders)
        Me.pnlAppearanceFolders.Controls.Add(Me.chkTaskPercentageCompleted)
        Me.pnlAppearanceFolders.Controls.Add(Me.chkShowTaskParenthesis)
        Me.pnlAppearanceFolders.Controls.Add(Me.chkShowUncompleted)
        Me.pnlAppearanceFolders.Controls.Add(Me.picPictureBox3)
        Me.pnlAppearanceFolders.Controls.Add(Me.lblLabel3)
        Me.pnlAppearanceFolders.Controls.Add(Me.chkDisplayTaskCount)
        Me.pnlAppearanceFolders.Controls.Add(Me.colorTaskCount)
        Me.pnlAppearanceFolders.Location = New System.Drawing.Point(176, 404)
        Me.pnlAppearanceFolders.Name = "pnlAppearanceFolders"
        Me.pnlAppearanceFolders.Size = New System.Drawing.Size(516, 28)
        Me.pnlAppearanceFolders.TabIndex = 41
        Me.pnlAppearanceFolders.Tag = "Appearance.Folders"
        Me.pnlAppearanceFolders.Visible = False
        '
        'lblLabel7
        '
        Me.lblLabel7.AutoSize = True
        Me.lblLabel7.ForeColor = System.Drawing.Color.Red
        Me.lblLabel7.Location = New System.Drawing.Point(8, 4)
        Me.lblLabel7.Name = "lblLabel7"
        Me.lblLabel7.Size = New System.Drawing.Size(102, 16)
        Me.lblLabel7.TabIndex = 34
        Me.lblLabel7.Text = "Appearance.Folders"
        Me.lblLabel7.Visible = False
        '
        'NavBarControl1
        '
        Me.NavBarControl1.ActiveGroup = Me.navGeneral
        Me.NavBarControl1.AllowDrop = True
        Me.NavBarControl1.AllowSelectedLink = True
        Me.NavBarControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.NavBarControl1.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.navGeneral, Me.navBehavior, Me.navAppearance})
        Me.NavBarControl1.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.navGeneralApplication, Me.navGeneralDatabase, Me.navBehaviorFolders, Me.navBehaviorTasks, Me.navAppearanceApplication, Me.navAppearanceFolders, Me.navAppearanceTasks})
        Me.NavBarControl1.Location = New System.Drawing.Point(0, 33)
        Me.NavBarControl1.Name = "NavBarControl1"
        Me.NavBarControl1.Size = New System.Drawing.Size(120, 464)
        Me.NavBarControl1.TabIndex = 46
        Me.NavBarControl1.Text = "NavBarControl1"
        '
        'navGeneral
        '
        Me.navGeneral.Caption = "General"
        Me.navGeneral.Expanded = True
        Me.navGeneral.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.SmallIconsText
        Me.navGeneral.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.navGeneralApplication), New DevExpress.XtraNavBar.NavBarItemLink(Me.navGeneralDatabase)})
        Me.navGeneral.Name = "navGeneral"
        Me.navGeneral.SelectedLinkIndex = 0
        '
        'navGeneralApplication
        '
        Me.navGeneralApplication.Caption = "Application"
        Me.navGeneralApplication.LargeImageIndex = 0
        Me.navGeneralApplication.Name = "navGeneralApplication"
        Me.navGeneralApplication.SmallImage = CType(resources.GetObject("navGeneralApplication.SmallImage"), System.Drawing.Image)
        Me.navGeneralApplication.Tag = "General.Application"
        '
        'navGeneralDatabase
        '
        Me.navGeneralDatabase.Caption = "Database"
        Me.navGeneralDatabase.Name = "navGeneralDatabase"
        Me.navGeneralDatabase.SmallImage = CType(resources.GetObject("navGeneralDatabase.SmallImage"), System.Drawing.Image)
        Me.navGeneralDatabase.Tag = "General.Database"
        '
        'navBehavior
        '
        Me.navBehavior.Caption = "Behavior"
        Me.navBehavior.Expanded = True
        Me.navBehavior.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.SmallIconsText
        Me.navBehavior.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.navBehaviorFolders), New DevExpress.XtraNavBar.NavBarItemLink(Me.navBehaviorTasks)})
        Me.navBehavior.Name = "navBehavior"
        '
        'navBehaviorFolders
        '
        Me.navBehaviorFolders.Caption = "Folders"
        Me.navBehaviorFolders.Name = "navBehaviorFolders"
        Me.navBehaviorFolders.SmallImage = CType(resources.GetObject("navBehaviorFolders.SmallImage"), System.Drawing.Image)
        Me.navBehaviorFolders.Tag = "Behavior.Folders"
        '
        'navBehaviorTasks
        '
        Me.navBehaviorTasks.Caption = "Tasks"
        Me.navBehaviorTasks.Name = "navBehaviorTasks"
        Me.navBehaviorTasks.SmallImage = CType(resources.GetObject("navBehaviorTasks.SmallImage"), System.Drawing.Image)
        Me.navBehaviorTasks.Tag = "Behavior.Tasks"
        '
        'navAppearance
        '
        Me.navAppearance.Caption = "Appearance"
        Me.navAppearance.Expanded = True
        Me.navAppearance.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.SmallIconsText
        Me.navAppearance.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.navAppearanceApplication), New DevExpress.XtraNavBar.NavBarItemLink(Me.navAppearanceFolders), New DevExpress.XtraNavBar.NavBarItemLink(Me.navAppearanceTasks)})
        Me.navAppearance.Name = "navAppearance"
        '
        'navAppearanceApplication
        '
        Me.navAppearanceApplication.Caption = "Application"
        Me.navAppearanceApplication.Name = "navAppearanceApplication"
        Me.navAppearanceApplication.SmallImage = CType(resources.GetObject("navAppearanceApplication.SmallImage"), System.Drawing.Image)
        Me.navAppearanceApplication.Tag = "Appearance.Application"
        '
        'navAppearanceFolders
        '
        Me.navAppearanceFolders.Caption = "Folders"
        Me.navAppearanceFolders.Name = "navAppearanceFolders"
        Me.navAppearanceFolders.SmallImage = CType(resources.GetObject("navAppearanceFolders.SmallImage"), System.Drawing.Image)
        Me.navAppearanceFolders.Tag = "Appearance.Folders"
        '
        'navAppearanceTasks
        '
        Me.navAppearanceTasks.Caption = "Tasks"
        Me.navAppearanceTasks.Name = "navAppearanceTasks"
        Me.navAppearanceTasks.SmallImage = CType(resources.GetObject("navAppearanceTasks.SmallImage"), System.Drawing.Image)
        Me.navAppearanceTasks.Tag = "Appearance.Tasks"
        '
        'lblLabel6
        '
        Me.lblLabel6.AutoSize = True
        Me.lblLabel6.ForeColor = System.Drawing.Color.Red
        Me.lblLabel6.Location = New System.Drawing.Point(160, 176)
        Me.lblLabel6.Name = "lblLabel6"
        Me.lblLabel6.Size = New System.Drawing.Size(26, 16)
        Me.lblLabel6.TabIndex = 47
        Me.lblLabel6.Text = "SMS"
        Me.lblLabel6.Visible = False
        '
        'panelControl1
        '
        Me.panelControl1.Controls.Add(Me.chkCheckChildTasks)
        Me.panelControl1.Controls.Add(Me.chkCheckParentTask)
        Me.panelControl1.Controls.Add(Me.lblLabel11)
        Me.panelControl1.Controls.Add(Me.chkDoubleClickEditing)
        Me.panelControl1.Controls.Add(Me.chkProcessReminders)
        Me.panelControl1.Location = New System.Drawing.Point(160, 292)
        Me.panelControl1.Name = "panelControl1"
        Me.panelControl1.Size = New System.Drawing.Size(532, 24)
        Me.panelControl1.TabIndex = 48
        Me.panelControl1.Tag = "Behavior.Tasks"
        Me.panelControl1.Visible = False
        '
        'chkCheckChildTasks
        '
        Me.chkCheckChildTasks.Location = New System.Drawing.Point(8, 40)
        Me.chkCheckChildTasks.Name = "chkCheckChildTasks"
        Me.chkCheckChildTasks.Properties.Caption = "Check/Uncheck all child Tasks when Parent Task Completed status changes"
        Me.chkCheckChildTasks.Size = New System.Drawing.Size(428, 19)
        Me.chkCheckChildTasks.TabIndex = 38
        '
        'chkCheckParentTask
        '
        Me.chkCheckParentTask.Location = New System.Drawing.Point(8, 16)
        Me.chkCheckParentTask.Name = "chkCheckParentTask"
        Me.chkCheckParentTask.Properties.Caption = "Check/Uncheck Parent Task when Child Task Completed status changes"
        Me.chkCheckParentTask.Size = New System.Drawing.Size(448, 19)
        Me.chkCheckParentTask.TabIndex = 37
        '
        'lblLabel11
        '
        Me.lblLabel11.AutoSize = True
        Me.lblLabel11.ForeColor = System.Drawing.Color.Red
        Me.lblLabel11.Location = New System.Drawing.Point(8, 4)
        Me.lblLabel11.Name = "lblLabel11"
        Me.lblLabel11.Size = New System.Drawing.Size(79, 16)
        Me.lblLabel11.TabIndex = 36
        Me.lblLabel11.Text = "Behavior.Tasks"
        Me.lblLabel11.Visible = False
        '
        'pnlHeader
        '
        Me.pnlHeader.Controls.Add(Me.lblMainHeader)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(120, 33)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(946, 21)
        Me.pnlHeader.TabIndex = 49
        '
        'lblMainHeader
        '
        Me.lblMainHeader.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMainHeader.Location = New System.Drawing.Point(5, 2)
        Me.lblMainHeader.Name = "lblMainHeader"
        Me.lblMainHeader.Size = New System.Drawing.Size(239, 19)
        Me.lblMainHeader.TabIndex = 0
        Me.lblMainHeader.Text = "General: Application"
        '
        'ApplicationOptions
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(1066, 530)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.pnlTasks)
        Me.Controls.Add(Me.panelControl1)
        Me.Controls.Add(Me.pnlAppearance)
        Me.Controls.Add(Me.pnlDatabase)
        Me.Controls.Add(Me.lblLabel6)
        Me.Controls.Add(Me.pnlGeneral)
        Me.Controls.Add(Me.NavBarControl1)
        Me.Controls.Add(Me.pnlAppearanceFolders)
        Me.Controls.Add(Me.pnlFolders)
        Me.Controls.Add(Me.borderBottom)
        Me.Controls.Add(Me.borderTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = False
        Me.Name = "ApplicationOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.chkAutoCheckVersion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLookAndFeel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowErrors.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStartup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPerformCompletedTaskActions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDoubleClickEditing.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProcessReminders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLineoutText.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSetFontColorGray.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlternatingColors.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowSubFolderTasks.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFullFolderPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkConfirmFolderDelete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHideNoTaskFolders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTaskPercentageCompleted.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowTaskParenthesis.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowUncompleted.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDisplayTaskCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.colorTaskCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDatabaseOpenOnStartup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.borderBottom.ResumeLayout(False)
        Me.pnlPanel6.ResumeLayout(False)
        Me.pnlPanel5.ResumeLayout(False)
        Me.pnlPanel4.ResumeLayout(False)
        CType(Me.pnlGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGeneral.ResumeLayout(False)
        CType(Me.pnlAppearance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAppearance.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.pnlTasks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTasks.ResumeLayout(False)
        Me.pnlPanel8.ResumeLayout(False)
        CType(Me.chkOverdueTask.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlFormattingTasks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFormattingTasks.ResumeLayout(False)
        Me.pnlPanel2.ResumeLayout(False)
        CType(Me.treeListTaskStyles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPanel3.ResumeLayout(False)
        Me.pnlPanel7.ResumeLayout(False)
        CType(Me.listStyles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPanel1.ResumeLayout(False)
        CType(Me.pnlDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDatabase.ResumeLayout(False)
        CType(Me.chkShrink.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlFolders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFolders.ResumeLayout(False)
        CType(Me.panelControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelControl4.ResumeLayout(False)
        CType(Me.pnlAppearanceFolders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAppearanceFolders.ResumeLayout(False)
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelControl1.ResumeLayout(False)
        CType(Me.chkCheckChildTasks.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckParentTask.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHeader.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
