Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports QUAVELOR.TaskPilotPlugin

''' <summary>
''' The tree of the system folders in the "System Folders" dock panel, beside the folder tree: views
''' over all the tasks of the open database (all tasks, the Master List, due dates, completed and
''' uncompleted, priorities, categories, owners, statuses), the saved searches and the tree items of
''' the plug-ins. Each view is a SpecialProject (a SearchFolder for a search) that is never saved;
''' selecting one makes it the current folder, as selecting a folder in the folder tree does, and
''' the task list shows the tasks its type stands for. A plug-in item is a PluginFolder with the
''' item's ID, which the plug-ins' FolderChanged looks for.
''' </summary>
Partial Public Class SystemTree
    Inherits DevExpress.XtraEditors.XtraUserControl
    Implements ITaskExplorer

#Region " Declarations "

    ''' <summary>
    ''' True while the nodes are built or the focus is moved from code, so the focus changes the
    ''' tree makes then select nothing.
    ''' </summary>
    Private _Loading As Boolean
    Private _HandlersAdded As Boolean
    ''' <summary>
    ''' The folder last selected here; Nothing while another explorer holds the selection.
    ''' </summary>
    Private _SelectedFolder As Project
    ''' <summary>
    ''' The parent node of the saved searches, so a new search can be added under it.
    ''' </summary>
    Private _SearchParentNode As TreeListNode
    ''' <summary>
    ''' The plug-in of each plug-in tree item, by the item's ID.
    ''' </summary>
    Private _PluginItems As New Hashtable
    Private _FolderOpen As Image
    Private _FolderClosed As Image
    Private _FolderBackColor As Color = Color.Empty

#End Region

