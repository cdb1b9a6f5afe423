''' <summary>
''' The centre panel of the main window. It hosts the task list (with its details) and the tab of
''' every plug-in, hands the folder chosen in the folder tree to the list and to the plug-ins, and
''' relays to the main window what happens beside it (folder count, folder panel shown or hidden,
''' date range panel closed).
''' </summary>
Partial Public Class WorkArea
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Events "

    Public Event ProjectCountChanged As ProjectCountChangedEventHandler
    Public Event FoldersHidden()
    Public Event FoldersShown()
    Public Event DateRangeDockClosed As DateRangeDockClosedEventHandler

#End Region

#Region " Variables "

    ''' <summary>
    ''' The main window this panel sits in; Nothing until the panel is placed on it.
    ''' </summary>
    Private _MainForm As MainForm
    ''' <summary>
    ''' The folder last chosen, handed to a plug-in when its tab gets the focus.
    ''' </summary>
    Private _CurrentFolder As IFolder
    ''' <summary>
    ''' Plug-in by its tab page, and the plug-in whose tab was selected last.
    ''' </summary>
    Private _PluginTabs As New Hashtable
    Private _ActivePlugin As QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin
    Private _HandlersAdded As Boolean

#End Region

#Region " Constructor and Dispose "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The main window's designer places the panel without docking it; it fills the centre.
        Me.Dock = DockStyle.Fill
        Me.taskDetails1.TaskTree = Me.taskTreeList1

        If AppDomain.CurrentDomain.FriendlyName.ToUpper <> "DEFAULTDOMAIN" Then
            _HandlersAdded = True
            AddHandler ProjectManager.ProjectChanged, AddressOf ProjectChangedHandler
            AddHandler ProjectManager.PluginProjectChanged, AddressOf PluginProjectChangedHandler
            AddHandler MainForm.PluginsLoaded, AddressOf PluginsLoadedHandler
            AddHandler DataManager.DatabaseChanged, AddressOf DatabaseChangedHandler
        End If
        ' Plug-ins loaded before the panel was made get their tabs now.
        If GlobalVariables.Plugins IsNot Nothing AndAlso GlobalVariables.Plugins.Count > 0 Then LoadPluginTabs(GlobalVariables.Plugins)
    End Sub

    ''' <summary>
    ''' Shared events keep their subscribers, so the handlers go with the panel.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If _HandlersAdded Then
                _HandlersAdded = False
                RemoveHandler ProjectManager.ProjectChanged, AddressOf ProjectChangedHandler
                RemoveHandler ProjectManager.PluginProjectChanged, AddressOf PluginProjectChangedHandler
                RemoveHandler MainForm.PluginsLoaded, AddressOf PluginsLoadedHandler
                RemoveHandler DataManager.DatabaseChanged, AddressOf DatabaseChangedHandler
            End If
            DetachMainForm()
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region " Main window "

    ''' <summary>
    ''' Once the panel sits on the main window, it listens to the folder tree's count, the folder
    ''' panel and the in-place New command there.
    ''' </summary>
    Protected Overrides Sub OnParentChanged(ByVal e As System.EventArgs)
        MyBase.OnParentChanged(e)
        Dim mf As MainForm = TryCast(Me.FindForm, MainForm)
        If mf Is _MainForm Then Return
        DetachMainForm()
        _MainForm = mf
        If _MainForm Is Nothing Then Return
        If _MainForm.projectTree1 IsNot Nothing Then AddHandler _MainForm.projectTree1.ProjectCountChanged, AddressOf ProjectCountChangedHandler
        If _MainForm.dockFolders IsNot Nothing Then AddHandler _MainForm.dockFolders.VisibleChanged, AddressOf FoldersVisibleChangedHandler
        AddHandler _MainForm.NewTaskInplace, AddressOf NewTaskInplaceHandler
    End Sub

    Private Sub DetachMainForm()
        If _MainForm Is Nothing Then Return
        If _MainForm.projectTree1 IsNot Nothing Then RemoveHandler _MainForm.projectTree1.ProjectCountChanged, AddressOf ProjectCountChangedHandler
        If _MainForm.dockFolders IsNot Nothing Then RemoveHandler _MainForm.dockFolders.VisibleChanged, AddressOf FoldersVisibleChangedHandler
        RemoveHandler _MainForm.NewTaskInplace, AddressOf NewTaskInplaceHandler
        _MainForm = Nothing
    End Sub

    Private Sub ProjectCountChangedHandler(ByVal count As Integer)
        RaiseEvent ProjectCountChanged(count)
    End Sub

    Private Sub FoldersVisibleChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        If CType(sender, Control).Visible Then
            RaiseEvent FoldersShown()
        Else
            RaiseEvent FoldersHidden()
        End If
    End Sub

    Private Sub NewTaskInplaceHandler()
        tabWorkArea.SelectedTabPage = tabTasks
        taskTreeList1.NewTaskInplace()
    End Sub

    Private Sub taskTreeList1_DateRangeDockClosed() Handles taskTreeList1.DateRangeDockClosed
        RaiseEvent DateRangeDockClosed()
    End Sub

#End Region

#Region " Public methods "

    ''' <summary>
    ''' Brings the Tasks tab forward and puts the keyboard into the list.
    ''' </summary>
    Public Sub SetTaskFocus()
        tabWorkArea.SelectedTabPage = tabTasks
        taskTreeList1.SetTaskFocus()
    End Sub

    ''' <summary>
    ''' Shows or hides the list's Date Range panel (View > Date Range).
    ''' </summary>
    Public Sub ShowDateRange(ByVal show As Boolean)
        taskTreeList1.ShowDateRange(show)
    End Sub

    ''' <summary>
    ''' Shows or hides one of the list's detail tabs (View > Task Notes ... Task Links); the tabs
    ''' are GlobalVariables.TASK_TAB_Notes, _Description, _Attachments and _Links.
    ''' </summary>
    Public Sub SetDetailTabVisible(ByVal page As DevExpress.XtraTab.XtraTabPage, ByVal visible As Boolean)
        taskTreeList1.SetDetailTabVisible(page, visible)
    End Sub

    Public Function IsDetailTabVisible(ByVal page As DevExpress.XtraTab.XtraTabPage) As Boolean
        Return taskTreeList1.IsDetailTabVisible(page)
    End Function

#End Region

#Region " Folders "

    ''' <summary>
    ''' The folder chosen in the folder tree goes to the list and to every plug-in.
    ''' </summary>
    Private Sub ProjectChangedHandler(ByRef folder As Project)
        SetFolder(folder)
    End Sub

    Public Sub SetFolder(ByVal folder As IFolder)
        _CurrentFolder = folder
        taskTreeList1.LoadFolder(folder)
        For Each plugin As QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin In _PluginTabs.Values
            Try
                plugin.FolderChanged(folder)
            Catch ex As Exception
                ' A failing plug-in must not keep the folder from the others.
                Trace.WriteLine(plugin.TabName & ": " & ex.Message)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' A database closing empties the list and leaves the plug-ins without a folder, so a folder
    ''' of the next database is read afresh; a new one brings its own categories.
    ''' </summary>
    Private Sub DatabaseChangedHandler(ByVal databaseName As String, ByVal isOpen As Boolean)
        If Not isOpen Then
            _CurrentFolder = Nothing
            For Each plugin As QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin In _PluginTabs.Values
                Try
                    plugin.FolderChanged(Nothing)
                Catch ex As Exception
                    Trace.WriteLine(plugin.TabName & ": " & ex.Message)
                End Try
            Next
        End If
        taskTreeList1.DatabaseChanged(isOpen)
    End Sub

#End Region

#Region " Plug-ins "

    Private Sub PluginsLoadedHandler(ByVal plugins As ArrayList)
        LoadPluginTabs(plugins)
    End Sub

    ''' <summary>
    ''' Every plug-in's TabControl goes into a tab of its own, named and pictured by the plug-in.
    ''' </summary>
    Public Sub LoadPluginTabs(ByVal plugins As ArrayList)
        If plugins Is Nothing Then Return
        For Each item As Object In plugins
            Dim plugin As QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin = TryCast(item, QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin)
            If plugin Is Nothing OrElse _PluginTabs.ContainsValue(plugin) Then Continue For
            Dim content As Control = plugin.TabControl
            If content Is Nothing Then Continue For
            Dim page As New DevExpress.XtraTab.XtraTabPage
            page.Text = plugin.TabName
            page.Name = "tab" & plugin.TabName
            page.Image = plugin.TabImage
            content.Dock = DockStyle.Fill
            page.Controls.Add(content)
            tabWorkArea.TabPages.Add(page)
            _PluginTabs(page) = plugin
            If _CurrentFolder IsNot Nothing Then plugin.FolderChanged(_CurrentFolder)
        Next
    End Sub

    ''' <summary>
    ''' A plug-in's item chosen in the system tree brings that plug-in's tab forward; the folder
    ''' itself has reached every plug-in through ProjectChanged just before.
    ''' </summary>
    Private Sub PluginProjectChangedHandler(ByVal plugin As QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin, ByVal folder As QUAVELOR.TaskPilotPlugin.IProjectFolder)
        For Each entry As DictionaryEntry In _PluginTabs
            If entry.Value Is plugin Then
                tabWorkArea.SelectedTabPage = CType(entry.Key, DevExpress.XtraTab.XtraTabPage)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' The plug-in whose tab is left hears TabLostFocus; the one whose tab comes forward hears
    ''' TabHasFocus with the current folder.
    ''' </summary>
    Private Sub tabWorkArea_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabWorkArea.SelectedIndexChanged
        If _ActivePlugin IsNot Nothing Then _ActivePlugin.TabLostFocus()
        _ActivePlugin = Nothing
        Dim page As DevExpress.XtraTab.XtraTabPage = tabWorkArea.SelectedTabPage
        If page Is Nothing OrElse Not _PluginTabs.ContainsKey(page) Then Return
        _ActivePlugin = CType(_PluginTabs(page), QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin)
        _ActivePlugin.TabHasFocus(_CurrentFolder)
    End Sub

#End Region

End Class
