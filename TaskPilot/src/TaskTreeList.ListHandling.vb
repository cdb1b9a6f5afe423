Imports TPHelper
Imports Microsoft.VisualBasic.Compatibility
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports TPLinks

Partial Public Class TaskTreeList
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Constructor and Dispose "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer; its five parts run in order.
        InitializeComponent()

        ' The links tab has a declared grid that the designer never creates; it is placed here
        ' like the Task Editor's.
        Me.tPLinksGrid1 = New TPLinks.TPLinksGrid
        Me.tPLinksGrid1.Dock = DockStyle.Fill
        Me.tPLinksGrid1.Name = "tPLinksGrid1"
        Me.tabLinks.Controls.Add(Me.tPLinksGrid1)

        _TaskTree = Me.treeList1
        _App = applicationSettings
        _CurrentDate = Date.Today
        _CurrentMonth = _CurrentDate.Month
        _CurrentYear = _CurrentDate.Year
        _CurrentWeekStart = _CurrentDate.AddDays(-CInt(_CurrentDate.DayOfWeek))
        _CurrentWeekFinish = _CurrentWeekStart.AddDays(6)
        _CurrentWorkWeekStart = _CurrentWeekStart.AddDays(1)
        _CurrentWorkWeekFinish = _CurrentWeekStart.AddDays(5)

        ' Tasks are moved under another task by dragging them onto it with Ctrl held (the list's
        ' notice says so); a plain drag carries the selected tasks to a folder of the folder tree.
        Me.treeList1.OptionsBehavior.DragNodes = True
        Me.treeList1.AllowDrop = True
        ' Each task's icon has its place in the Subject cell (treeList1_CustomDrawNodeImages).
        Me.treeList1.SelectImageList = Me.imgImageList1

        ' The detail tabs are shared, so the main window's View menu can show or hide them.
        GlobalVariables.TASK_TAB_Notes = Me.tabNotes
        GlobalVariables.TASK_TAB_Description = Me.tabDescription
        GlobalVariables.TASK_TAB_Attachments = Me.tabAttachments
        GlobalVariables.TASK_TAB_Links = Me.tabLinks
        GlobalVariables.TASK_DETAIL_TAB_CONTAINER = Me.tabTaskDetails

        ' The designer's columns are the layout of last resort.
        _ColumnPrefsDefault = CurrentColumnPrefs(Nothing)
        SetQuickAddText()
        Me.dtQuickAdd.EditValue = Nothing
        LoadListOptions()
        FillCategoryMenus()

        ' As TaskDetails does, the shared handlers are attached only in the running program.
        If AppDomain.CurrentDomain.FriendlyName.ToUpper <> "DEFAULTDOMAIN" Then
            AddSharedHandlers()
        End If
        SetButtons()
    End Sub

    ''' <summary>
    ''' Shared events keep their subscribers alive, so every handler attached in the constructor
    ''' is removed here.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If _HandlersAdded Then RemoveSharedHandlers()
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private _HandlersAdded As Boolean

    Private Sub AddSharedHandlers()
        _HandlersAdded = True
        AddHandler MainForm.TaskNewTask, AddressOf TaskNewTaskHandler
        AddHandler MainForm.TaskNewSubTask, AddressOf TaskNewSubTaskHandler
        AddHandler MainForm.TaskEdit, AddressOf TaskEditHandler
        AddHandler MainForm.TaskDelete, AddressOf TaskDeleteHandler
        AddHandler MainForm.TaskExpandAll, AddressOf TaskExpandAllHandler
        AddHandler MainForm.TaskCollapseAll, AddressOf TaskCollapseAllHandler
        AddHandler MainForm.TaskExpandSubTasks, AddressOf TaskExpandSubTasksHandler
        AddHandler MainForm.TaskBold, AddressOf TaskBoldHandler
        AddHandler MainForm.TaskItalic, AddressOf TaskItalicHandler
        AddHandler MainForm.TaskClearFormatting, AddressOf TaskClearFormattingHandler
        AddHandler MainForm.TaskNormal, AddressOf TaskClearFormattingHandler
        AddHandler MainForm.TaskIndented, AddressOf TaskIndentedHandler
        AddHandler MainForm.TaskOutdented, AddressOf TaskOutdentedHandler
        AddHandler MainForm.TaskRaisePriority, AddressOf TaskRaisePriorityHandler
        AddHandler MainForm.TaskLowerPriority, AddressOf TaskLowerPriorityHandler
        AddHandler MainForm.TaskIncreasePercentage, AddressOf TaskIncreasePercentageHandler
        AddHandler MainForm.TaskDecreasePercentage, AddressOf TaskDecreasePercentageHandler
        AddHandler MainForm.TaskSelectAll, AddressOf TaskSelectAllHandler
        AddHandler MainForm.TaskRefresh, AddressOf TaskRefreshHandler
        AddHandler MainForm.TaskImportanceAnalyzer, AddressOf RaiseImportanceAnalyzer
        AddHandler MainForm.TaskTabNotesChangeVisibility, AddressOf TaskTabNotesChangeVisibilityHandler
        AddHandler MainForm.TaskTabDescriptionChangeVisibility, AddressOf TaskTabDescriptionChangeVisibilityHandler
        AddHandler MainForm.TasksViewAll, AddressOf TasksViewAllHandler
        AddHandler MainForm.TasksViewUnassigned, AddressOf TasksViewUnassignedHandler
        AddHandler MainForm.TasksViewPastDue, AddressOf TasksViewPastDueHandler
        AddHandler MainForm.TasksViewToday, AddressOf TasksViewTodayHandler
        AddHandler MainForm.TasksViewNext7Days, AddressOf TasksViewNext7DaysHandler
        AddHandler MainForm.TasksViewNext30Days, AddressOf TasksViewNext30DaysHandler
        AddHandler MainForm.TasksViewOver30Days, AddressOf TasksViewOver30DaysHandler
        AddHandler MainForm.TasksViewCompleted, AddressOf TasksViewCompletedHandler
        AddHandler MainForm.TasksViewUnCompleted, AddressOf TasksViewUnCompletedHandler
        AddHandler MainForm.TasksExportOutlook, AddressOf TasksExportOutlookHandler
        AddHandler MainForm.TasksImportOutlook, AddressOf TasksImportOutlookHandler
        AddHandler MainForm.TaskReportSimple, AddressOf PrintList
        AddHandler MainForm.TaskReportDetailed, AddressOf PrintList
        AddHandler OptionsManager.OptionsChanged, AddressOf OptionsChangedHandler
        AddHandler CategoryManager.CategoriesUpdated, AddressOf CategoriesUpdatedHandler
        AddHandler TaskManager.TaskUpdatedFromEditForm, AddressOf TaskUpdatedFromEditFormHandler
        AddHandler FilterManager.ApplyFilter, AddressOf ApplyFilterHandler
    End Sub

    Private Sub RemoveSharedHandlers()
        _HandlersAdded = False
        RemoveHandler MainForm.TaskNewTask, AddressOf TaskNewTaskHandler
        RemoveHandler MainForm.TaskNewSubTask, AddressOf TaskNewSubTaskHandler
        RemoveHandler MainForm.TaskEdit, AddressOf TaskEditHandler
        RemoveHandler MainForm.TaskDelete, AddressOf TaskDeleteHandler
        RemoveHandler MainForm.TaskExpandAll, AddressOf TaskExpandAllHandler
        RemoveHandler MainForm.TaskCollapseAll, AddressOf TaskCollapseAllHandler
        RemoveHandler MainForm.TaskExpandSubTasks, AddressOf TaskExpandSubTasksHandler
        RemoveHandler MainForm.TaskBold, AddressOf TaskBoldHandler
        RemoveHandler MainForm.TaskItalic, AddressOf TaskItalicHandler
        RemoveHandler MainForm.TaskClearFormatting, AddressOf TaskClearFormattingHandler
        RemoveHandler MainForm.TaskNormal, AddressOf TaskClearFormattingHandler
        RemoveHandler MainForm.TaskIndented, AddressOf TaskIndentedHandler
        RemoveHandler MainForm.TaskOutdented, AddressOf TaskOutdentedHandler
        RemoveHandler MainForm.TaskRaisePriority, AddressOf TaskRaisePriorityHandler
        RemoveHandler MainForm.TaskLowerPriority, AddressOf TaskLowerPriorityHandler
        RemoveHandler MainForm.TaskIncreasePercentage, AddressOf TaskIncreasePercentageHandler
        RemoveHandler MainForm.TaskDecreasePercentage, AddressOf TaskDecreasePercentageHandler
        RemoveHandler MainForm.TaskSelectAll, AddressOf TaskSelectAllHandler
        RemoveHandler MainForm.TaskRefresh, AddressOf TaskRefreshHandler
        RemoveHandler MainForm.TaskImportanceAnalyzer, AddressOf RaiseImportanceAnalyzer
        RemoveHandler MainForm.TaskTabNotesChangeVisibility, AddressOf TaskTabNotesChangeVisibilityHandler
        RemoveHandler MainForm.TaskTabDescriptionChangeVisibility, AddressOf TaskTabDescriptionChangeVisibilityHandler
        RemoveHandler MainForm.TasksViewAll, AddressOf TasksViewAllHandler
        RemoveHandler MainForm.TasksViewUnassigned, AddressOf TasksViewUnassignedHandler
        RemoveHandler MainForm.TasksViewPastDue, AddressOf TasksViewPastDueHandler
        RemoveHandler MainForm.TasksViewToday, AddressOf TasksViewTodayHandler
        RemoveHandler MainForm.TasksViewNext7Days, AddressOf TasksViewNext7DaysHandler
        RemoveHandler MainForm.TasksViewNext30Days, AddressOf TasksViewNext30DaysHandler
        RemoveHandler MainForm.TasksViewOver30Days, AddressOf TasksViewOver30DaysHandler
        RemoveHandler MainForm.TasksViewCompleted, AddressOf TasksViewCompletedHandler
        RemoveHandler MainForm.TasksViewUnCompleted, AddressOf TasksViewUnCompletedHandler
        RemoveHandler MainForm.TasksExportOutlook, AddressOf TasksExportOutlookHandler
        RemoveHandler MainForm.TasksImportOutlook, AddressOf TasksImportOutlookHandler
        RemoveHandler MainForm.TaskReportSimple, AddressOf PrintList
        RemoveHandler MainForm.TaskReportDetailed, AddressOf PrintList
        RemoveHandler OptionsManager.OptionsChanged, AddressOf OptionsChangedHandler
        RemoveHandler CategoryManager.CategoriesUpdated, AddressOf CategoriesUpdatedHandler
        RemoveHandler TaskManager.TaskUpdatedFromEditForm, AddressOf TaskUpdatedFromEditFormHandler
        RemoveHandler FilterManager.ApplyFilter, AddressOf ApplyFilterHandler
        If _tasks IsNot Nothing Then RemoveHandler _tasks.CountChanged, AddressOf TaskListCountChangedHandler
    End Sub

#End Region

#Region " Loading the list "

    ''' <summary>
    ''' The folder whose tasks the list shows; a SpecialProject for the views of the View menu.
    ''' </summary>
    Public ReadOnly Property CurrentFolder() As IFolder
        Get
            Return _CurrentFolder
        End Get
    End Property

    ''' <summary>
    ''' The folder's task list, before any filter.
    ''' </summary>
    Public ReadOnly Property Tasks() As TaskCollection
        Get
            Return _tasks
        End Get
    End Property

    ''' <summary>
    ''' Shows the tasks of a folder: its own tasks (with those of its subfolders when "List
    ''' Recursively" is ticked), or for a special folder the query its type stands for.
    ''' </summary>
    Public Sub LoadFolder(ByVal folder As IFolder)
        SaveLastTaskSelected()
        _CurrentFolder = folder
        If folder Is Nothing Then
            BindTasks(Nothing)
            Return
        End If
        Dim tc As TaskCollection = Nothing
        Select Case folder.SpecialFoldterType
            Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.None
                If chkListRecursively.Checked Then
                    tc = folder.ChildTasks
                Else
                    tc = folder.Tasks
                End If
            Case Else
                tc = GetSpecialTasks(folder)
        End Select
        If tc IsNot Nothing AndAlso folder.SpecialFoldterType = QUAVELOR.TaskPilotPlugin.eSpecialFolderType.None AndAlso Not chkListRecursively.Checked Then
            tc.ProjectUID = folder.ID
        End If
        BindTasks(tc)
        LoadColumnLayout()
        FocusLastTaskSelected()
    End Sub

    ''' <summary>
    ''' The queries behind the special folders of the View menu and the system folders.
    ''' </summary>
    Private Function GetSpecialTasks(ByVal folder As IFolder) As TaskCollection
        Dim today As Date = Date.Today
        Select Case folder.SpecialFoldterType
            Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.AllTasks
                Return DB4.Instance.GetAllTasks()
            Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Unassigned
                Return DB4.Instance.GetUnassignedTasks()
            Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.DueDate_PastDue
                Return DB4.Instance.GetPastDueTasks()
            Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.DueDate_Today
                Return DB4.Instance.GetDueTasks(today, today.AddDays(1).AddTicks(-1), False)
            Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.DueDate_ThisWeek
                Return DB4.Instance.GetDueTasks(today, today.AddDays(7).AddTicks(-1), False)
            Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.DueDate_ThisMonth
                Return DB4.Instance.GetDueTasks(today, today.AddDays(30).AddTicks(-1), False)
            Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Completed
                Return DB4.Instance.GetCompletedTasks()
            Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.UnCompleted
                Return DB4.Instance.GetUnCompletedTasks()
            Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Priority_Low
                Return DB4.Instance.GetPriorityTasks(ePriority.Low)
            Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Priority_Normal
                Return DB4.Instance.GetPriorityTasks(ePriority.Normal)
            Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Priority_High
                Return DB4.Instance.GetPriorityTasks(ePriority.High)
            Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Priority_Urgent
                Return DB4.Instance.GetPriorityTasks(ePriority.Urgent)
            Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.DateRange_DueDate
                Return DB4.Instance.GetDueTasks(folder.StartDate, folder.EndDate, False)
            Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.DateRange_Completed
                Return DB4.Instance.GetCompletedTasks(folder.StartDate, folder.EndDate)
            Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.DateRange_Created
                Return DB4.Instance.GetCreatedTasks(folder.StartDate, folder.EndDate)
            Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Search
                If TypeOf folder Is SearchFolder Then Return DB4.Instance.GetAllSearchTasks(CType(folder, SearchFolder))
        End Select
        ' Other special folders (plug-in and category folders) bring their own list.
        Return folder.ChildTasks
    End Function

    ''' <summary>
    ''' A special folder for one of the View menu's lists; it is never saved.
    ''' </summary>
    Private Function NewViewFolder(ByVal title As String, ByVal folderType As QUAVELOR.TaskPilotPlugin.eSpecialFolderType) As SpecialProject
        Dim folder As New SpecialProject
        folder.LoadingExisting = True
        folder.Name = title
        folder.SpecialFoldterType = folderType
        folder.LoadingExisting = False
        Return folder
    End Function

    Private Sub LoadView(ByVal title As String, ByVal folderType As QUAVELOR.TaskPilotPlugin.eSpecialFolderType)
        LoadFolder(NewViewFolder(title, folderType))
    End Sub

    ''' <summary>
    ''' Binds the tree to the list (filtered when a filter is on) and refreshes counts, buttons,
    ''' the quick-add box and the detail tabs.
    ''' </summary>
    Public Sub BindTasks(ByVal tc As TaskCollection)
        _Loading = True
        Try
            If _tasks IsNot Nothing Then RemoveHandler _tasks.CountChanged, AddressOf TaskListCountChangedHandler
            _tasks = tc
            If _tasks IsNot Nothing Then AddHandler _tasks.CountChanged, AddressOf TaskListCountChangedHandler

            Dim shown As TaskCollection = tc
            If tc IsNot Nothing AndAlso FilterManager.Instance.FilterIsApplied Then
                shown = FilterManager.Instance.GetFilteredTasks(tc)
            End If
            _Datasource = shown
            treeList1.DataSource = shown
            RestoreExpandedState()
            ' An open calendar follows the list.
            If tabMain.SelectedTabPage Is tabCalendar Then LoadCalendar()
        Finally
            _Loading = False
        End Try
        UpdateFilterStatus()
        UpdateCounts()
        SetQuickAddText()
        SetButtons()
        OnSelectedTaskChanged()
    End Sub

    ''' <summary>
    ''' Reloads the current folder, keeping the focused task.
    ''' </summary>
    Public Sub RefreshList()
        Dim focused As Task = SelectedTask
        If _CurrentFolder Is Nothing Then
            BindTasks(_tasks)
        Else
            Dim folder As IFolder = _CurrentFolder
            LoadFolder(folder)
        End If
        If focused IsNot Nothing Then FocusTask(focused)
    End Sub

    Private Sub RestoreExpandedState()
        For Each node As TreeListNode In AllNodes()
            Dim t As Task = GetTask(node)
            If t IsNot Nothing AndAlso node.HasChildren Then node.Expanded = t.Expanded
        Next
    End Sub

    Private Sub SaveLastTaskSelected()
        If _CurrentFolder Is Nothing OrElse SelectedTask Is Nothing Then Return
        If _CurrentFolder.SpecialFoldterType <> QUAVELOR.TaskPilotPlugin.eSpecialFolderType.None Then Return
        _CurrentFolder.LastTaskSelected = SelectedTask.UID
    End Sub

    Private Sub FocusLastTaskSelected()
        If _CurrentFolder Is Nothing Then Return
        Dim uid As String = _CurrentFolder.LastTaskSelected
        If uid Is Nothing Then Return
        Dim node As TreeListNode = treeList1.FindNodeByKeyID(uid)
        If node IsNot Nothing Then treeList1.FocusedNode = node
    End Sub

    Private Sub TaskListCountChangedHandler(ByVal count As Integer)
        If _Loading Then Return
        If FilterManager.Instance.FilterIsApplied Then
            ' The filtered copy does not follow the folder's list, so it is rebuilt.
            BindTasks(_tasks)
        Else
            UpdateCounts()
            SetButtons()
        End If
    End Sub

    Private Sub TaskUpdatedFromEditFormHandler(ByVal item As Task)
        If item Is Nothing Then Return
        treeList1.RefreshDataSource()
        If item Is SelectedTask Then OnSelectedTaskChanged()
        UpdateCounts()
    End Sub

    ''' <summary>
    ''' Counts in the status bar: tasks listed, selected, and how many the filter hides.
    ''' </summary>
    Private Sub UpdateCounts()
        Dim count As Integer = 0
        If _Datasource IsNot Nothing Then count = _Datasource.Count
        _Count = count
        statInfo.Caption = count.ToString
        statSelected.Caption = "Selected: " & SelectedTasks.Count.ToString
        Dim hidden As Integer = 0
        If _tasks IsNot Nothing AndAlso _Datasource IsNot Nothing AndAlso Not _tasks Is _Datasource Then hidden = _tasks.Count - _Datasource.Count
        statHidden.Caption = "Filtered: " & hidden.ToString
        RaiseEvent TaskCountChanged(count)
    End Sub

    Private Sub UpdateFilterStatus()
        If FilterManager.Instance.FilterIsApplied Then
            statFilter.Caption = "Filter: ON"
            btnFilter.EditValue = FilterText()
        Else
            statFilter.Caption = "Filter: OFF"
            btnFilter.EditValue = "[No Filter]"
        End If
    End Sub

    ''' <summary>
    ''' A database that closes empties the list; one that opens brings its own categories and
    ''' column layouts.
    ''' </summary>
    Public Sub DatabaseChanged(ByVal isOpen As Boolean)
        SaveDetails()
        _DatabaseOpen = isOpen
        If Not isOpen Then
            _Task = Nothing
            _CurrentFolder = Nothing
            BindTasks(Nothing)
        End If
        FillCategoryMenus()
        SetButtons()
        ' The links tab's grid is no loaded plug-in, so the list tells it of the database.
        If isOpen Then tPLinksGrid1.DatabaseOpened() Else tPLinksGrid1.DatabaseClosed()
    End Sub

#End Region

#Region " Selection "

    Private Function GetTask(ByVal node As TreeListNode) As Task
        If node Is Nothing Then Return Nothing
        Return TryCast(treeList1.GetDataRecordByNode(node), Task)
    End Function

    Private Function AllNodes() As ArrayList
        Dim list As New ArrayList
        AddNodes(treeList1.Nodes, list)
        Return list
    End Function

    Private Shared Sub AddNodes(ByVal nodes As TreeListNodes, ByVal list As ArrayList)
        For Each node As TreeListNode In nodes
            list.Add(node)
            AddNodes(node.Nodes, list)
        Next
    End Sub

    ''' <summary>
    ''' The focused task, or Nothing.
    ''' </summary>
    Public ReadOnly Property SelectedTask() As Task
        Get
            Return GetTask(treeList1.FocusedNode)
        End Get
    End Property

    ''' <summary>
    ''' The selected tasks in list order, or the focused one when nothing is selected.
    ''' </summary>
    Public ReadOnly Property SelectedTasks() As ArrayList
        Get
            Dim list As New ArrayList
            For Each node As TreeListNode In AllNodes()
                If treeList1.Selection.Contains(node) Then
                    Dim t As Task = GetTask(node)
                    If t IsNot Nothing Then list.Add(t)
                End If
            Next
            If list.Count = 0 AndAlso SelectedTask IsNot Nothing Then list.Add(SelectedTask)
            Return list
        End Get
    End Property

    Public Sub FocusTask(ByVal item As Task)
        If item Is Nothing Then Return
        Dim node As TreeListNode = treeList1.FindNodeByKeyID(item.UID)
        If node Is Nothing Then Return
        Dim parent As TreeListNode = node.ParentNode
        While parent IsNot Nothing
            parent.Expanded = True
            parent = parent.ParentNode
        End While
        treeList1.FocusedNode = node
        treeList1.Selection.Set(node)
        treeList1.MakeNodeVisible(node)
    End Sub

    ''' <summary>
    ''' The direct children of a task in the folder's list.
    ''' </summary>
    Private Function GetChildTasks(ByVal item As Task, ByVal recursive As Boolean) As ArrayList
        Dim list As New ArrayList
        Dim tc As TaskCollection = ListOf(item)
        If tc Is Nothing Then Return list
        For Each t As Task In tc
            If t.ParentUID IsNot Nothing AndAlso t.ParentUID = item.UID AndAlso Not t Is item Then
                list.Add(t)
                If recursive Then list.AddRange(GetChildTasks(t, True))
            End If
        Next
        Return list
    End Function

    ''' <summary>
    ''' The list a task belongs to: its folder's, or the list on show for tasks of no folder.
    ''' </summary>
    Private Function ListOf(ByVal item As Task) As TaskCollection
        Dim tc As TaskCollection = Nothing
        If item.FolderUID IsNot Nothing Then tc = item.Tasks
        If tc Is Nothing Then tc = _tasks
        Return tc
    End Function

    Private Function FindTask(ByVal uid As String, ByVal tc As TaskCollection) As Task
        If uid Is Nothing OrElse tc Is Nothing Then Return Nothing
        For Each t As Task In tc
            If t.UID = uid Then Return t
        Next
        Return Nothing
    End Function

    Private Sub treeList1_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles treeList1.FocusedNodeChanged
        If _Loading Then Return
        OnSelectedTaskChanged()
    End Sub

    Private Sub treeList1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles treeList1.SelectionChanged
        If _Loading Then Return
        statSelected.Caption = "Selected: " & SelectedTasks.Count.ToString
        SetButtons()
    End Sub

    ''' <summary>
    ''' Loads the focused task into the detail tabs and the tool bar combos, and tells listeners.
    ''' </summary>
    Private Sub OnSelectedTaskChanged()
        Dim item As Task = SelectedTask
        If Not _Task Is item Then SaveDetails()
        _Task = item
        LoadDetails(item)
        LoadToolbarCombos(item)
        SetButtons()
        RaiseEvent SelectedTaskChanged(item, treeList1.FocusedNode)
    End Sub

    Private Sub treeList1_AfterExpand(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles treeList1.AfterExpand
        If _Loading Then Return
        Dim t As Task = GetTask(e.Node)
        If t IsNot Nothing AndAlso Not t.Expanded Then
            t.Expanded = True
            t.Save()
        End If
    End Sub

    Private Sub treeList1_AfterCollapse(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles treeList1.AfterCollapse
        If _Loading Then Return
        Dim t As Task = GetTask(e.Node)
        If t IsNot Nothing AndAlso t.Expanded Then
            t.Expanded = False
            t.Save()
        End If
    End Sub

#End Region

#Region " Details tabs "

    ''' <summary>
    ''' Shows the task's notes, description, attachments and links in the tabs under the list.
    ''' </summary>
    Private Sub LoadDetails(ByVal item As Task)
        Dim wasLoading As Boolean = _Loading
        _Loading = True
        Try
            If item Is Nothing Then
                textEditorNotes.Rtf = Nothing
                textEditorDescription.Rtf = Nothing
                textEditorNotes.Enabled = False
                textEditorDescription.Enabled = False
                documentEditor1.ClearContents()
                tPLinksGrid1.ClearLinks()
            Else
                textEditorNotes.Enabled = True
                textEditorDescription.Enabled = True
                If item.RTFNotes Is Nothing AndAlso item.Notes IsNot Nothing Then
                    textEditorNotes.Rtf = TaskEditor.TextToRtf(item.Notes)
                Else
                    textEditorNotes.Rtf = item.RTFNotes
                End If
                If item.RTFDescription Is Nothing AndAlso item.Description IsNot Nothing Then
                    textEditorDescription.Rtf = TaskEditor.TextToRtf(item.Description)
                Else
                    textEditorDescription.Rtf = item.RTFDescription
                End If
                textEditorNotes.HasChanged = False
                textEditorDescription.HasChanged = False
                documentEditor1.LoadItem(item)
                documentEditor1.StartLoading()
                If GlobalVariables.MainUI IsNot Nothing Then
                    tPLinksGrid1.LoadLinks(item.UID, DB4.Instance.GetObjectByType(item.UID), OutlookManager.Instance, GlobalVariables.MainUI)
                End If
            End If
        Finally
            _Loading = wasLoading
        End Try
    End Sub

    ''' <summary>
    ''' Writes edited notes and description back into the task they were loaded from.
    ''' </summary>
    Public Sub SaveDetails()
        If _Task Is Nothing Then Return
        Dim changed As Boolean
        If textEditorNotes.HasChanged Then
            Dim rtf As String = textEditorNotes.Rtf
            If _Task.RTFNotes <> rtf Then
                _Task.RTFNotes = rtf
                _Task.Notes = TaskEditor.RtfToText(rtf)
                changed = True
            End If
            textEditorNotes.HasChanged = False
        End If
        If textEditorDescription.HasChanged Then
            Dim rtf As String = textEditorDescription.Rtf
            If _Task.RTFDescription <> rtf Then
                _Task.RTFDescription = rtf
                _Task.Description = TaskEditor.RtfToText(rtf)
                changed = True
            End If
            textEditorDescription.HasChanged = False
        End If
        If changed Then
            _Task.Modified = Date.Now
            _Task.Save()
        End If
    End Sub

    ''' <summary>
    ''' Typing marks the editor changed; the text is written into the task when another task is
    ''' focused, the list is reloaded, or the control leaves.
    ''' </summary>
    Private Sub textEditorNotes_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles textEditorNotes.TextChanged
        If _Loading OrElse _Task Is Nothing Then Return
        textEditorNotes.HasChanged = True
    End Sub

    Private Sub textEditorDescription_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles textEditorDescription.TextChanged
        If _Loading OrElse _Task Is Nothing Then Return
        textEditorDescription.HasChanged = True
    End Sub

    Private Sub textEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles textEditorNotes.Leave, textEditorDescription.Leave
        SaveDetails()
    End Sub

    Private Sub TaskTabNotesChangeVisibilityHandler()
        SetDetailTabVisible(tabNotes, Not IsDetailTabVisible(tabNotes))
    End Sub

    Private Sub TaskTabDescriptionChangeVisibilityHandler()
        SetDetailTabVisible(tabDescription, Not IsDetailTabVisible(tabDescription))
    End Sub

    ''' <summary>
    ''' The detail tabs in their designer order, so a tab shown again takes its old place.
    ''' </summary>
    Private ReadOnly Property DetailTabs() As DevExpress.XtraTab.XtraTabPage()
        Get
            Return New DevExpress.XtraTab.XtraTabPage() {tabNotes, tabDescription, tabAttachments, tabLinks}
        End Get
    End Property

    Public Function IsDetailTabVisible(ByVal page As DevExpress.XtraTab.XtraTabPage) As Boolean
        Return tabTaskDetails.TabPages.Contains(page)
    End Function

    ''' <summary>
    ''' Shows or hides one of the Notes, Description, Attachments and Links tabs (the View menu's
    ''' Task Notes ... Task Links); the strip itself hides with its last tab.
    ''' </summary>
    Public Sub SetDetailTabVisible(ByVal page As DevExpress.XtraTab.XtraTabPage, ByVal visible As Boolean)
        If page Is Nothing Then Return
        If visible Then
            If Not tabTaskDetails.TabPages.Contains(page) Then
                Dim index As Integer = 0
                For Each p As DevExpress.XtraTab.XtraTabPage In DetailTabs
                    If p Is page Then Exit For
                    If tabTaskDetails.TabPages.Contains(p) Then index += 1
                Next
                tabTaskDetails.TabPages.Insert(index, page)
            End If
        ElseIf tabTaskDetails.TabPages.Contains(page) Then
            tabTaskDetails.TabPages.Remove(page)
        End If
        SetDetailsVisible()
    End Sub

    ''' <summary>
    ''' The tab strip and its splitter show while at least one tab is visible.
    ''' </summary>
    Public Sub SetDetailsVisible()
        Dim anyVisible As Boolean = tabTaskDetails.TabPages.Count > 0
        tabTaskDetails.Visible = anyVisible
        splitterDetails.Visible = anyVisible
        If Not anyVisible Then RaiseEvent DetailsDockClosed()
    End Sub

#End Region

#Region " New, edit and delete "

    Private Sub TaskNewTaskHandler()
        NewTask(False)
    End Sub

    Private Sub TaskNewSubTaskHandler()
        NewTask(True)
    End Sub

    Private Sub TaskEditHandler()
        EditTask()
    End Sub

    Private Sub TaskDeleteHandler()
        DeleteSelectedTasks(True)
    End Sub

    ''' <summary>
    ''' A new task of the list's folder (a subtask of the focused task) opened in the Task Editor;
    ''' it joins the list when the editor saves it.
    ''' </summary>
    Public Function CreateTask(ByVal subTask As Boolean) As Task
        Dim item As New Task
        item.RowID = GlobalVariables.DBSettings.NewRowID
        item.IsNew = True
        item.Created = Date.Now
        item.Modified = Date.Now
        item.FolderUID = FolderUIDForNewTasks()
        If subTask AndAlso SelectedTask IsNot Nothing Then
            item.ParentUID = SelectedTask.UID
            ' A subtask goes to its parent's folder.
            item.FolderUID = SelectedTask.FolderUID
        End If
        Return item
    End Function

    ''' <summary>
    ''' New tasks go to the folder on show; the views of the View menu and folders of no type
    ''' add to the master list (no folder).
    ''' </summary>
    Private Function FolderUIDForNewTasks() As String
        If _CurrentFolder Is Nothing Then Return Nothing
        If _CurrentFolder.SpecialFoldterType <> QUAVELOR.TaskPilotPlugin.eSpecialFolderType.None Then Return Nothing
        Return _CurrentFolder.ID
    End Function

    Public Sub NewTask(ByVal subTask As Boolean)
        If Not GlobalVariables.DBSettings Is Nothing Then
            Dim item As Task = CreateTask(subTask)
            TaskManager.Instance.Edit(item, Me.FindForm)
            AfterEdit(item)
        End If
    End Sub

    Public Sub EditTask()
        Dim item As Task = SelectedTask
        If item Is Nothing Then Return
        SaveDetails()
        TaskManager.Instance.Edit(item, Me.FindForm)
        AfterEdit(item)
    End Sub

    ''' <summary>
    ''' After the editor closes, the list shows the task (a new one in a view is listed when the
    ''' view is reloaded) and focuses it.
    ''' </summary>
    Private Sub AfterEdit(ByVal item As Task)
        If _tasks IsNot Nothing AndAlso _tasks.IndexOf(item) < 0 AndAlso Not item.IsNew Then
            If _CurrentFolder IsNot Nothing AndAlso _CurrentFolder.SpecialFoldterType <> QUAVELOR.TaskPilotPlugin.eSpecialFolderType.None Then RefreshList()
        End If
        treeList1.RefreshDataSource()
        FocusTask(item)
        OnSelectedTaskChanged()
        UpdateCounts()
    End Sub

    ''' <summary>
    ''' Deletes the selected tasks with all their subtasks, after asking when confirm is set.
    ''' </summary>
    Public Sub DeleteSelectedTasks(ByVal confirm As Boolean)
        Dim selected As ArrayList = SelectedTasks
        If selected.Count = 0 Then Return
        If confirm Then
            Dim msg As String
            If selected.Count = 1 Then
                msg = "Delete the task """ & CType(selected(0), Task).Name & """ and its subtasks?"
            Else
                msg = "Delete the " & selected.Count.ToString & " selected tasks and their subtasks?"
            End If
            If MessageBox.Show(Me.FindForm, msg, "Delete Tasks", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        End If
        DeleteTasks(selected)
    End Sub

    Public Sub DeleteTasks(ByVal items As ArrayList)
        ' Subtasks go before their parents, so no task is left pointing at a deleted parent.
        Dim ordered As New ArrayList
        For Each t As Task In items
            AddInDeleteOrder(t, ordered)
        Next

        _Loading = True
        Try
            For Each t As Task In ordered
                Dim tc As TaskCollection = Nothing
                If t.FolderUID IsNot Nothing Then tc = t.Tasks
                If tc IsNot Nothing AndAlso tc.IndexOf(t) >= 0 Then
                    ' Deleting makes the list hand the task to the task manager, which removes it
                    ' from the database.
                    tc.Deleting = True
                    Try
                        CType(tc, IList).Remove(t)
                    Finally
                        tc.Deleting = False
                    End Try
                Else
                    TaskManager.Instance.Delete(t)
                End If
                ' A view lists the task in a list of its own.
                If _tasks IsNot Nothing AndAlso Not _tasks Is tc AndAlso _tasks.IndexOf(t) >= 0 Then CType(_tasks, IList).Remove(t)
                If _Datasource IsNot Nothing AndAlso Not _Datasource Is _tasks AndAlso _Datasource.IndexOf(t) >= 0 Then CType(_Datasource, IList).Remove(t)
                If t Is _Task Then _Task = Nothing
            Next
        Finally
            _Loading = False
        End Try
        GlobalVariables.TasksUpdated = True
        treeList1.RefreshDataSource()
        UpdateCounts()
        SetButtons()
        OnSelectedTaskChanged()
        RaiseEvent TasksDeleted()
    End Sub

    Private Sub AddInDeleteOrder(ByVal t As Task, ByVal ordered As ArrayList)
        If ordered.Contains(t) Then Return
        For Each child As Task In GetChildTasks(t, False)
            AddInDeleteOrder(child, ordered)
        Next
        ordered.Add(t)
    End Sub

#End Region

#Region " Quick add "

    ''' <summary>
    ''' The box shows a hint while it is not being typed in; the hint says whether a task or a
    ''' subtask will be added.
    ''' </summary>
    Private Sub SetQuickAddText()
        If txtQuickAdd.Focused Then Return
        _LoadingCombo = True
        If chkSubTask.Checked Then
            txtQuickAdd.Text = QUICK_ADD_SUB_TEXT
        Else
            txtQuickAdd.Text = QUICK_ADD_TEXT
        End If
        txtQuickAdd.ForeColor = SystemColors.GrayText
        _LoadingCombo = False
    End Sub

    Private Function IsQuickAddHint() As Boolean
        Return txtQuickAdd.Text = QUICK_ADD_TEXT OrElse txtQuickAdd.Text = QUICK_ADD_SUB_TEXT
    End Function

    ''' <summary>
    ''' Adds a task (or a subtask of the focused task) named by the quick-add box to the list's
    ''' folder, with the due date of the date box, and stores it.
    ''' </summary>
    Public Function QuickAdd(ByVal subject As String, ByVal dueDate As Object, ByVal subTask As Boolean) As Task
        If subject Is Nothing OrElse subject.Trim.Length = 0 Then Return Nothing
        If GlobalVariables.DBSettings Is Nothing Then Return Nothing
        Dim parentUID As String = Nothing
        If subTask AndAlso SelectedTask IsNot Nothing Then parentUID = SelectedTask.UID
        Dim item As Task
        Dim tc As TaskCollection = Nothing
        Dim folderUID As String = FolderUIDForNewTasks()
        If subTask AndAlso SelectedTask IsNot Nothing Then folderUID = SelectedTask.FolderUID
        If folderUID IsNot Nothing Then tc = ProjectManager.Instance.GetProjectTasks(folderUID)
        If tc IsNot Nothing Then
            tc.ProjectUID = folderUID
            item = CType(tc.AddNew(subject.Trim, parentUID), Task)
            AddHandler item.PercentChanged, AddressOf tc.PercentChangedHandler
        Else
            ' A task of no folder belongs to the master list.
            item = CreateTask(False)
            item.FolderUID = Nothing
            item.Name = subject.Trim
            item.ParentUID = parentUID
            If _tasks IsNot Nothing Then _tasks.AddExisting(item)
        End If
        If TypeOf dueDate Is Date AndAlso CType(dueDate, Date) <> Date.MinValue Then item.DueDate = CType(dueDate, Date)
        item.Save()
        ' The folder tree counts the new task, as after the Task Editor's save.
        TaskManager.TaskChangedHandler()
        GlobalVariables.TasksUpdated = True
        If _Datasource IsNot Nothing AndAlso Not _Datasource Is tc AndAlso Not _Datasource Is _tasks Then BindTasks(_tasks)
        treeList1.RefreshDataSource()
        FocusTask(item)
        UpdateCounts()
        Return item
    End Function

    ''' <summary>
    ''' The main window's in-place New puts the cursor into the quick-add box.
    ''' </summary>
    Public Sub NewTaskInplace()
        txtQuickAdd.Focus()
    End Sub

    ''' <summary>
    ''' The hint goes when the box gets the keyboard, also when its window gets it back (no Enter).
    ''' </summary>
    Private Sub txtQuickAdd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQuickAdd.Enter, txtQuickAdd.GotFocus
        If IsQuickAddHint() Then
            _LoadingCombo = True
            txtQuickAdd.Text = String.Empty
            _LoadingCombo = False
        End If
        txtQuickAdd.ForeColor = SystemColors.WindowText
    End Sub

    Private Sub txtQuickAdd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQuickAdd.Leave
        If txtQuickAdd.Text Is Nothing OrElse txtQuickAdd.Text.Trim.Length = 0 Then
            BeginInvokeIfCreated(AddressOf SetQuickAddText)
        End If
    End Sub

    Private Sub BeginInvokeIfCreated(ByVal method As MethodInvoker)
        If Me.IsHandleCreated Then
            Me.BeginInvoke(method)
        Else
            method()
        End If
    End Sub

    ''' <summary>
    ''' Enter adds the task; Escape empties the box.
    ''' </summary>
    Private Sub txtQuickAdd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtQuickAdd.KeyPress
        Select Case e.KeyChar
            Case ChrW(Keys.Enter)
                e.Handled = True
                CommitQuickAdd()
            Case ChrW(Keys.Escape)
                e.Handled = True
                txtQuickAdd.Text = String.Empty
        End Select
    End Sub

    ''' <summary>
    ''' Down moves on to the date box, so a due date can follow the subject.
    ''' </summary>
    Private Sub txtQuickAdd_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtQuickAdd.KeyUp
        If e.KeyCode = Keys.Down Then dtQuickAdd.Focus()
    End Sub

    Private Sub txtQuickAdd_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQuickAdd.TextChanged
        If _LoadingCombo Then Return
        ' The date box only offers itself while a subject is being typed.
        dtQuickAdd.Enabled = Not IsQuickAddHint() AndAlso txtQuickAdd.Text IsNot Nothing AndAlso txtQuickAdd.Text.Trim.Length <> 0
        If Not dtQuickAdd.Enabled Then dtQuickAdd.EditValue = Nothing
    End Sub

    Private Sub dtQuickAdd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtQuickAdd.Enter
        ' Unless the date was chosen already, the box starts at today.
        If Not _DisableAutoCompleteDate AndAlso dtQuickAdd.EditValue Is Nothing Then dtQuickAdd.EditValue = Date.Today
    End Sub

    Private Sub dtQuickAdd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtQuickAdd.KeyPress
        Select Case e.KeyChar
            Case ChrW(Keys.Enter)
                e.Handled = True
                CommitQuickAdd()
                txtQuickAdd.Focus()
            Case ChrW(Keys.Escape)
                e.Handled = True
                dtQuickAdd.EditValue = Nothing
                txtQuickAdd.Focus()
        End Select
    End Sub

    Private Sub CommitQuickAdd()
        If IsQuickAddHint() Then Return
        Dim subject As String = txtQuickAdd.Text
        If subject Is Nothing OrElse subject.Trim.Length = 0 Then Return
        QuickAdd(subject, dtQuickAdd.EditValue, chkSubTask.Checked)
        _LoadingCombo = True
        txtQuickAdd.Text = String.Empty
        _LoadingCombo = False
        dtQuickAdd.EditValue = Nothing
    End Sub

    Private Sub chkSubTask_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSubTask.CheckedChanged
        SetQuickAddText()
    End Sub

    Private Sub chkListRecursively_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkListRecursively.CheckedChanged
        If _Loading Then Return
        If _CurrentFolder IsNot Nothing Then LoadFolder(_CurrentFolder)
    End Sub

#End Region

#Region " Task commands "

    ''' <summary>
    ''' Applies a change to each selected task and stores the ones it changed.
    ''' </summary>
    Private Delegate Sub TaskAction(ByVal item As Task)

    Private Sub ForEachSelected(ByVal action As TaskAction)
        Dim items As ArrayList = SelectedTasks
        If items.Count = 0 Then Return
        For Each t As Task In items
            action(t)
            t.Modified = Date.Now
            t.Save()
        Next
        GlobalVariables.TasksUpdated = True
        treeList1.RefreshDataSource()
        treeList1.Invalidate()
        LoadToolbarCombos(SelectedTask)
    End Sub

    Private Sub TaskBoldHandler()
        ' Bold follows the focused task: all selected turn bold unless it is bold already.
        Dim bold As Boolean = True
        If SelectedTask IsNot Nothing Then bold = Not SelectedTask.Bold
        SetBold(bold)
    End Sub

    Public Sub SetBold(ByVal value As Boolean)
        ForEachSelected(Sub(t) t.Bold = value)
    End Sub

    Private Sub TaskItalicHandler()
        Dim italic As Boolean = True
        If SelectedTask IsNot Nothing Then italic = Not SelectedTask.Italic
        SetItalic(italic)
    End Sub

    Public Sub SetItalic(ByVal value As Boolean)
        ForEachSelected(Sub(t) t.Italic = value)
    End Sub

    Private Sub TaskClearFormattingHandler()
        ClearFormatting()
    End Sub

    ''' <summary>
    ''' Back to plain text in the default colours and the default icon.
    ''' </summary>
    Public Sub ClearFormatting()
        ForEachSelected(Sub(t)
                            t.Bold = False
                            t.Italic = False
                            t.BackColorValue = 0
                            t.ForeColorValue = 0
                            t.CustomImage = Nothing
                        End Sub)
    End Sub

    ''' <summary>
    ''' An empty colour stands for the default one.
    ''' </summary>
    Public Sub SetBackColor(ByVal value As Color)
        Dim argb As Integer = 0
        If Not value.IsEmpty Then argb = value.ToArgb
        ForEachSelected(Sub(t) t.BackColorValue = argb)
    End Sub

    Public Sub SetForeColor(ByVal value As Color)
        Dim argb As Integer = 0
        If Not value.IsEmpty Then argb = value.ToArgb
        ForEachSelected(Sub(t) t.ForeColorValue = argb)
    End Sub

    Public Sub SetIcon(ByVal image As Image)
        ForEachSelected(Sub(t) t.CustomImage = image)
    End Sub

    ''' <summary>
    ''' The task's icon in its Subject cell, as the folder tree draws folder icons: its own image,
    ''' else the database's default task image, else the program's.
    ''' </summary>
    Private Sub treeList1_CustomDrawNodeImages(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CustomDrawNodeImagesEventArgs) Handles treeList1.CustomDrawNodeImages
        Dim t As Task = GetTask(e.Node)
        If t Is Nothing Then Return
        Dim img As Image = t.CustomImage
        If img Is Nothing AndAlso GlobalVariables.DBSettings IsNot Nothing Then img = GlobalVariables.DBSettings.DefaultTaskImage
        If img Is Nothing Then img = Images.TaskImage
        If img IsNot Nothing Then e.Graphics.DrawImage(img, e.SelectImageLocation.X, e.SelectImageLocation.Y, 16, 16)
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Priority runs from None (0) to Urgent (4).
    ''' </summary>
    Public Sub SetPriority(ByVal value As Integer)
        value = Math.Max(CInt(ePriority.None), Math.Min(CInt(ePriority.Urgent), value))
        ForEachSelected(Sub(t) t.Priority = value)
    End Sub

    Public Sub ChangePriority(ByVal delta As Integer)
        ForEachSelected(Sub(t) t.Priority = Math.Max(CInt(ePriority.None), Math.Min(CInt(ePriority.Urgent), t.Priority + delta)))
    End Sub

    Private Sub TaskRaisePriorityHandler()
        ChangePriority(1)
    End Sub

    Private Sub TaskLowerPriorityHandler()
        ChangePriority(-1)
    End Sub

    ''' <summary>
    ''' Percent complete in tens; 100 completes the task and less than 100 reopens it.
    ''' </summary>
    Public Sub SetPercent(ByVal value As Integer)
        value = Math.Max(0, Math.Min(100, value))
        ForEachSelected(Sub(t) ApplyPercent(t, value))
    End Sub

    Public Sub ChangePercent(ByVal delta As Integer)
        ForEachSelected(Sub(t) ApplyPercent(t, Math.Max(0, Math.Min(100, t.Percent + delta))))
    End Sub

    Private Sub ApplyPercent(ByVal t As Task, ByVal value As Integer)
        If t.Percent <> value Then t.Percent = value
        If value = 100 Then
            If Not t.Checked Then CompleteTask(t, True)
        ElseIf t.Checked Then
            CompleteTask(t, False)
            If t.Percent <> value Then t.Percent = value
        End If
    End Sub

    Private Sub TaskIncreasePercentageHandler()
        ChangePercent(10)
    End Sub

    Private Sub TaskDecreasePercentageHandler()
        ChangePercent(-10)
    End Sub

    ''' <summary>
    ''' Date.MinValue clears the due date.
    ''' </summary>
    Public Sub SetDueDate(ByVal value As Date)
        ForEachSelected(Sub(t) t.DueDate = value)
    End Sub

    ''' <summary>
    ''' Completes or reopens the selected tasks.
    ''' </summary>
    Public Sub SetCompleted(ByVal value As Boolean)
        ForEachSelected(Sub(t) CompleteTask(t, value))
        UpdateCounts()
    End Sub

    ''' <summary>
    ''' A completed task is checked, 100% done and dated now; reopening clears all three. The
    ''' options then carry the change to the subtasks (checking a parent checks its children)
    ''' and to the parent (checking the last open child checks the parent).
    ''' </summary>
    Public Sub CompleteTask(ByVal t As Task, ByVal value As Boolean)
        If value Then
            If Not t.Checked Then t.Checked = True
            If t.Percent <> 100 Then t.Percent = 100
            If t.Completed = Date.MinValue Then t.Completed = Date.Now
        Else
            If t.Checked Then t.Checked = False
            If t.Completed <> Date.MinValue Then t.Completed = Date.MinValue
            If t.Percent = 100 Then t.Percent = 0
        End If

        If value AndAlso Options.CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED Then
            For Each child As Task In GetChildTasks(t, False)
                If Not child.Checked Then
                    CompleteTask(child, True)
                    child.Save()
                End If
            Next
        End If

        If Options.CHECK_PARENT_TASK_WHEN_ALL_CHILDREN_TASKS_ARE_COMPLETED AndAlso t.ParentUID IsNot Nothing Then
            Dim parent As Task = FindTask(t.ParentUID, ListOf(t))
            If parent IsNot Nothing Then
                If value AndAlso Not parent.Checked Then
                    Dim allDone As Boolean = True
                    For Each sibling As Task In GetChildTasks(parent, False)
                        If Not sibling.Checked Then allDone = False
                    Next
                    If allDone Then
                        CompleteTask(parent, True)
                        parent.Save()
                    End If
                ElseIf Not value AndAlso parent.Checked Then
                    ' A reopened child leaves its parent open as well.
                    CompleteTask(parent, False)
                    parent.Save()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moving right makes each task a subtask of the task above it at the same level.
    ''' </summary>
    Public Sub Indent()
        Dim items As ArrayList = SelectedTasks
        For Each t As Task In items
            Dim node As TreeListNode = treeList1.FindNodeByKeyID(t.UID)
            If node Is Nothing Then Continue For
            Dim prev As TreeListNode = node.PrevNode
            Dim newParent As Task = GetTask(prev)
            If newParent Is Nothing Then Continue For
            t.ParentUID = newParent.UID
            If Not newParent.Expanded Then
                newParent.Expanded = True
                newParent.Save()
            End If
            t.Save()
        Next
        AfterMove(items)
    End Sub

    ''' <summary>
    ''' Moving left makes each subtask a sibling of its parent.
    ''' </summary>
    Public Sub Outdent()
        Dim items As ArrayList = SelectedTasks
        For Each t As Task In items
            If t.ParentUID Is Nothing Then Continue For
            Dim parent As Task = FindTask(t.ParentUID, ListOf(t))
            If parent Is Nothing Then
                t.ParentUID = Nothing
            Else
                t.ParentUID = parent.ParentUID
            End If
            t.Save()
        Next
        AfterMove(items)
    End Sub

    Private Sub AfterMove(ByVal items As ArrayList)
        GlobalVariables.TasksUpdated = True
        treeList1.RefreshDataSource()
        RestoreExpandedState()
        treeList1.Selection.Clear()
        For Each t As Task In items
            Dim node As TreeListNode = treeList1.FindNodeByKeyID(t.UID)
            If node IsNot Nothing Then treeList1.Selection.Add(node)
        Next
        If items.Count > 0 Then FocusTask(CType(items(0), Task))
    End Sub

    ''' <summary>
    ''' The main window raises TaskIndented from its "Move Left" entry and TaskOutdented from
    ''' "Move Right" (as FoldersIndent goes to the folder tree's ShiftLeft), so each does what its
    ''' entry says.
    ''' </summary>
    Private Sub TaskIndentedHandler()
        Outdent()
    End Sub

    Private Sub TaskOutdentedHandler()
        Indent()
    End Sub

    ''' <summary>
    ''' Sets the category, owner or status UID of the selected tasks; Nothing clears it.
    ''' </summary>
    Public Sub SetCategory(ByVal catType As eCategoryType, ByVal uid As String)
        Select Case catType
            Case eCategoryType.Category
                ForEachSelected(Sub(t) t.CategoryUID = uid)
            Case eCategoryType.Owner
                ForEachSelected(Sub(t) t.Owner = uid)
            Case eCategoryType.Status
                ForEachSelected(Sub(t) t.Status = uid)
        End Select
    End Sub

    Public Sub ExpandAll()
        treeList1.ExpandAll()
        For Each node As TreeListNode In AllNodes()
            Dim t As Task = GetTask(node)
            If t IsNot Nothing AndAlso node.HasChildren Then t.Expanded = True
        Next
        _AllCollapsed = False
    End Sub

    Public Sub CollapseAll()
        treeList1.CollapseAll()
        For Each node As TreeListNode In AllNodes()
            Dim t As Task = GetTask(node)
            If t IsNot Nothing Then t.Expanded = False
        Next
        _AllCollapsed = True
    End Sub

    ''' <summary>
    ''' Opens every level under the selected tasks.
    ''' </summary>
    Public Sub ExpandSubTasks()
        For Each t As Task In SelectedTasks
            Dim node As TreeListNode = treeList1.FindNodeByKeyID(t.UID)
            If node IsNot Nothing Then node.ExpandAll()
            t.Expanded = True
            For Each child As Task In GetChildTasks(t, True)
                child.Expanded = True
            Next
        Next
    End Sub

    Public Sub CollapseSubTasks()
        For Each t As Task In SelectedTasks
            Dim node As TreeListNode = treeList1.FindNodeByKeyID(t.UID)
            If node IsNot Nothing Then node.CollapseAll()
            t.Expanded = False
        Next
    End Sub

    Public Sub SelectAll()
        treeList1.Selection.Clear()
        treeList1.Selection.Add(AllNodes())
        statSelected.Caption = "Selected: " & SelectedTasks.Count.ToString
        SetButtons()
    End Sub

    Private Sub TaskExpandAllHandler()
        ExpandAll()
    End Sub

    Private Sub TaskCollapseAllHandler()
        CollapseAll()
    End Sub

    Private Sub TaskExpandSubTasksHandler()
        ExpandSubTasks()
    End Sub

    Private Sub TaskSelectAllHandler()
        SelectAll()
    End Sub

    Private Sub TaskRefreshHandler()
        RefreshList()
    End Sub

    ''' <summary>
    ''' Shows the focused task's folder in the folder tree, with the task focused in it.
    ''' </summary>
    Public Sub GoToFolder()
        Dim t As Task = SelectedTask
        If t Is Nothing OrElse t.FolderUID Is Nothing Then Return
        ProjectManager.FindProject(t.FolderUID)
        FocusTask(t)
    End Sub

    ''' <summary>
    ''' The next occurrence of a recurring task, made without completing this one.
    ''' </summary>
    Public Sub CreateNextRecurringTask()
        Dim t As Task = SelectedTask
        If t Is Nothing OrElse Not t.IsRecurring Then Return
        Dim newTask As Task = t.CreateNextRecurringTask()
        If newTask Is Nothing Then Return
        ' Shown as a task saved in the editor: a view lists it once reloaded.
        AfterEdit(newTask)
    End Sub

#End Region

#Region " Views of the View menu "

    Private Sub TasksViewAllHandler()
        LoadView("All Tasks", QUAVELOR.TaskPilotPlugin.eSpecialFolderType.AllTasks)
    End Sub

    Private Sub TasksViewUnassignedHandler()
        LoadView("Master List", QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Unassigned)
    End Sub

    Private Sub TasksViewPastDueHandler()
        LoadView("Past Due", QUAVELOR.TaskPilotPlugin.eSpecialFolderType.DueDate_PastDue)
    End Sub

    Private Sub TasksViewTodayHandler()
        LoadView("Today's Tasks", QUAVELOR.TaskPilotPlugin.eSpecialFolderType.DueDate_Today)
    End Sub

    Private Sub TasksViewNext7DaysHandler()
        LoadView("Next 7 Days", QUAVELOR.TaskPilotPlugin.eSpecialFolderType.DueDate_ThisWeek)
    End Sub

    Private Sub TasksViewNext30DaysHandler()
        LoadView("Next 30 Days", QUAVELOR.TaskPilotPlugin.eSpecialFolderType.DueDate_ThisMonth)
    End Sub

    ''' <summary>
    ''' Tasks due later than 30 days from today: a date range with no end.
    ''' </summary>
    Private Sub TasksViewOver30DaysHandler()
        Dim folder As SpecialProject = NewViewFolder("Over 30 Days", QUAVELOR.TaskPilotPlugin.eSpecialFolderType.DateRange_DueDate)
        folder.StartDate = Date.Today.AddDays(30)
        folder.EndDate = Date.MaxValue
        LoadFolder(folder)
    End Sub

    Private Sub TasksViewCompletedHandler()
        LoadView("Completed Tasks", QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Completed)
    End Sub

    Private Sub TasksViewUnCompletedHandler()
        LoadView("Uncompleted Tasks", QUAVELOR.TaskPilotPlugin.eSpecialFolderType.UnCompleted)
    End Sub

#End Region

#Region " Tool bar and context menu "

    ''' <summary>
    ''' Tool bar buttons and menu entries that carry a Tag and no handler of their own are
    ''' dispatched here by their Tag.
    ''' </summary>
    Private Sub BarManager1_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarManager1.ItemClick
        If e.Item.Tag Is Nothing OrElse Not TypeOf e.Item.Tag Is String Then Return
        Select Case CStr(e.Item.Tag)
            Case "newtask"
                NewTask(False)
            Case "newsubtask"
                NewTask(True)
            Case "delete"
                DeleteSelectedTasks(True)
            Case "print"
                PrintList()
            Case "expand"
                ExpandAll()
            Case "collapse"
                CollapseAll()
            Case "levelup"
                Outdent()
            Case "leveldown"
                Indent()
            Case "bestfit"
                BestFit()
            Case "bold"
                SetBold(tbtnBold.Down)
            Case "italic"
                SetItalic(tbtnItalic.Down)
            Case "clearformatting"
                ClearFormatting()
            Case "preview"
                If tbtnPreview.Down Then
                    SetPreview("Description")
                Else
                    SetPreview(Nothing)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' A right click on a task opens the task menu, on a column header the column menu.
    ''' </summary>
    Private Sub treeList1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles treeList1.MouseUp
        If e.Button <> MouseButtons.Right Then Return
        Dim hit As TreeListHitInfo = treeList1.CalcHitInfo(New Point(e.X, e.Y))
        If hit.HitInfoType = HitInfoType.Column AndAlso hit.Column IsNot Nothing Then
            ShowColumnMenu(hit.Column, treeList1.PointToScreen(New Point(e.X, e.Y)))
            Return
        End If
        If hit.Node IsNot Nothing AndAlso Not treeList1.Selection.Contains(hit.Node) Then
            treeList1.FocusedNode = hit.Node
            treeList1.Selection.Set(hit.Node)
        End If
        puGrid.ShowPopup(treeList1.PointToScreen(New Point(e.X, e.Y)))
    End Sub

    ''' <summary>
    ''' With in-place editing on a double-click edits the cell; off, it opens the Task Editor (the
    ''' tree stays editable either way, for the check box column).
    ''' </summary>
    Private Sub treeList1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles treeList1.DoubleClick
        If _InPlaceEdit Then Return
        Dim hit As TreeListHitInfo = treeList1.CalcHitInfo(treeList1.PointToClient(Control.MousePosition))
        If hit.Node IsNot Nothing AndAlso hit.HitInfoType <> HitInfoType.Button Then EditTask()
    End Sub

    Private Sub treeList1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles treeList1.KeyDown
        If treeList1.ActiveEditor IsNot Nothing Then Return
        Select Case e.KeyCode
            Case Keys.Delete
                e.Handled = True
                DeleteSelectedTasks(True)
            Case Keys.Enter
                e.Handled = True
                EditTask()
            Case Keys.Apps
                e.Handled = True
                puGrid.ShowPopup(Control.MousePosition)
        End Select
    End Sub

    ''' <summary>
    ''' The menu offers only what fits the tasks under it.
    ''' </summary>
    Private Sub puGrid_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles puGrid.Popup
        Dim t As Task = SelectedTask
        Dim has As Boolean = t IsNot Nothing
        menuGridNewTask.Enabled = _tasks IsNot Nothing OrElse _CurrentFolder IsNot Nothing
        menuGridNewSubtask.Enabled = has
        menuGridEdit.Enabled = has
        menuGridDelete.Enabled = has
        popupGoTo.Enabled = has AndAlso t.FolderUID IsNot Nothing
        BarSubItem2.Enabled = has AndAlso t.IsRecurring
        popupCreateNextRecurringTask.Enabled = has AndAlso t.IsRecurring
        popupDueDate.Enabled = has
        menuCompleted.Enabled = has
        popupCategory.Enabled = has
        popupOwner.Enabled = has
        popupStatus.Enabled = has
        menuSetPriority.Enabled = has
        popupPercentCompleteMain.Enabled = has
        menuGridBold.Enabled = has
        menuGridItalic.Enabled = has
        menuGridClearFormatting.Enabled = has
        backGroundColorMenu.Enabled = has
        fontColorMenu.Enabled = has
        menuGridExpandAllSubTasks.Enabled = has AndAlso treeList1.FocusedNode.HasChildren
        menuChangeIcon.Enabled = has
        defaultIconMenu.Enabled = has
        menuRaisePriority.Enabled = has
        menuLowerPriority.Enabled = has
        menuOutdent.Enabled = has AndAlso t.ParentUID IsNot Nothing
        menuIndent.Enabled = has
        menuPercentUp.Enabled = has
        menuPercentDown.Enabled = has
        menuSelectAll.Enabled = _Count > 0
        If has Then
            menuUncomplete.Enabled = t.Checked
            menuCompletedToday.Enabled = Not t.Checked
        End If
    End Sub

    Private Sub menuGridNewTask_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuGridNewTask.ItemClick
        NewTask(False)
    End Sub

    Private Sub menuGridNewSubtask_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuGridNewSubtask.ItemClick
        NewTask(True)
    End Sub

    Private Sub menuGridEdit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuGridEdit.ItemClick
        EditTask()
    End Sub

    Private Sub btnEdit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnEdit.ItemClick
        EditTask()
    End Sub

    Private Sub menuGridBold_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuGridBold.ItemClick
        TaskBoldHandler()
    End Sub

    Private Sub menuGridItalic_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuGridItalic.ItemClick
        TaskItalicHandler()
    End Sub

    Private Sub menuGridClearFormatting_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuGridClearFormatting.ItemClick
        ClearFormatting()
    End Sub

    Private Sub menuGridExpandAllSubTasks_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuGridExpandAllSubTasks.ItemClick
        ExpandSubTasks()
    End Sub

    Private Sub menuGridCollapseAllSubTasks_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuGridCollapseAllSubTasks.ItemClick
        CollapseSubTasks()
    End Sub

    Private Sub menuSelectAll_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuSelectAll.ItemClick
        SelectAll()
    End Sub

    Private Sub btnRaisePriority_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnRaisePriority.ItemClick, menuRaisePriority.ItemClick
        ChangePriority(1)
    End Sub

    Private Sub btnLowerPriority_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnLowerPriority.ItemClick, menuLowerPriority.ItemClick
        ChangePriority(-1)
    End Sub

    ''' <summary>
    ''' The Priority entries carry their priority number in Tag.
    ''' </summary>
    Private Sub menuSetPriority_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuSetPriorityNone.ItemClick, menuSetPriorityLow.ItemClick, menuSetPriorityNormal.ItemClick, menuSetPriorityHigh.ItemClick, menuSetPriorityUrgent.ItemClick
        SetPriority(CInt(e.Item.Tag))
    End Sub

    Private Sub btnPercentUp_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPercentUp.ItemClick, menuPercentUp.ItemClick
        ChangePercent(10)
    End Sub

    Private Sub btnPercentDown_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPercentDown.ItemClick, menuPercentDown.ItemClick
        ChangePercent(-10)
    End Sub

    ''' <summary>
    ''' The Percent Complete entries carry their percent in Tag.
    ''' </summary>
    Private Sub menuPercent_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuPercent0.ItemClick, menuPercent10.ItemClick, menuPercent20.ItemClick, menuPercent30.ItemClick, menuPercent40.ItemClick, menuPercent50.ItemClick, menuPercent60.ItemClick, menuPercent70.ItemClick, menuPercent80.ItemClick, menuPercent90.ItemClick, menuPercent100.ItemClick
        SetPercent(CInt(e.Item.Tag))
    End Sub

    Private Sub menuCompletedToday_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuCompletedToday.ItemClick
        SetCompleted(True)
    End Sub

    Private Sub menuUncomplete_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuUncomplete.ItemClick
        SetCompleted(False)
    End Sub

    Private Sub menuDueDateNone_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuDueDateNone.ItemClick
        SetDueDate(Date.MinValue)
    End Sub

    ''' <summary>
    ''' The Due Date entries are named after the quick date they set.
    ''' </summary>
    Private Sub popupDue_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupDueToday.ItemClick, popupDueTomorrow.ItemClick, popupDueDayAfterTomorrow.ItemClick, popupDueUpcomingFriday.ItemClick, popupDueNextMonday.ItemClick, popupDueOneWeek.ItemClick, popupDueTwoWeeks.ItemClick, popupDueLastDayOfMonth.ItemClick, popupDueFirstDayOfNextMonth.ItemClick, popupDueOneMonth.ItemClick, popupDueTwoMonths.ItemClick, popupDueThreeMonths.ItemClick, popupDueLastDayOfThisYear.ItemClick, popupDueOneYearFromToday.ItemClick
        Dim key As String = Nothing
        If e.Item Is popupDueToday Then
            key = "Today"
        ElseIf e.Item Is popupDueTomorrow Then
            key = "Tomorrow"
        ElseIf e.Item Is popupDueDayAfterTomorrow Then
            key = "DayAfterTomorrow"
        ElseIf e.Item Is popupDueUpcomingFriday Then
            key = "UpcomingFriday"
        ElseIf e.Item Is popupDueNextMonday Then
            key = "NextMonday"
        ElseIf e.Item Is popupDueOneWeek Then
            key = "OneWeek"
        ElseIf e.Item Is popupDueTwoWeeks Then
            key = "TwoWeeks"
        ElseIf e.Item Is popupDueLastDayOfMonth Then
            key = "LastDayOfMonth"
        ElseIf e.Item Is popupDueFirstDayOfNextMonth Then
            key = "FirstDayOfNextMonth"
        ElseIf e.Item Is popupDueOneMonth Then
            key = "OneMonth"
        ElseIf e.Item Is popupDueTwoMonths Then
            key = "TwoMonths"
        ElseIf e.Item Is popupDueThreeMonths Then
            key = "ThreeMonths"
        ElseIf e.Item Is popupDueLastDayOfThisYear Then
            key = "LastDayOfThisYear"
        ElseIf e.Item Is popupDueOneYearFromToday Then
            key = "OneYear"
        End If
        If key IsNot Nothing Then SetDueDate(TaskEditor.GetQuickDate(key))
    End Sub

    Private Sub popupGoTo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupGoTo.ItemClick, btnGoto.ItemClick
        GoToFolder()
    End Sub

    Private Sub btnRefresh_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnRefresh.ItemClick
        RefreshList()
    End Sub

    Private Sub popupCreateNextRecurringTask_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupCreateNextRecurringTask.ItemClick
        CreateNextRecurringTask()
    End Sub

    ''' <summary>
    ''' The analyzer ranks the list's tasks by importance (TaskSorter) and writes the ranks back
    ''' as importance A, B and C by thirds.
    ''' </summary>
    Private Sub btnPrioritize_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPrioritize.ItemClick
        RaiseImportanceAnalyzer()
    End Sub

    Private Sub btnExportOutlook_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExportOutlook.ItemClick
        Dim items As ArrayList = SelectedTasks
        If items.Count = 0 Then Return
        Dim folder As OutlookFolder = OutlookManager.Instance.GetOutlookFolder(eOutlookFolderType.olTaskItem, "Export Tasks to Outlook", Me.FindForm)
        If folder Is Nothing Then Return
        Dim exported As Integer = OutlookManager.Instance.ExportToOutlook(items, folder, False)
        ' The count is told as the program's other Outlook exporter tells it.
        If exported = 1 Then
            Helper.ShowMessageBox("1 Task has been Exported to Outlook.", [Global].appInfo.Title, MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
        ElseIf exported > 1 Then
            Helper.ShowMessageBox(CStr(exported) & " Tasks have been Exported to Outlook.", [Global].appInfo.Title, MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
        Else
            Helper.ShowMessageBox("Unable to Export any Tasks to Outlook.", [Global].appInfo.Title, MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
        End If
    End Sub

    ''' <summary>
    ''' Tasks > Import from Outlook... and the toolbar's Import: the Outlook task folder is picked
    ''' (OutlookFolderSelector), then its items (OutlookTaskSelector); each item picked becomes a
    ''' task of the current folder with its text, percent, dates, reminder and attachments.
    ''' </summary>
    Private Sub btnImportOutlookTasks_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnImportOutlookTasks.ItemClick
        If _CurrentFolder Is Nothing OrElse _CurrentFolder.SpecialFoldterType <> QUAVELOR.TaskPilotPlugin.eSpecialFolderType.None Then Return
        Dim folder As OutlookFolder = OutlookManager.Instance.GetOutlookFolder(eOutlookFolderType.olTaskItem, "Import Tasks from Outlook", Me.FindForm)
        If folder Is Nothing Then Return
        Dim frm As New OutlookTaskSelector
        Try
            frm.OutlookItems = OutlookManager.Instance.GetFolderItems(folder.MAPIFolder)
            If frm.ShowDialog(Me.FindForm) <> DialogResult.OK Then Return
            Application.DoEvents()
            For Each item As OutlookItem In frm.SelectedItems
                Dim t As Task = OutlookManager.Instance.GetNewTaskFromOutlookItem(item.OutlookItem, Me.FindForm)
                TaskManager.Instance.QuickTask(t, Nothing, TryCast(_CurrentFolder, Project))
            Next
        Finally
            frm.Dispose()
        End Try
        RefreshList()
    End Sub

    Private Sub TasksExportOutlookHandler()
        btnExportOutlook_ItemClick(Me, Nothing)
    End Sub

    Private Sub TasksImportOutlookHandler()
        btnImportOutlookTasks_ItemClick(Me, Nothing)
    End Sub

#End Region

#Region " Importance analyzer and printing "

    ''' <summary>
    ''' Ranks the listed tasks pair by pair in TaskSorter; the top third gets importance A, the
    ''' middle B and the rest C.
    ''' </summary>
    Private Sub RaiseImportanceAnalyzer()
        Dim items As New ArrayList
        For Each node As TreeListNode In AllNodes()
            Dim t As Task = GetTask(node)
            If t IsNot Nothing AndAlso Not t.Checked Then items.Add(t)
        Next
        If items.Count < 3 Then Return
        Dim frm As New TaskSorter
        Try
            frm.LoadTasks(items)
            If frm.ShowDialog(Me.FindForm) <> DialogResult.OK OrElse frm.SortedTasks Is Nothing Then Return
            ' SortedTasks runs from the least to the most important.
            Dim sorted As ArrayList = frm.SortedTasks
            Dim n As Integer = sorted.Count
            For i As Integer = 0 To n - 1
                Dim s As Sorter = CType(sorted(i), Sorter)
                Dim rank As Integer = n - 1 - i
                Dim importance As String
                If rank < Math.Ceiling(n / 3.0) Then
                    importance = "A"
                ElseIf rank < Math.Ceiling(2 * n / 3.0) Then
                    importance = "B"
                Else
                    importance = "C"
                End If
                For Each t As Task In items
                    If t.UID = s.ID AndAlso t.Importance <> importance Then
                        t.Importance = importance
                        t.Save()
                    End If
                Next
            Next
        Finally
            frm.Dispose()
        End Try
        treeList1.RefreshDataSource()
        ' Finish shows the list sorted by the importance just saved, A first.
        SortColumn(treeListIimportance, SortOrder.Ascending)
    End Sub

    ''' <summary>
    ''' Prints the listed tasks in list order, each with its level in the tree.
    ''' </summary>
    Private Sub PrintList()
        Dim items As New ArrayList
        For Each node As TreeListNode In AllNodes()
            Dim t As Task = GetTask(node)
            If t Is Nothing Then Continue For
            Dim ri As New TaskReportItem
            ri.Task = t
            ri.Level = node.Level
            items.Add(ri)
        Next
        If items.Count = 0 Then Return
        Dim folder As Project = TryCast(_CurrentFolder, Project)
        If folder Is Nothing Then folder = NewViewFolder("Tasks", QUAVELOR.TaskPilotPlugin.eSpecialFolderType.AllTasks)
        ReportManager.Instance.ShowTaskReport(items, folder)
    End Sub

#End Region

#Region " Category, owner, status, priority and percent combos "

    ''' <summary>
    ''' Fills the in-cell editors, the tool bar combos and the Category/Owner/Status submenus
    ''' with the database's categories.
    ''' </summary>
    Private Sub FillCategoryMenus()
        _LoadingCombo = True
        Try
            TaskEditor.FillCategoryItems(categoryCombo, CategoryImageList, eCategoryType.Category, True)
            TaskEditor.FillCategoryItems(OwnerCombo, OwnerImageList, eCategoryType.Owner, True)
            TaskEditor.FillCategoryItems(StatusCombo, statusImageList, eCategoryType.Status, True)
            TaskEditor.FillCategoryItems(categoryToolbarCombo, CategoryImageList, eCategoryType.Category, True)
            TaskEditor.FillCategoryItems(ownerToolbarCombo, OwnerImageList, eCategoryType.Owner, True)
            TaskEditor.FillCategoryItems(statusToolbarCombo, statusImageList, eCategoryType.Status, True)
            FillCategorySubMenu(popupCategory, eCategoryType.Category, popupCatCustom)
            FillCategorySubMenu(popupOwner, eCategoryType.Owner, Nothing)
            FillCategorySubMenu(popupStatus, eCategoryType.Status, Nothing)
        Finally
            _LoadingCombo = False
        End Try
    End Sub

    ''' <summary>
    ''' One entry per category (its UID in Tag), "None" to clear, and "Custom..." to edit the list.
    ''' </summary>
    Private Sub FillCategorySubMenu(ByVal menu As BarSubItem, ByVal catType As eCategoryType, ByVal customItem As BarButtonItem)
        menu.LinksPersistInfo.Clear()
        Dim noneItem As New BarButtonItem
        noneItem.Caption = "None"
        noneItem.Tag = New CategoryMenuTag(catType, Nothing)
        AddHandler noneItem.ItemClick, AddressOf CategoryMenuItem_ItemClick
        menu.LinksPersistInfo.Add(New LinkPersistInfo(noneItem))
        If GlobalVariables.DBSettings IsNot Nothing Then
            Dim first As Boolean = True
            For Each cat As Category In GlobalVariables.DBSettings.GetCats(catType).GetSortedList
                Dim item As New BarButtonItem
                item.Caption = cat.Title
                item.Glyph = cat.DefaultImage
                item.Tag = New CategoryMenuTag(catType, cat.UID)
                AddHandler item.ItemClick, AddressOf CategoryMenuItem_ItemClick
                menu.LinksPersistInfo.Add(New LinkPersistInfo(item, first))
                first = False
            Next
        End If
        If customItem Is Nothing Then
            customItem = New BarButtonItem
            customItem.Caption = "&Custom..."
            AddHandler customItem.ItemClick, AddressOf CategoryCustomItem_ItemClick
        End If
        customItem.Tag = New CategoryMenuTag(catType, Nothing)
        menu.LinksPersistInfo.Add(New LinkPersistInfo(customItem, True))
    End Sub

    ''' <summary>
    ''' What a category menu entry stands for.
    ''' </summary>
    Private Class CategoryMenuTag
        Public ReadOnly CatType As eCategoryType
        Public ReadOnly UID As String
        Public Sub New(ByVal catType As eCategoryType, ByVal uid As String)
            Me.CatType = catType
            Me.UID = uid
        End Sub
    End Class

    Private Sub CategoryMenuItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim tag As CategoryMenuTag = TryCast(e.Item.Tag, CategoryMenuTag)
        If tag Is Nothing Then Return
        SetCategory(tag.CatType, tag.UID)
    End Sub

    Private Sub CategoryCustomItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim tag As CategoryMenuTag = TryCast(e.Item.Tag, CategoryMenuTag)
        If tag Is Nothing Then Return
        EditCategories(tag.CatType)
    End Sub

    Private Sub popupCatCustom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupCatCustom.ItemClick
        EditCategories(eCategoryType.Category)
    End Sub

    Private Sub EditCategories(ByVal catType As eCategoryType)
        If GlobalVariables.DBSettings Is Nothing Then Return
        CategoryManager.EditCategories(GlobalVariables.DBSettings.GetCats(catType), Me.FindForm)
    End Sub

    Private Sub CategoriesUpdatedHandler(ByVal catType As eCategoryType)
        FillCategoryMenus()
        LoadToolbarCombos(SelectedTask)
        treeList1.Invalidate()
        RaiseEvent CategoriesUpdated()
    End Sub

    ''' <summary>
    ''' The tool bar combos show the focused task's values.
    ''' </summary>
    Private Sub LoadToolbarCombos(ByVal item As Task)
        _LoadingCombo = True
        Try
            If item Is Nothing Then
                btnCategoryCombo.EditValue = Nothing
                btnOwnerCombo.EditValue = Nothing
                btnStatusCombo.EditValue = Nothing
                btnPriorityCombo.EditValue = -1
                btnPercentCombo.EditValue = -1
            Else
                btnCategoryCombo.EditValue = item.CategoryUID
                btnOwnerCombo.EditValue = item.Owner
                btnStatusCombo.EditValue = item.Status
                btnPriorityCombo.EditValue = item.Priority
                btnPercentCombo.EditValue = item.Percent
            End If
        Finally
            _LoadingCombo = False
        End Try
    End Sub

    ''' <summary>
    ''' A combo value: a category UID, -999 for none, or -1 for "Custom...".
    ''' </summary>
    Private Sub ApplyCategoryComboValue(ByVal catType As eCategoryType, ByVal value As Object)
        If _LoadingCombo Then Return
        If TypeOf value Is Integer Then
            Select Case CInt(value)
                Case -1
                    EditCategories(catType)
                    LoadToolbarCombos(SelectedTask)
                    Return
                Case -999
                    SetCategory(catType, Nothing)
                    Return
            End Select
        End If
        If TypeOf value Is String Then SetCategory(catType, CStr(value))
    End Sub

    Private Sub btnCategoryCombo_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCategoryCombo.EditValueChanged
        ApplyCategoryComboValue(eCategoryType.Category, btnCategoryCombo.EditValue)
    End Sub

    Private Sub btnOwnerCombo_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOwnerCombo.EditValueChanged
        ApplyCategoryComboValue(eCategoryType.Owner, btnOwnerCombo.EditValue)
    End Sub

    Private Sub btnStatusCombo_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStatusCombo.EditValueChanged
        ApplyCategoryComboValue(eCategoryType.Status, btnStatusCombo.EditValue)
    End Sub

    ''' <summary>
    ''' "[Priority]" (-1) is the combo's caption, not a value.
    ''' </summary>
    Private Sub btnPriorityCombo_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPriorityCombo.EditValueChanged
        If _LoadingCombo Then Return
        If btnPriorityCombo.EditValue Is Nothing OrElse Not IsNumeric(btnPriorityCombo.EditValue) Then Return
        Dim value As Integer = CInt(btnPriorityCombo.EditValue)
        If value >= 0 Then SetPriority(value)
    End Sub

    Private Sub btnPercentCombo_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPercentCombo.EditValueChanged
        If _LoadingCombo Then Return
        If btnPercentCombo.EditValue Is Nothing OrElse Not IsNumeric(btnPercentCombo.EditValue) Then Return
        Dim value As Integer = CInt(btnPercentCombo.EditValue)
        If value >= 0 Then SetPercent(value)
    End Sub

    ''' <summary>
    ''' The combos' buttons, by their designer tags: "apply" gives the selected tasks the combo's
    ''' value, "edit" edits the list.
    ''' </summary>
    Private Sub categoryToolbarCombo_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles categoryToolbarCombo.ButtonClick
        CategoryComboButton(eCategoryType.Category, e, btnCategoryCombo.EditValue)
    End Sub

    Private Sub ownerToolbarCombo_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ownerToolbarCombo.ButtonClick
        CategoryComboButton(eCategoryType.Owner, e, btnOwnerCombo.EditValue)
    End Sub

    Private Sub statusToolbarCombo_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles statusToolbarCombo.ButtonClick
        CategoryComboButton(eCategoryType.Status, e, btnStatusCombo.EditValue)
    End Sub

    Private Sub CategoryComboButton(ByVal catType As eCategoryType, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs, ByVal value As Object)
        If e.Button.Tag Is Nothing Then Return
        Select Case CStr(e.Button.Tag)
            Case "apply"
                ApplyCategoryComboValue(catType, value)
            Case "edit"
                EditCategories(catType)
        End Select
    End Sub

    Private Sub priorityToolbarCombo_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles priorityToolbarCombo.ButtonClick
        If e.Button.Tag IsNot Nothing AndAlso CStr(e.Button.Tag) = "apply" Then btnPriorityCombo_EditValueChanged(sender, e)
    End Sub

    Private Sub percentToolbarCombo_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles percentToolbarCombo.ButtonClick
        If e.Button.Tag IsNot Nothing AndAlso CStr(e.Button.Tag) = "apply" Then btnPercentCombo_EditValueChanged(sender, e)
    End Sub

#End Region

#Region " Editing in the list "

    ''' <summary>
    ''' The in-cell category, owner and status editors: -1 opens the list editor and keeps the
    ''' old value, -999 stores no value.
    ''' </summary>
    Private Sub categoryCombo_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles categoryCombo.EditValueChanging
        CategoryCellChanging(eCategoryType.Category, e)
    End Sub

    Private Sub OwnerCombo_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles OwnerCombo.EditValueChanging
        CategoryCellChanging(eCategoryType.Owner, e)
    End Sub

    Private Sub StatusCombo_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles StatusCombo.EditValueChanging
        CategoryCellChanging(eCategoryType.Status, e)
    End Sub

    Private Sub CategoryCellChanging(ByVal catType As eCategoryType, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs)
        If _LoadingCombo Then Return
        If TypeOf e.NewValue Is Integer Then
            Select Case CInt(e.NewValue)
                Case -1
                    e.Cancel = True
                    Me.BeginInvokeIfCreated(Sub() EditCategories(catType))
                Case -999
                    e.NewValue = Nothing
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Ticking the check box completes the task (with the options' parent and child rules);
    ''' clearing it reopens the task.
    ''' </summary>
    Private Sub checkEdit_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles checkEdit.EditValueChanging
        Dim t As Task = SelectedTask
        If t Is Nothing OrElse e.NewValue Is Nothing Then Return
        Dim value As Boolean = CBool(e.NewValue)
        ' The check is applied here, so the editor's own write finds the value already set.
        CompleteTask(t, value)
        t.Modified = Date.Now
        t.Save()
        Me.BeginInvokeIfCreated(AddressOf AfterCheck)
    End Sub

    Private Sub AfterCheck()
        treeList1.CloseEditor()
        treeList1.RefreshDataSource()
        UpdateCounts()
        LoadToolbarCombos(SelectedTask)
    End Sub

    ''' <summary>
    ''' A value typed into a cell goes straight into the task; it is stored here.
    ''' </summary>
    Private Sub treeList1_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CellValueChangedEventArgs) Handles treeList1.CellValueChanged
        Dim t As Task = GetTask(e.Node)
        If t Is Nothing Then Return
        If e.Column Is treeListPercent Then ApplyPercent(t, t.Percent)
        t.Modified = Date.Now
        t.Save()
        GlobalVariables.TasksUpdated = True
        LoadToolbarCombos(SelectedTask)
    End Sub

    ''' <summary>
    ''' In-place editing is on only while the option says so; the check box column can always be
    ''' ticked.
    ''' </summary>
    Private Sub treeList1_ShowingEditor(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles treeList1.ShowingEditor
        If treeList1.FocusedColumn Is treeListIcons Then Return
        If Not _InPlaceEdit Then e.Cancel = True
        ' Computed columns cannot be edited.
        If treeList1.FocusedColumn Is treeListFolder OrElse treeList1.FocusedColumn Is treeListFolderPath OrElse treeList1.FocusedColumn Is treeListTimeToComplete OrElse treeList1.FocusedColumn Is treeListCreated OrElse treeList1.FocusedColumn Is treeListModified Then e.Cancel = True
    End Sub

    Public Property InPlaceEditing() As Boolean
        Get
            Return _InPlaceEdit
        End Get
        Set(ByVal value As Boolean)
            _InPlaceEdit = value
            menuOptionsInPlaceEditing.Down = value
            treeList1.OptionsBehavior.Editable = True
            statusMode.Caption = IIf(value, "Edit Mode", "Treeview Mode").ToString
        End Set
    End Property

    Private Sub menuOptionsInPlaceEditing_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuOptionsInPlaceEditing.ItemClick
        InPlaceEditing = menuOptionsInPlaceEditing.Down
        ' The same option as "Allow editing directly in the Task List" of the Options dialog.
        TaskManager.Instance.InlineEditing = InPlaceEditing
        _App("INLINE_EDIT_TASKS") = InPlaceEditing
    End Sub

    ''' <summary>
    ''' A task dropped on another task becomes its subtask; dropped on empty space it becomes a
    ''' top-level task.
    ''' </summary>
    Private Sub treeList1_AfterDragNode(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles treeList1.AfterDragNode
        Dim t As Task = GetTask(e.Node)
        If t Is Nothing Then Return
        Dim parent As Task = GetTask(e.Node.ParentNode)
        If parent Is Nothing Then
            t.ParentUID = Nothing
        Else
            t.ParentUID = parent.UID
        End If
        t.Save()
        Dim items As New ArrayList
        items.Add(t)
        AfterMove(items)
    End Sub

    ''' <summary>
    ''' Where a drag of the pressed task starts: once the mouse leaves this box.
    ''' </summary>
    Private _DragBox As Rectangle

    ''' <summary>
    ''' A left press on a task may start a drag: with Ctrl held the tree drags the task within the
    ''' list (treeList1_AfterDragNode); without it treeList1_MouseMove drags the selected tasks.
    ''' </summary>
    Private Sub treeList1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles treeList1.MouseDown
        dragStartHitInfo = Nothing
        If e.Button <> MouseButtons.Left Then Return
        treeList1.OptionsBehavior.DragNodes = (Control.ModifierKeys And Keys.Control) = Keys.Control
        Dim hit As TreeListHitInfo = treeList1.CalcHitInfo(New Point(e.X, e.Y))
        If hit.Node Is Nothing OrElse hit.HitInfoType = HitInfoType.Button OrElse hit.HitInfoType = HitInfoType.NodeCheckBox Then Return
        dragStartHitInfo = hit
        _DragBox = New Rectangle(New Point(e.X - SystemInformation.DragSize.Width \ 2, e.Y - SystemInformation.DragSize.Height \ 2), SystemInformation.DragSize)
    End Sub

    ''' <summary>
    ''' The selected tasks are dragged as an ArrayList of Task, which the folder tree takes to move
    ''' or copy them into a folder.
    ''' </summary>
    Private Sub treeList1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles treeList1.MouseMove
        If e.Button <> MouseButtons.Left OrElse dragStartHitInfo Is Nothing OrElse treeList1.OptionsBehavior.DragNodes Then Return
        If _DragBox.Contains(e.X, e.Y) OrElse treeList1.ActiveEditor IsNot Nothing Then Return
        dragStartHitInfo = Nothing
        Dim items As ArrayList = SelectedTasks
        If items.Count > 0 Then treeList1.DoDragDrop(items, DragDropEffects.Move)
    End Sub

    Private Sub treeList1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles treeList1.DragEnter
        pnlNotice.Visible = True
    End Sub

    Private Sub treeList1_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles treeList1.DragLeave
        pnlNotice.Visible = False
    End Sub

    Private Sub treeList1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles treeList1.DragDrop
        pnlNotice.Visible = False
    End Sub

    ''' <summary>
    ''' Moves (or copies) tasks with their subtasks into another folder. A moved task whose
    ''' parent stays behind becomes a top-level task there.
    ''' </summary>
    Public Shared Sub MoveTasksToFolder(ByVal items As ArrayList, ByVal folder As Project, ByVal copy As Boolean)
        If items Is Nothing OrElse folder Is Nothing Then Return
        Dim target As TaskCollection = folder.Tasks
        If target Is Nothing Then Return
        target.ProjectUID = folder.UID
        Dim moved As New Hashtable
        For Each t As Task In items
            MoveTask(t, folder, target, copy, moved, True)
        Next
        GlobalVariables.TasksUpdated = True
    End Sub

    Private Shared Sub MoveTask(ByVal t As Task, ByVal folder As Project, ByVal target As TaskCollection, ByVal copy As Boolean, ByVal moved As Hashtable, ByVal isTop As Boolean)
        If moved.ContainsKey(t.UID) Then Return
        Dim source As TaskCollection = Nothing
        If t.FolderUID IsNot Nothing Then source = t.Tasks
        Dim children As New ArrayList
        If source IsNot Nothing Then
            For Each c As Task In source
                If c.ParentUID IsNot Nothing AndAlso c.ParentUID = t.UID Then children.Add(c)
            Next
        End If
        Dim item As Task
        If copy Then
            item = CType(t.Clone, Task)
            item.UID = Guid.NewGuid.ToString
            item.IsNew = True
            item.RowID = GlobalVariables.DBSettings.NewRowID
            item.Created = Date.Now
        Else
            item = t
            If source IsNot Nothing AndAlso source.IndexOf(t) >= 0 Then CType(source, IList).Remove(t)
        End If
        moved(t.UID) = item
        If isTop Then
            item.ParentUID = Nothing
        ElseIf t.ParentUID IsNot Nothing AndAlso moved.ContainsKey(t.ParentUID) Then
            item.ParentUID = CType(moved(t.ParentUID), Task).UID
        End If
        target.AddNew(item)
        item.FolderUID = folder.UID
        item.Modified = Date.Now
        item.Save()
        For Each c As Task In children
            MoveTask(c, folder, target, copy, moved, False)
        Next
    End Sub

#End Region

#Region " Row style "

    ''' <summary>
    ''' The list's font in each style the rows ask for, made once for the font shown: a font made
    ''' for every row on every paint was left to the finalizer, whose freeing of it on its own
    ''' thread crashed Mono's drawing library while this thread drew.
    ''' </summary>
    Private _StyledFonts As New Dictionary(Of FontStyle, Font)
    Private _StyledFontsOf As Font

    Private Function StyledFont(ByVal style As FontStyle) As Font
        If _StyledFontsOf IsNot treeList1.Font Then
            _StyledFonts.Clear()
            _StyledFontsOf = treeList1.Font
        End If
        If Not _StyledFonts.ContainsKey(style) Then _StyledFonts(style) = New Font(treeList1.Font, style)
        Return _StyledFonts(style)
    End Function

    ''' <summary>
    ''' Each row shows its task's formatting; completed tasks are struck out or greyed and
    ''' overdue ones red, as the options say.
    ''' </summary>
    Private Sub treeList1_NodeCellStyle(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.GetCustomNodeCellStyleEventArgs) Handles treeList1.NodeCellStyle
        Dim t As Task = GetTask(e.Node)
        If t Is Nothing Then Return
        Dim style As FontStyle = FontStyle.Regular
        If t.Bold Then style = style Or FontStyle.Bold
        If t.Italic Then style = style Or FontStyle.Italic
        Dim mgr As TaskManager = TaskManager.Instance
        If t.Checked AndAlso mgr.LineOutChecked Then style = style Or FontStyle.Strikeout
        If style <> FontStyle.Regular Then e.Appearance.Font = StyledFont(style)
        If t.BackColorValue <> 0 Then e.Appearance.BackColor = Color.FromArgb(t.BackColorValue)
        If t.Checked AndAlso mgr.GrayChecked Then
            e.Appearance.ForeColor = SystemColors.GrayText
        ElseIf mgr.FlagOverdue AndAlso Not t.Checked AndAlso t.DueDate <> Date.MinValue AndAlso t.DueDate.Date < Date.Today Then
            e.Appearance.ForeColor = Color.Red
        ElseIf t.ForeColorValue <> 0 Then
            e.Appearance.ForeColor = Color.FromArgb(t.ForeColorValue)
        End If
    End Sub

    Private Sub OptionsChangedHandler()
        InPlaceEditing = TaskManager.Instance.InlineEditing
        treeList1.OptionsView.EnableAppearanceEvenRow = TaskManager.Instance.AlternatingRows
        ' The style chosen in Options is a file of the Layouts folder; none leaves the list as it is.
        treeList1.Appearance.RestoreLayoutFromXml(IO.Path.Combine([Global].appInfo.Path & "Layouts", TaskManager.Instance.AppearanceStyle & ".xml"))
        treeList1.Invalidate()
    End Sub

#End Region

#Region " Colours, icon and list properties "

    Private Sub colorPicker1_ColorSelected(ByVal color As System.Drawing.Color) Handles colorPicker1.ColorSelected
        SetForeColor(color)
        popupContainerForecolor.HidePopup()
    End Sub

    Private Sub colorPicker2_ColorSelected(ByVal color As System.Drawing.Color) Handles colorPicker2.ColorSelected
        SetBackColor(color)
        popupContainerBackcolor.HidePopup()
    End Sub

    ''' <summary>
    ''' Default puts the task back to the list's colour.
    ''' </summary>
    Private Sub cmdDefaultColor1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefaultColor1.Click
        SetForeColor(Color.Empty)
        popupContainerForecolor.HidePopup()
    End Sub

    Private Sub cmdDefaultColor2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefaultColor2.Click
        SetBackColor(Color.Empty)
        popupContainerBackcolor.HidePopup()
    End Sub

    Private Sub cmdCloseColor1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseColor1.Click
        popupContainerForecolor.HidePopup()
    End Sub

    Private Sub cmdCloseColor2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseColor2.Click
        popupContainerBackcolor.HidePopup()
    End Sub

    Private Sub iconPicker1_ImageSelected(ByVal image As System.Drawing.Image) Handles iconPicker1.ImageSelected
        SetIcon(image)
        iconContainer.HidePopup()
    End Sub

    Private Sub defaultIconMenu_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles defaultIconMenu.ItemClick
        SetIcon(Nothing)
    End Sub

    ''' <summary>
    ''' The list's own background colour, font colour and font, kept in the application settings.
    ''' </summary>
    Private Sub colorPropFolders_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles colorPropFolders.EditValueChanged
        If _Loading Then Return
        _BackgroundColor = colorPropFolders.Color
        ApplyListColors()
        _App("TASKS_DATABASE_BACKCOLOR") = _BackgroundColor.ToArgb
    End Sub

    Private Sub colorPropFolders_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles colorPropFolders.ButtonClick
        If e.Button.Tag IsNot Nothing AndAlso CStr(e.Button.Tag) = "default" Then colorPropFolders.Color = SystemColors.Window
    End Sub

    Private Sub colorFontColor_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles colorFontColor.EditValueChanged
        If _Loading Then Return
        _FontColor = colorFontColor.Color
        ApplyListColors()
        _App("TASKS_FONTCOLOR") = _FontColor.ToArgb
    End Sub

    Private Sub colorFontColor_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles colorFontColor.ButtonClick
        If e.Button.Tag IsNot Nothing AndAlso CStr(e.Button.Tag) = "default" Then colorFontColor.Color = SystemColors.WindowText
    End Sub

    Private Sub txtFont_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtFont.ButtonClick
        fontDialog1.Font = treeList1.Font
        fontDialog1.ShowApply = True
        If fontDialog1.ShowDialog(Me.FindForm) = DialogResult.OK Then ApplyListFont(fontDialog1.Font)
    End Sub

    Private Sub fontDialog1_Apply(ByVal sender As Object, ByVal e As System.EventArgs) Handles fontDialog1.Apply
        ApplyListFont(fontDialog1.Font)
    End Sub

    Private Sub ApplyListFont(ByVal value As Font)
        If value Is Nothing Then Return
        _Font = value
        treeList1.Font = value
        txtFont.Text = value.Name & ", " & value.SizeInPoints.ToString & "pt"
        _App("TASKS_FONT") = New FontConverter().ConvertToInvariantString(value)
    End Sub

    Private Sub ApplyListColors()
        If Not _BackgroundColor.IsEmpty Then
            treeList1.Appearance.Empty.BackColor = _BackgroundColor
            treeList1.Appearance.Row.BackColor = _BackgroundColor
            treeList1.Appearance.Row.Options.UseBackColor = True
        End If
        If Not _FontColor.IsEmpty Then
            treeList1.Appearance.Row.ForeColor = _FontColor
            treeList1.Appearance.Row.Options.UseForeColor = True
        End If
        treeList1.Invalidate()
    End Sub

    Private Sub cmdCloseColors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseColors.Click
        popupProperties.HidePopup()
    End Sub

#End Region

#Region " Filter "

    ''' <summary>
    ''' The filter popup sets FilterManager's filter; every list re-reads it through ApplyFilter.
    ''' </summary>
    Private Sub cboPriority_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPriority.SelectedIndexChanged
        If _LoadingCombo Then Return
        Dim value As Object = cboPriority.EditValue
        If value Is Nothing OrElse Not IsNumeric(value) Then
            FilterManager.Instance.Filter.Priority = ePriority.NotSet
        Else
            FilterManager.Instance.Filter.Priority = CType(CInt(value), ePriority)
        End If
        FilterManager.Instance.Apply()
    End Sub

    Private Sub cboCompletedFilter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCompletedFilter.SelectedIndexChanged
        If _LoadingCombo Then Return
        Select Case cboCompletedFilter.SelectedIndex
            Case 0
                FilterManager.Instance.Filter.Completed = eCompleted.Completed
            Case 1
                FilterManager.Instance.Filter.Completed = eCompleted.NotCompleted
            Case Else
                FilterManager.Instance.Filter.Completed = eCompleted.NotSet
        End Select
        FilterManager.Instance.Apply()
    End Sub

    Private Sub cboPriority_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles cboPriority.ButtonClick
        If e.Button.Tag IsNot Nothing AndAlso CStr(e.Button.Tag) = "clear" Then cboPriority.SelectedIndex = -1
    End Sub

    Private Sub cboCompletedFilter_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles cboCompletedFilter.ButtonClick
        If e.Button.Tag IsNot Nothing AndAlso CStr(e.Button.Tag) = "clear" Then cboCompletedFilter.SelectedIndex = -1
    End Sub

    Private Sub cmdClearFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearFilter.Click
        ClearFilter()
    End Sub

    Public Sub ClearFilter()
        _LoadingCombo = True
        cboPriority.SelectedIndex = -1
        cboCompletedFilter.SelectedIndex = -1
        _LoadingCombo = False
        FilterManager.Instance.Clear()
        FilterManager.Instance.Apply()
    End Sub

    Private Sub cmdCancelFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelFilter.Click
        If popupContainerControlFilter.OwnerEdit IsNot Nothing Then popupContainerControlFilter.OwnerEdit.ClosePopup()
    End Sub

    Private Sub ApplyFilterHandler(ByVal filter As Filter)
        BindTasks(_tasks)
    End Sub

    ''' <summary>
    ''' The filter box and the filter bar show what the filter keeps.
    ''' </summary>
    Private Function FilterText() As String
        Dim parts As New ArrayList
        Dim f As Filter = FilterManager.Instance.Filter
        If f.Priority <> ePriority.NotSet Then parts.Add("Priority: " & f.Priority.ToString)
        Select Case f.Completed
            Case eCompleted.Completed
                parts.Add("Completed")
            Case eCompleted.NotCompleted
                parts.Add("Not Completed")
        End Select
        Return String.Join(", ", CType(parts.ToArray(GetType(String)), String()))
    End Function

    ''' <summary>
    ''' The Filter button shows or hides the filter box on the tool bar; hiding it drops the
    ''' filter.
    ''' </summary>
    Private Sub btnShowFilter_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowFilter.CheckedChanged
        _ShowFilterHeader = btnShowFilter.Checked
        If _ShowFilterHeader Then
            btnFilter.Visibility = BarItemVisibility.Always
        Else
            btnFilter.Visibility = BarItemVisibility.Never
            If FilterManager.Instance.FilterIsApplied Then ClearFilter()
        End If
    End Sub

    Private Sub btnShowFilter_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowFilter.ItemClick
        UpdateFilterStatus()
    End Sub

#End Region

#Region " Columns "

    ''' <summary>
    ''' Column layouts are stored per folder under this control's key; the database default is
    ''' stored under the same key in place of a folder.
    ''' </summary>
    Private ReadOnly Property LayoutFolderUID() As String
        Get
            If _CurrentFolder Is Nothing Then Return Nothing
            Return _CurrentFolder.ID
        End Get
    End Property

    Private Function HasCustomLayout() As Boolean
        If LayoutFolderUID Is Nothing Then Return False
        Return ProjectManager.Instance.GetColumnPrefs(LayoutFolderUID, TREE_LIST_UNIQUE_NAME).Count > 0
    End Function

    ''' <summary>
    ''' The folder's own layout when it has one, otherwise the database default, otherwise the
    ''' designer's.
    ''' </summary>
    Private Sub LoadColumnLayout()
        If _ColumnPrefsDefault Is Nothing Then _ColumnPrefsDefault = CurrentColumnPrefs(Nothing)
        If GlobalVariables.DBSettings Is Nothing Then Return
        _DisableColumnSaving = True
        Try
            Dim prefs As ColumnPrefCollection = Nothing
            If HasCustomLayout() Then
                prefs = ProjectManager.Instance.GetColumnPrefs(LayoutFolderUID, TREE_LIST_UNIQUE_NAME)
                _CurrentColumnFormat = eTaskListColumnFormat.Custom
            Else
                prefs = ProjectManager.Instance.GetColumnPrefs(TREE_LIST_UNIQUE_NAME, TREE_LIST_UNIQUE_NAME)
                If prefs.Count = 0 Then
                    prefs = _ColumnPrefsDefault
                    _CurrentColumnFormat = eTaskListColumnFormat.None
                Else
                    _CurrentColumnFormat = eTaskListColumnFormat.Default
                End If
            End If
            ApplyColumnPrefs(prefs)
            pnlCustomLayout.Visible = (_CurrentColumnFormat = eTaskListColumnFormat.Custom)
            popupColumnEdit_KeepLayout.Down = (_CurrentColumnFormat = eTaskListColumnFormat.Custom)
            FillColumnChooser()
        Finally
            _DisableColumnSaving = False
        End Try
    End Sub

    Private Sub ApplyColumnPrefs(ByVal prefs As ColumnPrefCollection)
        If prefs Is Nothing Then Return
        treeList1.BeginUpdate()
        Try
            For Each pref As ColumnPref In prefs
                Dim col As TreeListColumn = treeList1.Columns.ColumnByFieldName(pref.FieldName)
                If col Is Nothing Then Continue For
                If pref.Width > 0 Then col.Width = pref.Width
                col.VisibleIndex = pref.Position
                col.Visible = pref.Position >= 0
                col.SortOrder = CType(pref.SortOrder, SortOrder)
                If pref.CustomCaption IsNot Nothing AndAlso pref.CustomCaption.Length <> 0 Then
                    col.Caption = pref.CustomCaption
                ElseIf pref.DefaultCaption IsNot Nothing AndAlso pref.DefaultCaption.Length <> 0 Then
                    col.Caption = pref.DefaultCaption
                End If
            Next
        Finally
            treeList1.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' The columns as they stand, as prefs of the given folder key.
    ''' </summary>
    Private Function CurrentColumnPrefs(ByVal projectUID As String) As ColumnPrefCollection
        Dim prefs As New ColumnPrefCollection
        For Each col As TreeListColumn In treeList1.Columns
            If col.FieldName Is Nothing OrElse col.FieldName.Length = 0 Then Continue For
            Dim pref As New ColumnPref
            pref.FieldName = col.FieldName
            pref.Width = col.Width
            If col.Visible Then
                pref.Position = col.VisibleIndex
            Else
                pref.Position = -1
            End If
            pref.SortOrder = CInt(col.SortOrder)
            pref.SortIndex = col.SortIndex
            pref.DefaultCaption = col.GetCaption
            pref.CustomCaption = col.Caption
            pref.DefaultCaptionSet = True
            pref.ProjectUID = projectUID
            pref.ControlUID = TREE_LIST_UNIQUE_NAME
            prefs.Add(pref)
        Next
        Return prefs
    End Function

    ''' <summary>
    ''' Replaces the stored layout of a folder key with the columns as they stand.
    ''' </summary>
    Private Sub SaveColumnLayout(ByVal projectUID As String)
        If projectUID Is Nothing OrElse GlobalVariables.DBSettings Is Nothing Then Return
        Dim mgr As ProjectManager = ProjectManager.Instance
        mgr.RemoveColumnPrefs(projectUID, TREE_LIST_UNIQUE_NAME)
        ' The full list still holds the removed prefs until it is read again.
        mgr.ResetColumnPrefsCollection()
        mgr.GetColumnPrefs(projectUID, TREE_LIST_UNIQUE_NAME)
        For Each pref As ColumnPref In CurrentColumnPrefs(projectUID)
            mgr.AddColumnPref(pref)
        Next
    End Sub

    ''' <summary>
    ''' A change to the columns is kept in the layout in force: the folder's own, or the
    ''' database default.
    ''' </summary>
    Private Sub ColumnLayoutChanged()
        If _DisableColumnSaving OrElse _Loading Then Return
        If _CurrentColumnFormat = eTaskListColumnFormat.Custom Then
            SaveColumnLayout(LayoutFolderUID)
        Else
            SaveColumnLayout(TREE_LIST_UNIQUE_NAME)
            _CurrentColumnFormat = eTaskListColumnFormat.Default
        End If
        FillColumnChooser()
    End Sub

    Private Sub ShowColumnMenu(ByVal column As TreeListColumn, ByVal screenPoint As Point)
        _ColumnPopupCurrentColumn = column
        _LoadingColumnRenameEditValue = True
        popupColumnEdit_Rename.EditValue = column.Caption
        _LoadingColumnRenameEditValue = False
        popupColumnEdit_KeepLayout.Enabled = LayoutFolderUID IsNot Nothing AndAlso _CurrentFolder.SpecialFoldterType = QUAVELOR.TaskPilotPlugin.eSpecialFolderType.None
        puColumnEdit.ShowPopup(screenPoint)
    End Sub

    Private Sub popupColumnEdit_SortAsc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupColumnEdit_SortAsc.ItemClick
        SortColumn(_ColumnPopupCurrentColumn, SortOrder.Ascending)
    End Sub

    Private Sub popupColumnEdit_SortDesc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupColumnEdit_SortDesc.ItemClick
        SortColumn(_ColumnPopupCurrentColumn, SortOrder.Descending)
    End Sub

    Public Sub SortColumn(ByVal column As TreeListColumn, ByVal order As SortOrder)
        If column Is Nothing Then Return
        treeList1.ClearSorting()
        column.SortOrder = order
        ColumnLayoutChanged()
    End Sub

    Private Sub popupColumnEdit_Hide_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupColumnEdit_Hide.ItemClick
        SetColumnVisible(_ColumnPopupCurrentColumn, False)
    End Sub

    Public Sub SetColumnVisible(ByVal column As TreeListColumn, ByVal visible As Boolean)
        If column Is Nothing Then Return
        ' The subject column always stays.
        If column Is treeListName AndAlso Not visible Then Return
        column.Visible = visible
        ColumnLayoutChanged()
    End Sub

    Private Sub popupColumnEdit_BestFit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupColumnEdit_BestFit.ItemClick
        If _ColumnPopupCurrentColumn Is Nothing Then Return
        _ColumnPopupCurrentColumn.BestFit()
        ColumnLayoutChanged()
    End Sub

    Private Sub popupColumnEdit_BestFitAll_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupColumnEdit_BestFitAll.ItemClick
        BestFit()
    End Sub

    Public Sub BestFit()
        treeList1.BestFitColumns()
        _BestFit = True
        ColumnLayoutChanged()
    End Sub

    ''' <summary>
    ''' Ticked, the folder keeps a layout of its own; unticked, it goes back to the default.
    ''' </summary>
    Private Sub popupColumnEdit_KeepLayout_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupColumnEdit_KeepLayout.ItemClick
        SetCustomLayout(popupColumnEdit_KeepLayout.Down)
    End Sub

    Public Sub SetCustomLayout(ByVal custom As Boolean)
        If LayoutFolderUID Is Nothing Then Return
        If custom Then
            SaveColumnLayout(LayoutFolderUID)
            _CurrentFolder.HasColumnLayout = True
        Else
            ProjectManager.Instance.RemoveColumnPrefs(LayoutFolderUID, TREE_LIST_UNIQUE_NAME)
            ProjectManager.Instance.ResetColumnPrefsCollection()
            _CurrentFolder.HasColumnLayout = False
        End If
        LoadColumnLayout()
    End Sub

    Private Sub popupColumnEdit_SaveLayoutToDatabase_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupColumnEdit_SaveLayoutToDatabase.ItemClick
        SaveColumnLayout(TREE_LIST_UNIQUE_NAME)
    End Sub

    Private Sub popupColumnEdit_Rename_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles popupColumnEdit_Rename.EditValueChanged
        If _LoadingColumnRenameEditValue OrElse _ColumnPopupCurrentColumn Is Nothing Then Return
        RenameColumn(_ColumnPopupCurrentColumn, CStr(popupColumnEdit_Rename.EditValue))
    End Sub

    ''' <summary>
    ''' An empty caption goes back to the column's default name.
    ''' </summary>
    Public Sub RenameColumn(ByVal column As TreeListColumn, ByVal caption As String)
        If column Is Nothing Then Return
        If caption Is Nothing OrElse caption.Trim.Length = 0 Then
            column.Caption = column.FieldName
            If _ColumnPrefsDefault IsNot Nothing AndAlso _ColumnPrefsDefault.GetItem(column.FieldName) IsNot Nothing Then column.Caption = _ColumnPrefsDefault.GetItem(column.FieldName).DefaultCaption
        Else
            column.Caption = caption.Trim
        End If
        ColumnLayoutChanged()
    End Sub

    ''' <summary>
    ''' The Columns menu holds one check entry per column.
    ''' </summary>
    Private Sub FillColumnChooser()
        puColumns.LinksPersistInfo.Clear()
        For Each col As TreeListColumn In treeList1.Columns
            If col.FieldName Is Nothing OrElse col.FieldName.Length = 0 Then Continue For
            Dim item As New BarCheckItem
            item.Caption = col.GetCaption
            item.Checked = col.Visible
            item.Tag = col
            AddHandler item.CheckedChanged, AddressOf ColumnChooserItem_CheckedChanged
            puColumns.LinksPersistInfo.Add(New LinkPersistInfo(item))
        Next
    End Sub

    Private Sub ColumnChooserItem_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim item As BarCheckItem = TryCast(e.Item, BarCheckItem)
        If item Is Nothing OrElse _DisableColumnSaving Then Return
        SetColumnVisible(TryCast(item.Tag, TreeListColumn), item.Checked)
    End Sub

#End Region

#Region " List options "

    ''' <summary>
    ''' The options of the Options menu and the list's look, from the application settings.
    ''' </summary>
    Private Sub LoadListOptions()
        _Loading = True
        Try
            treeList1.OptionsView.ShowIndicator = CBool(_App.DefaultItem("TASKS_ROW_INDICATORS", treeList1.OptionsView.ShowIndicator))
            menuOptionsRowIndicators.Down = treeList1.OptionsView.ShowIndicator
            _InPlaceEdit = CBool(_App.DefaultItem("INLINE_EDIT_TASKS", False))
            InPlaceEditing = _InPlaceEdit
            SetButtonCaptions(CBool(_App.DefaultItem("TASKS_BUTTON_CAPTIONS", True)))
            Dim preview As Object = _App.DefaultItem("TASKS_PREVIEW", "")
            If preview Is Nothing OrElse preview.ToString.Length = 0 Then
                SetPreview(Nothing)
            Else
                SetPreview(preview.ToString)
            End If
            btnShowFilter.Checked = False
            btnFilter.Visibility = BarItemVisibility.Never
            Dim back As Object = _App.DefaultItem("TASKS_DATABASE_BACKCOLOR", 0)
            If back IsNot Nothing AndAlso CInt(back) <> 0 Then
                _BackgroundColor = Color.FromArgb(CInt(back))
                colorPropFolders.Color = _BackgroundColor
            End If
            Dim fore As Object = _App.DefaultItem("TASKS_FONTCOLOR", 0)
            If fore IsNot Nothing AndAlso CInt(fore) <> 0 Then
                _FontColor = Color.FromArgb(CInt(fore))
                colorFontColor.Color = _FontColor
            End If
            OptionsChangedHandler()
            ApplyListColors()
            Dim font As Object = _App.DefaultItem("TASKS_FONT", "")
            If font IsNot Nothing AndAlso font.ToString.Length <> 0 Then
                Try
                    ApplyListFont(CType(New FontConverter().ConvertFromInvariantString(font.ToString), Font))
                Catch ex As ArgumentException
                End Try
            End If
        Finally
            _Loading = False
        End Try
    End Sub

    Private Sub menuOptionsRowIndicators_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuOptionsRowIndicators.ItemClick
        treeList1.OptionsView.ShowIndicator = menuOptionsRowIndicators.Down
        _App("TASKS_ROW_INDICATORS") = treeList1.OptionsView.ShowIndicator
    End Sub

    Private Sub menuOptionsButtonCaptions_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuOptionsButtonCaptions.ItemClick
        SetButtonCaptions(menuOptionsButtonCaptions.Down)
        _App("TASKS_BUTTON_CAPTIONS") = menuOptionsButtonCaptions.Down
    End Sub

    ''' <summary>
    ''' With captions the tool bar buttons show their text beside the glyph.
    ''' </summary>
    Public Sub SetButtonCaptions(ByVal show As Boolean)
        menuOptionsButtonCaptions.Down = show
        Dim style As BarItemPaintStyle = BarItemPaintStyle.Standard
        If show Then style = BarItemPaintStyle.CaptionGlyph
        For Each link As LinkPersistInfo In Toolbar.LinksPersistInfo
            If link.Item Is Nothing Then Continue For
            If TypeOf link.Item Is BarButtonItem OrElse TypeOf link.Item Is BarCheckItem Then link.Item.PaintStyle = style
        Next
        For Each link As LinkPersistInfo In barFormat.LinksPersistInfo
            If link.Item Is Nothing Then Continue For
            If TypeOf link.Item Is BarButtonItem OrElse TypeOf link.Item Is BarCheckItem Then link.Item.PaintStyle = style
        Next
    End Sub

    Private Sub menuOptionsPreview_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuOptionsPreview.Popup
        menuPreviewDescription.Checked = (_PreviewType = "Description")
        menuPreviewNotes.Checked = (_PreviewType = "Notes")
        menuPreviewHide.Checked = (_PreviewType Is Nothing)
    End Sub

    Private Sub menuPreviewDescription_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuPreviewDescription.ItemClick
        SetPreview("Description")
    End Sub

    Private Sub menuPreviewNotes_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuPreviewNotes.ItemClick
        SetPreview("Notes")
    End Sub

    Private Sub menuPreviewHide_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuPreviewHide.ItemClick
        SetPreview(Nothing)
    End Sub

    ''' <summary>
    ''' A preview line under each row shows the task's description or notes (Nothing hides it).
    ''' </summary>
    Public Sub SetPreview(ByVal fieldName As String)
        _PreviewType = fieldName
        If fieldName Is Nothing Then
            treeList1.OptionsView.ShowPreview = False
        Else
            treeList1.PreviewFieldName = fieldName
            treeList1.OptionsView.ShowPreview = True
        End If
        tbtnPreview.Down = treeList1.OptionsView.ShowPreview
        menuPreviewDescription.Checked = (fieldName = "Description")
        menuPreviewNotes.Checked = (fieldName = "Notes")
        menuPreviewHide.Checked = (fieldName Is Nothing)
        If Not _Loading Then _App("TASKS_PREVIEW") = IIf(fieldName Is Nothing, "", fieldName)
    End Sub

    ''' <summary>
    ''' The summary shows completed against all listed tasks in the status bar.
    ''' </summary>
    Private Sub btnSummary_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSummary.CheckedChanged
        UpdateSummary()
    End Sub

    Private Sub UpdateSummary()
        If Not btnSummary.Checked OrElse _Datasource Is Nothing Then
            statusInfo.Caption = String.Empty
            Return
        End If
        Dim done As Integer
        For Each t As Task In _Datasource
            If t.Checked Then done += 1
        Next
        statusInfo.Caption = done.ToString & " of " & _Datasource.Count.ToString & " completed"
    End Sub

#End Region

#Region " Buttons "

    ''' <summary>
    ''' Enables the list's commands for the focused and selected tasks, and tells the main window
    ''' through SetButtonsRaised.
    ''' </summary>
    Public Sub SetButtons()
        Dim selectedCount As Integer = SelectedTasks.Count
        Dim has As Boolean = selectedCount > 0
        Dim canAdd As Boolean = GlobalVariables.DBSettings IsNot Nothing AndAlso (_CurrentFolder IsNot Nothing OrElse _tasks IsNot Nothing)
        tbtnNewTask.Enabled = canAdd
        tbtnNewSubTask.Enabled = canAdd AndAlso has
        btnEdit.Enabled = has
        tbtnDelete.Enabled = has
        tbtnPrint.Enabled = _Count > 0
        tbtnExpand.Enabled = _Count > 0
        tbtnCollapse.Enabled = _Count > 0
        tbtnLevelUp.Enabled = has
        tbtnLevelDown.Enabled = has
        btnRaisePriority.Enabled = has
        btnLowerPriority.Enabled = has
        btnPercentUp.Enabled = has
        btnPercentDown.Enabled = has
        btnGoto.Enabled = has
        btnPrioritize.Enabled = _Count > 2
        btnExportOutlook.Enabled = has
        btnImportOutlookTasks.Enabled = _CurrentFolder IsNot Nothing AndAlso _CurrentFolder.SpecialFoldterType = QUAVELOR.TaskPilotPlugin.eSpecialFolderType.None
        tbtnBackgroundColor.Enabled = has
        tbtnFontColor.Enabled = has
        tbtnBold.Enabled = has
        tbtnItalic.Enabled = has
        tbtnNormal.Enabled = has
        btnCategoryCombo.Enabled = has
        btnOwnerCombo.Enabled = has
        btnStatusCombo.Enabled = has
        btnPriorityCombo.Enabled = has
        btnPercentCombo.Enabled = has
        pnlQuickAdd.Enabled = canAdd
        If SelectedTask IsNot Nothing Then
            tbtnBold.Down = SelectedTask.Bold
            tbtnItalic.Down = SelectedTask.Italic
        End If
        UpdateSummary()
        RaiseEvent SetButtonsRaised(selectedCount, canAdd, _CurrentFolder, _Count)
    End Sub

#End Region

#Region " Calendar tab "

    ''' <summary>
    ''' Once the control is laid out, the list moves into the Tree View tab and the tabs take the
    ''' list's place, so the Calendar tab sits beside it.
    ''' </summary>
    Private Sub TabChange_TEMP_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles TabChange_TEMP.Elapsed
        ' The move waits until the control has its window, and then always runs on its thread:
        ' under Mono this handler can run on the timer's thread.
        If Not Me.IsHandleCreated Then
            If Not Me.IsDisposed Then TabChange_TEMP.Start()
            Return
        End If
        Me.BeginInvoke(New MethodInvoker(AddressOf MoveListIntoTabs))
    End Sub

    Private Sub MoveListIntoTabs()
        If pnlTree.Parent Is tabTreeView Then Return
        Me.SuspendLayout()
        Me.Controls.Remove(pnlTree)
        tabTreeView.Controls.Add(pnlTree)
        pnlTree.Dock = DockStyle.Fill
        tabMain.Dock = DockStyle.Fill
        tabMain.Visible = True
        ' The filling control is laid out last, after the docked bars and panels.
        tabMain.BringToFront()
        Me.ResumeLayout(True)
    End Sub

    Private Sub tabMain_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabMain.SelectedIndexChanged
        If tabMain.SelectedTabPage Is tabCalendar Then LoadCalendar()
    End Sub

    ''' <summary>
    ''' The tasks listed under Unspecified Tasks.
    ''' </summary>
    Private lstUnspecifiedTasks As New DevExpress.XtraEditors.ListBoxControl With {.Dock = DockStyle.Fill, .DisplayMember = "Name"}

    ''' <summary>
    ''' The calendar shows the listed tasks from their start to their completion; those with no
    ''' start date, which it cannot place, are listed under Unspecified Tasks.
    ''' </summary>
    Private Sub LoadCalendar()
        If _DisableCalView Then Return
        Dim unplaced As New ArrayList
        Dim placed As New ArrayList
        If _Datasource IsNot Nothing Then
            For Each t As Task In _Datasource
                If t.StartDate = Date.MinValue Then unplaced.Add(t) Else placed.Add(t)
            Next
        End If
        calStorage.Appointments.DataSource = placed
        ' The tasks are read again, as their dates may have changed since the calendar was shown.
        calStorage.RefreshData()
        ' The first time it is shown, the calendar opens on today rather than on the day its
        ' designer saved, and the weekend boxes say what the month view starts with.
        If _CalendarCounter = 0 Then
            cal.GoToToday()
            chkShowWeekend.Checked = True
            chkCompressWeekEnd.Checked = True
            groupControl1.Controls.Add(lstUnspecifiedTasks)
        End If
        _CalendarCounter += 1
        lstUnspecifiedTasks.DataSource = unplaced
        SetCalendarView()
    End Sub

    Private Sub cboCalViewType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCalViewType.SelectedIndexChanged
        SetCalendarView()
    End Sub

    ''' <summary>
    ''' Day, week, month or work week, each with its own settings panel.
    ''' </summary>
    Private Sub SetCalendarView()
        Dim view As String = CStr(cboCalViewType.EditValue)
        pnlCalDaily.Visible = False
        pnlCalWeek.Visible = False
        pnlCalMonth.Visible = False
        pnlCalWorkWeek.Visible = False
        Select Case view
            Case "Week"
                cal.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Week
                pnlCalWeek.Visible = True
                _TaskType = eTaskFilterType.Week
            Case "Month"
                cal.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Month
                pnlCalMonth.Visible = True
                _TaskType = eTaskFilterType.Month
            Case "Work Week"
                cal.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.WorkWeek
                pnlCalWorkWeek.Visible = True
                _TaskType = eTaskFilterType.WorkWeek
            Case Else
                cal.ActiveViewType = DevExpress.XtraScheduler.SchedulerViewType.Day
                pnlCalDaily.Visible = True
                _TaskType = eTaskFilterType.Day
        End Select
    End Sub

    Private Sub spinDaysCount_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spinDaysCount.EditValueChanged
        cal.Views.DayView.DayCount = Math.Max(1, CInt(spinDaysCount.Value))
    End Sub

    Private Sub spinWeekCount_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spinWeekCount.EditValueChanged
        cal.Views.MonthView.WeekCount = Math.Max(1, CInt(spinWeekCount.Value))
    End Sub

    Private Sub chkShowWorkTimeOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowWorkTimeOnly.CheckedChanged
        cal.Views.DayView.ShowWorkTimeOnly = chkShowWorkTimeOnly.Checked
    End Sub

    Private Sub chkWorkWeekWorkTimeOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkWorkWeekWorkTimeOnly.CheckedChanged
        cal.Views.WorkWeekView.ShowWorkTimeOnly = chkWorkWeekWorkTimeOnly.Checked
    End Sub

    ''' <summary>
    ''' The month view's weekend settings, set by name since not every scheduler build has them.
    ''' </summary>
    Private Sub SetMonthViewOption(ByVal name As String, ByVal value As Boolean)
        Dim view As Object = cal.Views.MonthView
        Try
            CallByName(view, name, CallType.Let, value)
        Catch ex As MissingMemberException
        End Try
    End Sub

    Private Sub chkCompressWeekEnd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCompressWeekEnd.CheckedChanged
        SetMonthViewOption("CompressWeekend", chkCompressWeekEnd.Checked)
    End Sub

    Private Sub chkShowWeekend_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowWeekend.CheckedChanged
        SetMonthViewOption("ShowWeekend", chkShowWeekend.Checked)
        chkCompressWeekEnd.Enabled = chkShowWeekend.Checked
    End Sub

    Private Sub cmdCalToday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCalToday.Click
        cal.GoToToday()
    End Sub

#End Region

#Region " Date range "

    ''' <summary>
    ''' The date type chosen in the Date Range panel.
    ''' </summary>
    Private Function DateRangeType() As QUAVELOR.TaskPilotPlugin.eSpecialFolderType
        Select Case cboDateType.SelectedIndex
            Case 1
                Return QUAVELOR.TaskPilotPlugin.eSpecialFolderType.DateRange_Completed
            Case 2
                Return QUAVELOR.TaskPilotPlugin.eSpecialFolderType.DateRange_Created
            Case Else
                Return QUAVELOR.TaskPilotPlugin.eSpecialFolderType.DateRange_DueDate
        End Select
    End Function

    ''' <summary>
    ''' Lists the tasks whose due, completed or created date falls on the days picked in the
    ''' navigator.
    ''' </summary>
    Private Sub cmdViewTasksByDateRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewTasksByDateRange.Click
        ViewDateRange(dateNavigator1.SelectionStart, dateNavigator1.SelectionEnd)
    End Sub

    ''' <summary>
    ''' The days picked in the navigator become the days of its scheduler, whose selection moves
    ''' to them: while the panel is open, their tasks are listed at once.
    ''' </summary>
    Private Sub _ReminderDates_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _ReminderDates.SelectionChanged
        If dockDateRange.Visible Then ViewDateRange(_ReminderDates.ActiveView.VisibleIntervals.Start, _ReminderDates.ActiveView.VisibleIntervals.End.AddDays(-1))
    End Sub

    Public Sub ViewDateRange(ByVal startDate As Date, ByVal endDate As Date)
        If endDate < startDate Then
            Dim d As Date = startDate
            startDate = endDate
            endDate = d
        End If
        Dim folder As SpecialProject = NewViewFolder(cboDateType.Text & " " & startDate.ToShortDateString & " - " & endDate.ToShortDateString, DateRangeType())
        folder.StartDate = startDate.Date
        ' The end day is included up to its last moment.
        folder.EndDate = endDate.Date.AddDays(1).AddTicks(-1)
        LoadFolder(folder)
    End Sub

    Private Sub cboDateType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDateType.SelectedIndexChanged
        LoadRangeDates()
    End Sub

    ''' <summary>
    ''' The navigator marks the days that have tasks of the chosen date type; the marks are
    ''' refreshed every few seconds while the panel is open.
    ''' </summary>
    Private Sub LoadRangeDates()
        If GlobalVariables.DBSettings Is Nothing Then Return
        Dim tc As TaskCollection
        Select Case DateRangeType()
            Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.DateRange_Completed
                tc = DB4.Instance.GetCompletedTasks(Date.MinValue, Date.MaxValue)
                _ReminderStorage.Appointments.Mappings.Start = "Completed"
                _ReminderStorage.Appointments.Mappings.End = "Completed"
            Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.DateRange_Created
                tc = DB4.Instance.GetCreatedTasks(Date.MinValue, Date.MaxValue)
                _ReminderStorage.Appointments.Mappings.Start = "Created"
                _ReminderStorage.Appointments.Mappings.End = "Created"
            Case Else
                tc = DB4.Instance.GetDueTasks(Date.MinValue, Date.MaxValue, False)
                _ReminderStorage.Appointments.Mappings.Start = "DueDate"
                _ReminderStorage.Appointments.Mappings.End = "DueDate"
        End Select
        _ReminderStorage.Appointments.Mappings.Subject = "Name"
        _ReminderStorage.Appointments.Mappings.AllDay = "AllDayEvent"
        _ReminderStorage.Appointments.DataSource = tc
        dateNavigator1.Refresh()
    End Sub

    Private Sub tmrCalendarDates_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrCalendarDates.Elapsed
        If Not dockDateRange.Visible OrElse Not GlobalVariables.TasksUpdated Then Return
        ' The marks are read again once per change.
        GlobalVariables.TasksUpdated = False
        LoadRangeDates()
    End Sub

    ''' <summary>
    ''' Shows or hides the Date Range panel; the main window's View > Date Range calls it.
    ''' </summary>
    Public Sub ShowDateRange(ByVal show As Boolean)
        ' The navigator opens on the current month, not on the day its designer saved.
        If show AndAlso Not _DockShown Then _ReminderDates.GoToToday()
        _DockShown = show
        If show Then
            dockDateRange.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
            If cboDateType.SelectedIndex < 0 Then cboDateType.SelectedIndex = 0
            LoadRangeDates()
            tmrCalendarDates.Start()
        Else
            dockDateRange.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
            tmrCalendarDates.Stop()
        End If
    End Sub

    Private Sub dockDateRange_ClosedPanel(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.DockPanelEventArgs) Handles dockDateRange.ClosedPanel
        _DockShown = False
        tmrCalendarDates.Stop()
        RaiseEvent DateRangeDockClosed()
    End Sub

#End Region

#Region " Focus "

    ''' <summary>
    ''' Puts the keyboard into the list (WorkArea.SetTaskFocus).
    ''' </summary>
    Public Sub SetTaskFocus()
        treeList1.Focus()
        If treeList1.FocusedNode Is Nothing AndAlso treeList1.Nodes.Count > 0 Then treeList1.FocusedNode = treeList1.Nodes.FirstNode
    End Sub

    Private Sub TaskTreeList_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        SaveDetails()
        SaveLastTaskSelected()
    End Sub

#End Region

End Class
