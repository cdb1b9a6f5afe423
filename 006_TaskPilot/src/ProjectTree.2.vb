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

    Public Sub SetCurrentProject(ByVal projectUID As String) Implements QUAVELOR.TaskPilotPlugin.ITaskExplorer.SetCurrentProject
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode

        ' _ExitFocusedNode is True only for the duration of this focus change.
        _ExitFocusedNode = True
        Node = treeList1.FindNodeByKeyID(projectUID)

        ' An unknown projectUID leaves the focus where it was.
        If Not Node Is Nothing Then
            treeList1.FocusedNode = Node
        End If
        _ExitFocusedNode = False
    End Sub

#End Region

#Region " GetSubProjectCounts "

    ''' <summary>
    ''' Adds the task counts of every descendant of node, but not node itself, onto completed and
    ''' total. The values passed in are added to, not reset. For example, two children with 3 of 5
    ''' and 1 of 2 done add 4 to completed and 7 to total.
    ''' </summary>
    Private Sub GetSubProjectCounts(ByRef completed As Integer, ByRef total As Integer, ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim SubNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim Project As Project

        For Each SubNode In node.Nodes
            Project = _Datasource.Item(SubNode.Id)
            completed += Project.Tasks.Completed
            total += Project.Tasks.Count

            GetSubProjectCounts(completed, total, SubNode)
        Next
    End Sub

#End Region

#Region " Number Conversion "

    ''' <summary>
    ''' Greedy conversion: working down from the largest table value, each value is subtracted as
    ''' many times as it fits. For example, 1994 gives M (994 left), CM (94), XC (4), IV (0), which
    ''' is "MCMXCIV". Zero or negative input skips the loop and returns Nothing, not an empty
    ''' string. Values above 1,000,000 repeat "&amp;M" once per million.
    ''' </summary>
    Public Function ArabicToRoman(ByVal lValue As Integer) As String
        ' turns to an arabic number into a roman number

        Dim sTemp    As String
        Dim iCounter As Integer

        ' The two arrays are paired by position and must stay in ascending value order, because
        ' the loop walks them from index 24 down.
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
        ' Literals such as 1E+03 are Double and are converted to Integer on assignment.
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
            For iCounter = 24 To 0 Step -1
                ' The Do body runs once even when the value does not fit; the If makes that pass
                ' do nothing.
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
    ''' Reads the string right to left: the last character is weighted 1, the one before it 2, and
    ''' so on. For example, "101" gives 4 + 0 + 1 = 5. An empty string returns 0.
    ''' </summary>
    Public Function BinaryToLong(ByVal Binary As String) As Long
        ' turns a binary number into a long value
        Dim Temp   As Long
        Dim Counter As Integer

        For Counter = 1 To Len(Binary)
            ' Each character goes through CDbl, so a non-numeric character raises
            ' InvalidCastException. The sum is Double until it is stored in Temp.
            Temp = Temp + CDbl(Mid(Binary, Len(Binary) - Counter + 1, 1)) * (2 ^ (Counter - 1))
        Next Counter

        BinaryToLong = Temp
    End Function

#End Region

#Region " OptionsChangedHandler "

    Private Sub OptionsChangedHandler()
        Dim ShowTaskCount As Boolean

        ' Defaults to True when the setting is absent. LayoutChanged makes the tree redraw with or
        ' without counts.
        ShowTaskCount = CBool(applicationSettings.DefaultItem("FOLDER_TASK_COUNT", True))
        Me._ShowTaskCount = ShowTaskCount

        treeList1.LayoutChanged()
    End Sub

#End Region

#Region " ProjectTree_Load "

    Private Sub ProjectTree_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Nothing below runs when the app domain is named DefaultDomain, so GlobalVariables.MainUI
        ' is not touched there.
        If AppDomain.CurrentDomain.FriendlyName.ToUpper = "DEFAULTDOMAIN" Then Exit Sub

        BarManager1.ToolTipController = GlobalVariables.MainUI.toolTipController1
        Me.HelpProvider1.HelpNamespace = HelpManager.HelpPath
        _ShowTaskCount = CBool(applicationSettings.DefaultItem("FOLDER_TASK_COUNT", True))

        Application.DoEvents()

        Me.BarManager1.Controller = GlobalVariables.MainUI.barAndDockingController1
        _LoadingSplitter = False
    End Sub

#End Region

#Region " DevExpress Event Handlers "

