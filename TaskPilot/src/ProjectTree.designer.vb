Partial Class ProjectTree
    Inherits DevExpress.XtraEditors.XtraUserControl

    Public Sub New()
        _FolderBackColor = Color.Empty
        _FolderFontColor = Color.Empty
        _LoadingSplitter = True
        _Loading = True
        _OutlinePics = New ArrayList()
        InitializeComponent()
        treeList1.Dock = DockStyle.Fill
        treeList1.BringToFront()
        statSort.Caption = "Sort: "
        If AppDomain.CurrentDomain.FriendlyName.ToUpper() <> "DEFAULTDOMAIN" Then
            popupContainerForecolor.Size = colorPicker1.Size
            Dim savedColor As Color
            Dim savedFont As Font
            Dim activeGroupIndex As Integer = CInt([Global].applicationSettings.DefaultItem("ACTIVE_FOLDER_GROUP_INDEX", 0))
            fontDialog1.ShowEffects = False
            fontDialog1.AllowSimulations = False
            fontDialog1.AllowVerticalFonts = False
            fontDialog1.MaxSize = 20
            fontDialog1.MinSize = 6
            fontDialog1.ShowApply = False
            fontDialog1.ShowHelp = False
            fontDialog1.ShowApply = True
            RaiseEvent ProjectCountChanged(0)
            AddHandler TaskManager.TaskAdded, AddressOf TaskAddedHandler
            AddHandler OptionsManager.OptionsChanged, AddressOf OptionsChangedHandler
            AddHandler ProjectManager.FindFolder, AddressOf FindFolderHandler
            AddHandler ProjectManager.BulkAddFolders, AddressOf BulkAddHandler
            AddHandler ProjectManager.SetProjectFolderFocus, AddressOf SetProjectFolderFocusHandler
            AddHandler MainForm.ApplicationClosing, AddressOf ApplicationClosingHandler
            AddHandler OptionsManager.LookAndFeelChanged, AddressOf LookAndFeelChangedHandler
            AddHandler DataManager.DatabaseChanged, AddressOf DatabaseChangedHandler
            AddHandler DataManager.RedrawTrees, AddressOf RedrawTreesHandler
            AddHandler MainForm.FoldersNewRoot, AddressOf NewRoot
            AddHandler MainForm.FoldersIndent, AddressOf ShiftLeft
            AddHandler MainForm.FoldersOutdent, AddressOf ShiftRight
            AddHandler MainForm.FoldersNewSubfolder, AddressOf NewSubfolder
            AddHandler MainForm.FolderMoveDown, AddressOf MoveDownHandler
            AddHandler MainForm.FolderMoveUp, AddressOf MoveUpHandler
            AddHandler MainForm.FolderBulkAdd, AddressOf BulkAddCaller
            AddHandler TaskManager.RefreshProjectCounter, AddressOf TasksDeletedHandler
            AddHandler TaskManager.TaskCheckedChanged, AddressOf TaskCheckedChangedHandler
            AddHandler TaskTreeList.TasksDeleted, AddressOf TasksDeletedHandler
            popupControlContainer1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            _OutlinePics.Add(picNumeric.Image)
            _OutlinePics.Add(picNumericHighlight.Image)
            _OutlinePics.Add(picLetter.Image)
            _OutlinePics.Add(picLetterHighlight.Image)
            _OutlinePics.Add(picHeader.Image)
            _OutlinePics.Add(picHeaderHighlight.Image)
            savedColor = CType([Global].applicationSettings.DefaultItem("FOLDERS_DATABASE_BACKCOLOR", Color.Empty), Color)
            If Not savedColor.Equals(Color.Empty) Then
                _FolderBackColor = savedColor
                treeList1.Appearance.Empty.BackColor = savedColor
                colorPropFolders.Color = savedColor
            Else
                _FolderBackColor = treeList1.Appearance.Empty.BackColor
            End If
            savedColor = CType([Global].applicationSettings.DefaultItem("FOLDERS_PROJECTS_FONTCOLOR", Color.Empty), Color)
            If Not savedColor.Equals(Color.Empty) Then
                _FolderFontColor = savedColor
                treeList1.Appearance.FocusedCell.ForeColor = savedColor
                treeList1.Appearance.Row.ForeColor = savedColor
                colorFontColorProjects.Color = savedColor
                txtFontProjects.ForeColor = savedColor
            End If
            savedFont = CType([Global].applicationSettings.DefaultItem("FOLDERS_PROJECT_FONT", treeList1.Appearance.Row.Font), Font)
            If Not savedFont.Equals(treeList1.Appearance.Row.Font) Then
                _ProjectFont = savedFont
                treeList1.Appearance.Row.Font = savedFont
                treeList1.Appearance.FocusedCell.Font = New Font(savedFont, FontStyle.Bold)
                txtFontProjects.Text = savedFont.Name
                txtFontProjects.Font = savedFont
            Else
                _ProjectFont = treeList1.Appearance.Row.Font
            End If
            txtFontProjects.Text = treeList1.Appearance.Row.Font.Name
            txtFontProjects.BackColor = _FolderBackColor
        End If
        Me.SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        Me.UpdateStyles()
        SetButtons()
        ' The saved colours and font are loaded: from here on a change is the user's.
        _Loading = False
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents treeList1 As DevExpress.XtraTreeList.TreeList
    Friend WithEvents duedateEditor As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents treeListName As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents imgImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents btnOptions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupMenu1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents menuNewFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuNewSubfolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuRename As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuExpandSubfolders As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemPopupContainerEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem2 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents BarEditItem3 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents RepositoryItemPopupContainerEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents menuChangeIcon As DevExpress.XtraBars.BarEditItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents changeIconMenu As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupControlContainer1 As DevExpress.XtraBars.PopupControlContainer
    Friend WithEvents iconPicker2 As TaskPilot.IconPicker
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents menuAddDocument As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupContainerForecolor As DevExpress.XtraBars.PopupControlContainer
    Friend WithEvents colorPicker1 As TaskPilot.ColorPicker
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents outlinePopup As DevExpress.XtraBars.PopupControlContainer
    Friend WithEvents BarEditItem4 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents menuOutline As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents cmdCancelOutline As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents panelControl1 As DevExpress.XtraEditors.PanelControl
End Class