#Region " Events "

    ''' <summary>
    ''' These three events fulfil ITaskExplorer, as in ProjectTree.
    ''' </summary>
    Public Event DockLoaded As ITaskExplorer.DockLoadedEventHandler Implements ITaskExplorer.DockLoaded
    Public Event BarLoaded As ITaskExplorer.BarLoadedEventHandler Implements ITaskExplorer.BarLoaded
    Public Event ExplorerSelected As ITaskExplorer.ExplorerSelectedEventHandler Implements ITaskExplorer.ExplorerSelected

#End Region

#Region " Constructor and Dispose "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        If AppDomain.CurrentDomain.FriendlyName.ToUpper() <> "DEFAULTDOMAIN" Then
            _HandlersAdded = True
            AddHandler DataManager.DatabaseChanged, AddressOf DatabaseChangedHandler
            AddHandler DataManager.RedrawTrees, AddressOf RedrawTreesHandler
            AddHandler MainForm.PluginsLoaded, AddressOf PluginsLoadedHandler
            AddHandler SearchManager.AddFolder, AddressOf SearchFolderAddedHandler
            AddHandler SearchManager.UpdateFolder, AddressOf SearchFolderUpdatedHandler
            AddHandler CategoryManager.CategoriesUpdated, AddressOf CategoriesUpdatedHandler
            AddHandler OptionsManager.LookAndFeelChanged, AddressOf LookAndFeelChangedHandler
            ApplyFolderLook()
        End If

        ' Plug-ins loaded before the tree was made, and a database already open, show at once.
        BuildTree()
        SetButtons()
    End Sub

    ''' <summary>
    ''' Shared events keep their subscribers, so the handlers go with the tree.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If _HandlersAdded Then
                _HandlersAdded = False
                RemoveHandler DataManager.DatabaseChanged, AddressOf DatabaseChangedHandler
                RemoveHandler DataManager.RedrawTrees, AddressOf RedrawTreesHandler
                RemoveHandler MainForm.PluginsLoaded, AddressOf PluginsLoadedHandler
                RemoveHandler SearchManager.AddFolder, AddressOf SearchFolderAddedHandler
                RemoveHandler SearchManager.UpdateFolder, AddressOf SearchFolderUpdatedHandler
                RemoveHandler CategoryManager.CategoriesUpdated, AddressOf CategoriesUpdatedHandler
                RemoveHandler OptionsManager.LookAndFeelChanged, AddressOf LookAndFeelChangedHandler
            End If
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' The background, font colour and font chosen for the folder list (Folder List Properties)
    ''' apply here too, so both trees look alike.
    ''' </summary>
    Private Sub ApplyFolderLook()
        Dim SavedColor As Color
        Dim SavedFont As Font

        SavedColor = CType([Global].applicationSettings.DefaultItem("FOLDERS_DATABASE_BACKCOLOR", Color.Empty), Color)
        If Not SavedColor.Equals(Color.Empty) Then
            _FolderBackColor = SavedColor
            treeList1.Appearance.Empty.BackColor = SavedColor
        End If

        SavedColor = CType([Global].applicationSettings.DefaultItem("FOLDERS_PROJECTS_FONTCOLOR", Color.Empty), Color)
        If Not SavedColor.Equals(Color.Empty) Then
            treeList1.Appearance.FocusedCell.ForeColor = SavedColor
            treeList1.Appearance.Row.ForeColor = SavedColor
        End If

        ' The same default as the folder tree's, which DefaultItem keeps for the key when it is new.
        SavedFont = TryCast([Global].applicationSettings.DefaultItem("FOLDERS_PROJECT_FONT", treeList1.Appearance.Row.Font), Font)
        If Not SavedFont Is Nothing AndAlso Not SavedFont.Equals(treeList1.Appearance.Row.Font) Then
            treeList1.Appearance.Row.Font = SavedFont
            treeList1.Appearance.FocusedCell.Font = New Font(SavedFont, FontStyle.Bold)
        End If
    End Sub

#End Region

#Region " Properties "

    Private ReadOnly Property FolderOpen() As Image
        Get
            If _FolderOpen Is Nothing Then
                _FolderOpen = Images.GetImageFromAssembly("folder_open.png")
                If _FolderOpen Is Nothing Then _FolderOpen = ProjectTree.DrawFolderImage(True)
            End If

            Return _FolderOpen
        End Get
    End Property

    Private ReadOnly Property FolderClosed() As Image
        Get
            If _FolderClosed Is Nothing Then
                _FolderClosed = Images.GetImageFromAssembly("folder_closed.png")
                If _FolderClosed Is Nothing Then _FolderClosed = ProjectTree.DrawFolderImage(False)
            End If

            Return _FolderClosed
        End Get
    End Property

#End Region

#Region " Building the tree "

    ''' <summary>
    ''' Makes the nodes: the task views and the searches while a database is open, then the
    ''' plug-ins' tree items (each under the item whose ID is its ParentKey, else at root level, in
    ''' SortOrder). The folder that was selected stays selected when it is still there.
    ''' </summary>
    Public Sub BuildTree()
        Dim Selected As Project = _SelectedFolder
        Dim Node As TreeListNode
        Dim Group As TreeListNode
        Dim Plugin As ITaskPilotPlugin

        _Loading = True
        treeList1.BeginUnboundLoad()
        treeList1.ClearNodes()
        _PluginItems.Clear()
        _SearchParentNode = Nothing

        If DataManager.Instance.Opened AndAlso Not DB4.Instance.Closed Then
            AddFolder(Nothing, Nothing, "All Tasks", eSpecialFolderType.AllTasks)
            AddFolder(Nothing, Nothing, "Master List", eSpecialFolderType.Unassigned)

            Group = AddFolder(Nothing, Nothing, "Due Date", eSpecialFolderType.NonFocusParent)
            AddFolder(Group, Nothing, "Past Due", eSpecialFolderType.DueDate_PastDue)
            AddFolder(Group, Nothing, "Today", eSpecialFolderType.DueDate_Today)
            AddFolder(Group, Nothing, "Next 7 Days", eSpecialFolderType.DueDate_ThisWeek)
            AddFolder(Group, Nothing, "Next 30 Days", eSpecialFolderType.DueDate_ThisMonth)

            AddFolder(Nothing, Nothing, "Completed", eSpecialFolderType.Completed)
            AddFolder(Nothing, Nothing, "Uncompleted", eSpecialFolderType.UnCompleted)

            Group = AddFolder(Nothing, Nothing, "Priority", eSpecialFolderType.NonFocusParent)
            AddFolder(Group, Nothing, "Urgent", eSpecialFolderType.Priority_Urgent)
            AddFolder(Group, Nothing, "High", eSpecialFolderType.Priority_High)
            AddFolder(Group, Nothing, "Normal", eSpecialFolderType.Priority_Normal)
            AddFolder(Group, Nothing, "Low", eSpecialFolderType.Priority_Low)

            AddCategoryFolders("Categories", eCategoryType.Category, eSpecialFolderType.Category)
            AddCategoryFolders("Owners", eCategoryType.Owner, eSpecialFolderType.Owner)
            AddCategoryFolders("Status", eCategoryType.Status, eSpecialFolderType.Status)

            _SearchParentNode = AddFolder(Nothing, GlobalVariables.SYSTEM_FOLDER_SEARCH, "Searches", eSpecialFolderType.NonFocusParent)
            For Each Search As SearchFolder In DB4.Instance.GetSearchFolders()
                AddSearchNode(Search)
            Next

            If Not GlobalVariables.Plugins Is Nothing Then
                For Each Item As Object In GlobalVariables.Plugins
                    Plugin = TryCast(Item, ITaskPilotPlugin)
                    If Not Plugin Is Nothing Then AddPluginItems(Plugin)
                Next
            End If
        End If

        treeList1.EndUnboundLoad()

        ' Building focuses nothing: the selection stays where it is.
        treeList1.FocusedNode = Nothing
        If Not Selected Is Nothing Then
            Node = FindFolderNode(Selected.UID)
            If Not Node Is Nothing Then
                treeList1.FocusedNode = Node
                _SelectedFolder = CType(Node.Tag, Project)
            Else
                _SelectedFolder = Nothing
            End If
        End If
        _Loading = False
    End Sub

    ''' <summary>
    ''' A node for a special folder of the given type; id Nothing keeps the folder's own new ID.
    ''' </summary>
    Private Function AddFolder(ByVal parentNode As TreeListNode, ByVal id As String, ByVal title As String, ByVal folderType As eSpecialFolderType) As TreeListNode
        Return AddNode(parentNode, New SpecialProject(id, title, folderType))
    End Function

    Private Function AddNode(ByVal parentNode As TreeListNode, ByVal folder As Project) As TreeListNode
        Return treeList1.AppendNode(New Object() {folder.Name}, parentNode, folder)
    End Function

    ''' <summary>
    ''' A group of the category, owner or status folders, one per entry of that list, each with
    ''' the entry's UID as its ID and the entry's icon.
    ''' </summary>
    Private Sub AddCategoryFolders(ByVal title As String, ByVal catType As eCategoryType, ByVal folderType As eSpecialFolderType)
        Dim Group As TreeListNode
        Dim Cats As CategoryCollection
        Dim Folder As SpecialProject

        Group = AddFolder(Nothing, Nothing, title, eSpecialFolderType.NonFocusParent)
        Cats = CategoryManager.GetCats(catType)
        If Cats Is Nothing Then Exit Sub

        ' In the list's own order, alphabetical or the user's, as the menus show it.
        For Each Cat As Category In Cats.GetSortedList()
            Folder = New SpecialProject(Cat.UID, Cat.Title, folderType)
            Folder.CustomImage = Cat.DefaultImage
            AddNode(Group, Folder)
        Next
    End Sub

    ''' <summary>
    ''' A saved search under "Searches". Its type is Search, which the task list runs it by.
    ''' </summary>
    Private Function AddSearchNode(ByVal folder As SearchFolder) As TreeListNode
        folder.SpecialFoldterType = eSpecialFolderType.Search
        If folder.DefaultImage Is Nothing Then folder.DefaultImage = Images.CustomSearch

        Return AddNode(_SearchParentNode, folder)
    End Function

    ''' <summary>
    ''' The tree items of one plug-in as PluginFolder folders with the items' IDs.
    ''' </summary>
    Private Sub AddPluginItems(ByVal plugin As ITaskPilotPlugin)
        Dim Items As ITreeItem()
        Dim Pending As New ArrayList
        Dim Parent As TreeListNode
        Dim Added As Boolean

        Try
            Items = plugin.SystemTreeItems
        Catch ex As Exception
            Trace.WriteLine(plugin.TabName & ": " & ex.Message)
            Exit Sub
        End Try
        If Items Is Nothing Then Exit Sub

        Pending.AddRange(Items)
        Pending.Sort(New TreeItemSortOrderComparer)

        ' Parents first: an item waits until the item it names as ParentKey has its node. Items
        ' whose parents never come go to root level.
        Do While Pending.Count > 0
            Dim Later As New ArrayList
            Added = False
            For Each Item As ITreeItem In Pending
                Parent = Nothing
                If Not Item.ParentKey Is Nothing AndAlso Item.ParentKey.Length > 0 Then
                    Parent = FindFolderNode(Item.ParentKey)
                    If Parent Is Nothing AndAlso ParentIsPending(Item.ParentKey, Pending) Then
                        Later.Add(Item)
                        Continue For
                    End If
                End If

                AddPluginItem(plugin, Item, Parent)
                Added = True
            Next
            If Not Added Then
                ' The rest name each other as parents: they go to root level.
                For Each Item As ITreeItem In Later
                    AddPluginItem(plugin, Item, Nothing)
                Next
                Exit Do
            End If
            Pending = Later
        Loop
    End Sub

    Private Sub AddPluginItem(ByVal plugin As ITaskPilotPlugin, ByVal item As ITreeItem, ByVal parentNode As TreeListNode)
        Dim Folder As New SpecialProject(item.ID, item.Title, eSpecialFolderType.PluginFolder)

        Folder.CustomImage = item.CustomImage
        AddNode(parentNode, Folder)
        _PluginItems(item.ID) = plugin
    End Sub

    Private Function ParentIsPending(ByVal parentKey As String, ByVal pending As ArrayList) As Boolean
        For Each Item As ITreeItem In pending
            If Item.ID = parentKey Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' The node whose folder has this ID, at any depth.
    ''' </summary>
    Private Function FindFolderNode(ByVal id As String) As TreeListNode
        Return FindFolderNode(treeList1.Nodes, id)
    End Function

    Private Function FindFolderNode(ByVal nodes As TreeListNodes, ByVal id As String) As TreeListNode
        Dim Found As TreeListNode

        For Each Node As TreeListNode In nodes
            If Not Node.Tag Is Nothing AndAlso CType(Node.Tag, Project).UID = id Then Return Node
            Found = FindFolderNode(Node.Nodes, id)
            If Not Found Is Nothing Then Return Found
        Next
        Return Nothing
    End Function

