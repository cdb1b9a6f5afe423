Partial Public Class SystemTree
    Inherits DevExpress.XtraEditors.XtraUserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' One column of folder names, no headers or indicator, as in the folder tree. The nodes are
    ''' added in code (BuildTree), each with its folder in Tag.
    ''' </summary>
    Friend WithEvents treeList1 As DevExpress.XtraTreeList.TreeList
    Friend WithEvents treeListName As DevExpress.XtraTreeList.Columns.TreeListColumn
    ''' <summary>
    ''' Empty: it only gives each node the room of its image, which treeList1_CustomDrawNodeImages
    ''' draws.
    ''' </summary>
    Friend WithEvents imgImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents popupSystem As DevExpress.XtraBars.PopupMenu
    Friend WithEvents menuNewSearch As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuEditSearch As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuDeleteSearch As DevExpress.XtraBars.BarButtonItem

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.treeList1 = New DevExpress.XtraTreeList.TreeList
        Me.treeListName = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.imgImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.popupSystem = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.menuNewSearch = New DevExpress.XtraBars.BarButtonItem
        Me.menuEditSearch = New DevExpress.XtraBars.BarButtonItem
        Me.menuDeleteSearch = New DevExpress.XtraBars.BarButtonItem
        CType(Me.treeList1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'treeList1
        '
        Me.treeList1.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.treeListName})
        Me.treeList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeList1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.treeList1.Location = New System.Drawing.Point(0, 0)
        Me.treeList1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.treeList1.Name = "treeList1"
        Me.treeList1.OptionsBehavior.DragNodes = False
        Me.treeList1.OptionsBehavior.Editable = False
        Me.treeList1.OptionsBehavior.KeepSelectedOnClick = False
        Me.treeList1.OptionsView.ShowColumns = False
        Me.treeList1.OptionsView.ShowHorzLines = False
        Me.treeList1.OptionsView.ShowIndicator = False
        Me.treeList1.OptionsView.ShowVertLines = False
        Me.treeList1.SelectImageList = Me.imgImageList1
        Me.treeList1.Size = New System.Drawing.Size(216, 123)
        Me.treeList1.TabIndex = 0
        '
        'treeListName
        '
        Me.treeListName.Caption = "System Folders"
        Me.treeListName.FieldName = "Name"
        Me.treeListName.Name = "treeListName"
        Me.treeListName.VisibleIndex = 0
        '
        'imgImageList1
        '
        Me.imgImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.menuNewSearch, Me.menuEditSearch, Me.menuDeleteSearch})
        Me.BarManager1.MaxItemId = 3
        '
        'menuNewSearch
        '
        Me.menuNewSearch.Caption = "&New Search"
        Me.menuNewSearch.Id = 0
        Me.menuNewSearch.Name = "menuNewSearch"
        '
        'menuEditSearch
        '
        Me.menuEditSearch.Caption = "&Edit Search"
        Me.menuEditSearch.Id = 1
        Me.menuEditSearch.Name = "menuEditSearch"
        '
        'menuDeleteSearch
        '
        Me.menuDeleteSearch.Caption = "&Delete Search"
        Me.menuDeleteSearch.Id = 2
        Me.menuDeleteSearch.Name = "menuDeleteSearch"
        '
        'popupSystem
        '
        Me.popupSystem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.menuNewSearch), New DevExpress.XtraBars.LinkPersistInfo(Me.menuEditSearch), New DevExpress.XtraBars.LinkPersistInfo(Me.menuDeleteSearch)})
        Me.popupSystem.Manager = Me.BarManager1
        Me.popupSystem.Name = "popupSystem"
        '
        'SystemTree
        '
        Me.Controls.Add(Me.treeList1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "SystemTree"
        Me.Size = New System.Drawing.Size(216, 123)
        CType(Me.treeList1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupSystem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
