<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TPLinksGrid
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TPLinksGrid))
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl
        Me.viewMain = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.colLinkType = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colName = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colDescription = New DevExpress.XtraGrid.Columns.GridColumn
        Me.BarManager1 = New DevExpress.XtraBars.BarManager
        Me.linkToolbar = New DevExpress.XtraBars.Bar
        Me.btnAddLink = New DevExpress.XtraBars.BarButtonItem
        Me.containerLink = New DevExpress.XtraBars.PopupControlContainer
        Me.txtDescription = New DevExpress.XtraEditors.MemoEdit
        Me.lblLabel3 = New System.Windows.Forms.Label
        Me.editURL = New DevExpress.XtraEditors.ButtonEdit
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton
        Me.lblLabel2 = New System.Windows.Forms.Label
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.btnAddFileLink = New DevExpress.XtraBars.BarButtonItem
        Me.containerLinkFile = New DevExpress.XtraBars.PopupControlContainer
        Me.txtDescriptionFile = New DevExpress.XtraEditors.MemoEdit
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdSaveFileLink = New DevExpress.XtraEditors.SimpleButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdFileCancel = New DevExpress.XtraEditors.SimpleButton
        Me.editFile = New DevExpress.XtraEditors.ButtonEdit
        Me.btnEditLink = New DevExpress.XtraBars.BarButtonItem
        Me.btnOpen = New DevExpress.XtraBars.BarButtonItem
        Me.btnCopy = New DevExpress.XtraBars.BarButtonItem
        Me.btnPaste = New DevExpress.XtraBars.BarButtonItem
        Me.btnDelete = New DevExpress.XtraBars.BarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.btnOpenFolder = New DevExpress.XtraBars.BarButtonItem
        Me.popupCopy = New DevExpress.XtraBars.BarButtonItem
        Me.popupEdit = New DevExpress.XtraBars.BarButtonItem
        Me.popupOpen = New DevExpress.XtraBars.BarButtonItem
        Me.popupDelete = New DevExpress.XtraBars.BarButtonItem
        Me.popupNewWeb = New DevExpress.XtraBars.BarButtonItem
        Me.popupPaste = New DevExpress.XtraBars.BarButtonItem
        Me.menuDescriptionLine = New DevExpress.XtraBars.BarButtonItem
        Me.popupNewFile = New DevExpress.XtraBars.BarButtonItem
        Me.popupOpenFolder = New DevExpress.XtraBars.BarButtonItem
        Me.openFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.popupGrid = New DevExpress.XtraBars.PopupMenu
        Me.tmrPaste = New System.Timers.Timer
        Me.tmrURLfocus = New System.Windows.Forms.Timer(Me.components)
        Me.imlCustomDrawImages = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlInfo = New System.Windows.Forms.Panel
        Me.lblLabel6 = New System.Windows.Forms.Label
        Me.lblLabel5 = New System.Windows.Forms.Label
        Me.lblLabel4 = New System.Windows.Forms.Label
        Me.lblLabel1 = New System.Windows.Forms.Label
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.viewMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.containerLink, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.containerLink.SuspendLayout()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.editURL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.containerLinkFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.containerLinkFile.SuspendLayout()
        CType(Me.txtDescriptionFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.editFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmrPaste, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.AllowDrop = True
        '
        'GridControl1.EmbeddedNavigator
        '
        Me.GridControl1.EmbeddedNavigator.Name = ""
        Me.GridControl1.Location = New System.Drawing.Point(24, 392)
        Me.GridControl1.MainView = Me.viewMain
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(568, 184)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.viewMain})
        '
        'viewMain
        '
        Me.viewMain.Appearance.FocusedRow.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.viewMain.Appearance.FocusedRow.ForeColor = System.Drawing.Color.Black
        Me.viewMain.Appearance.FocusedRow.Options.UseBackColor = True
        Me.viewMain.Appearance.FocusedRow.Options.UseForeColor = True
        Me.viewMain.Appearance.HorzLine.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.viewMain.Appearance.HorzLine.Options.UseBackColor = True
        Me.viewMain.Appearance.Preview.ForeColor = System.Drawing.Color.Blue
        Me.viewMain.Appearance.Preview.Options.UseForeColor = True
        Me.viewMain.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colLinkType, Me.colName, Me.colDescription})
        Me.viewMain.GridControl = Me.GridControl1
        Me.viewMain.Name = "viewMain"
        Me.viewMain.OptionsCustomization.AllowColumnMoving = False
        Me.viewMain.OptionsMenu.EnableColumnMenu = False
        Me.viewMain.OptionsMenu.EnableFooterMenu = False
        Me.viewMain.OptionsMenu.EnableGroupPanelMenu = False
        Me.viewMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.viewMain.OptionsView.AutoCalcPreviewLineCount = True
        Me.viewMain.OptionsView.ShowGroupPanel = False
        Me.viewMain.OptionsView.ShowPreview = True
        Me.viewMain.OptionsView.ShowVertLines = False
        Me.viewMain.PreviewFieldName = "Description"
        Me.viewMain.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colLinkType, DevExpress.Data.ColumnSortOrder.Ascending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colName, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'colLinkType
        '
        Me.colLinkType.Caption = "Type"
        Me.colLinkType.FieldName = "LinkDescription"
        Me.colLinkType.Name = "colLinkType"
        Me.colLinkType.OptionsColumn.AllowFocus = False
        Me.colLinkType.OptionsColumn.AllowSize = False
        Me.colLinkType.OptionsColumn.FixedWidth = True
        Me.colLinkType.OptionsColumn.ReadOnly = True
        Me.colLinkType.Visible = True
        Me.colLinkType.VisibleIndex = 0
        Me.colLinkType.Width = 120
        '
        'colName
        '
        Me.colName.Caption = "Link"
        Me.colName.FieldName = "Name"
        Me.colName.Name = "colName"
        Me.colName.OptionsColumn.AllowFocus = False
        Me.colName.OptionsColumn.ReadOnly = True
        Me.colName.OptionsFilter.AllowAutoFilter = False
        Me.colName.OptionsFilter.AllowFilter = False
        Me.colName.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowAlways
        Me.colName.Visible = True
        Me.colName.VisibleIndex = 1
        Me.colName.Width = 274
        '
        'colDescription
        '
        Me.colDescription.Caption = "Description"
        Me.colDescription.FieldName = "Description"
        Me.colDescription.Name = "colDescription"
        Me.colDescription.OptionsColumn.AllowFocus = False
        Me.colDescription.OptionsColumn.ReadOnly = True
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowMoveBarOnToolbar = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.linkToolbar})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnAddLink, Me.btnEditLink, Me.btnDelete, Me.btnOpenFolder, Me.btnOpen, Me.btnPaste, Me.btnCopy, Me.popupCopy, Me.popupEdit, Me.popupOpen, Me.popupDelete, Me.popupNewWeb, Me.popupPaste, Me.btnAddFileLink, Me.menuDescriptionLine, Me.popupNewFile, Me.popupOpenFolder})
        Me.BarManager1.MaxItemId = 18
        '
        'linkToolbar
        '
        Me.linkToolbar.BarName = "Link Toolbar"
        Me.linkToolbar.DockCol = 0
        Me.linkToolbar.DockRow = 0
        Me.linkToolbar.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.linkToolbar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnAddLink), New DevExpress.XtraBars.LinkPersistInfo(Me.btnAddFileLink), New DevExpress.XtraBars.LinkPersistInfo(Me.btnEditLink, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnOpen, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnCopy, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPaste), New DevExpress.XtraBars.LinkPersistInfo(Me.btnDelete, True)})
        Me.linkToolbar.OptionsBar.AllowQuickCustomization = False
        Me.linkToolbar.OptionsBar.DisableCustomization = True
        Me.linkToolbar.OptionsBar.DrawDragBorder = False
        Me.linkToolbar.OptionsBar.UseWholeRow = True
        Me.linkToolbar.Text = "Link Toolbar"
        '
        'btnAddLink
        '
        Me.btnAddLink.ActAsDropDown = True
        Me.btnAddLink.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.btnAddLink.Caption = "Web"
        Me.btnAddLink.DropDownControl = Me.containerLink
        Me.btnAddLink.Glyph = CType(resources.GetObject("btnAddLink.Glyph"), System.Drawing.Image)
        Me.btnAddLink.Hint = "Add Internet Address Link"
        Me.btnAddLink.Id = 0
        Me.btnAddLink.Name = "btnAddLink"
        Me.btnAddLink.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'containerLink
        '
        Me.containerLink.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.containerLink.CloseOnOuterMouseClick = False
        Me.containerLink.Controls.Add(Me.txtDescription)
        Me.containerLink.Controls.Add(Me.lblLabel3)
        Me.containerLink.Controls.Add(Me.editURL)
        Me.containerLink.Controls.Add(Me.cmdSave)
        Me.containerLink.Controls.Add(Me.lblLabel2)
        Me.containerLink.Controls.Add(Me.cmdCancel)
        Me.containerLink.Location = New System.Drawing.Point(24, 128)
        Me.containerLink.Manager = Me.BarManager1
        Me.containerLink.Name = "containerLink"
        Me.containerLink.Size = New System.Drawing.Size(520, 124)
        Me.containerLink.TabIndex = 0
        Me.containerLink.Text = "PopupControlContainer1"
        Me.containerLink.Visible = False
        '
        'txtDescription
        '
        Me.txtDescription.EditValue = ""
        Me.txtDescription.Location = New System.Drawing.Point(76, 36)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(436, 48)
        Me.txtDescription.TabIndex = 6
        '
        'lblLabel3
        '
        Me.lblLabel3.AutoSize = True
        Me.lblLabel3.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel3.Location = New System.Drawing.Point(2, 37)
        Me.lblLabel3.Name = "lblLabel3"
        Me.lblLabel3.Size = New System.Drawing.Size(64, 17)
        Me.lblLabel3.TabIndex = 5
        Me.lblLabel3.Text = "Description:"
        '
        'editURL
        '
        Me.editURL.EditValue = "http://"
        Me.editURL.Location = New System.Drawing.Point(76, 8)
        Me.editURL.Name = "editURL"
        Me.editURL.Properties.AutoHeight = False
        Me.editURL.Size = New System.Drawing.Size(436, 20)
        Me.editURL.TabIndex = 4
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(396, 96)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(64, 20)
        Me.cmdSave.TabIndex = 7
        Me.cmdSave.Text = "Save"
        '
        'lblLabel2
        '
        Me.lblLabel2.AutoSize = True
        Me.lblLabel2.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel2.Location = New System.Drawing.Point(2, 12)
        Me.lblLabel2.Name = "lblLabel2"
        Me.lblLabel2.Size = New System.Drawing.Size(28, 17)
        Me.lblLabel2.TabIndex = 3
        Me.lblLabel2.Text = "Link:"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(468, 96)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(44, 20)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "Cancel"
        '
        'btnAddFileLink
        '
        Me.btnAddFileLink.ActAsDropDown = True
        Me.btnAddFileLink.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.btnAddFileLink.Caption = "File"
        Me.btnAddFileLink.DropDownControl = Me.containerLinkFile
        Me.btnAddFileLink.Glyph = CType(resources.GetObject("btnAddFileLink.Glyph"), System.Drawing.Image)
        Me.btnAddFileLink.Hint = "Add Link to File"
        Me.btnAddFileLink.Id = 13
        Me.btnAddFileLink.Name = "btnAddFileLink"
        Me.btnAddFileLink.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'containerLinkFile
        '
        Me.containerLinkFile.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.containerLinkFile.CloseOnOuterMouseClick = False
        Me.containerLinkFile.Controls.Add(Me.txtDescriptionFile)
        Me.containerLinkFile.Controls.Add(Me.Label1)
        Me.containerLinkFile.Controls.Add(Me.cmdSaveFileLink)
        Me.containerLinkFile.Controls.Add(Me.Label2)
        Me.containerLinkFile.Controls.Add(Me.cmdFileCancel)
        Me.containerLinkFile.Controls.Add(Me.editFile)
        Me.containerLinkFile.Location = New System.Drawing.Point(24, 256)
        Me.containerLinkFile.Manager = Me.BarManager1
        Me.containerLinkFile.Name = "containerLinkFile"
        Me.containerLinkFile.Size = New System.Drawing.Size(520, 124)
        Me.containerLinkFile.TabIndex = 4
        Me.containerLinkFile.Text = "PopupControlContainer1"
        Me.containerLinkFile.Visible = False
        '
        'txtDescriptionFile
        '
        Me.txtDescriptionFile.EditValue = ""
        Me.txtDescriptionFile.Location = New System.Drawing.Point(76, 36)
        Me.txtDescriptionFile.Name = "txtDescriptionFile"
        Me.txtDescriptionFile.Size = New System.Drawing.Size(436, 48)
        Me.txtDescriptionFile.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(2, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 17)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Description:"
        '
        'cmdSaveFileLink
        '
        Me.cmdSaveFileLink.Location = New System.Drawing.Point(396, 96)
        Me.cmdSaveFileLink.Name = "cmdSaveFileLink"
        Me.cmdSaveFileLink.Size = New System.Drawing.Size(64, 20)
        Me.cmdSaveFileLink.TabIndex = 7
        Me.cmdSaveFileLink.Text = "Save"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(2, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 17)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "File Location:"
        '
        'cmdFileCancel
        '
        Me.cmdFileCancel.Location = New System.Drawing.Point(468, 96)
        Me.cmdFileCancel.Name = "cmdFileCancel"
        Me.cmdFileCancel.Size = New System.Drawing.Size(44, 20)
        Me.cmdFileCancel.TabIndex = 8
        Me.cmdFileCancel.Text = "Cancel"
        '
        'editFile
        '
        Me.editFile.EditValue = ""
        Me.editFile.Location = New System.Drawing.Point(76, 8)
        Me.editFile.Name = "editFile"
        Me.editFile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, CType(resources.GetObject("resource"), System.Drawing.Image), New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "Locate File", "find")})
        Me.editFile.Size = New System.Drawing.Size(436, 24)
        Me.editFile.TabIndex = 2
        '
        'btnEditLink
        '
        Me.btnEditLink.ActAsDropDown = True
        Me.btnEditLink.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.btnEditLink.Caption = "Edit"
        Me.btnEditLink.Glyph = CType(resources.GetObject("btnEditLink.Glyph"), System.Drawing.Image)
        Me.btnEditLink.Hint = "Edit Current Link"
        Me.btnEditLink.Id = 1
        Me.btnEditLink.Name = "btnEditLink"
        Me.btnEditLink.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'btnOpen
        '
        Me.btnOpen.Caption = "Open"
        Me.btnOpen.Glyph = CType(resources.GetObject("btnOpen.Glyph"), System.Drawing.Image)
        Me.btnOpen.Hint = "Open Link in registered Application"
        Me.btnOpen.Id = 4
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'btnCopy
        '
        Me.btnCopy.Caption = "Copy File"
        Me.btnCopy.Glyph = CType(resources.GetObject("btnCopy.Glyph"), System.Drawing.Image)
        Me.btnCopy.Hint = "Copy Selected File to Clipboard"
        Me.btnCopy.Id = 6
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'btnPaste
        '
        Me.btnPaste.Caption = "Paste"
        Me.btnPaste.Glyph = CType(resources.GetObject("btnPaste.Glyph"), System.Drawing.Image)
        Me.btnPaste.Hint = "Paste File From Clipboard"
        Me.btnPaste.Id = 5
        Me.btnPaste.Name = "btnPaste"
        Me.btnPaste.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'btnDelete
        '
        Me.btnDelete.Caption = "Delete"
        Me.btnDelete.Glyph = CType(resources.GetObject("btnDelete.Glyph"), System.Drawing.Image)
        Me.btnDelete.Hint = "Delete Current Link"
        Me.btnDelete.Id = 2
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(836, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 644)
        Me.barDockControlBottom.Size = New System.Drawing.Size(836, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 644)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(836, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 644)
        '
        'btnOpenFolder
        '
        Me.btnOpenFolder.Caption = "Open Folder"
        Me.btnOpenFolder.Glyph = CType(resources.GetObject("btnOpenFolder.Glyph"), System.Drawing.Image)
        Me.btnOpenFolder.Hint = "Open Folder"
        Me.btnOpenFolder.Id = 3
        Me.btnOpenFolder.Name = "btnOpenFolder"
        Me.btnOpenFolder.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'popupCopy
        '
        Me.popupCopy.Caption = "Copy File"
        Me.popupCopy.Glyph = CType(resources.GetObject("popupCopy.Glyph"), System.Drawing.Image)
        Me.popupCopy.Id = 7
        Me.popupCopy.Name = "popupCopy"
        '
        'popupEdit
        '
        Me.popupEdit.ActAsDropDown = True
        Me.popupEdit.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.popupEdit.Caption = "Edit..."
        Me.popupEdit.Glyph = CType(resources.GetObject("popupEdit.Glyph"), System.Drawing.Image)
        Me.popupEdit.Id = 8
        Me.popupEdit.Name = "popupEdit"
        '
        'popupOpen
        '
        Me.popupOpen.Caption = "Open"
        Me.popupOpen.Glyph = CType(resources.GetObject("popupOpen.Glyph"), System.Drawing.Image)
        Me.popupOpen.Id = 9
        Me.popupOpen.Name = "popupOpen"
        Me.popupOpen.OwnFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.popupOpen.UseOwnFont = True
        '
        'popupDelete
        '
        Me.popupDelete.Caption = "Delete"
        Me.popupDelete.Glyph = CType(resources.GetObject("popupDelete.Glyph"), System.Drawing.Image)
        Me.popupDelete.Id = 10
        Me.popupDelete.Name = "popupDelete"
        '
        'popupNewWeb
        '
        Me.popupNewWeb.ActAsDropDown = True
        Me.popupNewWeb.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.popupNewWeb.Caption = "New Web..."
        Me.popupNewWeb.DropDownControl = Me.containerLink
        Me.popupNewWeb.Glyph = CType(resources.GetObject("popupNewWeb.Glyph"), System.Drawing.Image)
        Me.popupNewWeb.Id = 11
        Me.popupNewWeb.Name = "popupNewWeb"
        '
        'popupPaste
        '
        Me.popupPaste.Caption = "Paste"
        Me.popupPaste.Glyph = CType(resources.GetObject("popupPaste.Glyph"), System.Drawing.Image)
        Me.popupPaste.Id = 12
        Me.popupPaste.Name = "popupPaste"
        '
        'menuDescriptionLine
        '
        Me.menuDescriptionLine.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.menuDescriptionLine.Caption = "Description Line"
        Me.menuDescriptionLine.Id = 14
        Me.menuDescriptionLine.Name = "menuDescriptionLine"
        '
        'popupNewFile
        '
        Me.popupNewFile.ActAsDropDown = True
        Me.popupNewFile.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.popupNewFile.Caption = "New File..."
        Me.popupNewFile.DropDownControl = Me.containerLinkFile
        Me.popupNewFile.Glyph = CType(resources.GetObject("popupNewFile.Glyph"), System.Drawing.Image)
        Me.popupNewFile.Id = 16
        Me.popupNewFile.Name = "popupNewFile"
        '
        'popupOpenFolder
        '
        Me.popupOpenFolder.Caption = "Open Folder"
        Me.popupOpenFolder.Glyph = CType(resources.GetObject("popupOpenFolder.Glyph"), System.Drawing.Image)
        Me.popupOpenFolder.Id = 17
        Me.popupOpenFolder.Name = "popupOpenFolder"
        '
        'openFileDialog1
        '
        Me.openFileDialog1.Title = "Select File"
        '
        'popupGrid
        '
        Me.popupGrid.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popupNewWeb), New DevExpress.XtraBars.LinkPersistInfo(Me.popupNewFile), New DevExpress.XtraBars.LinkPersistInfo(Me.popupEdit, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popupOpen, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popupOpenFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.popupCopy, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popupPaste), New DevExpress.XtraBars.LinkPersistInfo(Me.popupDelete, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuDescriptionLine, True)})
        Me.popupGrid.Manager = Me.BarManager1
        Me.popupGrid.Name = "popupGrid"
        '
        'tmrPaste
        '
        Me.tmrPaste.Interval = 200
        Me.tmrPaste.SynchronizingObject = Me
        '
        'tmrURLfocus
        '
        Me.tmrURLfocus.Interval = 200
        '
        'imlCustomDrawImages
        '
        Me.imlCustomDrawImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.imlCustomDrawImages.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlCustomDrawImages.ImageStream = CType(resources.GetObject("imlCustomDrawImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlCustomDrawImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'pnlInfo
        '
        Me.pnlInfo.BackColor = System.Drawing.SystemColors.Info
        Me.pnlInfo.Controls.Add(Me.lblLabel6)
        Me.pnlInfo.Controls.Add(Me.lblLabel5)
        Me.pnlInfo.Controls.Add(Me.lblLabel4)
        Me.pnlInfo.Controls.Add(Me.lblLabel1)
        Me.pnlInfo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlInfo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlInfo.Location = New System.Drawing.Point(0, 592)
        Me.pnlInfo.Name = "pnlInfo"
        Me.pnlInfo.Size = New System.Drawing.Size(836, 52)
        Me.pnlInfo.TabIndex = 5
        Me.pnlInfo.Visible = False
        '
        'lblLabel6
        '
        Me.lblLabel6.AutoSize = True
        Me.lblLabel6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabel6.Location = New System.Drawing.Point(184, 36)
        Me.lblLabel6.Name = "lblLabel6"
        Me.lblLabel6.Size = New System.Drawing.Size(187, 17)
        Me.lblLabel6.TabIndex = 3
        Me.lblLabel6.Text = "Files from Windows Explorer"
        '
        'lblLabel5
        '
        Me.lblLabel5.AutoSize = True
        Me.lblLabel5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabel5.Location = New System.Drawing.Point(184, 20)
        Me.lblLabel5.Name = "lblLabel5"
        Me.lblLabel5.Size = New System.Drawing.Size(159, 17)
        Me.lblLabel5.TabIndex = 2
        Me.lblLabel5.Text = "Microsoft Outlook Items"
        '
        'lblLabel4
        '
        Me.lblLabel4.AutoSize = True
        Me.lblLabel4.ForeColor = System.Drawing.Color.Blue
        Me.lblLabel4.Location = New System.Drawing.Point(4, 20)
        Me.lblLabel4.Name = "lblLabel4"
        Me.lblLabel4.Size = New System.Drawing.Size(174, 17)
        Me.lblLabel4.TabIndex = 1
        Me.lblLabel4.Text = "Drag and Drop supported for:"
        '
        'lblLabel1
        '
        Me.lblLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, CType((System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabel1.Location = New System.Drawing.Point(4, 2)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(360, 13)
        Me.lblLabel1.TabIndex = 0
        Me.lblLabel1.Text = "Database Folder Links are seperate from Task Links"
        '
        'TPLinksGrid
        '
        Me.Controls.Add(Me.pnlInfo)
        Me.Controls.Add(Me.containerLinkFile)
        Me.Controls.Add(Me.containerLink)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "TPLinksGrid"
        Me.Size = New System.Drawing.Size(836, 644)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.viewMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.containerLink, System.ComponentModel.ISupportInitialize).EndInit()
        Me.containerLink.ResumeLayout(False)
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.editURL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.containerLinkFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.containerLinkFile.ResumeLayout(False)
        CType(Me.txtDescriptionFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.editFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmrPaste, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents viewMain As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents linkToolbar As DevExpress.XtraBars.Bar
    Friend WithEvents containerLink As DevExpress.XtraBars.PopupControlContainer
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblLabel2 As System.Windows.Forms.Label
    Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAddLink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents editFile As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents openFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents editURL As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents lblLabel3 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents colLinkType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDescription As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents btnEditLink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnOpenFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnOpen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPaste As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnCopy As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupGrid As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popupCopy As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupPaste As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupNewWeb As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents cmdFileCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtDescriptionFile As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents containerLinkFile As DevExpress.XtraBars.PopupControlContainer
    Friend WithEvents popupDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupOpen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdSaveFileLink As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAddFileLink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tmrPaste As System.Timers.Timer
    Friend WithEvents tmrURLfocus As System.Windows.Forms.Timer
    Friend WithEvents imlCustomDrawImages As System.Windows.Forms.ImageList
    Friend WithEvents pnlInfo As System.Windows.Forms.Panel
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    Friend WithEvents lblLabel4 As System.Windows.Forms.Label
    Friend WithEvents lblLabel5 As System.Windows.Forms.Label
    Friend WithEvents lblLabel6 As System.Windows.Forms.Label
    Friend WithEvents menuDescriptionLine As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupNewFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupOpenFolder As DevExpress.XtraBars.BarButtonItem
End Class
