Partial Public Class DBProperties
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents groupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkUseSystemDefault_Folder As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents picFolderDefault As System.Windows.Forms.PictureBox
    Friend WithEvents iconPicker1 As IconPicker
    Friend WithEvents popupDefaultFolderIcon As DevExpress.XtraEditors.PopupContainerEdit
    Friend WithEvents popupContainerControl1 As DevExpress.XtraEditors.PopupContainerControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents popupEditTask As DevExpress.XtraEditors.PopupContainerEdit
    Friend WithEvents picTaskDefault As System.Windows.Forms.PictureBox
    Friend WithEvents chkTaskDefault As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents PopupContainerControlFolder As DevExpress.XtraEditors.PopupContainerControl
    Friend WithEvents IconPickerFolder As IconPicker
    Friend WithEvents borderControl1 As BorderControl
    Friend WithEvents lblLabel4 As System.Windows.Forms.Label
    Friend WithEvents lblPath11 As System.Windows.Forms.Label
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    Friend WithEvents lblSize As System.Windows.Forms.Label
    Friend WithEvents lblLabel2 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents lblLabel3 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmdOK As DevExpress.XtraEditors.SimpleButton

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DBProperties))
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.groupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.popupDefaultFolderIcon = New DevExpress.XtraEditors.PopupContainerEdit
        Me.PopupContainerControlFolder = New DevExpress.XtraEditors.PopupContainerControl
        Me.IconPickerFolder = New IconPicker
        Me.picFolderDefault = New System.Windows.Forms.PictureBox
        Me.chkUseSystemDefault_Folder = New DevExpress.XtraEditors.CheckEdit
        Me.popupContainerControl1 = New DevExpress.XtraEditors.PopupContainerControl
        Me.iconPicker1 = New IconPicker
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl
        Me.popupEditTask = New DevExpress.XtraEditors.PopupContainerEdit
        Me.picTaskDefault = New System.Windows.Forms.PictureBox
        Me.chkTaskDefault = New DevExpress.XtraEditors.CheckEdit
        Me.borderControl1 = New BorderControl
        Me.lblLabel4 = New System.Windows.Forms.Label
        Me.lblPath11 = New System.Windows.Forms.Label
        Me.lblPath = New System.Windows.Forms.Label
        Me.lblLabel1 = New System.Windows.Forms.Label
        Me.lblSize = New System.Windows.Forms.Label
        Me.lblLabel2 = New System.Windows.Forms.Label
        Me.txtDescription = New DevExpress.XtraEditors.MemoEdit
        Me.lblLabel3 = New System.Windows.Forms.Label
        Me.txtTitle = New DevExpress.XtraEditors.TextEdit
        Me.cmdOK = New DevExpress.XtraEditors.SimpleButton
        CType(Me.groupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupControl1.SuspendLayout()
        CType(Me.popupDefaultFolderIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupContainerControlFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PopupContainerControlFolder.SuspendLayout()
        CType(Me.chkUseSystemDefault_Folder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.popupContainerControl1.SuspendLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.popupEditTask.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTaskDefault.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.borderControl1.SuspendLayout()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(288, 332)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(64, 23)
        Me.cmdCancel.TabIndex = 13
        Me.cmdCancel.Text = "Cancel"
        '
        'groupControl1
        '
        Me.groupControl1.AppearanceCaption.ForeColor = System.Drawing.Color.Blue
        Me.groupControl1.AppearanceCaption.Options.UseForeColor = True
        Me.groupControl1.Controls.Add(Me.popupDefaultFolderIcon)
        Me.groupControl1.Controls.Add(Me.picFolderDefault)
        Me.groupControl1.Controls.Add(Me.chkUseSystemDefault_Folder)
        Me.groupControl1.Location = New System.Drawing.Point(80, 160)
        Me.groupControl1.Name = "groupControl1"
        Me.groupControl1.Size = New System.Drawing.Size(272, 80)
        Me.groupControl1.TabIndex = 9
        Me.groupControl1.Text = "Default Folder Icon"
        '
        'popupDefaultFolderIcon
        '
        Me.popupDefaultFolderIcon.EditValue = "Select Icon"
        Me.popupDefaultFolderIcon.Location = New System.Drawing.Point(84, 49)
        Me.popupDefaultFolderIcon.Name = "popupDefaultFolderIcon"
        Me.popupDefaultFolderIcon.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton("select", DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "Clear", -1, True, True, True, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "clear")})
        Me.popupDefaultFolderIcon.Properties.PopupControl = Me.PopupContainerControlFolder
        Me.popupDefaultFolderIcon.Size = New System.Drawing.Size(156, 20)
        Me.popupDefaultFolderIcon.TabIndex = 1
        '
        'PopupContainerControlFolder
        '
        Me.PopupContainerControlFolder.Controls.Add(Me.IconPickerFolder)
        Me.PopupContainerControlFolder.Location = New System.Drawing.Point(4, 172)
        Me.PopupContainerControlFolder.Name = "PopupContainerControlFolder"
        Me.PopupContainerControlFolder.Size = New System.Drawing.Size(56, 40)
        Me.PopupContainerControlFolder.TabIndex = 18
        Me.PopupContainerControlFolder.Text = "PopupContainerControl1"
        '
        'IconPickerFolder
        '
        Me.IconPickerFolder.Location = New System.Drawing.Point(0, 0)
        Me.IconPickerFolder.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2000
        Me.IconPickerFolder.LookAndFeel.UseDefaultLookAndFeel = False
        Me.IconPickerFolder.LookAndFeel.UseWindowsXPTheme = False
        Me.IconPickerFolder.Name = "IconPickerFolder"
        Me.IconPickerFolder.Size = New System.Drawing.Size(372, 328)
        Me.IconPickerFolder.TabIndex = 0
        '
        'picFolderDefault
        '
        Me.picFolderDefault.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picFolderDefault.Location = New System.Drawing.Point(52, 47)
        Me.picFolderDefault.Name = "picFolderDefault"
        Me.picFolderDefault.Size = New System.Drawing.Size(24, 24)
        Me.picFolderDefault.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picFolderDefault.TabIndex = 1
        Me.picFolderDefault.TabStop = False
        '
        'chkUseSystemDefault_Folder
        '
        Me.chkUseSystemDefault_Folder.Location = New System.Drawing.Point(12, 24)
        Me.chkUseSystemDefault_Folder.Name = "chkUseSystemDefault_Folder"
        Me.chkUseSystemDefault_Folder.Properties.Caption = "Use System Default"
        Me.chkUseSystemDefault_Folder.Size = New System.Drawing.Size(132, 19)
        Me.chkUseSystemDefault_Folder.TabIndex = 0
        '
        'popupContainerControl1
        '
        Me.popupContainerControl1.Controls.Add(Me.iconPicker1)
        Me.popupContainerControl1.Location = New System.Drawing.Point(0, 256)
        Me.popupContainerControl1.Name = "popupContainerControl1"
        Me.popupContainerControl1.Size = New System.Drawing.Size(56, 40)
        Me.popupContainerControl1.TabIndex = 16
        Me.popupContainerControl1.Text = "PopupContainerControl1"
        '
        'iconPicker1
        '
        Me.iconPicker1.Location = New System.Drawing.Point(0, 0)
        Me.iconPicker1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2000
        Me.iconPicker1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.iconPicker1.LookAndFeel.UseWindowsXPTheme = False
        Me.iconPicker1.Name = "iconPicker1"
        Me.iconPicker1.Size = New System.Drawing.Size(372, 328)
        Me.iconPicker1.TabIndex = 0
        '
        'GroupControl2
        '
        Me.GroupControl2.AppearanceCaption.ForeColor = System.Drawing.Color.Red
        Me.GroupControl2.AppearanceCaption.Options.UseForeColor = True
        Me.GroupControl2.Controls.Add(Me.popupEditTask)
        Me.GroupControl2.Controls.Add(Me.picTaskDefault)
        Me.GroupControl2.Controls.Add(Me.chkTaskDefault)
        Me.GroupControl2.Location = New System.Drawing.Point(80, 244)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(272, 80)
        Me.GroupControl2.TabIndex = 10
        Me.GroupControl2.Text = "Default Task Icon"
        '
        'popupEditTask
        '
        Me.popupEditTask.EditValue = "Select Icon"
        Me.popupEditTask.Location = New System.Drawing.Point(84, 49)
        Me.popupEditTask.Name = "popupEditTask"
        Me.popupEditTask.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton("select", DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "Clear", -1, True, True, True, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "clear")})
        Me.popupEditTask.Properties.PopupControl = Me.popupContainerControl1
        Me.popupEditTask.Size = New System.Drawing.Size(156, 20)
        Me.popupEditTask.TabIndex = 1
        '
        'picTaskDefault
        '
        Me.picTaskDefault.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picTaskDefault.Location = New System.Drawing.Point(52, 47)
        Me.picTaskDefault.Name = "picTaskDefault"
        Me.picTaskDefault.Size = New System.Drawing.Size(24, 24)
        Me.picTaskDefault.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picTaskDefault.TabIndex = 1
        Me.picTaskDefault.TabStop = False
        '
        'chkTaskDefault
        '
        Me.chkTaskDefault.Location = New System.Drawing.Point(12, 24)
        Me.chkTaskDefault.Name = "chkTaskDefault"
        Me.chkTaskDefault.Properties.Caption = "Use System Default"
        Me.chkTaskDefault.Size = New System.Drawing.Size(132, 19)
        Me.chkTaskDefault.TabIndex = 0
        '
        'borderControl1
        '
        Me.borderControl1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.borderControl1.BorderStyle = BorderControlBorderStyle.Border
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
        Me.borderControl1.RoundCorners = RoundCorners.None
        Me.borderControl1.ShowCollapseButton = False
        Me.borderControl1.Size = New System.Drawing.Size(358, 33)
        Me.borderControl1.TabIndex = 0
        '
        'lblLabel4
        '
        Me.lblLabel4.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel4.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabel4.Location = New System.Drawing.Point(108, 6)
        Me.lblLabel4.Name = "lblLabel4"
        Me.lblLabel4.Size = New System.Drawing.Size(196, 23)
        Me.lblLabel4.TabIndex = 0
        Me.lblLabel4.Text = "Database Properties"
        '
        'lblPath11
        '
        Me.lblPath11.AutoSize = True
        Me.lblPath11.BackColor = System.Drawing.Color.Transparent
        Me.lblPath11.Location = New System.Drawing.Point(1, 40)
        Me.lblPath11.Name = "lblPath11"
        Me.lblPath11.Size = New System.Drawing.Size(50, 16)
        Me.lblPath11.TabIndex = 1
        Me.lblPath11.Text = "Location:"
        '
        'lblPath
        '
        Me.lblPath.BackColor = System.Drawing.Color.Transparent
        Me.lblPath.Location = New System.Drawing.Point(72, 40)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(264, 24)
        Me.lblPath.TabIndex = 2
        Me.lblPath.Text = "Path:"
        '
        'lblLabel1
        '
        Me.lblLabel1.AutoSize = True
        Me.lblLabel1.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel1.Location = New System.Drawing.Point(1, 72)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(28, 16)
        Me.lblLabel1.TabIndex = 3
        Me.lblLabel1.Text = "Size:"
        '
        'lblSize
        '
        Me.lblSize.BackColor = System.Drawing.Color.Transparent
        Me.lblSize.Location = New System.Drawing.Point(80, 72)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Size = New System.Drawing.Size(196, 16)
        Me.lblSize.TabIndex = 4
        Me.lblSize.Text = "Q"
        '
        'lblLabel2
        '
        Me.lblLabel2.AutoSize = True
        Me.lblLabel2.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel2.Location = New System.Drawing.Point(1, 120)
        Me.lblLabel2.Name = "lblLabel2"
        Me.lblLabel2.Size = New System.Drawing.Size(64, 16)
        Me.lblLabel2.TabIndex = 7
        Me.lblLabel2.Text = "&Description:"
        '
        'txtDescription
        '
        Me.txtDescription.EditValue = ""
        Me.txtDescription.Location = New System.Drawing.Point(80, 120)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(272, 36)
        Me.txtDescription.TabIndex = 8
        '
        'lblLabel3
        '
        Me.lblLabel3.AutoSize = True
        Me.lblLabel3.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel3.Location = New System.Drawing.Point(1, 95)
        Me.lblLabel3.Name = "lblLabel3"
        Me.lblLabel3.Size = New System.Drawing.Size(30, 16)
        Me.lblLabel3.TabIndex = 5
        Me.lblLabel3.Text = "&Title:"
        '
        'txtTitle
        '
        Me.txtTitle.EditValue = ""
        Me.txtTitle.Location = New System.Drawing.Point(80, 92)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(272, 20)
        Me.txtTitle.TabIndex = 6
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(212, 332)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(64, 23)
        Me.cmdOK.TabIndex = 12
        Me.cmdOK.Text = "OK"
        '
        'DBProperties
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(358, 358)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.lblLabel3)
        Me.Controls.Add(Me.lblLabel2)
        Me.Controls.Add(Me.lblLabel1)
        Me.Controls.Add(Me.lblPath11)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.lblSize)
        Me.Controls.Add(Me.lblPath)
        Me.Controls.Add(Me.borderControl1)
        Me.Controls.Add(Me.PopupContainerControlFolder)
        Me.Controls.Add(Me.GroupControl2)
        Me.Controls.Add(Me.popupContainerControl1)
        Me.Controls.Add(Me.groupControl1)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2000
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DBProperties"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.groupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupControl1.ResumeLayout(False)
        CType(Me.popupDefaultFolderIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupContainerControlFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PopupContainerControlFolder.ResumeLayout(False)
        CType(Me.chkUseSystemDefault_Folder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popupContainerControl1.ResumeLayout(False)
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.popupEditTask.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTaskDefault.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.borderControl1.ResumeLayout(False)
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
