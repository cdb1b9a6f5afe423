Option Strict Off
Option Explicit On

Imports TPHelper
Imports System.Runtime.InteropServices
Imports TaskPilot.ProjectTree
Imports TPLinks
Imports QUAVELOR.TaskPilotPlugin
Imports System.Windows.Forms
Imports System.Drawing
Imports IfacePlugIn.Tasks.Evaluator

Partial Public Class ProjectTree
    Inherits DevExpress.XtraEditors.XtraUserControl
    Implements QUAVELOR.TaskPilotPlugin.ITaskExplorer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ProjectTree))
        Me.treeList1 = New DevExpress.XtraTreeList.TreeList
        Me.treeListName = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.NameEditor = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Me.treeListIndex = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.imgImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager
        Me.Bar1 = New DevExpress.XtraBars.Bar
        Me.statFolderCount = New DevExpress.XtraBars.BarStaticItem
        Me.statSort = New DevExpress.XtraBars.BarStaticItem
        Me.Bar2 = New DevExpress.XtraBars.Bar
        Me.btnNewFolder = New DevExpress.XtraBars.BarButtonItem
        Me.btnNewSubfolder = New DevExpress.XtraBars.BarButtonItem
        Me.btnDelete = New DevExpress.XtraBars.BarButtonItem
        Me.btnExpand = New DevExpress.XtraBars.BarButtonItem
        Me.btnCollapse = New DevExpress.XtraBars.BarButtonItem
        Me.btnMoveLeft = New DevExpress.XtraBars.BarButtonItem
        Me.btnMoveRight = New DevExpress.XtraBars.BarButtonItem
        Me.btnMoveUp = New DevExpress.XtraBars.BarButtonItem
        Me.btnMoveDown = New DevExpress.XtraBars.BarButtonItem
        Me.btnProperties = New DevExpress.XtraBars.BarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.btnOptions = New DevExpress.XtraBars.BarButtonItem
        Me.menuNewFolder = New DevExpress.XtraBars.BarButtonItem
        Me.menuNewSubfolder = New DevExpress.XtraBars.BarButtonItem
        Me.menuRename = New DevExpress.XtraBars.BarButtonItem
        Me.menuDelete = New DevExpress.XtraBars.BarButtonItem
        Me.menuExpandSubfolders = New DevExpress.XtraBars.BarButtonItem
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem
        Me.RepositoryItemPopupContainerEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem
        Me.BarEditItem2 = New DevExpress.XtraBars.BarEditItem
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Me.BarEditItem3 = New DevExpress.XtraBars.BarEditItem
        Me.RepositoryItemTextEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Me.menuChangeIcon = New DevExpress.XtraBars.BarEditItem
        Me.RepositoryItemPopupContainerEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem
        Me.changeIconMenu = New DevExpress.XtraBars.BarButtonItem
        Me.popupControlContainer1 = New DevExpress.XtraBars.PopupControlContainer
        Me.iconPicker2 = New IconPicker
        Me.menuAddDocument = New DevExpress.XtraBars.BarButtonItem
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem
        Me.BarEditItem4 = New DevExpress.XtraBars.BarEditItem
        Me.RepositoryItemTextEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Me.menuOutline = New DevExpress.XtraBars.BarButtonItem
        Me.outlinePopup = New DevExpress.XtraBars.PopupControlContainer
        Me.grpSorting = New DevExpress.XtraEditors.GroupControl
        Me.cmdApplySorting = New DevExpress.XtraEditors.SimpleButton
        Me.lblLabel5 = New System.Windows.Forms.Label
        Me.optSortUser = New DevExpress.XtraEditors.CheckEdit
        Me.optSortAlpha = New DevExpress.XtraEditors.CheckEdit
        Me.grpOutline = New DevExpress.XtraEditors.GroupControl
        Me.cmdNoOutline = New DevExpress.XtraEditors.SimpleButton
        Me.panelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.picNumeric = New System.Windows.Forms.PictureBox
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl
        Me.picHeader = New System.Windows.Forms.PictureBox
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl
        Me.picLetter = New System.Windows.Forms.PictureBox
        Me.groupFolders = New DevExpress.XtraEditors.GroupControl
        Me.lblLabel1 = New System.Windows.Forms.Label
        Me.colorPropFolders = New DevExpress.XtraEditors.ColorEdit
        Me.lblLabel2 = New System.Windows.Forms.Label
        Me.colorFontColorProjects = New DevExpress.XtraEditors.ColorEdit
        Me.txtFontProjects = New DevExpress.XtraEditors.ButtonEdit
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmdCancelOutline = New DevExpress.XtraEditors.SimpleButton
        Me.defaultIconMenu = New DevExpress.XtraBars.BarButtonItem
        Me.fontColorMenu = New DevExpress.XtraBars.BarButtonItem
        Me.popupContainerForecolor = New DevExpress.XtraBars.PopupControlContainer
        Me.colorPicker1 = New ColorPicker
        Me.menuEditSearch = New DevExpress.XtraBars.BarButtonItem
        Me.menuNewSearch = New DevExpress.XtraBars.BarButtonItem
        Me.menuDeleteSearch = New DevExpress.XtraBars.BarButtonItem
        Me.menuMoveRight = New DevExpress.XtraBars.BarButtonItem
        Me.menuMoveLeft = New DevExpress.XtraBars.BarButtonItem
        Me.BarCheckItem1 = New DevExpress.XtraBars.BarCheckItem
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem
        Me.menuMoveUp = New DevExpress.XtraBars.BarButtonItem
        Me.menuMoveDown = New DevExpress.XtraBars.BarButtonItem
        Me.popupExpandAll = New DevExpress.XtraBars.BarButtonItem
        Me.popupCollapseAll = New DevExpress.XtraBars.BarButtonItem
        Me.popupSort = New DevExpress.XtraBars.BarButtonItem
        Me.popupAlphaSort = New DevExpress.XtraBars.BarCheckItem
        Me.popupUserSort = New DevExpress.XtraBars.BarCheckItem
        Me.menuMove = New DevExpress.XtraBars.BarButtonItem
        Me.menuCopy = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem
        Me.popupFavorite = New DevExpress.XtraBars.BarButtonItem
        Me.menuCopyFolder = New DevExpress.XtraBars.BarButtonItem
        Me.menuPasteFolder = New DevExpress.XtraBars.BarButtonItem
        Me.RepositoryItemTextEdit4 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Me.RepositoryItemTextEdit5 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        Me.popupMenu1 = New DevExpress.XtraBars.PopupMenu
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.picNumericHighlight = New System.Windows.Forms.PictureBox
        Me.picLetterHighlight = New System.Windows.Forms.PictureBox
        Me.picHeaderHighlight = New System.Windows.Forms.PictureBox
        Me.popupSystem = New DevExpress.XtraBars.PopupMenu
        Me.colorDialog1 = New System.Windows.Forms.ColorDialog
        Me.fontDialog1 = New System.Windows.Forms.FontDialog
        Me.tmrTaskCounter = New System.Timers.Timer
        Me.popupDragDrop = New DevExpress.XtraBars.PopupMenu
        CType(Me.treeList1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NameEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPopupContainerEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPopupContainerEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupControlContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.popupControlContainer1.SuspendLayout()
        CType(Me.RepositoryItemTextEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.outlinePopup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.outlinePopup.SuspendLayout()
        CType(Me.grpSorting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSorting.SuspendLayout()
        CType(Me.optSortUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSortAlpha.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOutline, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOutline.SuspendLayout()
        CType(Me.panelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelControl1.SuspendLayout()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.groupFolders, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupFolders.SuspendLayout()
        CType(Me.colorPropFolders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.colorFontColorProjects.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFontProjects.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupContainerForecolor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.popupContainerForecolor.SuspendLayout()
        CType(Me.RepositoryItemTextEdit4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmrTaskCounter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupDragDrop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'treeList1
        '
        Me.treeList1.AllowDrop = True
        Me.treeList1.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.treeListName, Me.treeListIndex})
        Me.treeList1.DragExpandDelay = 700
        Me.treeList1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me.treeList1, "Creating_a_new_folder.htm")
        Me.HelpProvider1.SetHelpNavigator(Me.treeList1, System.Windows.Forms.HelpNavigator.Topic)
        Me.treeList1.KeyFieldName = "UID"
        Me.treeList1.Location = New System.Drawing.Point(32, 104)
        Me.treeList1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.treeList1.Name = "treeList1"
        Me.treeList1.OptionsBehavior.DragNodes = True
        Me.treeList1.OptionsBehavior.Editable = False
        Me.treeList1.OptionsBehavior.KeepSelectedOnClick = False
        Me.treeList1.OptionsView.ShowColumns = False
        Me.treeList1.OptionsView.ShowHorzLines = False
        Me.treeList1.OptionsView.ShowIndicator = False
        Me.treeList1.OptionsView.ShowVertLines = False
        Me.treeList1.ParentFieldName = "ParentUID"
        Me.treeList1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.NameEditor})
        Me.treeList1.SelectImageList = Me.imgImageList1
        Me.HelpProvider1.SetShowHelp(Me.treeList1, True)
        Me.treeList1.Size = New System.Drawing.Size(PROP_ALPHA_POS, 424)
        Me.treeList1.TabIndex = 5
        '
        'treeListName
        '
        Me.treeListName.Caption = "Folders"
        Me.treeListName.ColumnEdit = Me.NameEditor
        Me.treeListName.FieldName = "Name"
        Me.treeListName.Name = "treeListName"
        Me.treeListName.VisibleIndex = 0
        '
        'NameEditor
        '
        Me.NameEditor.AutoHeight = False
        Me.NameEditor.Name = "NameEditor"
        '
        'treeListIndex
        '
        Me.treeListIndex.Caption = "Index"
        Me.treeListIndex.FieldName = "Index"
        Me.treeListIndex.Name = "treeListIndex"
        Me.treeListIndex.SortOrder = System.Windows.Forms.SortOrder.Ascending
        '
        'imgImageList1
        '
        Me.imgImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgImageList1.ImageStream = CType(resources.GetObject("imgImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowMoveBarOnToolbar = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnOptions, Me.menuNewFolder, Me.menuNewSubfolder, Me.menuRename, Me.menuDelete, Me.menuExpandSubfolders, Me.BarEditItem1, Me.BarButtonItem1, Me.BarEditItem2, Me.BarEditItem3, Me.menuChangeIcon, Me.BarButtonItem2, Me.changeIconMenu, Me.menuAddDocument, Me.BarSubItem1, Me.BarEditItem4, Me.menuOutline, Me.defaultIconMenu, Me.fontColorMenu, Me.menuEditSearch, Me.menuNewSearch, Me.menuDeleteSearch, Me.menuMoveRight, Me.menuMoveLeft, Me.BarCheckItem1, Me.BarButtonItem3, Me.menuMoveUp, Me.menuMoveDown, Me.popupExpandAll, Me.popupCollapseAll, Me.popupSort, Me.popupAlphaSort, Me.popupUserSort, Me.statFolderCount, Me.menuMove, Me.menuCopy, Me.BarButtonItem6, Me.statSort, Me.btnNewFolder, Me.btnNewSubfolder, Me.btnDelete, Me.btnExpand, Me.btnCollapse, Me.btnMoveLeft, Me.btnMoveRight, Me.btnMoveUp, Me.btnMoveDown, Me.btnProperties, Me.popupFavorite, Me.menuCopyFolder, Me.menuPasteFolder})
        Me.BarManager1.LayoutVersion = "2.2"
        Me.BarManager1.MaxItemId = 74
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemPopupContainerEdit1, Me.RepositoryItemTextEdit1, Me.RepositoryItemTextEdit2, Me.RepositoryItemPopupContainerEdit2, Me.RepositoryItemTextEdit3, Me.RepositoryItemTextEdit4, Me.RepositoryItemTextEdit5})
        Me.BarManager1.StatusBar = Me.Bar1
        '
        'Bar1
        '
        Me.Bar1.BarName = "Folder Status bar"
        Me.Bar1.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.statFolderCount), New DevExpress.XtraBars.LinkPersistInfo(Me.statSort)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableClose = True
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Folder Status bar"
        '
        'statFolderCount
        '
        Me.statFolderCount.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.statFolderCount.Caption = "Folders: 0"
        Me.statFolderCount.Id = 56
        Me.statFolderCount.Name = "statFolderCount"
        Me.statFolderCount.TextAlignment = System.Drawing.StringAlignment.Near
        Me.statFolderCount.Width = 32
        '
        'statSort
        '
        Me.statSort.Caption = "Sort: User"
        Me.statSort.Id = 60
        Me.statSort.Name = "statSort"
        Me.statSort.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'Bar2
        '
        Me.Bar2.BarName = "Workspace Fodler Toolbar"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnNewFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.btnNewSubfolder), New DevExpress.XtraBars.LinkPersistInfo(Me.btnDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExpand), New DevExpress.XtraBars.LinkPersistInfo(Me.btnCollapse), New DevExpress.XtraBars.LinkPersistInfo(Me.btnMoveLeft), New DevExpress.XtraBars.LinkPersistInfo(Me.btnMoveRight), New DevExpress.XtraBars.LinkPersistInfo(Me.btnMoveUp), New DevExpress.XtraBars.LinkPersistInfo(Me.btnMoveDown), New DevExpress.XtraBars.LinkPersistInfo(Me.btnProperties)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableClose = True
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Workspace Fodler Toolbar"
        '
        'btnNewFolder
        '
        Me.btnNewFolder.Caption = "Folder"
        Me.btnNewFolder.Glyph = CType(resources.GetObject("btnNewFolder.Glyph"), System.Drawing.Image)
        Me.btnNewFolder.Hint = "New Folder"
        Me.btnNewFolder.Id = 61
        Me.btnNewFolder.Name = "btnNewFolder"
        '
        'btnNewSubfolder
        '
        Me.btnNewSubfolder.Caption = "Subfolder"
        Me.btnNewSubfolder.Glyph = CType(resources.GetObject("btnNewSubfolder.Glyph"), System.Drawing.Image)
        Me.btnNewSubfolder.Hint = "New Subfolder"
        Me.btnNewSubfolder.Id = 62
        Me.btnNewSubfolder.Name = "btnNewSubfolder"
        '
        'btnDelete
        '
        Me.btnDelete.Caption = "Delete"
        Me.btnDelete.Glyph = CType(resources.GetObject("btnDelete.Glyph"), System.Drawing.Image)
        Me.btnDelete.Hint = "Delete"
        Me.btnDelete.Id = 63
        Me.btnDelete.Name = "btnDelete"
        '
        'btnExpand
        '
        Me.btnExpand.Caption = "Expand"
        Me.btnExpand.Glyph = CType(resources.GetObject("btnExpand.Glyph"), System.Drawing.Image)
        Me.btnExpand.Hint = "Expand All"
        Me.btnExpand.Id = 64
        Me.btnExpand.Name = "btnExpand"
        '
        'btnCollapse
        '
        Me.btnCollapse.Caption = "Collapse"
        Me.btnCollapse.Glyph = CType(resources.GetObject("btnCollapse.Glyph"), System.Drawing.Image)
        Me.btnCollapse.Hint = "Collapse All"
        Me.btnCollapse.Id = 65
        Me.btnCollapse.Name = "btnCollapse"
        '
        'btnMoveLeft
        '
        Me.btnMoveLeft.Caption = "Left"
        Me.btnMoveLeft.Glyph = CType(resources.GetObject("btnMoveLeft.Glyph"), System.Drawing.Image)
        Me.btnMoveLeft.Hint = "Move Left"
        Me.btnMoveLeft.Id = 66
        Me.btnMoveLeft.Name = "btnMoveLeft"
        '
        'btnMoveRight
        '
        Me.btnMoveRight.Caption = "Right"
        Me.btnMoveRight.Glyph = CType(resources.GetObject("btnMoveRight.Glyph"), System.Drawing.Image)
        Me.btnMoveRight.Hint = "Move Right"
        Me.btnMoveRight.Id = 67
        Me.btnMoveRight.Name = "btnMoveRight"
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Caption = "Move Up"
        Me.btnMoveUp.Glyph = CType(resources.GetObject("btnMoveUp.Glyph"), System.Drawing.Image)
        Me.btnMoveUp.Hint = "Move Up"
        Me.btnMoveUp.Id = 68
        Me.btnMoveUp.Name = "btnMoveUp"
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Caption = "Move Down"
        Me.btnMoveDown.Glyph = CType(resources.GetObject("btnMoveDown.Glyph"), System.Drawing.Image)
        Me.btnMoveDown.Hint = "Move Down"
        Me.btnMoveDown.Id = 69
        Me.btnMoveDown.Name = "btnMoveDown"
        '
        'btnProperties
        '
        Me.btnProperties.Caption = "Folder List Properties"
        Me.btnProperties.Glyph = CType(resources.GetObject("btnProperties.Glyph"), System.Drawing.Image)
        Me.btnProperties.Hint = "Properties"
        Me.btnProperties.Id = 70
        Me.btnProperties.Name = "btnProperties"
        '
        'btnOptions
        '
        Me.btnOptions.Caption = "Options"
        Me.btnOptions.Glyph = CType(resources.GetObject("btnOptions.Glyph"), System.Drawing.Image)
        Me.btnOptions.Hint = "Folder Options"
        Me.btnOptions.Id = 4
        Me.btnOptions.Name = "btnOptions"
        '
        'menuNewFolder
        '
        Me.menuNewFolder.Caption = "&New Folder"
        Me.menuNewFolder.Glyph = CType(resources.GetObject("menuNewFolder.Glyph"), System.Drawing.Image)
        Me.menuNewFolder.Id = 6
        Me.menuNewFolder.Name = "menuNewFolder"
        '
        'menuNewSubfolder
        '
        Me.menuNewSubfolder.Caption = "New &Subfolder"
        Me.menuNewSubfolder.Glyph = CType(resources.GetObject("menuNewSubfolder.Glyph"), System.Drawing.Image)
        Me.menuNewSubfolder.Id = 7
        Me.menuNewSubfolder.Name = "menuNewSubfolder"
        '
        'menuRename
        '
        Me.menuRename.Caption = "Rena&me"
        Me.menuRename.Id = 8
        Me.menuRename.Name = "menuRename"
        '
        'menuDelete
        '
        Me.menuDelete.Caption = "&Delete"
        Me.menuDelete.Glyph = CType(resources.GetObject("menuDelete.Glyph"), System.Drawing.Image)
        Me.menuDelete.Id = 9
        Me.menuDelete.Name = "menuDelete"
        '
        'menuExpandSubfolders
        '
        Me.menuExpandSubfolders.Caption = "&Expand Subfolders"
        Me.menuExpandSubfolders.Glyph = CType(resources.GetObject("menuExpandSubfolders.Glyph"), System.Drawing.Image)
        Me.menuExpandSubfolders.Id = 10
        Me.menuExpandSubfolders.Name = "menuExpandSubfolders"
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Caption = "&Change Icon.."
        Me.BarEditItem1.Edit = Me.RepositoryItemPopupContainerEdit1
        Me.BarEditItem1.Id = 11
        Me.BarEditItem1.Name = "BarEditItem1"
        '
        'RepositoryItemPopupContainerEdit1
        '
        Me.RepositoryItemPopupContainerEdit1.AutoHeight = False
        Me.RepositoryItemPopupContainerEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemPopupContainerEdit1.Name = "RepositoryItemPopupContainerEdit1"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.ActAsDropDown = True
        Me.BarButtonItem1.Caption = "&Change Icon..."
        Me.BarButtonItem1.Id = 12
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarEditItem2
        '
        Me.BarEditItem2.Caption = "BarEditItem2"
        Me.BarEditItem2.Edit = Me.RepositoryItemTextEdit1
        Me.BarEditItem2.Id = 13
        Me.BarEditItem2.Name = "BarEditItem2"
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'BarEditItem3
        '
        Me.BarEditItem3.Caption = "BarEditItem3"
        Me.BarEditItem3.Edit = Me.RepositoryItemTextEdit2
        Me.BarEditItem3.Id = 14
        Me.BarEditItem3.Name = "BarEditItem3"
        '
        'RepositoryItemTextEdit2
        '
        Me.RepositoryItemTextEdit2.AutoHeight = False
        Me.RepositoryItemTextEdit2.Name = "RepositoryItemTextEdit2"
        '
        'menuChangeIcon
        '
        Me.menuChangeIcon.Caption = "&Change Icon"
        Me.menuChangeIcon.Edit = Me.RepositoryItemPopupContainerEdit2
        Me.menuChangeIcon.Id = 15
        Me.menuChangeIcon.Name = "menuChangeIcon"
        Me.menuChangeIcon.Width = 20
        '
        'RepositoryItemPopupContainerEdit2
        '
        Me.RepositoryItemPopupContainerEdit2.AutoHeight = False
        Me.RepositoryItemPopupContainerEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemPopupContainerEdit2.Name = "RepositoryItemPopupContainerEdit2"
        Me.RepositoryItemPopupContainerEdit2.PopupSizeable = False
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "BarButtonItem2"
        Me.BarButtonItem2.Id = 16
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'changeIconMenu
        '
        Me.changeIconMenu.ActAsDropDown = True
        Me.changeIconMenu.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.changeIconMenu.Caption = "&Change Icon"
        Me.changeIconMenu.CloseSubMenuOnClick = False
        Me.changeIconMenu.DropDownControl = Me.popupControlContainer1
        Me.changeIconMenu.Id = 17
        Me.changeIconMenu.Name = "changeIconMenu"
        '
        'popupControlContainer1
        '
        Me.popupControlContainer1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.popupControlContainer1.CloseOnLostFocus = False
        Me.popupControlContainer1.CloseOnOuterMouseClick = False
        Me.popupControlContainer1.Controls.Add(Me.iconPicker2)
        Me.popupControlContainer1.Location = New System.Drawing.Point(372, 292)
        Me.popupControlContainer1.Manager = Me.BarManager1
        Me.popupControlContainer1.Name = "popupControlContainer1"
        Me.popupControlContainer1.Size = New System.Drawing.Size(48, 28)
        Me.popupControlContainer1.TabIndex = 6
        Me.popupControlContainer1.Visible = False
        '
        'iconPicker2
        '
        Me.iconPicker2.Location = New System.Drawing.Point(0, 0)
        Me.iconPicker2.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.iconPicker2.LookAndFeel.UseDefaultLookAndFeel = False
        Me.iconPicker2.LookAndFeel.UseWindowsXPTheme = False
        Me.iconPicker2.Name = "iconPicker2"
        Me.iconPicker2.Size = New System.Drawing.Size(372, 328)
        Me.iconPicker2.TabIndex = 0
        '
        'menuAddDocument
        '
        Me.menuAddDocument.Caption = "Add Doc&ument"
        Me.menuAddDocument.Glyph = CType(resources.GetObject("menuAddDocument.Glyph"), System.Drawing.Image)
        Me.menuAddDocument.Id = 18
        Me.menuAddDocument.Name = "menuAddDocument"
        Me.menuAddDocument.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "&Outline"
        Me.BarSubItem1.Id = 20
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'BarEditItem4
        '
        Me.BarEditItem4.Caption = "BarEditItem4"
        Me.BarEditItem4.Edit = Me.RepositoryItemTextEdit3
        Me.BarEditItem4.Id = 23
        Me.BarEditItem4.Name = "BarEditItem4"
        '
        'RepositoryItemTextEdit3
        '
        Me.RepositoryItemTextEdit3.AutoHeight = False
        Me.RepositoryItemTextEdit3.Name = "RepositoryItemTextEdit3"
        '
        'menuOutline
        '
        Me.menuOutline.ActAsDropDown = True
        Me.menuOutline.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.menuOutline.Caption = "&Outline Style"
        Me.menuOutline.DropDownControl = Me.outlinePopup
        Me.menuOutline.Glyph = CType(resources.GetObject("menuOutline.Glyph"), System.Drawing.Image)
        Me.menuOutline.Id = 24
        Me.menuOutline.Name = "menuOutline"
        '
        'outlinePopup
        '
        Me.outlinePopup.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.outlinePopup.CloseOnLostFocus = False
        Me.outlinePopup.CloseOnOuterMouseClick = False
        Me.outlinePopup.Controls.Add(Me.grpSorting)
        Me.outlinePopup.Controls.Add(Me.grpOutline)
        Me.outlinePopup.Controls.Add(Me.groupFolders)
        Me.outlinePopup.Controls.Add(Me.cmdCancelOutline)
        Me.outlinePopup.Location = New System.Drawing.Point(476, 64)
        Me.outlinePopup.Manager = Me.BarManager1
        Me.outlinePopup.Name = "outlinePopup"
        Me.outlinePopup.Size = New System.Drawing.Size(344, 384)
        Me.outlinePopup.TabIndex = 15
        Me.outlinePopup.Visible = False
        '
        'grpSorting
        '
        Me.grpSorting.Controls.Add(Me.cmdApplySorting)
        Me.grpSorting.Controls.Add(Me.lblLabel5)
        Me.grpSorting.Controls.Add(Me.optSortUser)
        Me.grpSorting.Controls.Add(Me.optSortAlpha)
        Me.grpSorting.Location = New System.Drawing.Point(4, 260)
        Me.grpSorting.Name = "grpSorting"
        Me.grpSorting.Size = New System.Drawing.Size(336, 88)
        Me.grpSorting.TabIndex = 6
        Me.grpSorting.Text = "Sorting"
        '
        'cmdApplySorting
        '
        Me.cmdApplySorting.Enabled = False
        Me.cmdApplySorting.Location = New System.Drawing.Point(204, 60)
        Me.cmdApplySorting.Name = "cmdApplySorting"
        Me.cmdApplySorting.Size = New System.Drawing.Size(44, 21)
        Me.cmdApplySorting.TabIndex = 3
        Me.cmdApplySorting.Text = "Apply"
        '
        'lblLabel5
        '
        Me.lblLabel5.BackColor = System.Drawing.Color.Transparent
        Me.lblLabel5.ForeColor = System.Drawing.Color.Red
        Me.lblLabel5.Location = New System.Drawing.Point(12, 44)
        Me.lblLabel5.Name = "lblLabel5"
        Me.lblLabel5.Size = New System.Drawing.Size(304, 28)
        Me.lblLabel5.TabIndex = 2
        Me.lblLabel5.Text = "Warning: Switching from User-defined to Alphabetical will lose all current user-" & _
            "defined values."
        '
        'optSortUser
        '
        Me.optSortUser.Location = New System.Drawing.Point(144, 24)
        Me.optSortUser.Name = "optSortUser"
        Me.optSortUser.Properties.Caption = "User-Defined"
        Me.optSortUser.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optSortUser.Properties.RadioGroupIndex = 0
        Me.optSortUser.Size = New System.Drawing.Size(96, 18)
        Me.optSortUser.TabIndex = 1
        Me.optSortUser.TabStop = False
        '
        'optSortAlpha
        '
        Me.optSortAlpha.Location = New System.Drawing.Point(20, 24)
        Me.optSortAlpha.Name = "optSortAlpha"
        Me.optSortAlpha.Properties.Caption = "Alphabetical"
        Me.optSortAlpha.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optSortAlpha.Properties.RadioGroupIndex = 0
        Me.optSortAlpha.Size = New System.Drawing.Size(96, 18)
        Me.optSortAlpha.TabIndex = 0
        Me.optSortAlpha.TabStop = False
        '
        'grpOutline
        '
        Me.grpOutline.Controls.Add(Me.cmdNoOutline)
        Me.grpOutline.Controls.Add(Me.panelControl1)
        Me.grpOutline.Controls.Add(Me.PanelControl3)
        Me.grpOutline.Controls.Add(Me.PanelControl2)
        Me.grpOutline.Location = New System.Drawing.Point(4, 116)
        Me.grpOutline.Name = "grpOutline"
        Me.grpOutline.Size = New System.Drawing.Size(336, 140)
        Me.grpOutline.TabIndex = 5
        Me.grpOutline.Text = "Outline Style"
        '
        'cmdNoOutline
        '
        Me.cmdNoOutline.Location = New System.Drawing.Point(8, 116)
        Me.cmdNoOutline.Name = "cmdNoOutline"
        Me.cmdNoOutline.Size = New System.Drawing.Size(88, 21)
        Me.cmdNoOutline.TabIndex = 4
        Me.cmdNoOutline.Text = "Clear Outline"
        '
        'panelControl1
        '
        Me.panelControl1.Appearance.BackColor = System.Drawing.Color.White
        Me.panelControl1.Appearance.Options.UseBackColor = True
        Me.panelControl1.Controls.Add(Me.picNumeric)
        Me.panelControl1.DockPadding.All = 1
        Me.panelControl1.Location = New System.Drawing.Point(8, 24)
        Me.panelControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.panelControl1.LookAndFeel.UseWindowsXPTheme = False
        Me.panelControl1.Name = "panelControl1"
        Me.panelControl1.Size = New System.Drawing.Size(82, 88)
        Me.panelControl1.TabIndex = 1
        Me.panelControl1.Text = "PanelControl1"
        '
        'picNumeric
        '
        Me.picNumeric.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picNumeric.Image = CType(resources.GetObject("picNumeric.Image"), System.Drawing.Image)
        Me.picNumeric.Location = New System.Drawing.Point(4, 4)
        Me.picNumeric.Name = "picNumeric"
        Me.picNumeric.Size = New System.Drawing.Size(74, 80)
        Me.picNumeric.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picNumeric.TabIndex = 0
        Me.picNumeric.TabStop = False
        '
        'PanelControl3
        '
        Me.PanelControl3.Appearance.BackColor = System.Drawing.Color.White
        Me.PanelControl3.Appearance.Options.UseBackColor = True
        Me.PanelControl3.Controls.Add(Me.picHeader)
        Me.PanelControl3.DockPadding.All = 1
        Me.PanelControl3.Location = New System.Drawing.Point(240, 24)
        Me.PanelControl3.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControl3.LookAndFeel.UseWindowsXPTheme = False
        Me.PanelControl3.Name = "PanelControl3"
        Me.PanelControl3.Size = New System.Drawing.Size(82, 88)
        Me.PanelControl3.TabIndex = 3
        Me.PanelControl3.Text = "PanelControl1"
        '
        'picHeader
        '
        Me.picHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picHeader.Image = CType(resources.GetObject("picHeader.Image"), System.Drawing.Image)
        Me.picHeader.Location = New System.Drawing.Point(4, 4)
        Me.picHeader.Name = "picHeader"
        Me.picHeader.Size = New System.Drawing.Size(74, 80)
        Me.picHeader.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picHeader.TabIndex = 0
        Me.picHeader.TabStop = False
        '
        'PanelControl2
        '
        Me.PanelControl2.Appearance.BackColor = System.Drawing.Color.White
        Me.PanelControl2.Appearance.Options.UseBackColor = True
        Me.PanelControl2.Controls.Add(Me.picLetter)
        Me.PanelControl2.DockPadding.All = 1
        Me.PanelControl2.Location = New System.Drawing.Point(124, 24)
        Me.PanelControl2.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControl2.LookAndFeel.UseWindowsXPTheme = False
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(82, 88)
        Me.PanelControl2.TabIndex = 2
        Me.PanelControl2.Text = "PanelControl1"
        '
        'picLetter
        '
        Me.picLetter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picLetter.Image = CType(resources.GetObject("picLetter.Image"), System.Drawing.Image)
        Me.picLetter.Location = New System.Drawing.Point(4, 4)
        Me.picLetter.Name = "picLetter"
        Me.picLetter.Size = New System.Drawing.Size(74, 80)
        Me.picLetter.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picLetter.TabIndex = 0
        Me.picLetter.TabStop = False
        '
        'groupFolders
        '
        Me.groupFolders.Controls.Add(Me.lblLabel1)
        Me.groupFolders.Controls.Add(Me.colorPropFolders)
        Me.groupFolders.Controls.Add(Me.lblLabel2)
        Me.groupFolders.Controls.Add(Me.colorFontColorProjects)
        Me.groupFolders.Controls.Add(Me.txtFontProjects)
        Me.groupFolders.Controls.Add(Me.Label3)
        Me.groupFolders.Location = New System.Drawing.Point(4, 4)
        Me.groupFolders.Name = "groupFolders"
        Me.groupFolders.Size = New System.Drawing.Size(336, 108)
        Me.groupFolders.TabIndex = 5
        Me.groupFolders.Text = "Appearance"
        '
        'lblLabel1
        '
        Me.lblLabel1.AutoSize = True
        Me.lblLabel1.Location = New System.Drawing.Point(8, 28)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(96, 17)
        Me.lblLabel1.TabIndex = 0
        Me.lblLabel1.Text = "Background Color:"
        '
        'colorPropFolders
        '
        Me.colorPropFolders.EditValue = System.Drawing.Color.Empty
        Me.colorPropFolders.Location = New System.Drawing.Point(108, 24)
        Me.colorPropFolders.Name = "colorPropFolders"
        Me.colorPropFolders.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton("dropdown", DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "default", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "default"), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "custom", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "custom")})
        Me.colorPropFolders.Size = New System.Drawing.Size(220, 22)
        Me.colorPropFolders.TabIndex = 1
        '
        'lblLabel2
        '
        Me.lblLabel2.AutoSize = True
        Me.lblLabel2.Location = New System.Drawing.Point(8, 56)
        Me.lblLabel2.Name = "lblLabel2"
        Me.lblLabel2.Size = New System.Drawing.Size(60, 17)
        Me.lblLabel2.TabIndex = 2
        Me.lblLabel2.Text = "Font Color:"
        '
        'colorFontColorProjects
        '
        Me.colorFontColorProjects.EditValue = System.Drawing.Color.Empty
        Me.colorFontColorProjects.Location = New System.Drawing.Point(108, 52)
        Me.colorFontColorProjects.Name = "colorFontColorProjects"
        Me.colorFontColorProjects.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton("dropdown", DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "default", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "default"), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "custom", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "custom")})
        Me.colorFontColorProjects.Size = New System.Drawing.Size(220, 22)
        Me.colorFontColorProjects.TabIndex = 3
        '
        'txtFontProjects
        '
        Me.txtFontProjects.EditValue = ""
        Me.txtFontProjects.Location = New System.Drawing.Point(108, 80)
        Me.txtFontProjects.Name = "txtFontProjects"
        Me.txtFontProjects.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "default", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "default"), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "custom", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "select")})
        Me.txtFontProjects.Properties.ReadOnly = True
        Me.txtFontProjects.Size = New System.Drawing.Size(220, 22)
        Me.txtFontProjects.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Font:"
        '
        'cmdCancelOutline
        '
        Me.cmdCancelOutline.Location = New System.Drawing.Point(292, 356)
        Me.cmdCancelOutline.Name = "cmdCancelOutline"
        Me.cmdCancelOutline.Size = New System.Drawing.Size(44, 21)
        Me.cmdCancelOutline.TabIndex = 0
        Me.cmdCancelOutline.Text = "Close"
        '
        'defaultIconMenu
        '
        Me.defaultIconMenu.Caption = "De&fault &Icon"
        Me.defaultIconMenu.Id = 25
        Me.defaultIconMenu.Name = "defaultIconMenu"
        '
        'fontColorMenu
        '
        Me.fontColorMenu.ActAsDropDown = True
        Me.fontColorMenu.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.fontColorMenu.Caption = "&Font Color"
        Me.fontColorMenu.DropDownControl = Me.popupContainerForecolor
        Me.fontColorMenu.Glyph = CType(resources.GetObject("fontColorMenu.Glyph"), System.Drawing.Image)
        Me.fontColorMenu.Id = 26
        Me.fontColorMenu.Name = "fontColorMenu"
        '
        'popupContainerForecolor
        '
        Me.popupContainerForecolor.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.popupContainerForecolor.Controls.Add(Me.colorPicker1)
        Me.popupContainerForecolor.Location = New System.Drawing.Point(264, 296)
        Me.popupContainerForecolor.Manager = Me.BarManager1
        Me.popupContainerForecolor.Name = "popupContainerForecolor"
        Me.popupContainerForecolor.Size = New System.Drawing.Size(60, 36)
        Me.popupContainerForecolor.TabIndex = 14
        Me.popupContainerForecolor.Visible = False
        '
        'colorPicker1
        '
        Me.colorPicker1.Location = New System.Drawing.Point(0, 0)
        Me.colorPicker1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.colorPicker1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.colorPicker1.LookAndFeel.UseWindowsXPTheme = False
        Me.colorPicker1.Name = "colorPicker1"
        Me.colorPicker1.SelectedColor = System.Drawing.Color.Empty
        Me.colorPicker1.Size = New System.Drawing.Size(196, 147)
        Me.colorPicker1.TabIndex = 0
        '
        'menuEditSearch
        '
        Me.menuEditSearch.Caption = "&Edit Search"
        Me.menuEditSearch.Id = 29
        Me.menuEditSearch.Name = "menuEditSearch"
        '
        'menuNewSearch
        '
        Me.menuNewSearch.Caption = "&New Search"
        Me.menuNewSearch.Glyph = CType(resources.GetObject("menuNewSearch.Glyph"), System.Drawing.Image)
        Me.menuNewSearch.Id = 30
        Me.menuNewSearch.Name = "menuNewSearch"
        '
        'menuDeleteSearch
        '
        Me.menuDeleteSearch.Caption = "&Delete Search"
        Me.menuDeleteSearch.Id = 31
        Me.menuDeleteSearch.Name = "menuDeleteSearch"
        '
        'menuMoveRight
        '
        Me.menuMoveRight.Caption = "Move &Right"
        Me.menuMoveRight.Glyph = CType(resources.GetObject("menuMoveRight.Glyph"), System.Drawing.Image)
        Me.menuMoveRight.Id = 32
        Me.menuMoveRight.Name = "menuMoveRight"
        '
        'menuMoveLeft
        '
        Me.menuMoveLeft.Caption = "Move &Left"
        Me.menuMoveLeft.Glyph = CType(resources.GetObject("menuMoveLeft.Glyph"), System.Drawing.Image)
        Me.menuMoveLeft.Id = 33
        Me.menuMoveLeft.Name = "menuMoveLeft"
        '
        'BarCheckItem1
        '
        Me.BarCheckItem1.Caption = "Sort Alpha"
        Me.BarCheckItem1.Glyph = CType(resources.GetObject("BarCheckItem1.Glyph"), System.Drawing.Image)
        Me.BarCheckItem1.Hint = "Sort Type"
        Me.BarCheckItem1.Id = 37
        Me.BarCheckItem1.Name = "BarCheckItem1"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "BarButtonItem3"
        Me.BarButtonItem3.Id = 38
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'menuMoveUp
        '
        Me.menuMoveUp.Caption = "Move &Up"
        Me.menuMoveUp.Glyph = CType(resources.GetObject("menuMoveUp.Glyph"), System.Drawing.Image)
        Me.menuMoveUp.Id = 42
        Me.menuMoveUp.Name = "menuMoveUp"
        '
        'menuMoveDown
        '
        Me.menuMoveDown.Caption = "Move Do&wn"
        Me.menuMoveDown.Glyph = CType(resources.GetObject("menuMoveDown.Glyph"), System.Drawing.Image)
        Me.menuMoveDown.Id = 43
        Me.menuMoveDown.Name = "menuMoveDown"
        '
        'popupExpandAll
        '
        Me.popupExpandAll.Caption = "Expand All"
        Me.popupExpandAll.Glyph = CType(resources.GetObject("popupExpandAll.Glyph"), System.Drawing.Image)
        Me.popupExpandAll.Id = 46
        Me.popupExpandAll.Name = "popupExpandAll"
        '
        'popupCollapseAll
        '
        Me.popupCollapseAll.Caption = "Collapse All"
        Me.popupCollapseAll.Glyph = CType(resources.GetObject("popupCollapseAll.Glyph"), System.Drawing.Image)
        Me.popupCollapseAll.Id = 47
        Me.popupCollapseAll.Name = "popupCollapseAll"
        '
        'popupSort
        '
        Me.popupSort.ActAsDropDown = True
        Me.popupSort.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.popupSort.Caption = "Sort"
        Me.popupSort.Id = 48
        Me.popupSort.Name = "popupSort"
        '
        'popupAlphaSort
        '
        Me.popupAlphaSort.Caption = "&Alphabetical Sort"
        Me.popupAlphaSort.Id = 50
        Me.popupAlphaSort.Name = "popupAlphaSort"
        '
        'popupUserSort
        '
        Me.popupUserSort.Caption = "&User defined Sort"
        Me.popupUserSort.Id = 51
        Me.popupUserSort.Name = "popupUserSort"
        '
        'menuMove
        '
        Me.menuMove.Caption = "Mo&ve"
        Me.menuMove.Id = 57
        Me.menuMove.Name = "menuMove"
        '
        'menuCopy
        '
        Me.menuCopy.Caption = "&Copy"
        Me.menuCopy.Glyph = CType(resources.GetObject("menuCopy.Glyph"), System.Drawing.Image)
        Me.menuCopy.Id = 58
        Me.menuCopy.Name = "menuCopy"
        Me.menuCopy.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarButtonItem6
        '
        Me.BarButtonItem6.Caption = "C&ancel"
        Me.BarButtonItem6.Id = 59
        Me.BarButtonItem6.Name = "BarButtonItem6"
        '
        'popupFavorite
        '
        Me.popupFavorite.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.popupFavorite.Caption = "Favorite Item"
        Me.popupFavorite.Id = 71
        Me.popupFavorite.Name = "popupFavorite"
        '
        'menuCopyFolder
        '
        Me.menuCopyFolder.Caption = "Copy"
        Me.menuCopyFolder.Glyph = CType(resources.GetObject("menuCopyFolder.Glyph"), System.Drawing.Image)
        Me.menuCopyFolder.Id = 72
        Me.menuCopyFolder.Name = "menuCopyFolder"
        '
        'menuPasteFolder
        '
        Me.menuPasteFolder.Caption = "Paste"
        Me.menuPasteFolder.Glyph = CType(resources.GetObject("menuPasteFolder.Glyph"), System.Drawing.Image)
        Me.menuPasteFolder.Id = 73
        Me.menuPasteFolder.Name = "menuPasteFolder"
        '
        'RepositoryItemTextEdit4
        '
        Me.RepositoryItemTextEdit4.AutoHeight = False
        Me.RepositoryItemTextEdit4.Name = "RepositoryItemTextEdit4"
        '
        'RepositoryItemTextEdit5
        '
        Me.RepositoryItemTextEdit5.AutoHeight = False
        Me.RepositoryItemTextEdit5.Name = "RepositoryItemTextEdit5"
        '
        'popupMenu1
        '
        Me.popupMenu1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.menuNewFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.menuNewSubfolder), New DevExpress.XtraBars.LinkPersistInfo(Me.menuCopyFolder, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuPasteFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.menuRename), New DevExpress.XtraBars.LinkPersistInfo(Me.popupExpandAll, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popupCollapseAll), New DevExpress.XtraBars.LinkPersistInfo(Me.menuExpandSubfolders), New DevExpress.XtraBars.LinkPersistInfo(Me.popupAlphaSort, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popupUserSort), New DevExpress.XtraBars.LinkPersistInfo(Me.changeIconMenu, True), New DevExpress.XtraBars.LinkPersistInfo(Me.defaultIconMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.popupFavorite), New DevExpress.XtraBars.LinkPersistInfo(Me.fontColorMenu, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuOutline), New DevExpress.XtraBars.LinkPersistInfo(Me.menuMoveLeft, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuMoveRight), New DevExpress.XtraBars.LinkPersistInfo(Me.menuMoveUp, True), New DevExpress.XtraBars.LinkPersistInfo(Me.menuMoveDown), New DevExpress.XtraBars.LinkPersistInfo(Me.menuDelete, True)})
        Me.popupMenu1.Manager = Me.BarManager1
        Me.popupMenu1.Name = "popupMenu1"
        '
        'picNumericHighlight
        '
        Me.picNumericHighlight.Image = CType(resources.GetObject("picNumericHighlight.Image"), System.Drawing.Image)
        Me.picNumericHighlight.Location = New System.Drawing.Point(244, 452)
        Me.picNumericHighlight.Name = "picNumericHighlight"
        Me.picNumericHighlight.Size = New System.Drawing.Size(74, 80)
        Me.picNumericHighlight.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picNumericHighlight.TabIndex = 16
        Me.picNumericHighlight.TabStop = False
        Me.picNumericHighlight.Visible = False
        '
        'picLetterHighlight
        '
        Me.picLetterHighlight.Image = CType(resources.GetObject("picLetterHighlight.Image"), System.Drawing.Image)
        Me.picLetterHighlight.Location = New System.Drawing.Point(328, 452)
        Me.picLetterHighlight.Name = "picLetterHighlight"
        Me.picLetterHighlight.Size = New System.Drawing.Size(74, 80)
        Me.picLetterHighlight.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picLetterHighlight.TabIndex = 17
        Me.picLetterHighlight.TabStop = False
        Me.picLetterHighlight.Visible = False
        '
        'picHeaderHighlight
        '
        Me.picHeaderHighlight.Image = CType(resources.GetObject("picHeaderHighlight.Image"), System.Drawing.Image)
        Me.picHeaderHighlight.Location = New System.Drawing.Point(412, 452)
        Me.picHeaderHighlight.Name = "picHeaderHighlight"
        Me.picHeaderHighlight.Size = New System.Drawing.Size(74, 80)
        Me.picHeaderHighlight.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picHeaderHighlight.TabIndex = 18
        Me.picHeaderHighlight.TabStop = False
        Me.picHeaderHighlight.Visible = False
        '
        'popupSystem
        '
        Me.popupSystem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.menuNewSearch), New DevExpress.XtraBars.LinkPersistInfo(Me.menuEditSearch), New DevExpress.XtraBars.LinkPersistInfo(Me.menuDeleteSearch)})
        Me.popupSystem.Manager = Me.BarManager1
        Me.popupSystem.Name = "popupSystem"
        '
        'tmrTaskCounter
        '
        Me.tmrTaskCounter.Interval = 200
        Me.tmrTaskCounter.SynchronizingObject = Me
        '
        'popupDragDrop
        '
        Me.popupDragDrop.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.menuMove), New DevExpress.XtraBars.LinkPersistInfo(Me.menuCopy), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem6, True)})
        Me.popupDragDrop.Manager = Me.BarManager1
        Me.popupDragDrop.Name = "popupDragDrop"
        '
        'ProjectTree
        '
        Me.Controls.Add(Me.picHeaderHighlight)
        Me.Controls.Add(Me.picLetterHighlight)
        Me.Controls.Add(Me.picNumericHighlight)
        Me.Controls.Add(Me.outlinePopup)
        Me.Controls.Add(Me.popupContainerForecolor)
        Me.Controls.Add(Me.popupControlContainer1)
        Me.Controls.Add(Me.treeList1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider1.SetHelpKeyword(Me, "")
        Me.Name = "ProjectTree"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Size = New System.Drawing.Size(824, 576)
        CType(Me.treeList1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NameEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPopupContainerEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPopupContainerEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupControlContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popupControlContainer1.ResumeLayout(False)
        CType(Me.RepositoryItemTextEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.outlinePopup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.outlinePopup.ResumeLayout(False)
        CType(Me.grpSorting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSorting.ResumeLayout(False)
        CType(Me.optSortUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSortAlpha.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOutline, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOutline.ResumeLayout(False)
        CType(Me.panelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelControl1.ResumeLayout(False)
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.groupFolders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupFolders.ResumeLayout(False)
        CType(Me.colorPropFolders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.colorFontColorProjects.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFontProjects.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupContainerForecolor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popupContainerForecolor.ResumeLayout(False)
        CType(Me.RepositoryItemTextEdit4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupSystem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmrTaskCounter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupDragDrop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
