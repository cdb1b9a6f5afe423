<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BackupRestore
    Inherits BaseForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents borderControl1 As TaskPilot.BorderControl

    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton

    Friend WithEvents lblLabel1 As System.Windows.Forms.Label

    Friend WithEvents txtLocation As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents folderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents chkEnable As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents groupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents groupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdBackupProcedures As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblLabel2 As System.Windows.Forms.Label
    Friend WithEvents cboBackup As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblLabel3 As System.Windows.Forms.Label
    Friend WithEvents numBackups As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colFileName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colBackupFileName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDateTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cmdRestoreToCurrent As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRestoreAsNew As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents saveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cmdBackupNow As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents popupControlContainer1 As DevExpress.XtraBars.PopupControlContainer
    Friend WithEvents picPictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdOpenFolder As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDeleteBackupSet As DevExpress.XtraEditors.SimpleButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BackupRestore))
        Me.borderControl1 = New TaskPilot.BorderControl()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.lblLabel1 = New System.Windows.Forms.Label()
        Me.txtLocation = New DevExpress.XtraEditors.ButtonEdit()
        Me.folderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.chkEnable = New DevExpress.XtraEditors.CheckEdit()
        Me.groupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.cmdBackupNow = New DevExpress.XtraEditors.SimpleButton()
        Me.numBackups = New DevExpress.XtraEditors.SpinEdit()
        Me.lblLabel3 = New System.Windows.Forms.Label()
        Me.cboBackup = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblLabel2 = New System.Windows.Forms.Label()
        Me.cmdBackupProcedures = New DevExpress.XtraEditors.SimpleButton()
        Me.groupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.cmdOpenFolder = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdRestoreAsNew = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdRestoreToCurrent = New DevExpress.XtraEditors.SimpleButton()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.gridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colFileName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBackupFileName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDateTime = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.cmdOK = New DevExpress.XtraEditors.SimpleButton()
        Me.saveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.popupControlContainer1 = New DevExpress.XtraBars.PopupControlContainer()
        Me.picPictureBox1 = New System.Windows.Forms.PictureBox()
        Me.cmdDeleteBackupSet = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.txtLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnable.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.groupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupControl1.SuspendLayout()
        CType(Me.numBackups.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBackup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.groupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupControl2.SuspendLayout()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupControlContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.popupControlContainer1.SuspendLayout()
        Me.SuspendLayout()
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
        Me.borderControl1.ShowCloseButton = True
        Me.borderControl1.ShowCollapseButton = False
        Me.borderControl1.Size = New System.Drawing.Size(480, 33)
        Me.borderControl1.TabIndex = 0
        Me.borderControl1.Text = "Database Backup/Restore"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(400, 460)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "Cancel"
        '
        'lblLabel1
        '
        Me.lblLabel1.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel1.Location = New System.Drawing.Point(8, 44)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(95, 15)
        Me.lblLabel1.TabIndex = 1
        Me.lblLabel1.Text = "Backup Folder:"
        '
        'txtLocation
        '
        Me.txtLocation.EditValue = ""
        Me.txtLocation.Location = New System.Drawing.Point(8, 60)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, CType(resources.GetObject("resource"), System.Drawing.Bitmap))})
        Me.txtLocation.Properties.ReadOnly = True
        Me.txtLocation.Size = New System.Drawing.Size(456, 22)
        Me.txtLocation.TabIndex = 2
        '
        'folderBrowserDialog1
        '
        Me.folderBrowserDialog1.Description = "Select the folder that will be the root folder for all data file backups"
        '
        'chkEnable
        '
        Me.chkEnable.Location = New System.Drawing.Point(8, 20)
        Me.chkEnable.Name = "chkEnable"
        Me.chkEnable.Properties.Caption = "Enable Automatic Backup"
        Me.chkEnable.Size = New System.Drawing.Size(164, 19)
        Me.chkEnable.TabIndex = 0
        '
        'groupControl1
        '
        Me.groupControl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdBackupNow, Me.numBackups, Me.lblLabel3, Me.cboBackup, Me.lblLabel2, Me.txtLocation, Me.chkEnable, Me.lblLabel1, Me.cmdBackupProcedures})
        Me.groupControl1.Location = New System.Drawing.Point(4, 36)
        Me.groupControl1.Name = "groupControl1"
        Me.groupControl1.Size = New System.Drawing.Size(472, 148)
        Me.groupControl1.TabIndex = 1
        Me.groupControl1.Text = "Backup"
        '
        'cmdBackupNow
        '
        Me.cmdBackupNow.AllowFocus = False
        Me.cmdBackupNow.Location = New System.Drawing.Point(8, 116)
        Me.cmdBackupNow.Name = "cmdBackupNow"
        Me.cmdBackupNow.Size = New System.Drawing.Size(160, 25)
        Me.cmdBackupNow.TabIndex = 7
        Me.cmdBackupNow.Text = "Perform onetime backup to:"
        '
        'numBackups
        '
        Me.numBackups.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numBackups.Location = New System.Drawing.Point(404, 88)
        Me.numBackups.Name = "numBackups"
        Me.numBackups.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.numBackups.Properties.IsFloatValue = False
        Me.numBackups.Properties.Mask.EditMask = "N00"
        Me.numBackups.Properties.MaxValue = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numBackups.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numBackups.Properties.UseCtrlIncrement = False
        Me.numBackups.Size = New System.Drawing.Size(60, 20)
        Me.numBackups.TabIndex = 6
        '
        'lblLabel3
        '
        Me.lblLabel3.AutoSize = True
        Me.lblLabel3.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel3.Location = New System.Drawing.Point(212, 92)
        Me.lblLabel3.Name = "lblLabel3"
        Me.lblLabel3.Size = New System.Drawing.Size(186, 16)
        Me.lblLabel3.TabIndex = 5
        Me.lblLabel3.Text = "Max. backups to keep per database:"
        '
        'cboBackup
        '
        Me.cboBackup.EditValue = ""
        Me.cboBackup.Location = New System.Drawing.Point(96, 88)
        Me.cboBackup.Name = "cboBackup"
        Me.cboBackup.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboBackup.Properties.Items.AddRange(New Object() {"5 minutes", "10 minutes", "15 minutes", "30 minutes", "1 hour", "2 hours", "3 hours", "4 hours", "6 hours", "8 hours", "10 hours", "1 day"})
        Me.cboBackup.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cboBackup.Size = New System.Drawing.Size(96, 20)
        Me.cboBackup.TabIndex = 4
        '
        'lblLabel2
        '
        Me.lblLabel2.AutoSize = True
        Me.lblLabel2.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel2.Location = New System.Drawing.Point(8, 92)
        Me.lblLabel2.Name = "lblLabel2"
        Me.lblLabel2.Size = New System.Drawing.Size(86, 16)
        Me.lblLabel2.TabIndex = 3
        Me.lblLabel2.Text = "Backup Interval:"
        '
        'cmdBackupProcedures
        '
        Me.cmdBackupProcedures.AllowFocus = False
        Me.cmdBackupProcedures.Image = CType(resources.GetObject("cmdBackupProcedures.Image"), System.Drawing.Image)
        Me.cmdBackupProcedures.Location = New System.Drawing.Point(308, 116)
        Me.cmdBackupProcedures.Name = "cmdBackupProcedures"
        Me.cmdBackupProcedures.Size = New System.Drawing.Size(156, 25)
        Me.cmdBackupProcedures.TabIndex = 3
        Me.cmdBackupProcedures.Text = "How does Backup work?"
        '
        'groupControl2
        '
        Me.groupControl2.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdDeleteBackupSet, Me.cmdOpenFolder, Me.cmdRestoreAsNew, Me.cmdRestoreToCurrent, Me.GridControl1})
        Me.groupControl2.Location = New System.Drawing.Point(4, 188)
        Me.groupControl2.Name = "groupControl2"
        Me.groupControl2.Size = New System.Drawing.Size(472, 266)
        Me.groupControl2.TabIndex = 2
        Me.groupControl2.Text = "Restore"
        '
        'cmdOpenFolder
        '
        Me.cmdOpenFolder.AllowFocus = False
        Me.cmdOpenFolder.Location = New System.Drawing.Point(340, 208)
        Me.cmdOpenFolder.Name = "cmdOpenFolder"
        Me.cmdOpenFolder.Size = New System.Drawing.Size(124, 25)
        Me.cmdOpenFolder.TabIndex = 3
        Me.cmdOpenFolder.Text = "Open Backup Folder"
        '
        'cmdRestoreAsNew
        '
        Me.cmdRestoreAsNew.AllowFocus = False
        Me.cmdRestoreAsNew.Location = New System.Drawing.Point(8, 236)
        Me.cmdRestoreAsNew.Name = "cmdRestoreAsNew"
        Me.cmdRestoreAsNew.Size = New System.Drawing.Size(160, 25)
        Me.cmdRestoreAsNew.TabIndex = 2
        Me.cmdRestoreAsNew.Text = "Restore as new database"
        '
        'cmdRestoreToCurrent
        '
        Me.cmdRestoreToCurrent.AllowFocus = False
        Me.cmdRestoreToCurrent.Location = New System.Drawing.Point(8, 208)
        Me.cmdRestoreToCurrent.Name = "cmdRestoreToCurrent"
        Me.cmdRestoreToCurrent.Size = New System.Drawing.Size(160, 25)
        Me.cmdRestoreToCurrent.TabIndex = 1
        Me.cmdRestoreToCurrent.Text = "Restore to current database"
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Top
        '
        '
        '
        Me.GridControl1.EmbeddedNavigator.Name = ""
        Me.GridControl1.Location = New System.Drawing.Point(2, 20)
        Me.GridControl1.MainView = Me.gridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(468, 184)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridView1})
        '
        'gridView1
        '
        Me.gridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colFileName, Me.colBackupFileName, Me.colDateTime})
        Me.gridView1.GridControl = Me.GridControl1
        Me.gridView1.GroupCount = 1
        Me.gridView1.Name = "gridView1"
        Me.gridView1.OptionsBehavior.Editable = False
        Me.gridView1.OptionsCustomization.AllowColumnMoving = False
        Me.gridView1.OptionsCustomization.AllowFilter = False
        Me.gridView1.OptionsView.ShowGroupPanel = False
        Me.gridView1.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colFileName, DevExpress.Data.ColumnSortOrder.Ascending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colBackupFileName, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'colFileName
        '
        Me.colFileName.Caption = "Name"
        Me.colFileName.FieldName = "FileName"
        Me.colFileName.Name = "colFileName"
        Me.colFileName.OptionsColumn.AllowFocus = False
        Me.colFileName.Visible = True
        Me.colFileName.VisibleIndex = 0
        '
        'colBackupFileName
        '
        Me.colBackupFileName.Caption = "Backup Name"
        Me.colBackupFileName.FieldName = "BackupFilename"
        Me.colBackupFileName.Name = "colBackupFileName"
        Me.colBackupFileName.OptionsColumn.AllowFocus = False
        Me.colBackupFileName.Visible = True
        Me.colBackupFileName.VisibleIndex = 0
        '
        'colDateTime
        '
        Me.colDateTime.Caption = "Backup Date"
        Me.colDateTime.DisplayFormat.FormatString = "g"
        Me.colDateTime.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colDateTime.FieldName = "FileDate"
        Me.colDateTime.Name = "colDateTime"
        Me.colDateTime.OptionsColumn.AllowFocus = False
        Me.colDateTime.Visible = True
        Me.colDateTime.VisibleIndex = 1
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(316, 460)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 25)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "OK"
        '
        'saveFileDialog1
        '
        Me.saveFileDialog1.DefaultExt = "tpt"
        Me.saveFileDialog1.Filter = "TaskPilot Database (*.tpt)|*.tpt|All Files (*.*)|*.*"
        Me.saveFileDialog1.Title = "Restore As"
        '
        'popupControlContainer1
        '
        Me.popupControlContainer1.Appearance.BackColor = System.Drawing.Color.White
        Me.popupControlContainer1.Appearance.Options.UseBackColor = True
        Me.popupControlContainer1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.popupControlContainer1.Controls.Add(Me.picPictureBox1)
        Me.popupControlContainer1.Location = New System.Drawing.Point(496, 68)
        Me.popupControlContainer1.Manager = Nothing
        Me.popupControlContainer1.Name = "popupControlContainer1"
        Me.popupControlContainer1.Size = New System.Drawing.Size(456, 244)
        Me.popupControlContainer1.TabIndex = 6
        Me.popupControlContainer1.Text = "PopupControlContainer1"
        Me.popupControlContainer1.Visible = False
        '
        'picPictureBox1
        '
        Me.picPictureBox1.Image = CType(resources.GetObject("picPictureBox1.Image"), System.Drawing.Image)
        Me.picPictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.picPictureBox1.Name = "picPictureBox1"
        Me.picPictureBox1.Size = New System.Drawing.Size(460, 250)
        Me.picPictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picPictureBox1.TabIndex = 0
        Me.picPictureBox1.TabStop = False
        '
        'cmdDeleteBackupSet
        '
        Me.cmdDeleteBackupSet.AllowFocus = False
        Me.cmdDeleteBackupSet.Location = New System.Drawing.Point(340, 236)
        Me.cmdDeleteBackupSet.Name = "cmdDeleteBackupSet"
        Me.cmdDeleteBackupSet.Size = New System.Drawing.Size(124, 25)
        Me.cmdDeleteBackupSet.TabIndex = 4
        Me.cmdDeleteBackupSet.Text = "Delete Backup Set"
        '
        'BackupRestore
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(480, 490)
        Me.ControlBox = False
        Me.Controls.Add(Me.popupControlContainer1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.groupControl2)
        Me.Controls.Add(Me.groupControl1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.borderControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BackupRestore"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.txtLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnable.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.groupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupControl1.ResumeLayout(False)
        CType(Me.numBackups.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBackup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.groupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupControl2.ResumeLayout(False)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupControlContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popupControlContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