#End Region

#Region " Selection "

    ''' <summary>
    ''' A focused system folder becomes the current folder: the folder tree drops its selection
    ''' (ExplorerSelected) and the work area and the plug-ins show it (ProjectChanged). A plug-in
    ''' item also names its plug-in (PluginProjectChanged), whose tab shows it. A group node only
    ''' opens.
    ''' </summary>
    Private Sub treeList1_AfterFocusNode(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles treeList1.AfterFocusNode
        Dim Folder As Project

        If _Loading OrElse e.Node Is Nothing Then Exit Sub

        Folder = TryCast(e.Node.Tag, Project)
        If Folder Is Nothing Then Exit Sub
        If Folder.SpecialFoldterType = eSpecialFolderType.NonFocusParent Then
            e.Node.Expanded = True
            SetButtons()
            Exit Sub
        End If

        SelectFolder(Folder)
    End Sub

    Private Sub SelectFolder(ByVal folder As Project)
        _SelectedFolder = folder

        RaiseEvent ExplorerSelected(Me)
        ProjectManager.Instance.BeforeSwitchingFoldersHandler()
        ProjectManager.Instance.ProjectChangedHandler(folder)
        If folder.SpecialFoldterType = eSpecialFolderType.PluginFolder AndAlso _PluginItems.ContainsKey(folder.UID) Then
            ProjectManager.Instance.PluginFolderChangedHandler(CType(_PluginItems(folder.UID), ITaskPilotPlugin), folder)
        End If
        SetButtons()
    End Sub

    ''' <summary>
    ''' The folder tree took the selection: the system folder loses its highlight, so a click on
    ''' it selects it again.
    ''' </summary>
    Public Sub RemoteItemSelected(ByVal sender As System.Windows.Forms.Control) Implements ITaskExplorer.RemoteItemSelected
        If sender Is Me Then Exit Sub

        _Loading = True
        treeList1.FocusedNode = Nothing
        _Loading = False
        _SelectedFolder = Nothing
        SetButtons()
    End Sub

    ''' <summary>
    ''' Moves the highlight to the system folder with this ID without selecting it anew.
    ''' </summary>
    Public Sub SetCurrentProject(ByVal projectUID As String) Implements ITaskExplorer.SetCurrentProject
        Dim Node As TreeListNode

        Node = FindFolderNode(projectUID)
        If Node Is Nothing Then Exit Sub

        _Loading = True
        treeList1.FocusedNode = Node
        _Loading = False
        _SelectedFolder = CType(Node.Tag, Project)
        SetButtons()
    End Sub

#End Region

#Region " Searches "

    ''' <summary>
    ''' New Search needs an open database; Edit and Delete a focused search.
    ''' </summary>
    Private Sub SetButtons()
        Dim IsOpen As Boolean = DataManager.Instance.Opened AndAlso Not _SearchParentNode Is Nothing
        Dim IsSearch As Boolean = TypeOf FocusedFolder() Is SearchFolder

        menuNewSearch.Enabled = IsOpen
        menuEditSearch.Enabled = IsSearch
        menuDeleteSearch.Enabled = IsSearch
    End Sub

    Private Function FocusedFolder() As Project
        If treeList1.FocusedNode Is Nothing Then Return Nothing
        Return TryCast(treeList1.FocusedNode.Tag, Project)
    End Function

    ''' <summary>
    ''' A right click focuses the folder under the mouse and opens New / Edit / Delete Search.
    ''' </summary>
    Private Sub treeList1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles treeList1.MouseUp
        Dim HitInfo As TreeListHitInfo

        If e.Button <> MouseButtons.Right OrElse Not DataManager.Instance.Opened Then Exit Sub

        HitInfo = treeList1.CalcHitInfo(New Point(e.X, e.Y))
        If Not HitInfo.Node Is Nothing Then treeList1.FocusedNode = HitInfo.Node
        SetButtons()
        popupSystem.ShowPopup(Control.MousePosition)
    End Sub

    Private Sub menuNewSearch_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuNewSearch.ItemClick
        SearchManager.Instance.Search()
    End Sub

    Private Sub menuEditSearch_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuEditSearch.ItemClick
        Dim Search As SearchFolder = TryCast(FocusedFolder(), SearchFolder)

        If Search Is Nothing Then Exit Sub
        SearchManager.Instance.EditSearch(Search)
    End Sub

    ''' <summary>
    ''' Deletes the focused search after asking; its tasks are untouched.
    ''' </summary>
    Private Sub menuDeleteSearch_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuDeleteSearch.ItemClick
        Dim Search As SearchFolder = TryCast(FocusedFolder(), SearchFolder)

        If Search Is Nothing Then Exit Sub
        If Helper.ShowMessageBox(String.Format("Delete the search '{0}'?", Search.Name), "TaskPilot", MessageBoxIcon.Question, MessageBoxButtons.YesNo) <> DialogResult.Yes Then Exit Sub

        DeleteSearch(Search)
    End Sub

    ''' <summary>
    ''' Removes the search from the database and the tree; when it was shown, the work area
    ''' empties.
    ''' </summary>
    Public Sub DeleteSearch(ByVal search As SearchFolder)
        Dim Node As TreeListNode

        SearchManager.Instance.Delete(search)

        Node = FindFolderNode(search.UID)
        If Not Node Is Nothing Then
            _Loading = True
            treeList1.DeleteNode(Node)
            treeList1.FocusedNode = Nothing
            _Loading = False
        End If

        If _SelectedFolder Is search Then
            _SelectedFolder = Nothing
            ProjectManager.Instance.ProjectChangedHandler(Nothing)
        End If
        SetButtons()
    End Sub

    ''' <summary>
    ''' A search made in the search dialog is kept in the database, added under "Searches" and
    ''' selected, which shows its tasks.
    ''' </summary>
    Private Sub SearchFolderAddedHandler(ByVal folder As SearchFolder)
        Dim Node As TreeListNode

        If folder Is Nothing OrElse _SearchParentNode Is Nothing Then Exit Sub

        folder.SpecialFoldterType = eSpecialFolderType.Search
        DB4.Instance.Save(folder)

        Node = AddSearchNode(folder)
        _SearchParentNode.Expanded = True
        treeList1.FocusedNode = Node
    End Sub

    ''' <summary>
    ''' An edited search is kept and renamed in the tree; when it is shown, its tasks are found
    ''' again.
    ''' </summary>
    Private Sub SearchFolderUpdatedHandler(ByVal folder As SearchFolder)
        Dim Node As TreeListNode

        If folder Is Nothing Then Exit Sub

        folder.SpecialFoldterType = eSpecialFolderType.Search
        DB4.Instance.Save(folder)

        Node = FindFolderNode(folder.UID)
        If Not Node Is Nothing Then
            Node.Tag = folder
            Node.SetValue(treeListName, folder.Name)
        End If
        If Not _SelectedFolder Is Nothing AndAlso _SelectedFolder.UID = folder.UID Then SelectFolder(folder)
    End Sub

#End Region

#Region " Shared event handlers "

    ''' <summary>
    ''' Each database has its own categories and searches, so the tree is made anew; a closed
    ''' database leaves it empty.
    ''' </summary>
    Private Sub DatabaseChangedHandler(ByVal databaseName As String, ByVal isOpen As Boolean)
        _SelectedFolder = Nothing
        BuildTree()
        SetButtons()
    End Sub

    ''' <summary>
    ''' The plug-ins, loaded after the main window was made, add their tree items.
    ''' </summary>
    Private Sub PluginsLoadedHandler(ByVal plugins As ArrayList)
        BuildTree()
    End Sub

    ''' <summary>
    ''' Categories, owners or statuses were edited: their folders follow.
    ''' </summary>
    Private Sub CategoriesUpdatedHandler(ByVal catType As eCategoryType)
        BuildTree()
    End Sub

    Private Sub RedrawTreesHandler()
        treeList1.Invalidate()
    End Sub

    Private Sub LookAndFeelChangedHandler(ByVal lookAndFeel As TaskLookAndFeel)
        Dim Style As DevExpress.LookAndFeel.LookAndFeelStyle = CType(lookAndFeel.LookandFeel, DevExpress.LookAndFeel.LookAndFeelStyle)

        Me.LookAndFeel.SetStyle(Style, lookAndFeel.UseWindowsXPTheme, lookAndFeel.UseDefaultLookAndFeel, lookAndFeel.SkinName)
        treeList1.LookAndFeel.SetStyle(Style, lookAndFeel.UseWindowsXPTheme, lookAndFeel.UseDefaultLookAndFeel, lookAndFeel.SkinName)
        treeList1.Invalidate()
    End Sub

#End Region

#Region " Drawing "

    ''' <summary>
    ''' As in the folder tree: the folder's own image (a category's icon, a plug-in item's image),
    ''' else its default image (a search), else an open or closed folder.
    ''' </summary>
    Private Sub treeList1_CustomDrawNodeImages(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CustomDrawNodeImagesEventArgs) Handles treeList1.CustomDrawNodeImages
        Dim Folder As Project
        Dim Img As Image
        Dim Back As Color

        If e.Node Is Nothing Then Exit Sub
        Folder = TryCast(e.Node.Tag, Project)
        If Folder Is Nothing Then Exit Sub

        If _FolderBackColor.Equals(Color.Empty) Then Back = treeList1.BackColor Else Back = _FolderBackColor
        e.Handled = True
        e.Graphics.FillRectangle(New SolidBrush(Back), e.Bounds)

        If Not Folder.CustomImage Is Nothing Then
            Img = Folder.CustomImage
        ElseIf Not Folder.DefaultImage Is Nothing Then
            Img = Folder.DefaultImage
        ElseIf e.Node.Expanded Then
            Img = FolderOpen
        Else
            Img = FolderClosed
        End If

        e.Graphics.DrawImage(Img, e.SelectImageLocation.X, e.SelectImageLocation.Y, 16, 16)
    End Sub

#End Region

#Region " TreeItemSortOrderComparer "

    ''' <summary>
    ''' Orders plug-in tree items by SortOrder, then by title.
    ''' </summary>
    Private Class TreeItemSortOrderComparer
        Implements IComparer

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim ItemX As ITreeItem = CType(x, ITreeItem)
            Dim ItemY As ITreeItem = CType(y, ITreeItem)

            If ItemX.SortOrder <> ItemY.SortOrder Then Return ItemX.SortOrder.CompareTo(ItemY.SortOrder)
            Return String.Compare(ItemX.Title, ItemY.Title, StringComparison.CurrentCultureIgnoreCase)
        End Function
    End Class

#End Region

End Class