#Region " treeList1_HiddenEditor "

    ''' <summary>
    ''' Runs however the editor closes, so the selected folder is saved and ProjectRenamed is raised
    ''' even when the name is unchanged.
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

    Private Sub treeList1_CustomDrawNodeImages(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CustomDrawNodeImagesEventArgs) Handles treeList1.CustomDrawNodeImages
        Dim Project As Project
        Dim BackgroundBrush As Brush
        Dim Img As Image
        Dim Color As System.Drawing.Color

        If e.Node Is Nothing Then Exit Sub

        ' If the lookup throws, the handler exits before e.Handled is set, so the tree's own image
        ' drawing is kept.
        Try
            If sender Is treeList1 Then
                Project = _Datasource.Item(e.Node.Id)
            End If
        Catch Ex As Exception
            Exit Sub
        End Try


        ' Color.Empty means no folder colour was chosen, so the control's BackColor is used.
        If Me._FolderBackColor.Equals(System.Drawing.Color.Empty) Then Color = Me.BackColor Else Color = Me._FolderBackColor

        ' From here the stock image is suppressed. The cell is filled first so the 16x16 icon is
        ' drawn over a clean background.
        e.Handled = True

        BackgroundBrush = New SolidBrush(Color)
        e.Graphics.FillRectangle(BackgroundBrush, e.Bounds)


        ' Precedence: the folder's custom image, then its default image, then the database-wide
        ' folder image, then the built-in open or closed folder.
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
        ' Menu commands that set focus themselves clear NeedRestoreFocused first, so closing the
        ' menu does not undo their focus change.
        If NeedRestoreFocused Then treeList1.FocusedNode = SavedFocused
    End Sub

#End Region

#Region " RenameFolder "

    Private Sub RenameFolder(Optional ByVal DisplayF2Message As Boolean = True)
        Me._RenameFolder = True
        Application.DoEvents()

        ' The hint is shown once, because the setting is cleared right after. The F2 key path
        ' passes False, so it never shows the hint.
        If DisplayF2Message AndAlso applicationSettings.DefaultItem("SHOW_RENAME_FOLDER_MESSAGE", True) = True Then
            Helper.ShowMessageBox("You can also press F2 to rename a folder.", "TaskPilot Info", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False, False)
            applicationSettings("SHOW_RENAME_FOLDER_MESSAGE") = False
        End If

        NeedRestoreFocused = False

        treeList1.FocusedColumn = treeList1.Columns.Item("Name")
        ' Editing is enabled only for this rename; treeList1_HiddenEditor turns it off again.
        treeList1.OptionsBehavior.Editable = True
        Tree.ShowEditor()

    End Sub

#End Region

#Region " DevExpress Menu Events "

    Private Sub menuRename_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuRename.ItemClick
        RenameFolder()
    End Sub

    Private Sub menuNewSubfolder_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuNewSubfolder.ItemClick
        Application.DoEvents()
        NeedRestoreFocused = False
        NewSubfolder()
    End Sub

    Private Sub menuDelete_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuDelete.ItemClick
        NeedRestoreFocused = False
        DeleteFolder()
    End Sub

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

    Private Sub iconPicker2_ImageSelected(ByVal image As Image) Handles iconPicker2.ImageSelected
        Dim Project As Project

        Project = _Datasource.Item(treeList1.FocusedNode.Id)
        Project.DefaultImage = image
        ' The custom image is cleared because it takes precedence over the default image when the
        ' node is drawn.
        Project.CustomImage = Nothing

        treeList1.InvalidateNode(treeList1.FocusedNode)

        popupControlContainer1.HidePopup()
        popupMenu1.HidePopup()

        Project.EndEdit()

        ' Shown only the first time an icon is chosen.
        If applicationSettings.DefaultItem("DEFAULT_FOLDER_ICON_MESSAGE_SHOWN", False) = False Then
            Helper.ShowMessageBox("You can also change the default Icon for each folder from the Database Propeties window.", "TaskPilot Info", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False, False)
            applicationSettings("DEFAULT_FOLDER_ICON_MESSAGE_SHOWN") = True
        End If
    End Sub

#End Region

#Region " menuAddDocument_ItemClick "

    Private Sub menuAddDocument_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuAddDocument.ItemClick
        Dim Project As Project
        Dim Document As Document

        Project = _Datasource.Item(treeList1.FocusedNode.Id)
        Document = DocumentManager.Instance.AddDocument(Project.UID, Me.FindForm)

        If Not Document Is Nothing Then RaiseEvent DocumentAdded(Document)
    End Sub

#End Region

#Region " DragDrop : Dragging not allowed "

    Private Sub treeListSystem_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = DragDropEffects.None
    End Sub

#End Region

#Region " RedrawTreesHandler "

    Private Sub RedrawTreesHandler()
        treeList1.Invalidate()
    End Sub

#End Region

#Region " colorPicker1_ColorSelected "

    Private Sub colorPicker1_ColorSelected(ByVal color As System.Drawing.Color) Handles colorPicker1.ColorSelected
        Dim Project As Project

        popupContainerForecolor.HidePopup()
        Project = _Datasource.Item(treeList1.FocusedNode.Id)
        ' Stored as a packed ARGB integer.
        Project.ForeColorValue = color.ToArgb
    End Sub

#End Region

#Region " Outline "

    Private Sub cmdCancelOutline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelOutline.Click
        menuOutline.DropDownControl.HidePopup()
    End Sub

#Region " picHeader_MouseEnter "

    ''' <summary>
    ''' _OutlinePics holds pairs: each even index is the normal picture and the next odd index its
    ''' hover picture (0/1 numeric, 2/3 letter, 4/5 header).
    ''' </summary>
    Private Sub picHeader_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picHeader.MouseEnter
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
    ''' cmdNoOutline is enabled only while an outline style is active.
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

    Private Sub cmdNoOutline_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNoOutline.Click
        DBSettings.Outline = eOutlineType.None
        menuOutline.DropDownControl.HidePopup()
        treeList1.Invalidate()
        cmdNoOutline.Enabled = False
    End Sub

