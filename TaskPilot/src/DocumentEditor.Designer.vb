Partial Class DocumentEditor
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Windows Form Designer generated code "
    Friend WithEvents openAddDocumentDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents grdDocs As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents defaultBarAndDockingController1 As DevExpress.XtraBars.DefaultBarAndDockingController
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents colFilename As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSize As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colModified As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents btnOpen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSaveAs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemImageEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemImageEdit
    Friend WithEvents btnDescription As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents popupMenu1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents menuAddDocument As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuOpen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuSaveAs As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuProperties As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnAddDocument As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents saveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnBatchAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colCategory As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CategoryImageList As System.Windows.Forms.ImageList
    Friend WithEvents categoryCombo As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents btnClearGroups As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnClearFilters As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPreferences As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupPreferences As DevExpress.XtraBars.PopupMenu
    Friend WithEvents menuFilterPanel As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents menuGroupPanel As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents menuDescription As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents colUID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents btnExpand As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnCollapse As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuButtonCaptions As DevExpress.XtraBars.BarCheckItem
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DocumentEditor))
        Me.openAddDocumentDialog = New System.Windows.Forms.OpenFileDialog
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl
        Me.grdDocs = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.colFilename = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colSize = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colType = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colModified = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colCategory = New DevExpress.XtraGrid.Columns.GridColumn
        Me.categoryCombo = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
        Me.colUID = New DevExpress.XtraGrid.Columns.GridColumn
        Me.RepositoryItemImageEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemImageEdit
        Me.BarManager1 = New DevExpress.XtraBars.BarManager
        Me.popupMenu1 = New DevExpress.XtraBars.PopupMenu
        Me.menuAddDocument = New DevExpress.XtraBars.BarButtonItem
        Me.menuOpen = New DevExpress.XtraBars.BarButtonItem
        Me.menuProperties = New DevExpress.XtraBars.BarButtonItem
        Me.menuSaveAs = New DevExpress.XtraBars.BarButtonItem
        Me.menuDelete = New DevExpress.XtraBars.BarButtonItem
        Me.menuPrint = New DevExpress.XtraBars.BarButtonItem
        Me.Bar1 = New DevExpress.XtraBars.Bar
        Me.btnAddDocument = New DevExpress.XtraBars.BarButtonItem
        Me.btnBatchAdd = New DevExpress.XtraBars.BarButtonItem
        Me.btnOpen = New DevExpress.XtraBars.BarButtonItem
        Me.btnEdit = New DevExpress.XtraBars.BarButtonItem
        Me.btnSaveAs = New DevExpress.XtraBars.BarButtonItem
        Me.btnDelete = New DevExpress.XtraBars.BarButtonItem
        Me.btnPrint = New DevExpress.XtraBars.BarButtonItem
        Me.btnClearGroups = New DevExpress.XtraBars.BarButtonItem
        Me.btnClearFilters = New DevExpress.XtraBars.BarButtonItem
        Me.btnExpand = New DevExpress.XtraBars.BarButtonItem
        Me.btnCollapse = New DevExpress.XtraBars.BarButtonItem
        Me.btnPreferences = New DevExpress.XtraBars.BarButtonItem
        Me.popupPreferences = New DevExpress.XtraBars.PopupMenu
        Me.menuFilterPanel = New DevExpress.XtraBars.BarCheckItem
        Me.menuGroupPanel = New DevExpress.XtraBars.BarCheckItem
        Me.menuDescription = New DevExpress.XtraBars.BarCheckItem
        Me.menuButtonCaptions = New DevExpress.XtraBars.BarCheckItem
        Me.defaultBarAndDockingController1 = New DevExpress.XtraBars.DefaultBarAndDockingController(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.btnDescription = New DevExpress.XtraBars.BarCheckItem
        Me.saveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.CategoryImageList = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.categoryCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupPreferences, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.defaultBarAndDockingController1.Controller, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'openAddDocumentDialog
        '
        Me.openAddDocumentDialog.Filter = "Word Document (*.doc)|*.doc|Microsoft Excel Workbook (*.xls)|*.xls|Power Point (*" & _
            ".ppt)|*.ppt|Microsoft File Types (*.doc; *.xls; *.ppt; *.mdb)|*.doc; *.xls; *.ppt" & _
            "; *.mdb|Text (*.txt)|*.txt|PDF (*.pdf)|*.pdf|Image files (*.jpg; *.gif; *.png; *.b" & _
            "mp;*.tif)|*.jpg; *.gif; *.png; *.bmp;*.tif|All Files (*.*)|*.*"
        Me.openAddDocumentDialog.Title = "Add Document"
        '
        'GridControl1
        '
        Me.GridControl1.AllowDrop = True
        Me.GridControl1.CausesValidation = False
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.EmbeddedNavigator.Name = ""
        Me.GridControl1.Location = New System.Drawing.Point(0, 60)
        Me.GridControl1.MainView = Me.grdDocs
        Me.GridControl1.Name = "GridControl1"
        Me.BarManager1.SetPopupContextMenu(Me.GridControl1, Me.popupMenu1)
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemImageEdit1, Me.categoryCombo})
        Me.GridControl1.Size = New System.Drawing.Size(736, 418)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grdDocs})
        '
        'grdDocs
        '
        Me.grdDocs.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colFilename, Me.colSize, Me.colType, Me.colModified, Me.colCategory, Me.colUID})
        Me.grdDocs.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.grdDocs.GridControl = Me.GridControl1
        Me.grdDocs.Name = "grdDocs"
        Me.grdDocs.OptionsMenu.EnableColumnMenu = False
        Me.grdDocs.OptionsMenu.EnableFooterMenu = False
        Me.grdDocs.OptionsMenu.EnableGroupPanelMenu = False
        Me.grdDocs.OptionsSelection.MultiSelect = True
        Me.grdDocs.OptionsView.AutoCalcPreviewLineCount = True
        Me.grdDocs.OptionsView.ShowAutoFilterRow = True
        Me.grdDocs.OptionsView.ShowPreview = True
        Me.grdDocs.PaintStyleName = "Skin"
        Me.grdDocs.PreviewFieldName = "Description"
        Me.grdDocs.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colFilename, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'colFilename
        '
        Me.colFilename.AppearanceCell.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.colFilename.AppearanceCell.Options.UseBackColor = True
        Me.colFilename.Caption = "Name"
        Me.colFilename.FieldName = "FileName"
        Me.colFilename.Name = "colFilename"
        Me.colFilename.OptionsColumn.AllowFocus = False
        Me.colFilename.Visible = True
        Me.colFilename.VisibleIndex = 0
        Me.colFilename.Width = 224
        '
        'colSize
        '
        Me.colSize.AppearanceCell.Options.UseTextOptions = True
        Me.colSize.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.colSize.Caption = "Size"
        Me.colSize.FieldName = "FileSize"
        Me.colSize.Name = "colSize"
        Me.colSize.OptionsColumn.AllowFocus = False
        Me.colSize.SortMode = DevExpress.XtraGrid.ColumnSortMode.Value
        Me.colSize.Visible = True
        Me.colSize.VisibleIndex = 1
        Me.colSize.Width = 224
        '
        'colType
        '
        Me.colType.Caption = "Type"
        Me.colType.FieldName = "FileType"
        Me.colType.Name = "colType"
        Me.colType.OptionsColumn.AllowFocus = False
        Me.colType.Visible = True
        Me.colType.VisibleIndex = 2
        Me.colType.Width = 224
        '
        'colModified
        '
        Me.colModified.Caption = "Date Modified"
        Me.colModified.DisplayFormat.FormatString = "g"
        Me.colModified.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colModified.FieldName = "FileModified"
        Me.colModified.Name = "colModified"
        Me.colModified.OptionsColumn.AllowFocus = False
        Me.colModified.Visible = True
        Me.colModified.VisibleIndex = 3
        Me.colModified.Width = 229
        '
        'colCategory
        '
        Me.colCategory.Caption = "Category"
        Me.colCategory.ColumnEdit = Me.categoryCombo
        Me.colCategory.FieldName = "Category"
        Me.colCategory.Name = "colCategory"
        Me.colCategory.OptionsColumn.AllowFocus = False
        Me.colCategory.Visible = True
        Me.colCategory.VisibleIndex = 4
        '
        'categoryCombo
        '
        Me.categoryCombo.AutoHeight = False
        Me.categoryCombo.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.categoryCombo.Name = "categoryCombo"
        '
        'colUID
        '
        Me.colUID.Caption = "UID"
        Me.colUID.FieldName = "UID"
        Me.colUID.Name = "colUID"
        '
        'RepositoryItemImageEdit1
        '
        Me.RepositoryItemImageEdit1.AutoHeight = False
        Me.RepositoryItemImageEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemImageEdit1.Name = "RepositoryItemImageEdit1"
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.Controller = Me.defaultBarAndDockingController1.Controller
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnAddDocument, Me.btnOpen, Me.btnSaveAs, Me.btnDelete, Me.btnPreferences, Me.btnPrint, Me.btnDescription, Me.menuAddDocument, Me.menuOpen, Me.menuSaveAs, Me.menuPrint, Me.menuDelete, Me.menuProperties, Me.btnBatchAdd, Me.btnClearGroups, Me.btnClearFilters, Me.menuFilterPanel, Me.menuGroupPanel, Me.menuDescription, Me.btnEdit, Me.btnExpand, Me.btnCollapse, Me.menuButtonCaptions})
        Me.BarManager1.MaxItemId = 25
        '
        'popupMenu1
        '
        Me.popupMenu1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.menuAddDocument), New DevExpress.XtraBars.LinkPersistInfo(Me.menuOpen, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuProperties), New DevExpress.XtraBars.LinkPersistInfo(Me.menuSaveAs), New DevExpress.XtraBars.LinkPersistInfo(Me.menuDelete, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuPrint, True)})
        Me.popupMenu1.Manager = Me.BarManager1
        Me.popupMenu1.Name = "popupMenu1"
        '
        'menuAddDocument
        '
        Me.menuAddDocument.Caption = "&Add"
        Me.menuAddDocument.Glyph = CType(resources.GetObject("menuAddDocument.Glyph"), System.Drawing.Image)
        Me.menuAddDocument.Id = 7
        Me.menuAddDocument.Name = "menuAddDocument"
        '
        'menuOpen
        '
        Me.menuOpen.Caption = "&Open"
        Me.menuOpen.Glyph = CType(resources.GetObject("menuOpen.Glyph"), System.Drawing.Image)
        Me.menuOpen.Id = 8
        Me.menuOpen.Name = "menuOpen"
        Me.menuOpen.OwnFont = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.World)
        Me.menuOpen.UseOwnFont = True
        '
        'menuProperties
        '
        Me.menuProperties.Caption = "&Edit"
        Me.menuProperties.Glyph = CType(resources.GetObject("menuProperties.Glyph"), System.Drawing.Image)
        Me.menuProperties.Id = 12
        Me.menuProperties.Name = "menuProperties"
        '
        'menuSaveAs
        '
        Me.menuSaveAs.Caption = "&Save As"
        Me.menuSaveAs.Glyph = CType(resources.GetObject("menuSaveAs.Glyph"), System.Drawing.Image)
        Me.menuSaveAs.Id = 9
        Me.menuSaveAs.Name = "menuSaveAs"
        '
        'menuDelete
        '
        Me.menuDelete.Caption = "&Delete"
        Me.menuDelete.Glyph = CType(resources.GetObject("menuDelete.Glyph"), System.Drawing.Image)
        Me.menuDelete.Id = 11
        Me.menuDelete.Name = "menuDelete"
        '
        'menuPrint
        '
        Me.menuPrint.Caption = "&Print"
        Me.menuPrint.Glyph = CType(resources.GetObject("menuPrint.Glyph"), System.Drawing.Image)
        Me.menuPrint.Id = 10
        Me.menuPrint.Name = "menuPrint"
        '
        'Bar1
        '
        Me.Bar1.BarName = "Custom 1"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnAddDocument), New DevExpress.XtraBars.LinkPersistInfo(Me.btnBatchAdd), New DevExpress.XtraBars.LinkPersistInfo(Me.btnOpen, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSaveAs), New DevExpress.XtraBars.LinkPersistInfo(Me.btnDelete, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPrint, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnClearGroups, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnClearFilters), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExpand, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnCollapse), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPreferences, True)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.MultiLine = True
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Custom 1"
        '
        'btnAddDocument
        '
        Me.btnAddDocument.Caption = "Add"
        Me.btnAddDocument.Glyph = CType(resources.GetObject("btnAddDocument.Glyph"), System.Drawing.Image)
        Me.btnAddDocument.Hint = "Add single document"
        Me.btnAddDocument.Id = 0
        Me.btnAddDocument.Name = "btnAddDocument"
        Me.btnAddDocument.PaintStyle = CType((DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph Or DevExpress.XtraBars.BarItemPaintStyle.Standard), DevExpress.XtraBars.BarItemPaintStyle)
        '
        'btnBatchAdd
        '
        Me.btnBatchAdd.Caption = "Batch Add"
        Me.btnBatchAdd.Glyph = CType(resources.GetObject("btnBatchAdd.Glyph"), System.Drawing.Image)
        Me.btnBatchAdd.Hint = "Add multiple documents"
        Me.btnBatchAdd.Id = 13
        Me.btnBatchAdd.Name = "btnBatchAdd"
        Me.btnBatchAdd.PaintStyle = CType((DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph Or DevExpress.XtraBars.BarItemPaintStyle.Standard), DevExpress.XtraBars.BarItemPaintStyle)
        '
        'btnOpen
        '
        Me.btnOpen.Caption = "Open"
        Me.btnOpen.Glyph = CType(resources.GetObject("btnOpen.Glyph"), System.Drawing.Image)
        Me.btnOpen.Hint = "Open document in registered viewer"
        Me.btnOpen.Id = 1
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.PaintStyle = CType((DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph Or DevExpress.XtraBars.BarItemPaintStyle.Standard), DevExpress.XtraBars.BarItemPaintStyle)
        '
        'btnEdit
        '
        Me.btnEdit.Caption = "Edit"
        Me.btnEdit.Glyph = CType(resources.GetObject("btnEdit.Glyph"), System.Drawing.Image)
        Me.btnEdit.Hint = "Edit properties"
        Me.btnEdit.Id = 21
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.PaintStyle = CType((DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph Or DevExpress.XtraBars.BarItemPaintStyle.Standard), DevExpress.XtraBars.BarItemPaintStyle)
        '
        'btnSaveAs
        '
        Me.btnSaveAs.Caption = "Save As"
        Me.btnSaveAs.Glyph = CType(resources.GetObject("btnSaveAs.Glyph"), System.Drawing.Image)
        Me.btnSaveAs.Hint = "Save document to file"
        Me.btnSaveAs.Id = 2
        Me.btnSaveAs.Name = "btnSaveAs"
        Me.btnSaveAs.PaintStyle = CType((DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph Or DevExpress.XtraBars.BarItemPaintStyle.Standard), DevExpress.XtraBars.BarItemPaintStyle)
        '
        'btnDelete
        '
        Me.btnDelete.Caption = "Delete"
        Me.btnDelete.Glyph = CType(resources.GetObject("btnDelete.Glyph"), System.Drawing.Image)
        Me.btnDelete.Hint = "Delete current document"
        Me.btnDelete.Id = 3
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.PaintStyle = CType((DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph Or DevExpress.XtraBars.BarItemPaintStyle.Standard), DevExpress.XtraBars.BarItemPaintStyle)
        '
        'btnPrint
        '
        Me.btnPrint.Caption = "Print"
        Me.btnPrint.Glyph = CType(resources.GetObject("btnPrint.Glyph"), System.Drawing.Image)
        Me.btnPrint.Hint = "Print document"
        Me.btnPrint.Id = 5
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.PaintStyle = CType((DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph Or DevExpress.XtraBars.BarItemPaintStyle.Standard), DevExpress.XtraBars.BarItemPaintStyle)
        '
        'btnClearGroups
        '
        Me.btnClearGroups.Caption = "Clear Groups"
        Me.btnClearGroups.Glyph = CType(resources.GetObject("btnClearGroups.Glyph"), System.Drawing.Image)
        Me.btnClearGroups.Hint = "Clear groups"
        Me.btnClearGroups.Id = 15
        Me.btnClearGroups.Name = "btnClearGroups"
        Me.btnClearGroups.PaintStyle = CType((DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph Or DevExpress.XtraBars.BarItemPaintStyle.Standard), DevExpress.XtraBars.BarItemPaintStyle)
        '
        'btnClearFilters
        '
        Me.btnClearFilters.Caption = "Clear Filter"
        Me.btnClearFilters.Glyph = CType(resources.GetObject("btnClearFilters.Glyph"), System.Drawing.Image)
        Me.btnClearFilters.Hint = "Clear filters"
        Me.btnClearFilters.Id = 17
        Me.btnClearFilters.Name = "btnClearFilters"
        Me.btnClearFilters.PaintStyle = CType((DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph Or DevExpress.XtraBars.BarItemPaintStyle.Standard), DevExpress.XtraBars.BarItemPaintStyle)
        '
        'btnExpand
        '
        Me.btnExpand.Caption = "Expand"
        Me.btnExpand.Glyph = CType(resources.GetObject("btnExpand.Glyph"), System.Drawing.Image)
        Me.btnExpand.Hint = "Expand all groups"
        Me.btnExpand.Id = 22
        Me.btnExpand.Name = "btnExpand"
        Me.btnExpand.PaintStyle = CType((DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph Or DevExpress.XtraBars.BarItemPaintStyle.Standard), DevExpress.XtraBars.BarItemPaintStyle)
        '
        'btnCollapse
        '
        Me.btnCollapse.Caption = "Collapse"
        Me.btnCollapse.Glyph = CType(resources.GetObject("btnCollapse.Glyph"), System.Drawing.Image)
        Me.btnCollapse.Hint = "Collapse all groups"
        Me.btnCollapse.Id = 23
        Me.btnCollapse.Name = "btnCollapse"
        Me.btnCollapse.PaintStyle = CType((DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph Or DevExpress.XtraBars.BarItemPaintStyle.Standard), DevExpress.XtraBars.BarItemPaintStyle)
        '
        'btnPreferences
        '
        Me.btnPreferences.ActAsDropDown = True
        Me.btnPreferences.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.btnPreferences.Caption = "Options"
        Me.btnPreferences.DropDownControl = Me.popupPreferences
        Me.btnPreferences.Glyph = CType(resources.GetObject("btnPreferences.Glyph"), System.Drawing.Image)
        Me.btnPreferences.Hint = "Select viewing preferences"
        Me.btnPreferences.Id = 4
        Me.btnPreferences.Name = "btnPreferences"
        Me.btnPreferences.PaintStyle = CType((DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph Or DevExpress.XtraBars.BarItemPaintStyle.Standard), DevExpress.XtraBars.BarItemPaintStyle)
        '
        'popupPreferences
        '
        Me.popupPreferences.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.menuFilterPanel), New DevExpress.XtraBars.LinkPersistInfo(Me.menuGroupPanel), New DevExpress.XtraBars.LinkPersistInfo(Me.menuDescription), New DevExpress.XtraBars.LinkPersistInfo(Me.menuButtonCaptions)})
        Me.popupPreferences.Manager = Me.BarManager1
        Me.popupPreferences.Name = "popupPreferences"
        '
        'menuFilterPanel
        '
        Me.menuFilterPanel.Caption = "&Filter Panel"
        Me.menuFilterPanel.Glyph = CType(resources.GetObject("menuFilterPanel.Glyph"), System.Drawing.Image)
        Me.menuFilterPanel.Id = 18
        Me.menuFilterPanel.Name = "menuFilterPanel"
        '
        'menuGroupPanel
        '
        Me.menuGroupPanel.Caption = "&Group Panel"
        Me.menuGroupPanel.Glyph = CType(resources.GetObject("menuGroupPanel.Glyph"), System.Drawing.Image)
        Me.menuGroupPanel.Id = 19
        Me.menuGroupPanel.Name = "menuGroupPanel"
        '
        'menuDescription
        '
        Me.menuDescription.Caption = "&Description"
        Me.menuDescription.Id = 20
        Me.menuDescription.Name = "menuDescription"
        '
        'menuButtonCaptions
        '
        Me.menuButtonCaptions.Caption = "&Button Captions"
        Me.menuButtonCaptions.Id = 24
        Me.menuButtonCaptions.Name = "menuButtonCaptions"
        '
        'defaultBarAndDockingController1
        '
        Me.defaultBarAndDockingController1.Controller.AppearancesDocking.PanelCaption.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.defaultBarAndDockingController1.Controller.AppearancesDocking.PanelCaption.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(74, Byte), Integer), CType(CType(122, Byte), Integer), CType(CType(201, Byte), Integer))
        Me.defaultBarAndDockingController1.Controller.AppearancesDocking.PanelCaption.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.defaultBarAndDockingController1.Controller.AppearancesDocking.PanelCaption.ForeColor = System.Drawing.Color.Black
        Me.defaultBarAndDockingController1.Controller.AppearancesDocking.PanelCaption.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.defaultBarAndDockingController1.Controller.AppearancesDocking.PanelCaption.Options.UseBackColor = True
        Me.defaultBarAndDockingController1.Controller.AppearancesDocking.PanelCaption.Options.UseFont = True
        Me.defaultBarAndDockingController1.Controller.AppearancesDocking.PanelCaption.Options.UseForeColor = True
        Me.defaultBarAndDockingController1.Controller.LookAndFeel.SkinName = "Money Twins"
        Me.defaultBarAndDockingController1.Controller.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        Me.defaultBarAndDockingController1.Controller.LookAndFeel.UseDefaultLookAndFeel = False
        Me.defaultBarAndDockingController1.Controller.LookAndFeel.UseWindowsXPTheme = False
        Me.defaultBarAndDockingController1.Controller.PaintStyleName = "Skin"
        Me.defaultBarAndDockingController1.Controller.PropertiesBar.AllowLinkLighting = False
        Me.defaultBarAndDockingController1.Controller.PropertiesBar.MenuAnimationType = DevExpress.XtraBars.AnimationType.Fade
        '
        'btnDescription
        '
        Me.btnDescription.Caption = "Description"
        Me.btnDescription.Checked = True
        Me.btnDescription.Id = 6
        Me.btnDescription.Name = "btnDescription"
        '
        'saveFileDialog1
        '
        Me.saveFileDialog1.Title = "Save As..."
        '
        'CategoryImageList
        '
        Me.CategoryImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.CategoryImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.CategoryImageList.ImageStream = CType(resources.GetObject("CategoryImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.CategoryImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'DocumentEditor
        '
        Me.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "DocumentEditor"
        Me.Size = New System.Drawing.Size(736, 478)
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdDocs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.categoryCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupPreferences, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.defaultBarAndDockingController1.Controller, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
