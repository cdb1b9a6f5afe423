' Runs the folder tree of the ProjectTree control on a DevExpress TreeList bound to the active
' workspace's project collection (_Datasource), using each node's Id as the position of its
' Project in that collection. Commands from the toolbar, the context menu, keys and shared events
' create, delete, move, copy, rename and re-sort folders by changing Project fields (ParentUID,
' Index, Name) and saving them. Each command then refocuses a folder and calls SetButtons, so the
' toolbar and menus match the new state. Focus changes go through treeList1_AfterFocusNode, which
' makes the focused folder the selected one and notifies ProjectManager. Code that moves the focus
' without that effect sets _ExitFocusedNode around the change, and editor handlers are muted by
' _Loading while values are set in code. Drawing handlers paint icons, outline-numbered names with
' task counts, and an add-folder link, using colours, fonts and sort settings from
' applicationSettings and the database settings.
#Region " Imports "

Imports System.Drawing.Drawing2D

Imports ProjectMessage = QUAVELOR.TaskPilotPlugin.Message
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors

#End Region

Partial Public Class ProjectTree
    Inherits DevExpress.XtraEditors.XtraUserControl
    Implements QUAVELOR.TaskPilotPlugin.ITaskExplorer


#Region " ITaskExplorerPlugin SetCurrentProject "

    ''' <summary>
    ''' Moves the highlight to the folder with this UID without selecting it: _ExitFocusedNode makes
    ''' treeList1_AfterFocusNode return at once, so no ProjectChanged or ExplorerSelected follows.
    ''' An unknown UID leaves the focus where it was.
    ''' </summary>
    Public Sub SetCurrentProject(ByVal projectUID As String) Implements QUAVELOR.TaskPilotPlugin.ITaskExplorer.SetCurrentProject
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode

        ' The flag must be up before FocusedNode is assigned, because the focus handler runs
        ' during that assignment; it is cleared afterwards, or every later focus change by the
        ' user would be ignored as well.
        _ExitFocusedNode = True
        Node = treeList1.FindNodeByKeyID(projectUID)

        If Not Node Is Nothing Then
            treeList1.FocusedNode = Node
        End If
        _ExitFocusedNode = False
    End Sub

#End Region

#Region " GetSubProjectCounts "

    ''' <summary>
    ''' Adds the completed and total task counts of every descendant of node (not node itself) into
    ''' the ByRef arguments, depth first. The caller seeds them with the node's own counts. Example:
    ''' children A (2 of 5 done) and A's child B (1 of 3) add 3 completed and 8 total.
    ''' </summary>
    Private Sub GetSubProjectCounts(ByRef completed As Integer, ByRef total As Integer, ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim SubNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim Project As Project

        For Each SubNode In node.Nodes
            ' As everywhere in this class, the node Id is used as the index of its Project in
            ' _Datasource.
            Project = _Datasource.Item(SubNode.Id)
            completed += Project.Tasks.Completed
            total += Project.Tasks.Count

            GetSubProjectCounts(completed, total, SubNode)
        Next
    End Sub

#End Region

#Region " Number Conversion "

    ''' <summary>
    ''' Greedy conversion: from the largest table value down, each value is subtracted as often as
    ''' it fits and its letters are appended. The table pairs an "&amp;" before a letter with that
    ''' letter's value times 1000 ("&amp;V" is 5000), so values up to the millions can be written.
    ''' Example 1994: M leaves 994, CM leaves 94, XC leaves 4, IV leaves 0, giving "MCMXCIV". For
    ''' zero or a negative value the loop is skipped and no numeral is built.
    ''' </summary>
    Public Function ArabicToRoman(ByVal lValue As Integer) As String
        ' turns to an arabic number into a roman number

        Dim sTemp    As String
        Dim iCounter As Integer

        Dim lArabicValues(0 To 24) As Integer
        Dim sRomanValues(0 To 24) As String

        lArabicValues(0) = 1:          sRomanValues(0) = "I"
        lArabicValues(1) = 4:          sRomanValues(1) = "IV"
        lArabicValues(2) = 5:          sRomanValues(2) = "V"
        lArabicValues(3) = 9:          sRomanValues(3) = "IX"
        lArabicValues(4) = 10:         sRomanValues(4) = "X"
        lArabicValues(5) = 40:         sRomanValues(5) = "XL"
        lArabicValues(6) = 50:         sRomanValues(6) = "L"
        lArabicValues(7) = 90:         sRomanValues(7) = "XC"
        lArabicValues(8) = 100:        sRomanValues(8) = "C"
        lArabicValues(9) = 400:        sRomanValues(9) = "CD"
        lArabicValues(10) = 500:       sRomanValues(10) = "D"
        lArabicValues(11) = 900:       sRomanValues(11) = "CM"
        ' The exponent literals are Double values stored in an Integer element; each is a whole
        ' number, so the stored value is exact (1000 here).
        lArabicValues(12) = 1E+03:     sRomanValues(12) = "M"
        lArabicValues(13) = 4000:      sRomanValues(13) = "M&V"
        lArabicValues(14) = 5000:      sRomanValues(14) = "&V"
        lArabicValues(15) = 9000:      sRomanValues(15) = "M&X"
        lArabicValues(16) = 1.00E+04:  sRomanValues(16) = "&X"
        lArabicValues(17) = 40000:     sRomanValues(17) = "&X&L"
        lArabicValues(18) = 50000:     sRomanValues(18) = "&L"
        lArabicValues(19) = 90000:     sRomanValues(19) = "&X&C"
        lArabicValues(20) = 1.00E+05:  sRomanValues(20) = "&C"
        lArabicValues(21) = 4.00E+05:  sRomanValues(21) = "&C&D"
        lArabicValues(22) = 5.00E+05:  sRomanValues(22) = "&D"
        lArabicValues(23) = 9.00E+05:  sRomanValues(23) = "&C&M"
        lArabicValues(24) = 1.00E+06:  sRomanValues(24) = "&M"

        ' is the number positive?
        If (lValue > 0) Then
            ' The Do ... Loop Until body always runs once, so the inner If guards that first pass;
            ' the loop repeats while the value still fits, which makes 3 into "III" at the lowest
            ' entry.
            For iCounter = 24 To 0 Step -1
                Do
                    If lValue >= lArabicValues(iCounter) Then
                        lValue = lValue - lArabicValues(iCounter)
                        sTemp = sTemp & sRomanValues(iCounter)
                    End If
                Loop Until lValue < lArabicValues(iCounter)
            Next
        End If

        ArabicToRoman = sTemp
    End Function

    ''' <summary>
    ''' Reads the string from its last character to its first and weights the Counter-th character
    ''' from the right by 2^(Counter-1). Example "1011": 1*1 + 1*2 + 0*4 + 1*8 = 11. An empty string
    ''' skips the loop and gives 0. Each character goes through CDbl, so a non-numeric character
    ''' throws, and a digit other than 0 or 1 is simply multiplied by its weight. The sum is built
    ''' as a Double and converted to Long at the end.
    ''' </summary>
    Public Function BinaryToLong(ByVal Binary As String) As Long
        ' turns a binary number into a long value
        Dim Temp   As Long
        Dim Counter As Integer

        For Counter = 1 To Len(Binary)
            ' Mid is 1-based, so position Len - Counter + 1 walks from the last character (Counter
            ' = 1) to the first.
            Temp = Temp + CDbl(Mid(Binary, Len(Binary) - Counter + 1, 1)) * (2 ^ (Counter - 1))
        Next Counter

        BinaryToLong = Temp
    End Function

#End Region

#Region " OptionsChangedHandler "

    ''' <summary>
    ''' Re-reads FOLDER_TASK_COUNT (True when the setting is missing) into _ShowTaskCount, which
    ''' treeList1_CustomDrawNodeCell checks before drawing counts. LayoutChanged makes the tree lay
    ''' out and repaint, so the counts appear or disappear at once.
    ''' </summary>
    Private Sub OptionsChangedHandler()
        Dim ShowTaskCount As Boolean

        ShowTaskCount = CBool(applicationSettings.DefaultItem("FOLDER_TASK_COUNT", True))
        Me._ShowTaskCount = ShowTaskCount

        treeList1.LayoutChanged()
    End Sub

#End Region

#Region " ProjectTree_Load "

    Private Sub ProjectTree_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When the control runs in an application domain named DEFAULTDOMAIN, the rest is skipped,
        ' since it reaches into GlobalVariables.MainUI, the help path and the application
        ' settings.
        If AppDomain.CurrentDomain.FriendlyName.ToUpper = "DEFAULTDOMAIN" Then Exit Sub

        BarManager1.ToolTipController = GlobalVariables.MainUI.toolTipController1
        Me.HelpProvider1.HelpNamespace = HelpManager.HelpPath
        ' Seeds the task-count switch that OptionsChangedHandler later keeps current.
        _ShowTaskCount = CBool(applicationSettings.DefaultItem("FOLDER_TASK_COUNT", True))

        Application.DoEvents()

        Me.BarManager1.Controller = GlobalVariables.MainUI.barAndDockingController1
        _LoadingSplitter = False
    End Sub

#End Region

#Region " DevExpress Event Handlers "

#Region " treeList1_HiddenEditor "

    ''' <summary>
    ''' Closing the name editor ends rename mode: editing is switched off again, so a later click
    ''' cannot open an editor, and the selected folder is saved and ProjectRenamed is raised. This
    ''' runs whenever the editor closes, whether or not the name changed.
    ''' </summary>
    Private Sub treeList1_HiddenEditor(ByVal sender As Object, ByVal e As System.EventArgs) Handles treeList1.HiddenEditor
        treeList1.OptionsBehavior.Editable = False
        Me._RenameFolder = False

        ' Save the folder:
        If SelectedProject IsNot Nothing Then
            SelectedProject.Save()
            RaiseEvent ProjectRenamed()
        End If

    End Sub

#End Region

#Region " treeList1_CustomDrawNodeImages "

    ''' <summary>
    ''' Paints the node's image cell itself: the background in the folder colour, then one 16x16
    ''' icon. The project's CustomImage wins, then its DefaultImage, then the database's default
    ''' folder image, and last the built-in open or closed folder chosen by whether the node is
    ''' expanded.
    ''' </summary>
    Private Sub treeList1_CustomDrawNodeImages(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CustomDrawNodeImagesEventArgs) Handles treeList1.CustomDrawNodeImages
        Dim Project As Project
        Dim BackgroundBrush As Brush
        Dim Img As Image
        Dim Color As System.Drawing.Color

        If e.Node Is Nothing Then Exit Sub

        ' A project lookup that throws ends the handler before e.Handled is set, so the tree draws
        ' its own image for that node.
        Try
            If sender Is treeList1 Then
                Project = _Datasource.Item(e.Node.Id)
            End If
        Catch Ex As Exception
            Exit Sub
        End Try


        ' Color.Empty means no custom background was chosen (the "default" button stores Empty),
        ' so the control's own BackColor is used.
        If Me._FolderBackColor.Equals(System.Drawing.Color.Empty) Then Color = Me.BackColor Else Color = Me._FolderBackColor

        ' Handled stops the tree from drawing its own image over this one.
        e.Handled = True

        BackgroundBrush = New SolidBrush(Color)
        e.Graphics.FillRectangle(BackgroundBrush, e.Bounds)


        If Not Project.CustomImage Is Nothing Then
            ' Use custom image if it is set

            e.Graphics.DrawImage(Project.CustomImage, e.SelectImageLocation.X, e.SelectImageLocation.Y, 16, 16)

        ElseIf Not Project.DefaultImage Is Nothing then
            ' Use default image if set

            e.Graphics.DrawImage(Project.DefaultImage, e.SelectImageLocation.X, e.SelectImageLocation.Y, 16, 16)

        ElseIf Not GlobalVariables.DBSettings Is Nothing AndAlso Not GlobalVariables.DBSettings.DefaultFolderImage Is Nothing Then
            ' Use DB folder image

            e.Graphics.DrawImage(GlobalVariables.DBSettings.DefaultFolderImage, e.SelectImageLocation.X, e.SelectImageLocation.Y, 16, 16)

        Else
            ' Use standard image

            If e.Node.Expanded Then
                ' An expanded node gets the open-folder image and a collapsed one the
                ' closed-folder image.
                Img = FolderOpen
            Else
                Img = FolderClosed
            End If

            e.Graphics.DrawImage(Img, e.SelectImageLocation.X, e.SelectImageLocation.Y, 16, 16)

        End If
    End Sub

#End Region

#End Region

#Region " popupMenu1_CloseUp "

    Private Sub popupMenu1_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles popupMenu1.CloseUp
        ' Commands from the context menu that focus a folder themselves (rename, new folder,
        ' delete, sort, paste) clear NeedRestoreFocused first, so closing the menu does not put
        ' the focus back on SavedFocused over their result.
        If NeedRestoreFocused Then treeList1.FocusedNode = SavedFocused
    End Sub

#End Region

#Region " RenameFolder "

    ''' <summary>
    ''' Puts the focused folder into rename mode. The F2 hint is shown only while
    ''' SHOW_RENAME_FOLDER_MESSAGE is True and is then switched off, so it appears once. The F2 key
    ''' and AddFolder pass False to skip it.
    ''' </summary>
    Private Sub RenameFolder(Optional ByVal DisplayF2Message As Boolean = True)
        Me._RenameFolder = True
        Application.DoEvents()

        If DisplayF2Message AndAlso applicationSettings.DefaultItem("SHOW_RENAME_FOLDER_MESSAGE", True) = True Then
            Helper.ShowMessageBox("You can also press F2 to rename a folder.", "TaskPilot Info", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False, False)
            applicationSettings("SHOW_RENAME_FOLDER_MESSAGE") = False
        End If

        ' Keeps popupMenu1_CloseUp from moving the focus away from the folder being renamed.
        NeedRestoreFocused = False

        ' The editor opens on the focused column, so Name is focused and editing enabled before
        ' ShowEditor; treeList1_HiddenEditor switches editing off and saves when the editor
        ' closes.
        treeList1.FocusedColumn = treeList1.Columns.Item("Name")
        treeList1.OptionsBehavior.Editable = True
        Tree.ShowEditor()

    End Sub

#End Region

#Region " DevExpress Menu Events "

    Private Sub menuRename_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuRename.ItemClick
        RenameFolder()
    End Sub

    ''' <summary>
    ''' Clearing NeedRestoreFocused leaves the new subfolder focused when the context menu closes.
    ''' </summary>
    Private Sub menuNewSubfolder_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuNewSubfolder.ItemClick
        Application.DoEvents()
        NeedRestoreFocused = False
        NewSubfolder()
    End Sub

    Private Sub menuDelete_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuDelete.ItemClick
        NeedRestoreFocused = False
        DeleteFolder()
    End Sub

    ''' <summary>
    ''' Same as the subfolder entry, but the new folder goes at root level.
    ''' </summary>
    Private Sub menuNewFolder_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuNewFolder.ItemClick
        Application.DoEvents()
        NeedRestoreFocused = False
        NewRoot()
    End Sub

    Private Sub menuExpandSubfolders_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuExpandSubfolders.ItemClick
        ExpandSubFolders()
    End Sub

#End Region

#Region " iconPicker2_ImageSelected "

    ''' <summary>
    ''' The chosen icon becomes the folder's DefaultImage and CustomImage is cleared, since the
    ''' image drawing prefers CustomImage and the pick would otherwise not show. The node is
    ''' repainted, both popups close, and EndEdit commits the change.
    ''' DEFAULT_FOLDER_ICON_MESSAGE_SHOWN limits the hint about database-wide icons to one showing.
    ''' </summary>
    Private Sub iconPicker2_ImageSelected(ByVal image As Image) Handles iconPicker2.ImageSelected
        Dim Project As Project

        ' Needs a focused folder; the menu that opens the picker acts on the focused node.
        Project = _Datasource.Item(treeList1.FocusedNode.Id)
        Project.DefaultImage = image
        Project.CustomImage = Nothing

        treeList1.InvalidateNode(treeList1.FocusedNode)

        popupControlContainer1.HidePopup()
        popupMenu1.HidePopup()

        Project.EndEdit()

        If applicationSettings.DefaultItem("DEFAULT_FOLDER_ICON_MESSAGE_SHOWN", False) = False Then
            Helper.ShowMessageBox("You can also change the default Icon for each folder from the Database Propeties window.", "TaskPilot Info", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False, False)
            applicationSettings("DEFAULT_FOLDER_ICON_MESSAGE_SHOWN") = True
        End If
    End Sub

#End Region

#Region " menuAddDocument_ItemClick "

    ''' <summary>
    ''' Asks the document manager to add a document to the focused folder, with this control's form
    ''' as owner; when AddDocument returns Nothing no DocumentAdded event is raised.
    ''' </summary>
    Private Sub menuAddDocument_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuAddDocument.ItemClick
        Dim Project As Project
        Dim Document As Document

        Project = _Datasource.Item(treeList1.FocusedNode.Id)
        Document = DocumentManager.Instance.AddDocument(Project.UID, Me.FindForm)

        If Not Document Is Nothing Then RaiseEvent DocumentAdded(Document)
    End Sub

#End Region

#Region " DragDrop : Dragging not allowed "

    ''' <summary>
    ''' Refuses any drop by setting the drag effect to None.
    ''' </summary>
    Private Sub treeListSystem_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = DragDropEffects.None
    End Sub

#End Region

#Region " RedrawTreesHandler "

    ''' <summary>
    ''' Repaints all nodes when DataManager.RedrawTrees is raised.
    ''' </summary>
    Private Sub RedrawTreesHandler()
        treeList1.Invalidate()
    End Sub

#End Region

#Region " colorPicker1_ColorSelected "

    ''' <summary>
    ''' The colour is stored as an ARGB integer in ForeColorValue; treeList1_CustomDrawNodeCell
    ''' reads it back through Project.ForeColor for rows that are not focused. It is committed by
    ''' EndEdit when the focus leaves the folder.
    ''' </summary>
    Private Sub colorPicker1_ColorSelected(ByVal color As System.Drawing.Color) Handles colorPicker1.ColorSelected
        Dim Project As Project

        popupContainerForecolor.HidePopup()
        Project = _Datasource.Item(treeList1.FocusedNode.Id)
        Project.ForeColorValue = color.ToArgb
    End Sub

#End Region

#Region " Outline "

    ''' <summary>
    ''' Closes the outline drop-down without changing the outline style.
    ''' </summary>
    Private Sub cmdCancelOutline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelOutline.Click
        menuOutline.DropDownControl.HidePopup()
    End Sub

#Region " picHeader_MouseEnter "

    Private Sub picHeader_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picHeader.MouseEnter
        ' _OutlinePics holds pairs for the three outline buttons: numeric at 0 and 1, letter at 2
        ' and 3, header at 4 and 5. The even entry is the plain picture and the odd one the hover
        ' picture, so each MouseEnter shows the odd entry and each MouseLeave the even one.
        picHeader.Image = _OutlinePics(5)
    End Sub

#End Region

#Region " picHeader_MouseLeave "

    Private Sub picHeader_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picHeader.MouseLeave
        picHeader.Image = _OutlinePics(4)
    End Sub

#End Region

#Region " picLetter_MouseEnter "

    Private Sub picLetter_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLetter.MouseEnter
        picLetter.Image = _OutlinePics(3)
    End Sub

#End Region

#Region " picLetter_MouseLeave "

    Private Sub picLetter_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLetter.MouseLeave
        picLetter.Image = _OutlinePics(2)
    End Sub

#End Region

#Region " picNumeric_MouseEnter "

    Private Sub picNumeric_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picNumeric.MouseEnter
        picNumeric.Image = _OutlinePics(1)
    End Sub

#End Region

#Region " picNumeric_MouseLeave "

    Private Sub picNumeric_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picNumeric.MouseLeave
        picNumeric.Image = _OutlinePics(0)
    End Sub

#End Region

#Region " picNumeric_Click "

    ''' <summary>
    ''' The outline style is kept in the database settings; invalidating the tree redraws every name
    ''' with the new prefix, and "no outline" becomes available since there is now one to remove.
    ''' </summary>
    Private Sub picNumeric_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picNumeric.Click
        DBSettings.Outline = eOutlineType.Numeric
        menuOutline.DropDownControl.HidePopup()
        treeList1.Invalidate()
        cmdNoOutline.Enabled = True
    End Sub

#End Region

#Region " picLetter_Click "

    Private Sub picLetter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picLetter.Click
        DBSettings.Outline = eOutlineType.Letter
        menuOutline.DropDownControl.HidePopup()
        treeList1.Invalidate()
        cmdNoOutline.Enabled = True
    End Sub

#End Region

#Region " picHeader_Click "

    Private Sub picHeader_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picHeader.Click
        DBSettings.Outline = eOutlineType.Header
        menuOutline.DropDownControl.HidePopup()
        treeList1.Invalidate()
        cmdNoOutline.Enabled = True
    End Sub

#End Region

    ''' <summary>
    ''' With None, OutlinePrefix returns an empty prefix; the button disables itself because there
    ''' is no outline left to remove.
    ''' </summary>
    Private Sub cmdNoOutline_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNoOutline.Click
        DBSettings.Outline = eOutlineType.None
        menuOutline.DropDownControl.HidePopup()
        treeList1.Invalidate()
        cmdNoOutline.Enabled = False
    End Sub

#End Region

#Region " popupMenu1_Popup "

    ''' <summary>
    ''' "Default icon" is enabled only when the focused folder has a DefaultImage that could be
    ''' removed, and always disabled in an empty tree.
    ''' </summary>
    Private Sub popupMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles popupMenu1.Popup
        Dim Project As Project

        If treeList1.Nodes.Count = 0 Then
            defaultIconMenu.Enabled = False
        Else
            Project = _Datasource.Item(treeList1.FocusedNode.id)
            If Not Project.DefaultImage Is Nothing Then defaultIconMenu.Enabled = True Else defaultIconMenu.Enabled = False
        End If
    End Sub

#End Region

#Region " defaultIconMenu_ItemClick "

    ''' <summary>
    ''' Removing the DefaultImage lets the drawing fall back to the database image or the built-in
    ''' folder (a CustomImage still wins); the repaint shows it, and the change is committed when
    ''' the folder loses focus.
    ''' </summary>
    Private Sub defaultIconMenu_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles defaultIconMenu.ItemClick
        Dim Project As Project

        Project = _Datasource.Item(treeList1.FocusedNode.id)
        Project.DefaultImage = Nothing

        treeList1.Invalidate()
    End Sub

#End Region

#Region " CompletedImage "

    ''' <summary>
    ''' Loaded from the assembly on first read and cached in _CompletedImage, so later reads reuse
    ''' the same image.
    ''' </summary>
    Private ReadOnly Property CompletedImage() As Image
        Get
            If _CompletedImage Is Nothing Then
                _CompletedImage = Images.GetImageFromAssembly("checkbox_checked.png")
            End If

            Return _CompletedImage
        End Get
    End Property

#End Region

#Region " treeList1_KeyUp "

    ''' <summary>
    ''' F2 renames without the hint. Delete removes the folder only with no modifier held and no
    ''' editor open, so Delete inside the name editor erases text instead of the folder.
    ''' </summary>
    Private Sub treeList1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles treeList1.KeyUp
        If e.KeyCode = Keys.F2 Then
            RenameFolder(False)
        ElseIf e.KeyCode = Keys.Delete AndAlso Not e.Shift AndAlso Not Control.ModifierKeys = Keys.Control AndAlso _
            Not Control.ModifierKeys = Keys.Shift AndAlso Not Control.ModifierKeys = Keys.Alt AndAlso _
            treeList1.State <> DevExpress.XtraTreeList.TreeListState.Editing Then
            ' The second condition is NOT the ctrl+shift-modifier but: CTRL. -> TP-48
            DeleteFolder()
        End If
    End Sub

#End Region

#Region " New Search Toolbar button "

    Private Sub menuNewSearch_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuNewSearch.ItemClick
        SearchManager.Instance.Search()
    End Sub

#End Region

#Region " Shift Left / Right "

    Private Sub menuMoveLeft_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuMoveLeft.ItemClick
        ShiftLeft()
    End Sub

    Private Sub menuMoveRight_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuMoveRight.ItemClick
        ShiftRight()
    End Sub

#End Region

#Region " Sort Order (UserDefined or Alpha) "

#Region " MoveUp Project "

    ''' <summary>
    ''' In user-defined order, swaps the Index of the focused folder with that of the sibling above
    ''' and saves both; the tree, sorted on Index, shows the pair in their new order. Example: Index
    ''' 3 and 2 become 2 and 3; with gaps, 5 and 2 become 2 and 5, so no other sibling is touched.
    ''' </summary>
    Private Sub MoveUp()
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim Project As Project
        Dim PrevProject As Project
        Dim CurrentIndex, PrevIndex As Integer
        Dim ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode

        If SortType = eProjectSortType.Alpha Then Exit Sub
        If treeList1.FocusedNode Is Nothing Then Exit Sub

        Node = treeList1.FocusedNode
        ' The first root folder has no sibling above it.
        If Node.ParentNode Is Nothing AndAlso TreeList1.GetNodeIndex(Node) = 0 Then Exit Sub

        If Not Node.ParentNode Is Nothing Then
            ' Can not change node index if only node
            ParentNode = Node.ParentNode
            ' A single child or the first child has no sibling above it; below this point
            ' Node.PrevNode exists.
            If ParentNode.Nodes.Count = 1 Then Exit Sub

            ' Can not change node index if already top
            If ParentNode.FirstNode Is Node Then Exit Sub
        End If

        ' BeginUpdate holds the repaint until both indexes are changed, so the move shows as one
        ' step.
        TreeList1.BeginUpdate()

        Project = Me._Datasource.Item(Node.Id)
        PrevProject = Me._Datasource.Item(Node.PrevNode.Id)

        CurrentIndex = Project.Index
        PrevIndex = PrevProject.Index

        Project.Index = PrevIndex
        PrevProject.Index = CurrentIndex

        Project.Save()
        PrevProject.Save()

        TreeList1.EndUpdate()
    End Sub

#End Region

#Region " MoveDown Project "

    ''' <summary>
    ''' Mirror of MoveUp: swaps Index with the sibling below, in user-defined order only, and saves
    ''' both.
    ''' </summary>
    Private Sub MoveDown()
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim Project As Project
        Dim NextProject As Project
        Dim CurrentIndex, NextIndex As Integer
        Dim ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode

        If SortType = eProjectSortType.Alpha Then Exit Sub
        If treeList1.FocusedNode Is Nothing Then Exit Sub

        Node = treeList1.FocusedNode
        ' The last root folder has no sibling below it.
        If Node.ParentNode Is Nothing AndAlso treeList1.GetNodeIndex(Node) = treeList1.Nodes.Count - 1 Then Exit Sub

        If Not Node.ParentNode Is Nothing Then
            ' Can not change node index if only node
            ParentNode = Node.ParentNode
            ' A single child or the last child has no sibling below it; below this point
            ' Node.NextNode exists.
            If ParentNode.Nodes.Count = 1 Then Exit Sub

            ' Can not change node index if already bottom
            If ParentNode.LastNode Is Node Then Exit Sub
        End If

        TreeList1.BeginUpdate()

        Project = Me._Datasource.Item(Node.Id)
        NextProject = Me._Datasource.Item(Node.NextNode.Id)

        CurrentIndex = Project.Index
        NextIndex = NextProject.Index

        Project.Index = NextIndex
        NextProject.Index = CurrentIndex

        Project.Save()
        NextProject.Save()

        TreeList1.EndUpdate()
    End Sub

#End Region

    ''' <summary>
    ''' Switches to alphabetical order. The choice is stored in DBSettings, the tree sorts ascending
    ''' on Name, and Move Up / Move Down are hidden because the Index order is no longer shown. The
    ''' Index values are left as they are; SortUserDefined renumbers them when the user switches
    ''' back.
    ''' </summary>
    Private Function SortAlpha() As Boolean
        ' Projects are always sorted by index, for Alpha sort
        ' we have to clear the sort before showing the project:
        ' Otherwise sorting on the name column will cause an exception
        ' on RTF boxes (Point memo -> Memo) and possibly "off" the
        ' other column order (might actually be what is intended!!!)

        ' Sorts the treeList on Alpha Type:
        DBSettings.ProjectSortType = eProjectSortType.Alpha

        ' Sorting is cleared before the Name sort is set, so the Index sort does not stay in force
        ' as well.
        TreeList1.BeginUpdate()
        TreeList1.ClearSorting()
        TreeList1.Columns.Item("Name").SortOrder = System.Windows.Forms.SortOrder.Ascending
        TreeList1.EndUpdate()

        SortType = eProjectSortType.Alpha
        btnMoveUp.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        btnMoveDown.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        statSort.Caption = "Sort: Alpha"
    End Function

    ''' <summary>
    ''' Switches to user-defined order. Every folder's Index is rewritten as its sibling position
    ''' from GetNodeIndex, read before the sort is cleared, and saved; the tree is then sorted
    ''' ascending on Index. Example: siblings with Index 0, 5 and 9 in that position become 0, 1 and
    ''' 2.
    ''' </summary>
    Private Sub SortUserDefined()
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim Project As Project
        Dim NodeIndex As Integer

        ' Sorts the treeList on UserDefined Type:
        DBSettings.ProjectSortType = eProjectSortType.UserDefined

        ' Recalc new indexes by setting parentnode unnested and incremental index:
        TreeList1.BeginUpdate()
        ' An empty tree has nothing to renumber; the sort is still switched.
        If TreeList1.Nodes.Count <> 0 Then
            For NodeIndex = 0 To TreeList1.Nodes.Count - 1
                Node = TreeList1.Nodes.Item(NodeIndex)
                RecalcUserDefinedNode(Node)

                ' Save the index because when node is selected the changes are lost
                ' when using TreeListNode object. Use project object and save it.
                Project = Me._Datasource.Item(Node.Id)
                ' Root folders are numbered here, and their descendants in RecalcUserDefinedNode.
                Project.Index = treeList1.GetNodeIndex(Node)
                Project.Save()
            Next
        End If

        ' Sorting is swapped only after the renumbering, so the positions are read from the order
        ' shown before the switch.
        TreeList1.ClearSorting()
        TreeList1.Columns.Item("Index").SortOrder = System.Windows.Forms.SortOrder.Ascending
        TreeList1.EndUpdate()

        SortType = eProjectSortType.UserDefined
        btnMoveUp.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        btnMoveDown.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        statSort.Caption = "Sort: User"
    End Sub

    ''' <summary>
    ''' Depth first: each child's subtree is renumbered before the child itself gets its position
    ''' among its siblings, so every folder below node ends up numbered 0, 1, 2, ... within its
    ''' parent and saved.
    ''' </summary>
    Private Sub RecalcUserDefinedNode(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim SubNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim Project As Project
        Dim NodeIndex As Integer

        If node.HasChildren Then
            For NodeIndex = 0 To node.Nodes.Count - 1
                SubNode = node.Nodes.Item(NodeIndex)
                RecalcUserDefinedNode(SubNode)

                ' See comment in calling procedure.
                Project = Me._Datasource.Item(SubNode.Id)
                Project.Index = treeList1.GetNodeIndex(SubNode)
                Project.Save()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Plain storage: setting SortType does not re-sort the tree; ApplySortType, SortAlpha and
    ''' SortUserDefined do that, and MoveUp, MoveDown, AddFolder, ShiftLeft and SetButtons read it.
    ''' </summary>
    Public Property SortType() As eProjectSortType
        Get
            Return _SortType
        End Get
        Set(ByVal Value As eProjectSortType)
            _SortType = Value
        End Set
    End Property

#Region " treeList1_AfterDragNode "

    ''' <summary>
    ''' After a drag in user-defined order, a folder dropped under a parent gets an Index. When it
    ''' is the parent's only child its Index is 0; otherwise it is one more than the Index of the
    ''' parent's next-to-last child (Index 2 there gives 3). Drops at root level keep their Index.
    ''' In either sort order the focused folder's FullPath is rebuilt from the tree and
    ''' ProjectManager is told of the change. treeList1_AfterDragNodeCommit handles the same event.
    ''' </summary>
    Private Sub treeList1_AfterDragNode(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles treeList1.AfterDragNode
        Dim Project As Project
        Dim PrevProject As Project
        Dim Path As String
        Dim NewIndex As Integer

        If SortType = eProjectSortType.UserDefined Then
            ' See if project is moved, then save it:
            If Not e.Node.ParentNode Is Nothing AndAlso e.Node.ParentNode.HasChildren Then
                If e.Node.ParentNode.Nodes.Count = 1 Then
                    ' Was the only subfolder
                    Project = _Datasource.Item(e.Node.Id)
                    Project.Index = 0
                    Project.Changed = True
                    Project.Save()
                Else
                    ' LastNode.PrevNode is the next-to-last child; it exists because the parent
                    ' has more than one child here.
                    PrevProject = _Datasource.Item(e.Node.ParentNode.Nodes.LastNode.PrevNode.Id)
                    NewIndex = PrevProject.Index + 1

                    Project = _Datasource.Item(e.Node.Id)
                    Project.Index = NewIndex
                    Project.Changed = True
                    Project.Save()
                End If
            End If
        End If

        ' Update the FullPath of moved node
        Path = GetFullPath(treeList1.FocusedNode)
        SelectedProject.FullPath = Path
        ProjectManager.Instance.ProjectChangedHandler(SelectedProject)

    End Sub

#End Region

#Region " MoveUp / MoveDown handler "

    ''' <summary>
    ''' Target of MainForm.FolderMoveUp, as the Disposed handler shows; it repeats MoveUp's Alpha
    ''' guard.
    ''' </summary>
    Private Sub MoveUpHandler()
        If SortType = eProjectSortType.Alpha Then Exit Sub

        MoveUp()
    End Sub

    Private Sub MoveDownHandler()
        If SortType = eProjectSortType.Alpha Then Exit Sub

        MoveDown()
    End Sub

#End Region

#Region " DevExpress eventhandlers "

    Private Sub menuMoveUp_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuMoveUp.ItemClick
        MoveUp()
    End Sub

    Private Sub menuMoveDown_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuMoveDown.ItemClick
        MoveDown()
    End Sub

#End Region

#End Region

#Region " BulkAdd Handling "

    ''' <summary>
    ''' Adds one folder per non-blank line of folders, under parentFolder or at root level, removing
    ''' tabs and trimming spaces from each name. Each folder is saved at once. In user-defined order
    ''' a root folder gets the Index after the last root node's; under a parent the local Index
    ''' counts 1, 2, 3 across the added lines. In Alpha order Index stays 0 and the Name sort places
    ''' the folders.
    ''' </summary>
    Private Sub BulkAddHandler(ByVal folders As String(), ByVal parentFolder As Project)
        Dim Folder As String
        Dim Project, FirstProject As Project
        Dim Index As Integer

        ' Commits an open rename before rows are added to the bound list.
        treeList1.PostEditor()
        treeList1.EndCurrentEdit()

        treeList1.OptionsBehavior.Editable = False
        treeList1.BeginUpdate()

        For Each Folder In folders
            If Folder.Trim.Length > 0 Then
                _IsNewNode = True
                _RenameFolder = False

                If SortType = eProjectSortType.UserDefined Then
                    If parentFolder Is Nothing Then
                        If treeList1.Nodes.Count <> 0 Then
                            FirstProject = _Datasource.Item(treeList1.Nodes.Item(treeList1.Nodes.Count - 1).Id)
                            Index = FirstProject.Index + 1
                        End If
                    Else
                        Index += 1
                    End If
                End If

                ' AddNew appends a row to the bound collection, which gives the tree a node for
                ' it.
                Project = CType(_Datasource.AddNew(), Project)
                Project.Name = Folder.Replace(vbTab, "").Trim()

                If parentFolder Is Nothing Then
                    Project.ParentUID = Nothing
                Else
                    Project.ParentUID = parentFolder.UID
                End If

                Project.IsNew = False
                Project.Index = Index
                Project.Save()
            End If
        Next

        treeList1.EndUpdate()

        ' BulkAddCaller passes the focused folder as parent, so expanding the focused node shows
        ' the new subfolders.
        If Not parentFolder Is Nothing Then treeList1.FocusedNode.ExpandAll()
        ' Updates the folder count and the buttons that depend on there being folders.
        SetButtons()
    End Sub

#End Region

#Region " BulkAddCaller "

    ''' <summary>
    ''' Starts a bulk add for the focused folder, or for root level when none is focused.
    ''' BulkAddHandler, the handler of ProjectManager.BulkAddFolders as the Disposed handler shows,
    ''' adds the folders themselves.
    ''' </summary>
    Private Sub BulkAddCaller()
        If Not treeList1.FocusedNode Is Nothing Then
            Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode
            Dim Project As Project
            Node = treeList1.FocusedNode

            Project = _Datasource.Item(Node.Id)

            ProjectManager.Instance.BulkAdd(Project)
        Else
            ProjectManager.Instance.BulkAdd(Nothing)
        End If
    End Sub

#End Region

#Region " treeList1_CustomDrawEmptyArea "

    ''' <summary>
    ''' Fills the area below the last node with the folder background colour. In an open database
    ''' with no folders it also draws a folder icon and an underlined blue "Click here to add
    ''' Folder" link. The link's rectangle is kept in _NewFolderClickRectangle for treeList1_MouseUp
    ''' to hit-test.
    ''' </summary>
    Private Sub treeList1_CustomDrawEmptyArea(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CustomDrawEmptyAreaEventArgs) Handles treeList1.CustomDrawEmptyArea
        If Not Me._FolderBackColor.Equals(System.Drawing.Color.Empty) Then
            e.Graphics.FillRectangle(New SolidBrush(Me._FolderBackColor), e.Bounds)
        Else
            e.Graphics.FillRectangle(New SolidBrush(Me.BackColor), e.Bounds)
        End If

        If DataManager.Instance.Opened Then
            If treeList1.Nodes.Count = 0 Then
                Dim stringSize As SizeF = e.Graphics.MeasureString("Click here to add Folder", New Font(Me.treeList1.Appearance.Row.Font, FontStyle.Underline))
                ' The rectangle starts right of the icon and is sized from the text measured in
                ' the underlined row font, so a click anywhere on the text hits it.
                _NewFolderClickRectangle = New RectangleF(24, 10, stringSize.Width, stringSize.Height)
                If Images.GetImageFromAssembly("folder_new.png") IsNot Nothing Then e.Graphics.DrawImage(Images.GetImageFromAssembly("folder_new.png"), 4, 10)
                e.Graphics.DrawString("Click here to add Folder", New Font(Me.treeList1.Appearance.Row.Font, FontStyle.Underline), New SolidBrush(Color.Blue), _NewFolderClickRectangle)
            Else
                ' Width 0 switches the link off: treeList1_MouseUp tests Width > 0 before checking
                ' a click against the rectangle.
                _NewFolderClickRectangle.Width = 0
            End If
        Else
            _NewFolderClickRectangle.Width = 0
        End If

        ' Handled stops the tree's own painting of the empty area over this one.
        e.Handled = True
    End Sub

#End Region

#Region " Colors "

#Region " colorPropFolders_EditValueChanged "

    Private Sub colorPropFolders_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles colorPropFolders.EditValueChanged
        ' _Loading is raised while the ButtonClick handler sets the editor's Color in code, so
        ' that change is not applied and saved a second time here.
        If _Loading Then Exit Sub

        ' The colour drives the node backgrounds (see the image drawing), the empty area and the
        ' preview in txtFontProjects, and is saved under FOLDERS_DATABASE_BACKCOLOR.
        _FolderBackColor = colorPropFolders.Color
        treeList1.Appearance.Empty.BackColor = colorPropFolders.Color

        applicationSettings("FOLDERS_DATABASE_BACKCOLOR") = _FolderBackColor

        Me.txtFontProjects.BackColor = _FolderBackColor
    End Sub

#End Region

#Region " colorPropFolders_ButtonClick "

    ''' <summary>
    ''' "default" clears the background colour everywhere and saves Color.Empty. "custom" opens a
    ''' full colour dialog seeded with the current colour and, on OK, applies and saves the choice.
    ''' CancelReminderPopup is held True while the dialog is open.
    ''' </summary>
    Private Sub colorPropFolders_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles colorPropFolders.ButtonClick
        If e.Button.Tag = "default" Then
            ' Nothing assigned to a Color gives its default value, which equals Color.Empty, so
            ' the drawing code falls back to the control's BackColor.
            _FolderBackColor = Nothing
            treeList1.Appearance.Empty.BackColor = System.Drawing.Color.Empty
            applicationSettings("FOLDERS_DATABASE_BACKCOLOR") = System.Drawing.Color.Empty
            _Loading = True
            ' The editor's Color is set under _Loading so colorPropFolders_EditValueChanged
            ' returns without applying it again.
            colorPropFolders.Color = System.Drawing.Color.Empty
            _Loading = False
        ElseIf e.Button.Tag = "custom" Then
            CancelReminderPopup = True
            colorDialog1.Color = colorPropFolders.Color
            colorDialog1.FullOpen = True
            If colorDialog1.ShowDialog(MainUI) = DialogResult.OK Then
                _FolderBackColor = colorDialog1.Color
                treeList1.Appearance.Empty.BackColor = _FolderBackColor
                _Loading = True
                colorPropFolders.Color = _FolderBackColor
                _Loading = False
                applicationSettings("FOLDERS_DATABASE_BACKCOLOR") = _FolderBackColor
            End If
            CancelReminderPopup = False
        End If

        Me.txtFontProjects.BackColor = _FolderBackColor
    End Sub

#End Region

#Region " colorFontColorProjects_EditValueChanged "

    ''' <summary>
    ''' Same _Loading guard as for the background: only the user's edits are applied, to normal rows
    ''' and the focused cell, and saved under FOLDERS_PROJECTS_FONTCOLOR.
    ''' </summary>
    Private Sub colorFontColorProjects_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles colorFontColorProjects.EditValueChanged
        If _Loading Then Exit Sub

        _FolderFontColor = colorFontColorProjects.Color

        treeList1.Appearance.FocusedCell.ForeColor = _FolderFontColor
        treeList1.Appearance.Row.ForeColor = _FolderFontColor

        applicationSettings("FOLDERS_PROJECTS_FONTCOLOR") = _FolderFontColor
        Me.txtFontProjects.ForeColor = _FolderFontColor
    End Sub

#End Region

#Region " colorFontColorProjects_ButtonClick "

    ''' <summary>
    ''' "default" clears the font colour (Nothing is Color.Empty) and the node drawing then falls
    ''' back to the appearance colour or SystemColors.WindowText. "custom" takes the colour from the
    ''' dialog on OK.
    ''' </summary>
    Private Sub colorFontColorProjects_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles colorFontColorProjects.ButtonClick
        If e.Button.Tag = "default" Then
            _FolderFontColor = Nothing

            treeList1.Appearance.FocusedCell.ForeColor = _FolderFontColor
            treeList1.Appearance.Row.ForeColor = _FolderFontColor

            applicationSettings("FOLDERS_PROJECTS_FONTCOLOR") = System.Drawing.Color.Empty

            _Loading = True
            colorFontColorProjects.Color = System.Drawing.Color.Empty
            _Loading = False
        ElseIf e.Button.Tag = "custom" Then
            CancelReminderPopup = True
            colorDialog1.Color = colorFontColorProjects.Color
            colorDialog1.FullOpen = True
            If colorDialog1.ShowDialog(MainUI) = DialogResult.OK Then
                _FolderFontColor = colorDialog1.Color
                treeList1.Appearance.FocusedCell.ForeColor = _FolderFontColor
                treeList1.Appearance.Row.ForeColor = _FolderFontColor
                _Loading = True
                colorFontColorProjects.Color = _FolderFontColor
                _Loading = False
                applicationSettings("FOLDERS_PROJECTS_FONTCOLOR") = _FolderFontColor
            End If
            CancelReminderPopup = False
        End If

        Me.txtFontProjects.ForeColor = _FolderFontColor
    End Sub

#End Region

#End Region

#Region " ITaskExplorer RemoteItemSelected "

    ''' <summary>
    ''' Another explorer (the system folders) was selected: unless AlwaysFocused is set the folder
    ''' loses its highlight, so that a later click on it shows it again.
    ''' </summary>
    Public Sub RemoteItemSelected(ByVal sender As System.Windows.Forms.Control) Implements QUAVELOR.TaskPilotPlugin.ITaskExplorer.RemoteItemSelected
        If sender Is Me OrElse _AlwaysFocused Then Exit Sub

        ' The folder losing selection commits its pending changes first.
        If Not _SelectedProject Is Nothing Then _SelectedProject.EndEdit()
        ' The flag keeps treeList1_AfterFocusNode from reacting while the focus is cleared.
        _ExitFocusedNode = True
        treeList1.FocusedNode = Nothing
        _ExitFocusedNode = False
        _SelectedProject = Nothing
        ' With no focus, SetButtons disables the commands that act on a folder.
        SetButtons()
    End Sub

#End Region

#Region " New / Delete Folder "

    ''' <summary>
    ''' Adds a folder at root level (Folders > New, the folder menu and toolbar, the link of an
    ''' empty tree) and opens its name for editing.
    ''' </summary>
    Public Sub NewRoot()
        ' Without an open database there is no collection to add to.
        If _Datasource Is Nothing Then Exit Sub

        AddFolder(Nothing)
    End Sub

    ''' <summary>
    ''' Adds a folder under the focused folder and opens its name for editing.
    ''' </summary>
    Public Sub NewSubfolder()
        ' A subfolder needs a focused folder as parent.
        If _Datasource Is Nothing OrElse treeList1.FocusedNode Is Nothing Then Exit Sub

        AddFolder(_Datasource.Item(treeList1.FocusedNode.Id))
    End Sub

    ''' <summary>
    ''' The new folder is stored at once, like the folders of BulkAddHandler, then focused (which
    ''' shows it in the work area) and put in rename mode. In user-defined order it goes after its
    ''' last sibling; in Alpha order Index stays 0, since the Name sort decides its place.
    ''' </summary>
    Private Sub AddFolder(ByVal parentFolder As Project)
        Dim Project As Project
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode

        ' Commits any open rename before the new row is added.
        treeList1.PostEditor()
        treeList1.EndCurrentEdit()
        treeList1.OptionsBehavior.Editable = False

        _IsNewNode = True
        _RenameFolder = False

        ' AddNew puts the row into the bound collection, so the tree gets a node for it once it is
        ' saved.
        Project = CType(_Datasource.AddNew(), Project)
        Project.Name = "New Folder"
        If parentFolder Is Nothing Then
            Project.ParentUID = Nothing
        Else
            Project.ParentUID = parentFolder.UID
        End If
        If SortType = eProjectSortType.UserDefined Then
            ' The new folder is already in _Datasource with its ParentUID set, so it is passed as
            ' skip; otherwise its own Index of 0 would count, and the first child of a parent
            ' would get 1 instead of 0.
            Project.Index = NextIndex(Project.ParentUID, Project)
        End If
        Project.IsNew = False
        Project.Save()

        ' The node is looked up by the saved UID; expanding its parent makes it visible, and
        ' focusing it runs treeList1_AfterFocusNode, which shows the folder.
        Node = treeList1.FindNodeByKeyID(Project.UID)
        If Not Node Is Nothing Then
            If Not Node.ParentNode Is Nothing Then Node.ParentNode.Expanded = True
            treeList1.FocusedNode = Node
        End If
        _IsNewNode = False
        SetButtons()

        ' Rename mode opens only when the node was found, without the F2 hint.
        If Not Node Is Nothing Then RenameFolder(False)
    End Sub

    ''' <summary>
    ''' One more than the highest Index among the folders with this parent (skip leaves out the
    ''' folder being placed); 0 for the first.
    ''' </summary>
    Private Function NextIndex(ByVal parentUID As String, ByVal skip As Project) As Integer
        Dim Project As Project
        ' Starting at -1 makes a parent with no other folders give 0. Example: siblings with Index
        ' 0, 3 and 4 give 5.
        Dim Index As Integer = -1

        For Each Project In _Datasource
            ' VB string "=" treats Nothing and "" as equal, so root folders match whichever of the
            ' two holds their ParentUID.
            If Not Project Is skip AndAlso Project.ParentUID = parentUID AndAlso Project.Index > Index Then
                Index = Project.Index
            End If
        Next

        Return Index + 1
    End Function

    ''' <summary>
    ''' Deletes the focused folder with its subfolders, their tasks, links and column layouts
    ''' (ProjectManager.Delete), after the plug-ins have dropped what they keep under each folder.
    ''' Option "Confirm before deleting Folder" (ProjectManager.ConfirmDelete) asks first.
    ''' </summary>
    Public Sub DeleteFolder()
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim Project As Project
        Dim Folders As New ArrayList
        Dim Plugin As QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin

        ' Nothing is deleted without an open database and a focused folder.
        If _Datasource Is Nothing OrElse treeList1.FocusedNode Is Nothing Then Exit Sub

        Node = treeList1.FocusedNode
        Project = _Datasource.Item(Node.Id)

        ' Confirmation is asked only when ProjectManager.ConfirmDelete is set; any answer but Yes
        ' cancels.
        If ProjectManager.Instance.ConfirmDelete Then
            If Helper.ShowMessageBox(String.Format("Delete the folder '{0}' with its subfolders and all their tasks?", Project.Name), "TaskPilot", MessageBoxIcon.Question, MessageBoxButtons.YesNo) <> DialogResult.Yes Then Exit Sub
        End If

        ' Subfolders go before their parent, so no folder is left pointing at a deleted one.
        CollectFolders(Node, Folders)
        ' Cleared before the nodes go, so treeList1_AfterFocusNode does not call EndEdit on a
        ' deleted folder when the tree moves the focus.
        _SelectedProject = Nothing

        treeList1.BeginUpdate()
        For Each Project In Folders
            ' Every plug-in is told about every folder in the subtree; items that do not implement
            ' the plug-in interface are skipped.
            For Each Item As Object In GlobalVariables.Plugins
                Plugin = TryCast(Item, QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin)
                If Not Plugin Is Nothing Then
                    Try
                        Plugin.ParentItemDeleting(Project.UID)
                    Catch ex As Exception
                        ' A failing plug-in must not keep the folder.
                        Trace.WriteLine(Plugin.TabName & ": " & ex.Message)
                    End Try
                End If
            Next

            ' ProjectManager removes the stored folder; removing it from the bound list removes
            ' its node from the tree.
            ProjectManager.Instance.Delete(Project)
            CType(_Datasource, IList).Remove(Project)
        Next
        ' The tree repaints and settles its new focus only after the whole subtree is gone.
        treeList1.EndUpdate()

        ' The tree focuses the next folder, which shows it; with no folder left the work area
        ' is emptied.
        If treeList1.FocusedNode Is Nothing Then
            _SelectedProject = Nothing
            ProjectManager.Instance.ProjectChangedHandler(Nothing)
        End If
        ' Updates the buttons and the folder count after the deletion.
        SetButtons()
    End Sub

    ''' <summary>
    ''' The projects of node's subtree, deepest first and node's own project last.
    ''' </summary>
    Private Sub CollectFolders(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal folders As ArrayList)
        Dim SubNode As DevExpress.XtraTreeList.Nodes.TreeListNode

        ' Example: A with children B (which has child C) and D gives C, B, D, A.
        For Each SubNode In node.Nodes
            CollectFolders(SubNode, folders)
        Next
        folders.Add(_Datasource.Item(node.Id))
    End Sub

#End Region

#Region " Shift Left / Right (ShiftLeft, ShiftRight) "

    ''' <summary>
    ''' Move Left: the focused folder leaves its parent and follows it as the parent's next
    ''' sibling. A root folder stays where it is. In user-defined order the later siblings of the
    ''' parent move one down to make room.
    ''' </summary>
    Public Sub ShiftLeft()
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim Project, ParentProject, Sibling As Project
        Dim NewIndex As Integer

        If _Datasource Is Nothing OrElse treeList1.FocusedNode Is Nothing Then Exit Sub
        Node = treeList1.FocusedNode
        ' A root folder has no parent level to move to.
        If Node.ParentNode Is Nothing Then Exit Sub

        Project = _Datasource.Item(Node.Id)
        ParentProject = _Datasource.Item(Node.ParentNode.Id)

        ' Commits an open name edit before the folder changes parent.
        treeList1.PostEditor()
        treeList1.BeginUpdate()

        If SortType = eProjectSortType.UserDefined Then
            ' The moved folder takes the place right after its old parent. Example: parent Index
            ' 2, with later siblings 3 and 4 on the parent's level; those become 4 and 5, each
            ' saved, and the moved folder gets 3.
            NewIndex = ParentProject.Index + 1
            For Each Sibling In _Datasource
                ' Siblings are matched by the parent's ParentUID; for root level the VB string
                ' comparison treats Nothing and "" as equal.
                If Not Sibling Is Project AndAlso Sibling.ParentUID = ParentProject.ParentUID AndAlso Sibling.Index >= NewIndex Then
                    Sibling.Index += 1
                    Sibling.Save()
                End If
            Next
            Project.Index = NewIndex
        End If
        ' Takes the grandparent's ParentUID, which is Nothing when the old parent was at root
        ' level.
        Project.ParentUID = ParentProject.ParentUID
        Project.Save()

        treeList1.EndUpdate()

        ' Refocuses the moved folder and updates its FullPath.
        FolderMoved(Project)
    End Sub

    ''' <summary>
    ''' Move Right: the focused folder becomes the last subfolder of the folder just above it on
    ''' its level. The first folder of a level has none and stays where it is.
    ''' </summary>
    Public Sub ShiftRight()
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim Project, NewParent As Project

        If _Datasource Is Nothing OrElse treeList1.FocusedNode Is Nothing Then Exit Sub
        Node = treeList1.FocusedNode
        ' The first folder of a level has no folder above it to become its parent.
        If Node.PrevNode Is Nothing Then Exit Sub

        Project = _Datasource.Item(Node.Id)
        ' The sibling directly above becomes the new parent.
        NewParent = _Datasource.Item(Node.PrevNode.Id)

        treeList1.PostEditor()
        treeList1.BeginUpdate()

        If SortType = eProjectSortType.UserDefined Then
            ' NextIndex puts the folder after the new parent's existing children: children 0 and 1
            ' give 2.
            Project.Index = NextIndex(NewParent.UID, Project)
        End If
        Project.ParentUID = NewParent.UID
        Project.Save()

        treeList1.EndUpdate()

        ' The new parent is expanded so the moved folder stays visible.
        Node = treeList1.FindNodeByKeyID(NewParent.UID)
        If Not Node Is Nothing Then Node.Expanded = True

        FolderMoved(Project)
    End Sub

    ''' <summary>
    ''' As after a drag (treeList1_AfterDragNode): the moved folder keeps the focus and its
    ''' FullPath follows its new place.
    ''' </summary>
    Private Sub FolderMoved(ByVal project As Project)
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode

        Node = treeList1.FindNodeByKeyID(project.UID)
        If Node Is Nothing Then Exit Sub

        ' With the flag up, the focus change raises nothing; the fields are set and
        ' ProjectChangedHandler is called once below.
        _ExitFocusedNode = True
        treeList1.FocusedNode = Node
        _ExitFocusedNode = False

        _SelectedProject = project
        ' Rebuilt from the tree at the folder's new place.
        project.FullPath = GetFullPath(Node)
        ProjectManager.Instance.ProjectChangedHandler(project)
        SetButtons()
    End Sub

#End Region

#Region " ExpandSubFolders "

    ''' <summary>
    ''' Expands the focused folder and every folder below it.
    ''' </summary>
    Public Sub ExpandSubFolders()
        If treeList1.FocusedNode Is Nothing Then Exit Sub

        treeList1.FocusedNode.ExpandAll()
    End Sub

#End Region

#Region " GetFullPath "

    ''' <summary>
    ''' The names from the root down to node, as ProjectManager.GetFullPath writes them: "Work"
    ''' with subfolder "Q3" gives "Work &gt; Q3". Read from the tree, so it holds for a folder that
    ''' has just been moved.
    ''' </summary>
    Public Function GetFullPath(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode) As String
        Dim FullPath As String
        Dim Project As Project

        Do While Not node Is Nothing
            Project = _Datasource.Item(node.Id)
            ' Walks from node up to the root, putting each name in front. Example: C under B under
            ' A gives "C", then "B > C", then "A > B > C". A Nothing node returns Nothing.
            If FullPath Is Nothing Then
                FullPath = Project.Name
            Else
                FullPath = Project.Name & " > " & FullPath
            End If
            node = node.ParentNode
        Loop

        Return FullPath
    End Function

#End Region

#Region " SetButtons "

    ''' <summary>
    ''' Enables the folder toolbar and context menu for the state of the tree (a database open,
    ''' folders, a focused folder), shows the folder count and tells MainForm (SetFolderButtons)
    ''' and the work area (ProjectCountChanged).
    ''' </summary>
    Public Sub SetButtons()
        Dim HasDatasource As Boolean = Not _Datasource Is Nothing
        Dim HasFolders As Boolean = HasDatasource AndAlso _Datasource.Count > 0
        Dim HasFocus As Boolean = HasFolders AndAlso Not treeList1.FocusedNode Is Nothing
        ' Move Up and Move Down need user-defined order, since they swap Index values that the
        ' Alpha sort does not show.
        Dim CanMove As Boolean = HasFocus AndAlso SortType = eProjectSortType.UserDefined
        Dim Count As Integer

        btnNewFolder.Enabled = HasDatasource
        btnNewSubfolder.Enabled = HasFocus
        btnDelete.Enabled = HasFocus
        btnExpand.Enabled = HasFolders
        btnCollapse.Enabled = HasFolders
        btnMoveLeft.Enabled = HasFocus
        btnMoveRight.Enabled = HasFocus
        btnMoveUp.Enabled = CanMove
        btnMoveDown.Enabled = CanMove
        btnProperties.Enabled = HasDatasource

        menuNewFolder.Enabled = HasDatasource
        menuNewSubfolder.Enabled = HasFocus
        menuRename.Enabled = HasFocus
        menuDelete.Enabled = HasFocus
        menuExpandSubfolders.Enabled = HasFocus
        popupExpandAll.Enabled = HasFolders
        popupCollapseAll.Enabled = HasFolders
        popupAlphaSort.Enabled = HasDatasource
        popupUserSort.Enabled = HasDatasource
        changeIconMenu.Enabled = HasFocus
        fontColorMenu.Enabled = HasFocus
        popupFavorite.Enabled = HasFocus
        menuOutline.Enabled = HasDatasource
        menuMoveLeft.Enabled = HasFocus
        menuMoveRight.Enabled = HasFocus
        menuMoveUp.Enabled = CanMove
        menuMoveDown.Enabled = CanMove
        menuCopyFolder.Enabled = HasFocus
        ' Paste is offered only while the program clipboard holds a ProjectCollection, which
        ' menuCopyFolder_ItemClick puts there.
        menuPasteFolder.Enabled = HasDatasource AndAlso TypeOf GlobalVariables.ClipboardItem Is ProjectCollection
        menuAddDocument.Enabled = HasFocus

        ' Without a database the count stays 0.
        If HasDatasource Then Count = _Datasource.Count
        ' "#,##0" groups thousands: 1234 folders shows "1,234" with the culture's separator.
        statFolderCount.Caption = "Folders: " & Count.ToString("#,##0")

        RaiseEvent ProjectCountChanged(Count)
        RaiseEvent SetFolderButtons(HasFolders, HasDatasource, SortType)
    End Sub

#End Region

#Region " Shared event handlers "

    ''' <summary>
    ''' Task changes alter the counts drawn beside the folder names.
    ''' </summary>
    Private Sub TaskAddedHandler(ByVal item As Task)
        treeList1.Invalidate()
    End Sub

    Private Sub TaskCheckedChangedHandler(ByVal item As Task)
        treeList1.Invalidate()
    End Sub

    Private Sub TasksDeletedHandler()
        treeList1.Invalidate()
    End Sub

    ''' <summary>
    ''' "Go to folder" of the task list: the folder is focused and shown.
    ''' </summary>
    Private Sub FindFolderHandler(ByVal projectUID As String)
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode

        ' Nothing happens without an open database or a UID.
        If _Datasource Is Nothing OrElse projectUID Is Nothing Then Exit Sub

        Node = treeList1.FindNodeByKeyID(projectUID)
        If Node Is Nothing Then Exit Sub

        ' Assigning the node that is already focused raises no focus event, so the focus handler
        ' is called directly to show the folder again.
        If treeList1.FocusedNode Is Node Then
            ' Already focused (for example while the system folders were shown): show it again.
            treeList1_AfterFocusNode(treeList1, New DevExpress.XtraTreeList.NodeEventArgs(Node))
        Else
            treeList1.FocusedNode = Node
        End If
    End Sub

    ''' <summary>
    ''' Moves the highlight to the folder without showing it anew (see SetCurrentProject).
    ''' </summary>
    Private Sub SetProjectFolderFocusHandler(ByVal folderUID As String)
        If _Datasource Is Nothing OrElse folderUID Is Nothing Then Exit Sub

        SetCurrentProject(folderUID)
        ' SetCurrentProject bypasses treeList1_AfterFocusNode, so the selected folder is
        ' synchronised here; when the UID is not found the folder that stays focused becomes the
        ' selected one.
        If Not treeList1.FocusedNode Is Nothing Then _SelectedProject = _Datasource.Item(treeList1.FocusedNode.Id)
    End Sub

    ''' <summary>
    ''' An open rename is committed and the expanded folders are kept for the next start.
    ''' </summary>
    Private Sub ApplicationClosingHandler()
        treeList1.PostEditor()
        treeList1.EndCurrentEdit()
        SaveExpandedState()
    End Sub

    Private Sub LookAndFeelChangedHandler(ByVal lookAndFeel As QUAVELOR.TaskPilotPlugin.TaskLookAndFeel)
        ' The plug-in's look-and-feel value is cast to the DevExpress style enumeration and
        ' applied to both the control and the tree, then the tree is repainted.
        Dim Style As DevExpress.LookAndFeel.LookAndFeelStyle = CType(lookAndFeel.LookandFeel, DevExpress.LookAndFeel.LookAndFeelStyle)

        Me.LookAndFeel.SetStyle(Style, lookAndFeel.UseWindowsXPTheme, lookAndFeel.UseDefaultLookAndFeel, lookAndFeel.SkinName)
        treeList1.LookAndFeel.SetStyle(Style, lookAndFeel.UseWindowsXPTheme, lookAndFeel.UseDefaultLookAndFeel, lookAndFeel.SkinName)
        treeList1.Invalidate()
    End Sub

    ''' <summary>
    ''' An opened database shows its folders (the workspace's collection, so that folders added
    ''' and removed here are those of the workspace) in the sort order stored with it; a closed
    ''' one leaves the tree empty. Binding focuses the first folder, which shows it; with no folder
    ''' the work area is emptied.
    ''' </summary>
    Private Sub DatabaseChangedHandler(ByVal databaseName As String, ByVal isOpen As Boolean)
        ' The open edit and the expanded folders are stored for the database being left, while
        ' _Datasource still points at it; SaveExpandedState does nothing once it is Nothing.
        treeList1.PostEditor()
        SaveExpandedState()

        _SelectedProject = Nothing
        _Datasource = Nothing
        treeList1.DataSource = Nothing

        If isOpen AndAlso Not WSManager.Instance.ActiveWorkspace Is Nothing Then
            ' The sort type comes from the database settings before the binding, so the first
            ' display is already in that order.
            If Not GlobalVariables.DBSettings Is Nothing Then SortType = GlobalVariables.DBSettings.ProjectSortType

            _Datasource = WSManager.Instance.ActiveWorkspace.Projects
            treeList1.BeginUpdate()
            ' The sort is applied inside BeginUpdate before DataSource is assigned, so the tree
            ' never shows the folders unsorted.
            ApplySortType()
            treeList1.DataSource = _Datasource
            treeList1.EndUpdate()
            ' Expansion is restored after binding, because FindNodeByKeyID needs the nodes to
            ' exist.
            RestoreExpandedState()
            If treeList1.FocusedNode Is Nothing AndAlso treeList1.Nodes.Count > 0 Then treeList1.FocusedNode = treeList1.Nodes.FirstNode
        End If
        ' With no folder focused (closed database or no folders) the work area is told to show
        ' nothing.
        If treeList1.FocusedNode Is Nothing Then ProjectManager.Instance.ProjectChangedHandler(Nothing)

        SetButtons()
        treeList1.Invalidate()
    End Sub

    ''' <summary>
    ''' The shared events keep their subscribers alive, so a disposed tree takes its handlers off
    ''' (see the Events region).
    ''' </summary>
    Private Sub ProjectTree_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' Each handler removed here is one of this class's methods: the task, options, folder,
        ' closing, database and toolbar events stop reaching a disposed tree.
        RemoveHandler TaskManager.TaskAdded, AddressOf TaskAddedHandler
        RemoveHandler OptionsManager.OptionsChanged, AddressOf OptionsChangedHandler
        RemoveHandler ProjectManager.FindFolder, AddressOf FindFolderHandler
        RemoveHandler ProjectManager.BulkAddFolders, AddressOf BulkAddHandler
        RemoveHandler ProjectManager.SetProjectFolderFocus, AddressOf SetProjectFolderFocusHandler
        RemoveHandler MainForm.ApplicationClosing, AddressOf ApplicationClosingHandler
        RemoveHandler OptionsManager.LookAndFeelChanged, AddressOf LookAndFeelChangedHandler
        RemoveHandler DataManager.DatabaseChanged, AddressOf DatabaseChangedHandler
        RemoveHandler DataManager.RedrawTrees, AddressOf RedrawTreesHandler
        RemoveHandler MainForm.FoldersNewRoot, AddressOf NewRoot
        RemoveHandler MainForm.FoldersIndent, AddressOf ShiftLeft
        RemoveHandler MainForm.FoldersOutdent, AddressOf ShiftRight
        RemoveHandler MainForm.FoldersNewSubfolder, AddressOf NewSubfolder
        RemoveHandler MainForm.FolderMoveDown, AddressOf MoveDownHandler
        RemoveHandler MainForm.FolderMoveUp, AddressOf MoveUpHandler
        RemoveHandler MainForm.FolderBulkAdd, AddressOf BulkAddCaller
        RemoveHandler TaskManager.RefreshProjectCounter, AddressOf TasksDeletedHandler
        RemoveHandler TaskManager.TaskCheckedChanged, AddressOf TaskCheckedChangedHandler
        RemoveHandler TaskTreeList.TasksDeleted, AddressOf TasksDeletedHandler
    End Sub

#End Region

#Region " Sort type and expanded folders "

    ''' <summary>
    ''' Sorts the tree on Name (Alpha) or Index (user-defined) without renumbering anything, as a
    ''' database opens; SortAlpha and SortUserDefined are the user's switch between the two.
    ''' </summary>
    Private Sub ApplySortType()
        treeList1.BeginUpdate()
        ' Clearing first leaves a single sort column, Name or Index.
        treeList1.ClearSorting()
        If SortType = eProjectSortType.Alpha Then
            treeList1.Columns.Item("Name").SortOrder = System.Windows.Forms.SortOrder.Ascending
            btnMoveUp.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            btnMoveDown.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            statSort.Caption = "Sort: Alpha"
        Else
            treeList1.Columns.Item("Index").SortOrder = System.Windows.Forms.SortOrder.Ascending
            btnMoveUp.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            btnMoveDown.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            statSort.Caption = "Sort: User"
        End If
        treeList1.EndUpdate()

        ShowSortType()
    End Sub

    ''' <summary>
    ''' The sort entries of the context menu and of the properties popup show the current type.
    ''' _Loading keeps optSortUser_CheckedChanged from taking this for the user's choice.
    ''' </summary>
    Private Sub ShowSortType()
        ' The previous _Loading value is restored rather than set to False, so a call made during
        ' another _Loading section leaves that section guarded.
        Dim Loading As Boolean = _Loading

        _Loading = True
        popupAlphaSort.Checked = (SortType = eProjectSortType.Alpha)
        popupUserSort.Checked = (SortType = eProjectSortType.UserDefined)
        optSortAlpha.Checked = (SortType = eProjectSortType.Alpha)
        optSortUser.Checked = (SortType = eProjectSortType.UserDefined)
        ' Apply stays off until the user picks a sort that differs from the current one.
        cmdApplySorting.Enabled = False
        _Loading = Loading
    End Sub

    ''' <summary>
    ''' The UIDs of the expanded folders are kept under PROJECT_EXPANDED, so the tree opens as it
    ''' was left.
    ''' </summary>
    Private Sub SaveExpandedState()
        Dim Expanded As New ArrayList

        ' Without a database there are no folders, and the stored list is left unchanged.
        If _Datasource Is Nothing Then Exit Sub

        AddExpanded(treeList1.Nodes, Expanded)
        ' Only UIDs are stored, so the state survives reloading the folders.
        applicationSettings(PROJECT_EXPANDED) = Expanded
    End Sub

    Private Sub AddExpanded(ByVal nodes As DevExpress.XtraTreeList.Nodes.TreeListNodes, ByVal expanded As ArrayList)
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode

        ' Only expanded folders with children are recorded, and only their children are searched:
        ' an expanded folder inside a collapsed one is not saved.
        For Each Node In nodes
            If Node.HasChildren AndAlso Node.Expanded Then
                expanded.Add(_Datasource.Item(Node.Id).UID)
                AddExpanded(Node.Nodes, expanded)
            End If
        Next
    End Sub

    Private Sub RestoreExpandedState()
        Dim Expanded As ArrayList
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode

        ' TryCast gives Nothing when the setting is missing or is not an ArrayList, and then
        ' nothing is restored.
        Expanded = TryCast(applicationSettings.DefaultItem(PROJECT_EXPANDED, Nothing), ArrayList)
        If Expanded Is Nothing Then Exit Sub

        For Each UID As Object In Expanded
            Node = treeList1.FindNodeByKeyID(UID)
            ' UIDs of folders that no longer exist are skipped.
            If Not Node Is Nothing Then Node.Expanded = True
        Next
    End Sub

#End Region

#Region " treeList1_AfterFocusNode "

    ''' <summary>
    ''' The focused folder becomes the selected one: the other explorers drop their selection
    ''' (ExplorerSelected) and the work area and the plug-ins show it (ProjectChanged).
    ''' </summary>
    Private Sub treeList1_AfterFocusNode(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles treeList1.AfterFocusNode
        ' Exits while code moves the focus under _ExitFocusedNode, when no database is open, or
        ' when the focus is cleared.
        If _ExitFocusedNode OrElse _Datasource Is Nothing OrElse e.Node Is Nothing Then Exit Sub

        ' The folder left behind keeps what was changed on it (colour, icon), as a grid commits
        ' the row it leaves.
        If Not _SelectedProject Is Nothing AndAlso Not _SelectedProject Is _Datasource.Item(e.Node.Id) Then _SelectedProject.EndEdit()

        ' Both the node and its project are kept as the current folder before anyone is told about
        ' it.
        _currentFolder = e.Node
        _SelectedProject = _Datasource.Item(e.Node.Id)
        ' The Favorite Item check follows the newly selected folder.
        popupFavorite.Down = _SelectedProject.IsFavorite

        ' Other explorers drop their selection, then ProjectManager prepares the switch and shows
        ' the new folder, in that order.
        RaiseEvent ExplorerSelected(Me)
        ProjectManager.Instance.BeforeSwitchingFoldersHandler()
        ProjectManager.Instance.ProjectChangedHandler(_SelectedProject)
        SetButtons()
    End Sub

#End Region

#Region " treeList1_CustomDrawNodeCell "

    ''' <summary>
    ''' Draws the folder name with its outline number (DBSettings.Outline), in the folder's own
    ''' colour, bold and italic, followed by its task count as the options ask: all tasks or only
    ''' the uncompleted ones, with the subfolders' tasks, the percentage completed, in parentheses,
    ''' or nothing for a folder without tasks.
    ''' </summary>
    Private Sub treeList1_CustomDrawNodeCell(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CustomDrawNodeCellEventArgs) Handles treeList1.CustomDrawNodeCell
        Dim Project As Project
        Dim Text As String
        Dim CountText As String
        Dim TextFont As Font
        Dim TextColor As Color
        Dim BackColor As Color
        Dim Style As FontStyle = FontStyle.Regular
        Dim Completed, Total As Integer
        Dim TextSize As SizeF
        Dim Format As New StringFormat(StringFormatFlags.NoWrap)

        ' Skips nodes whose Id is not, or no longer, a position in the collection, so the lookup
        ' below cannot run past its end.
        If _Datasource Is Nothing OrElse e.Node Is Nothing OrElse e.Node.Id >= _Datasource.Count Then Exit Sub

        Project = _Datasource.Item(e.Node.Id)
        Text = OutlinePrefix(e.Node) & Project.Name

        ' Counts need both the control's switch (FOLDER_TASK_COUNT) and the option, and a folder
        ' with a task list.
        If _ShowTaskCount AndAlso Options.SHOW_FOLDER_TASK_COUNT AndAlso Not Project.Tasks Is Nothing Then
            Completed = Project.Tasks.Completed
            Total = Project.Tasks.Count
            ' GetSubProjectCounts adds every descendant's counts to the folder's own.
            If Options.SHOW_ALL_CHILD_TASKS Then GetSubProjectCounts(Completed, Total, e.Node)

            ' A folder with no tasks gets no count text when empty folders are to be left bare;
            ' CountText then stays Nothing and nothing is drawn after the name.
            If Total > 0 OrElse Not Options.SHOW_FOLDER_TASK_HIDE_EMPTY_FOLDERS Then
                If Options.SHOW_UNCOMPLETED_TASK_COUNT Then
                    CountText = (Total - Completed).ToString()
                Else
                    CountText = Total.ToString()
                End If
                If Options.SHOW_FOLDER_TASK_SHOW_PERCENTAGE_COMPLETE AndAlso Total > 0 Then
                    ' Example: 3 of 8 done gives 3 * 100 / 8 = 37.5, which CInt rounds to the even
                    ' 38; with uncompleted counts and parentheses on, the text is "(5 - 38%)".
                    CountText &= " - " & CInt(Completed * 100 / Total).ToString() & "%"
                End If
                If Options.SHOW_FOLDER_TASK_PARENTHESIS Then CountText = "(" & CountText & ")"
            End If
        End If

        If Project.Bold Then Style = Style Or FontStyle.Bold
        If Project.Italic Then Style = Style Or FontStyle.Italic
        TextFont = e.Appearance.Font
        If TextFont Is Nothing Then TextFont = treeList1.Font
        ' A new Font is made only when bold or italic is added, and only that one is disposed at
        ' the end; the appearance font belongs to the tree.
        If Style <> FontStyle.Regular Then TextFont = New Font(TextFont, TextFont.Style Or Style)

        TextColor = e.Appearance.ForeColor
        ' The focused row keeps the appearance colour, so the folder's own colour never sits on
        ' the focus highlight.
        If Not e.Node.Focused AndAlso Not Project.ForeColor.IsEmpty Then TextColor = Project.ForeColor
        If TextColor.IsEmpty Then TextColor = SystemColors.WindowText
        BackColor = e.Appearance.BackColor
        If BackColor.IsEmpty Then BackColor = treeList1.BackColor

        e.Graphics.FillRectangle(New SolidBrush(BackColor), e.Bounds)
        Format.LineAlignment = StringAlignment.Center
        Format.Trimming = StringTrimming.EllipsisCharacter
        ' The name starts 2 pixels in, stays on one line and ends with an ellipsis when the cell
        ' is too narrow.
        e.Graphics.DrawString(Text, TextFont, New SolidBrush(TextColor), New RectangleF(e.Bounds.X + 2, e.Bounds.Y, Math.Max(0, e.Bounds.Width - 2), e.Bounds.Height), Format)

        If Not CountText Is Nothing Then
            ' The count is placed 4 pixels after the measured width of the name, in the option's
            ' count colour.
            TextSize = e.Graphics.MeasureString(Text, TextFont)
            e.Graphics.DrawString(CountText, TextFont, New SolidBrush(Options.SHOW_FOLDER_TASK_COUNT_COLOR), New RectangleF(e.Bounds.X + 4 + TextSize.Width, e.Bounds.Y, Math.Max(0, e.Bounds.Width - 4 - TextSize.Width), e.Bounds.Height), Format)
        End If
        If Style <> FontStyle.Regular Then TextFont.Dispose()

        e.Handled = True
    End Sub

    ''' <summary>
    ''' The outline number of a folder: Numeric "1.2.", Letter "A." on the first level and "a." on
    ''' the next, alternating, Header "I.", "A.", "1.", "a." by level (Roman numerals through
    ''' ArabicToRoman). Positions count from 1 among the siblings shown.
    ''' </summary>
    Private Function OutlinePrefix(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode) As String
        Dim Outline As eOutlineType
        Dim Position As Integer
        Dim Prefix As String

        If GlobalVariables.DBSettings Is Nothing Then Return String.Empty
        Outline = GlobalVariables.DBSettings.Outline
        ' Positions count from 1: the first sibling is 1, "A", "I" or "a".
        Position = treeList1.GetNodeIndex(node) + 1

        Select Case Outline
            Case eOutlineType.Numeric
                Prefix = Position.ToString() & "."
                node = node.ParentNode
                Do While Not node Is Nothing
                    ' Each ancestor's position goes in front. Example: the second child of the
                    ' third child of the first root folder gives "1.3.2. ".
                    Prefix = (treeList1.GetNodeIndex(node) + 1).ToString() & "." & Prefix
                    node = node.ParentNode
                Loop
                Return Prefix & " "

            Case eOutlineType.Letter
                ' Even levels use capitals and odd levels lower case: level 0 "A.", level 1 "a.",
                ' level 2 "A." again.
                If node.Level Mod 2 = 0 Then
                    Return ToLetters(Position) & ". "
                Else
                    Return ToLetters(Position).ToLower() & ". "
                End If

            Case eOutlineType.Header
                ' The header pattern repeats every four levels, so level 4 returns to Roman
                ' numerals.
                Select Case node.Level Mod 4
                    Case 0
                        Return ArabicToRoman(Position) & ". "
                    Case 1
                        Return ToLetters(Position) & ". "
                    Case 2
                        Return Position.ToString() & ". "
                    Case Else
                        Return ToLetters(Position).ToLower() & ". "
                End Select
        End Select

        ' None, or any other value, draws the name without a prefix.
        Return String.Empty
    End Function

    ''' <summary>
    ''' 1 gives "A", 26 "Z", 27 "AA", as spreadsheet columns count.
    ''' </summary>
    Private Function ToLetters(ByVal value As Integer) As String
        Dim Letters As String = String.Empty

        Do While value > 0
            ' Subtracting 1 before each digit makes A stand for 1 with no zero letter. Example 28:
            ' 27 mod 26 = 1 gives "B", 27 \ 26 = 1; then 0 gives "A", so "AB". Zero or a negative
            ' value gives an empty result.
            value -= 1
            Letters = Chr(Asc("A"c) + value Mod 26) & Letters
            value \= 26
        Loop

        Return Letters
    End Function

#End Region

#Region " treeList1 mouse and drag & drop "

    ''' <summary>
    ''' A folder dropped on another has a new parent: its record is committed, as the tree commits
    ''' an edited row, whatever the sort (treeList1_AfterDragNode saves only some moves).
    ''' </summary>
    Private Sub treeList1_AfterDragNodeCommit(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles treeList1.AfterDragNode
        If _Datasource Is Nothing OrElse e.Node Is Nothing Then Exit Sub

        _Datasource.Item(e.Node.Id).EndEdit()
    End Sub

    ''' <summary>
    ''' A left click on "Click here to add Folder" (drawn in an empty tree) adds a folder; a right
    ''' click focuses the folder under the mouse and opens the folder menu.
    ''' </summary>
    Private Sub treeList1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles treeList1.MouseUp
        Dim HitInfo As DevExpress.XtraTreeList.TreeListHitInfo

        If e.Button = MouseButtons.Left Then
            ' The link counts only while it is drawn (Width > 0) and the click is inside it.
            If _NewFolderClickRectangle.Width > 0 AndAlso _NewFolderClickRectangle.Contains(e.X, e.Y) Then NewRoot()
        ElseIf e.Button = MouseButtons.Right Then
            If _Datasource Is Nothing Then Exit Sub

            HitInfo = treeList1.CalcHitInfo(New Point(e.X, e.Y))
            ' The clicked folder is focused first, which selects it, so the menu's commands act on
            ' it.
            If Not HitInfo.Node Is Nothing Then treeList1.FocusedNode = HitInfo.Node
            ' The menu acts on the focused folder; with folders but none focused it stays shut.
            If treeList1.FocusedNode Is Nothing AndAlso treeList1.Nodes.Count > 0 Then Exit Sub
            popupMenu1.ShowPopup(Control.MousePosition)
        End If
    End Sub

    ''' <summary>
    ''' Folders dragged inside the tree are moved by the tree itself (see AfterDragNode); a list of
    ''' tasks (an ArrayList of Task) may be dropped on a folder.
    ''' </summary>
    Private Sub treeList1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles treeList1.DragEnter
        ' Folder nodes dragged inside the tree are left to the tree's own drag handling.
        If e.Data.GetDataPresent(GetType(DevExpress.XtraTreeList.Nodes.TreeListNode)) Then Exit Sub

        If Not _Datasource Is Nothing AndAlso e.Data.GetDataPresent(GetType(ArrayList)) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Tasks dropped on a folder wait in _DragDropTasks for the Move / Copy / Cancel menu.
    ''' </summary>
    Private Sub treeList1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles treeList1.DragDrop
        Dim HitInfo As DevExpress.XtraTreeList.TreeListHitInfo

        If _Datasource Is Nothing OrElse Not e.Data.GetDataPresent(GetType(ArrayList)) Then Exit Sub

        ' Drag coordinates are in screen space, so they are converted to tree coordinates before
        ' the hit test.
        HitInfo = treeList1.CalcHitInfo(treeList1.PointToClient(New Point(e.X, e.Y)))
        If HitInfo.Node Is Nothing Then Exit Sub

        ' The tasks and the target folder are kept until Move or Copy is chosen; DropTasks clears
        ' them afterwards.
        _DragDropTasks = CType(e.Data.GetData(GetType(ArrayList)), ArrayList)
        _DragDropProject = _Datasource.Item(HitInfo.Node.Id)
        popupDragDrop.ShowPopup(Control.MousePosition)
    End Sub

    Private Sub menuMove_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuMove.ItemClick
        DropTasks(False)
    End Sub

    Private Sub menuCopy_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuCopy.ItemClick
        DropTasks(True)
    End Sub

    Private Sub DropTasks(ByVal copy As Boolean)
        ' Does nothing when no drop is waiting, for example after the pending one has been used.
        If _DragDropTasks Is Nothing OrElse _DragDropProject Is Nothing Then Exit Sub

        ' copy True keeps the tasks in their old folder as well; False moves them.
        TaskTreeList.MoveTasksToFolder(_DragDropTasks, _DragDropProject, copy)
        _DragDropTasks = Nothing
        _DragDropProject = Nothing
        ' Repaints the tree so the task counts of the folders show the change.
        treeList1.Invalidate()
    End Sub

#End Region

#Region " Folder toolbar "

    Private Sub btnNewFolder_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnNewFolder.ItemClick
        NewRoot()
    End Sub

    Private Sub btnNewSubfolder_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnNewSubfolder.ItemClick
        NewSubfolder()
    End Sub

    Private Sub btnDelete_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDelete.ItemClick
        DeleteFolder()
    End Sub

    Private Sub btnExpand_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExpand.ItemClick
        ' Expands or collapses every folder in the tree, not just the focused one.
        treeList1.ExpandAll()
    End Sub

    Private Sub btnCollapse_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCollapse.ItemClick
        treeList1.CollapseAll()
    End Sub

    Private Sub btnMoveLeft_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnMoveLeft.ItemClick
        ShiftLeft()
    End Sub

    Private Sub btnMoveRight_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnMoveRight.ItemClick
        ShiftRight()
    End Sub

    Private Sub btnMoveUp_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnMoveUp.ItemClick
        MoveUp()
    End Sub

    Private Sub btnMoveDown_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnMoveDown.ItemClick
        MoveDown()
    End Sub

    ''' <summary>
    ''' Opens the folder-list properties (appearance, outline style, sorting) under the mouse.
    ''' </summary>
    Private Sub btnProperties_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnProperties.ItemClick
        ShowSortType()
        outlinePopup.ShowPopup(BarManager1, Control.MousePosition)
    End Sub

#End Region

#Region " Folder context menu "

    Private Sub popupExpandAll_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupExpandAll.ItemClick
        treeList1.ExpandAll()
    End Sub

    Private Sub popupCollapseAll_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupCollapseAll.ItemClick
        treeList1.CollapseAll()
    End Sub

    Private Sub popupAlphaSort_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupAlphaSort.ItemClick
        ' NeedRestoreFocused is cleared so the closing menu leaves the focus alone; ShowSortType
        ' then checks the matching sort entries and SetButtons enables or disables Move Up and
        ' Move Down.
        NeedRestoreFocused = False
        SortAlpha()
        ShowSortType()
        SetButtons()
    End Sub

    Private Sub popupUserSort_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupUserSort.ItemClick
        NeedRestoreFocused = False
        SortUserDefined()
        ShowSortType()
        SetButtons()
    End Sub

    ''' <summary>
    ''' The check of Favorite Item is the folder's IsFavorite, kept with the folder.
    ''' </summary>
    Private Sub popupFavorite_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupFavorite.ItemClick
        Dim Project As Project

        If _Datasource Is Nothing OrElse treeList1.FocusedNode Is Nothing Then Exit Sub

        Project = _Datasource.Item(treeList1.FocusedNode.Id)
        ' Saved at once, unlike colour and icon, which are committed when the folder loses focus.
        Project.IsFavorite = popupFavorite.Down
        Project.Save()
    End Sub

    ''' <summary>
    ''' Copy puts the focused folder with its subfolders on the program's clipboard
    ''' (GlobalVariables.ClipboardItem) as a ProjectCollection: Root and, as Subitems, the
    ''' subfolders, parents before children.
    ''' </summary>
    Private Sub menuCopyFolder_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuCopyFolder.ItemClick
        Dim Clip As New ProjectCollection
        Dim Folders As New ArrayList
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode

        If _Datasource Is Nothing OrElse treeList1.FocusedNode Is Nothing Then Exit Sub

        Node = treeList1.FocusedNode
        ' CollectFolders gives the subtree deepest first; reversing it puts parents before
        ' children with the copied folder first, and that folder is then taken out as Root.
        ' Example: A with children B (child C) and D gives C, B, D, A, reversed A, D, B, C,
        ' leaving D, B, C as Subitems.
        CollectFolders(Node, Folders)
        Folders.Reverse()
        Clip.Root = _Datasource.Item(Node.Id)
        Folders.Remove(Clip.Root)
        Clip.Subitems = Folders
        GlobalVariables.ClipboardItem = Clip

        SetButtons()
    End Sub

    ''' <summary>
    ''' Paste adds a copy of the copied folder, its subfolders and all their tasks under the
    ''' focused folder (at root level when none is focused).
    ''' </summary>
    Private Sub menuPasteFolder_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuPasteFolder.ItemClick
        Dim Clip As ProjectCollection = TryCast(GlobalVariables.ClipboardItem, ProjectCollection)
        ' Maps each source UID to its new copy, so each subfolder finds the copy of its parent
        ' through its own ParentUID; this works because Subitems lists parents before children.
        Dim Copies As New Hashtable
        Dim Source As Project
        Dim Target As Project = Nothing
        Dim Copy As Project = Nothing
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode

        If _Datasource Is Nothing OrElse Clip Is Nothing OrElse Clip.Root Is Nothing Then Exit Sub
        NeedRestoreFocused = False
        ' The copy goes under the focused folder, or at root level when Target stays Nothing.
        If Not treeList1.FocusedNode Is Nothing Then Target = _Datasource.Item(treeList1.FocusedNode.Id)

        treeList1.BeginUpdate()
        Copy = CopyFolder(CType(Clip.Root, Project), Target)
        Copies(CType(Clip.Root, Project).UID) = Copy
        If Not Clip.Subitems Is Nothing Then
            For Each Source In Clip.Subitems
                Copies(Source.UID) = CopyFolder(Source, CType(Copies(Source.ParentUID), Project))
            Next
        End If
        treeList1.EndUpdate()

        ' Focusing the copy of the root runs treeList1_AfterFocusNode, which shows it.
        Node = treeList1.FindNodeByKeyID(Copy.UID)
        If Not Node Is Nothing Then treeList1.FocusedNode = Node
        SetButtons()
    End Sub

    ''' <summary>
    ''' A new folder with the look of source under parent, holding copies of source's tasks (the
    ''' top-level ones; their subtasks come with them).
    ''' </summary>
    Private Function CopyFolder(ByVal source As Project, ByVal parent As Project) As Project
        Dim Project As Project
        Dim Tasks As New ArrayList

        Project = CType(_Datasource.AddNew(), Project)
        Project.Name = source.Name
        If parent Is Nothing Then Project.ParentUID = Nothing Else Project.ParentUID = parent.UID
        ' In user-defined order the copy goes after its new siblings; it is passed as skip because
        ' it is already in the list.
        If SortType = eProjectSortType.UserDefined Then Project.Index = NextIndex(Project.ParentUID, Project)
        Project.CustomImage = source.CustomImage
        Project.DefaultImage = source.DefaultImage
        Project.ForeColorValue = source.ForeColorValue
        Project.Bold = source.Bold
        Project.Italic = source.Italic
        Project.IsNew = False
        Project.Save()

        If Not source.Tasks Is Nothing Then
            For Each Item As Task In source.Tasks
                ' Only tasks without a ParentUID are collected.
                If Item.ParentUID Is Nothing Then Tasks.Add(Item)
            Next
            ' True copies the tasks and leaves the originals in the source folder.
            If Tasks.Count > 0 Then TaskTreeList.MoveTasksToFolder(Tasks, Project, True)
        End If

        Return Project
    End Function

#End Region

#Region " Folder list properties "

    ''' <summary>
    ''' Apply is offered only when the chosen sort differs from the current one.
    ''' </summary>
    Private Sub optSortUser_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSortUser.CheckedChanged
        If _Loading Then Exit Sub

        ' Apply is enabled only when the radio choice differs from the current SortType.
        cmdApplySorting.Enabled = (optSortUser.Checked <> (SortType = eProjectSortType.UserDefined))
    End Sub

    Private Sub cmdApplySorting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApplySorting.Click
        ' The checked option decides between renumbering into user-defined order and switching to
        ' Alpha; ShowSortType then syncs the menu checks and turns Apply off again.
        If optSortUser.Checked Then
            SortUserDefined()
        Else
            SortAlpha()
        End If
        ShowSortType()
        SetButtons()
    End Sub

    ''' <summary>
    ''' "select" opens the font dialog, "default" returns to the tree's own font; the choice is
    ''' kept in FOLDERS_PROJECT_FONT.
    ''' </summary>
    Private Sub txtFontProjects_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtFontProjects.ButtonClick
        If e.Button.Tag = "default" Then
            SetProjectFont(treeList1.Font)
        ElseIf e.Button.Tag = "select" Then
            CancelReminderPopup = True
            fontDialog1.Font = treeList1.Appearance.Row.Font
            If fontDialog1.ShowDialog(MainUI) = DialogResult.OK Then SetProjectFont(fontDialog1.Font)
            CancelReminderPopup = False
        End If
    End Sub

    ''' <summary>
    ''' The font dialog's Apply button previews the font on the tree before the dialog is closed.
    ''' </summary>
    Private Sub fontDialog1_Apply(ByVal sender As Object, ByVal e As System.EventArgs) Handles fontDialog1.Apply
        SetProjectFont(fontDialog1.Font)
    End Sub

    Private Sub SetProjectFont(ByVal value As Font)
        _ProjectFont = value
        treeList1.Appearance.Row.Font = value
        ' The focused cell uses a bold form of the same font, so the focused folder stands out.
        treeList1.Appearance.FocusedCell.Font = New Font(value, FontStyle.Bold)
        txtFontProjects.Text = value.Name
        txtFontProjects.Font = value
        ' Saved under FOLDERS_PROJECT_FONT, and the tree is repainted with the new font.
        applicationSettings("FOLDERS_PROJECT_FONT") = value
        treeList1.Invalidate()
    End Sub

#End Region

End Class