#End Region

#Region " popupMenu1_Popup "

    Private Sub popupMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles popupMenu1.Popup
        Dim Project As Project

        ' With no nodes there is no focused node to look up. The item is enabled only when the
        ' folder has a default image to remove.
        If treeList1.Nodes.Count = 0 Then
            defaultIconMenu.Enabled = False
        Else
            Project = _Datasource.Item(treeList1.FocusedNode.id)
            If Not Project.DefaultImage Is Nothing Then defaultIconMenu.Enabled = True Else defaultIconMenu.Enabled = False
        End If
    End Sub

#End Region

#Region " defaultIconMenu_ItemClick "

    Private Sub defaultIconMenu_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles defaultIconMenu.ItemClick
        Dim Project As Project

        Project = _Datasource.Item(treeList1.FocusedNode.id)
        Project.DefaultImage = Nothing

        treeList1.Invalidate()
    End Sub

#End Region

#Region " CompletedImage "

    ''' <summary>
    ''' Loaded from the assembly on first use, then cached.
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

    Private Sub treeList1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles treeList1.KeyUp
        ' F2 skips the hint message. Delete removes a folder only with no modifier keys and while
        ' no cell is being edited, so Delete inside the name editor still edits text.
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
    ''' Swaps the Index of the focused folder with that of its previous sibling and saves both. The
    ''' tree shows the move only because it is sorted on Index. For example, Index 5 with a previous
    ''' sibling at 3 ends at 3, and the sibling ends at 5.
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
        ' The first root has no previous sibling, so Node.PrevNode below would be Nothing.
        If Node.ParentNode Is Nothing AndAlso TreeList1.GetNodeIndex(Node) = 0 Then Exit Sub

        If Not Node.ParentNode Is Nothing Then
            ' Can not change node index if only node
            ParentNode = Node.ParentNode
            If ParentNode.Nodes.Count = 1 Then Exit Sub

            ' Can not change node index if already top
            If ParentNode.FirstNode Is Node Then Exit Sub
        End If

        ' The checks above guarantee that Node.PrevNode exists from here on.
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
    ''' Works like MoveUp, using the next sibling; the last root and the last child of a parent
    ''' cannot move down.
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
        If Node.ParentNode Is Nothing AndAlso treeList1.GetNodeIndex(Node) = treeList1.Nodes.Count - 1 Then Exit Sub

        If Not Node.ParentNode Is Nothing Then
            ' Can not change node index if only node
            ParentNode = Node.ParentNode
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
    ''' Stores the sort type first, then sorts the Name column ascending. The move buttons are
    ''' hidden because MoveUp and MoveDown exit at once while SortType is Alpha.
    ''' </summary>
    Private Function SortAlpha() As Boolean
        ' Projects are always sorted by index, for Alpha sort
        ' we have to clear the sort before showing the project:
        ' Otherwise sorting on the name column will cause an exception
        ' on RTF boxes (Point memo -> Memo) and possibly "off" the
        ' other column order (might actually be what is intended!!!)

        ' Sorts the treeList on Alpha Type:
        DBSettings.ProjectSortType = eProjectSortType.Alpha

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
    ''' Renumbers Index on every level from the current display order, then sorts on the Index
    ''' column so the tree keeps that order.
    ''' </summary>
    Private Sub SortUserDefined()
        Dim Node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim Project As Project
        Dim NodeIndex As Integer

        ' Sorts the treeList on UserDefined Type:
        DBSettings.ProjectSortType = eProjectSortType.UserDefined

        ' Recalc new indexes by setting parentnode unnested and incremental index:
        TreeList1.BeginUpdate()
        If TreeList1.Nodes.Count <> 0 Then
            ' This pass runs before ClearSorting, so GetNodeIndex still returns the order on
            ' screen. Switching from Alpha therefore keeps the alphabetical order as the new
            ' manual order.
            For NodeIndex = 0 To TreeList1.Nodes.Count - 1
                Node = TreeList1.Nodes.Item(NodeIndex)
                RecalcUserDefinedNode(Node)

                ' Save the index because when node is selected the changes are lost
                ' when using TreeListNode object. Use project object and save it.
                Project = Me._Datasource.Item(Node.Id)
                ' Roots are numbered by position, starting at 0. For example, roots shown as A, B,
                ' C get Index 0, 1, 2.
                Project.Index = treeList1.GetNodeIndex(Node)
                Project.Save()
            Next
        End If

        TreeList1.ClearSorting()
        TreeList1.Columns.Item("Index").SortOrder = System.Windows.Forms.SortOrder.Ascending
        TreeList1.EndUpdate()

        SortType = eProjectSortType.UserDefined
        btnMoveUp.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        btnMoveDown.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        statSort.Caption = "Sort: User"
    End Sub

    Private Sub RecalcUserDefinedNode(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim SubNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim Project As Project
        Dim NodeIndex As Integer

        ' This is depth-first. Each child's Index becomes its position among its own siblings,
        ' starting at 0, and all of a node's descendants are saved before the node itself.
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

    Public Property SortType() As eProjectSortType
        Get
            Return _SortType
        End Get
        Set(ByVal Value As eProjectSortType)
            _SortType = Value
        End Set
    End Property

#Region " treeList1_AfterDragNode "

    Private Sub treeList1_AfterDragNode(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles treeList1.AfterDragNode
        Dim Project As Project
        Dim PrevProject As Project
        Dim Path As String
        Dim NewIndex As Integer

        If SortType = eProjectSortType.UserDefined Then
            ' See if project is moved, then save it:
            If Not e.Node.ParentNode Is Nothing AndAlso e.Node.ParentNode.HasChildren Then
                ' A dropped node that is now its parent's only child starts the sibling sequence
                ' at Index 0.
                If e.Node.ParentNode.Nodes.Count = 1 Then
                    ' Was the only subfolder
                    Project = _Datasource.Item(e.Node.Id)
                    Project.Index = 0
                    Project.Changed = True
                    Project.Save()
                Else
                    ' The parent's last child is taken to be the dropped node, so it gets one more
                    ' than the Index of the sibling just before it. For example, if that sibling
                    ' has Index 4, the dropped node gets 5.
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

    Private Sub BulkAddHandler(ByVal folders As String(), ByVal parentFolder As Project)
        Dim Folder As String
        Dim Project, FirstProject As Project
        Dim Index As Integer

        ' Commits any open rename before new rows are added and editing is turned off.
        treeList1.PostEditor()
        treeList1.EndCurrentEdit()

        treeList1.OptionsBehavior.Editable = False
        treeList1.BeginUpdate()

        For Each Folder In folders
            ' Blank or whitespace-only entries are skipped and do not advance Index.
            If Folder.Trim.Length > 0 Then
                _IsNewNode = True
                _RenameFolder = False

                ' In Alpha mode Index stays 0 for every new folder, since the Name sort decides
                ' their order.
                If SortType = eProjectSortType.UserDefined Then
                    If parentFolder Is Nothing Then
                        If treeList1.Nodes.Count <> 0 Then
                            ' Each root-level folder takes one more than the Index of the last
                            ' node in treeList1.Nodes. On an empty tree Index keeps its previous
                            ' value, which is 0 for the first folder.
                            FirstProject = _Datasource.Item(treeList1.Nodes.Item(treeList1.Nodes.Count - 1).Id)
                            Index = FirstProject.Index + 1
                        End If
                    Else
                        ' Under a parent, Index counts 1, 2, 3 over the non-blank entries of this
                        ' call; the parent's existing children are not read.
                        Index += 1
                    End If
                End If

                Project = CType(_Datasource.AddNew(), Project)
                ' Tabs are removed anywhere in the line, not only at the ends.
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

        ' Expands the focused node as the parent; BulkAddCaller passes the focused folder's
        ' project.
        If Not parentFolder Is Nothing Then treeList1.FocusedNode.ExpandAll()
        SetButtons()
    End Sub

#End Region

#Region " BulkAddCaller "

    Private Sub BulkAddCaller()
        ' The focused folder becomes the parent of the new folders; with no focused node they are
        ' added at root level.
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

    Private Sub treeList1_CustomDrawEmptyArea(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CustomDrawEmptyAreaEventArgs) Handles treeList1.CustomDrawEmptyArea
        If Not Me._FolderBackColor.Equals(System.Drawing.Color.Empty) Then
            e.Graphics.FillRectangle(New SolidBrush(Me._FolderBackColor), e.Bounds)
        Else
            e.Graphics.FillRectangle(New SolidBrush(Me.BackColor), e.Bounds)
        End If

        If DataManager.Instance.Opened Then
            If treeList1.Nodes.Count = 0 Then
                Dim stringSize As SizeF = e.Graphics.MeasureString("Click here to add Folder", New Font(Me.treeList1.Appearance.Row.Font, FontStyle.Underline))
                ' The text rectangle is stored on each paint. Width 0 below marks it empty when
                ' the tree has folders or no database is open.
                _NewFolderClickRectangle = New RectangleF(24, 10, stringSize.Width, stringSize.Height)
                e.Graphics.DrawImage(Images.GetImageFromAssembly("folder_new.png"), 4, 10)
                e.Graphics.DrawString("Click here to add Folder", New Font(Me.treeList1.Appearance.Row.Font, FontStyle.Underline), New SolidBrush(Color.Blue), _NewFolderClickRectangle)
            Else
                _NewFolderClickRectangle.Width = 0
            End If
        Else
            _NewFolderClickRectangle.Width = 0
        End If

        e.Handled = True
    End Sub

#End Region

#Region " Colors "

#Region " colorPropFolders_EditValueChanged "

    Private Sub colorPropFolders_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles colorPropFolders.EditValueChanged
        ' _Loading is raised while a colour is set from code, so this handler does not store it
        ' again.
        If _Loading Then Exit Sub

        _FolderBackColor = colorPropFolders.Color
        treeList1.Appearance.Empty.BackColor = colorPropFolders.Color

        applicationSettings("FOLDERS_DATABASE_BACKCOLOR") = _FolderBackColor

        Me.txtFontProjects.BackColor = _FolderBackColor
    End Sub

#End Region

#Region " colorPropFolders_ButtonClick "

    Private Sub colorPropFolders_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles colorPropFolders.ButtonClick
        If e.Button.Tag = "default" Then
            ' Nothing for a Color is Color.Empty, which the drawing code reads as "use BackColor".
            _FolderBackColor = Nothing
            treeList1.Appearance.Empty.BackColor = System.Drawing.Color.Empty
            applicationSettings("FOLDERS_DATABASE_BACKCOLOR") = System.Drawing.Color.Empty
            _Loading = True
            colorPropFolders.Color = System.Drawing.Color.Empty
            _Loading = False
        ElseIf e.Button.Tag = "custom" Then
            ' CancelReminderPopup is True only while the modal colour dialog is open.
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

        ' Runs for any button, so the font preview always follows the current colour, Empty
        ' included.
        Me.txtFontProjects.BackColor = _FolderBackColor
    End Sub

#End Region

#Region " colorFontColorProjects_EditValueChanged "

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

    Private Sub colorFontColorProjects_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles colorFontColorProjects.ButtonClick
        If e.Button.Tag = "default" Then
            ' Nothing here is Color.Empty, so both appearances are reset to Color.Empty.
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

End Class
