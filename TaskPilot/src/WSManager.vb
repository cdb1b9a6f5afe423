''' <summary>
''' Holds the workspace of the open database: what the folder tree, the task lists and the date
''' views read their folders and tasks from. The workspace is dropped whenever a database is opened,
''' closed or synchronised, and loaded again on its first use while a database is open.
''' </summary>
Public Class WSManager

    Private Shared _WSManager As WSManager

    ''' <summary>
    ''' The workspace of the database file named in _FileName; Nothing until it is first asked for.
    ''' </summary>
    Private _ActiveWorkspace As Workspace
    Private _FileName As String
    ''' <summary>
    ''' The file of the database last reported closed. DB4 closes it only after the close has been
    ''' announced, so until another file is open no workspace is loaded from it again.
    ''' </summary>
    Private _ClosedFileName As String

#Region " Singleton "

    ''' <summary>
    ''' Creates the single shared instance on first call. TaskManager's constructor calls this, and
    ''' the module GlobalVariables makes the TaskManager before any window, so this manager hears of
    ''' a database change before the trees and lists that read the workspace do.
    ''' </summary>
    Public Shared Function Instance() As WSManager
        If _WSManager Is Nothing Then
            _WSManager = New WSManager
        End If

        Return _WSManager
    End Function

    Private Sub New()
        'private constructor for singleton pattern
        AddHandler DataManager.DatabaseChanged, AddressOf DatabaseChangedHandler
        AddHandler DataManager.DatabaseClosed, AddressOf DatabaseClosedHandler
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' The in-memory model of the open database, loaded through DB4 on first use; Nothing while no
    ''' database is open, and from the moment a close is announced. A workspace made for another
    ''' file than the one DB4 has open is replaced, so a reader never gets the folders of the
    ''' previous database.
    ''' </summary>
    Public ReadOnly Property ActiveWorkspace() As Workspace
        Get
            If DB4.Instance.Closed Then
                Return _ActiveWorkspace
            End If

            If (_ActiveWorkspace Is Nothing OrElse _FileName <> DB4.Instance.FileName) _
            AndAlso DB4.Instance.FileName <> _ClosedFileName Then
                LoadWorkspace()
            End If

            Return _ActiveWorkspace
        End Get
    End Property

#End Region

#Region " Database events "

    ''' <summary>
    ''' Opening, creating, synchronising or restoring a database raises DatabaseChanged with
    ''' IsOpen True; the objects DB4 hands out then belong to a new container, so the workspace is
    ''' loaded again. A close (IsOpen False) leaves no workspace.
    ''' </summary>
    Private Sub DatabaseChangedHandler(ByVal databaseName As String, ByVal IsOpen As Boolean)
        ResetWorkspace()
        If IsOpen AndAlso Not DB4.Instance.Closed Then
            LoadWorkspace()
        Else
            _ClosedFileName = DB4.Instance.FileName
        End If
    End Sub

    Private Sub DatabaseClosedHandler()
        ResetWorkspace()
        _ClosedFileName = DB4.Instance.FileName
    End Sub

    Private Sub LoadWorkspace()
        Dim ws As New Workspace
        ws.Load()
        _ActiveWorkspace = ws
        _FileName = DB4.Instance.FileName
        _ClosedFileName = Nothing
    End Sub

    Private Sub ResetWorkspace()
        _ActiveWorkspace = Nothing
        _FileName = Nothing
    End Sub

#End Region

End Class

''' <summary>
''' The in-memory model of one open database: its folders, the Master List (the tasks of no folder)
''' and, through TaskManager.GetProjectTasks, each folder's tasks. Everything is read through DB4's
''' own queries; the object container hands out one object per stored record, so a task read here
''' is the same object the lists and the views edit.
''' </summary>
<Serializable()> _
Public Class Workspace

    Private _UID As String

    ''' <summary>
    ''' The folders and the Master List are caches of the open container, not part of a stored
    ''' workspace.
    ''' </summary>
    <NonSerialized()> _
    Private _Projects As ProjectCollection
    <NonSerialized()> _
    Private _UnassignedTasks As TaskCollection

    Public Sub New()
        _UID = System.Guid.NewGuid.ToString()
    End Sub

#Region " Loading "

    ''' <summary>
    ''' Reads every folder of the database (search folders stay out, DB4 leaves them out). The
    ''' workspace takes the database's own ID when its settings are loaded, so it names the file it
    ''' models.
    ''' </summary>
    Public Sub Load()
        If GlobalVariables.DBSettings IsNot Nothing Then
            _UID = GlobalVariables.DBSettings.DatabaseID
        End If
        _Projects = DB4.Instance.GetAllProjects()
        _UnassignedTasks = Nothing
    End Sub

#End Region

#Region " Properties "

    Public Property UID() As String
        Get
            Return _UID
        End Get
        Set(ByVal Value As String)
            _UID = Value
        End Set
    End Property

    Public ReadOnly Property Projects() As ProjectCollection
        Get
            If _Projects Is Nothing Then
                _Projects = New ProjectCollection
            End If
            Return _Projects
        End Get
    End Property

    ''' <summary>
    ''' The Master List: the tasks that belong to no folder, stored with no folder UID or with
    ''' UNASSIGNED_KEY. The list has no ProjectUID, so a task added to it (TaskCollection.AddNew)
    ''' stays without a folder. Read from the database once and then kept.
    ''' </summary>
    Public ReadOnly Property UnassignedTasks() As TaskCollection
        Get
            If _UnassignedTasks Is Nothing Then
                Dim col As New TaskCollection
                col.Loading = True
                Dim all As TaskCollection = DB4.Instance.GetAllTasks()
                If all IsNot Nothing Then
                    For Each t As Task In all
                        If t.FolderUID Is Nothing OrElse t.FolderUID.Length = 0 OrElse t.FolderUID = GlobalVariables.UNASSIGNED_KEY Then
                            col.AddExisting(t)
                        End If
                    Next
                End If
                col.Loading = False
                _UnassignedTasks = col
            End If
            Return _UnassignedTasks
        End Get
    End Property

    ''' <summary>
    ''' Every task of the workspace, in a new list: each folder's tasks, then the Master List. The
    ''' list is a snapshot for reading (the date views and searches of DB4 walk it); adding to it
    ''' or removing from it changes no folder.
    ''' </summary>
    Public Function Tasks() As TaskCollection
        Dim col As New TaskCollection
        col.Loading = True
        For Each prj As Project In Projects
            ' Special folders are views, not stores of tasks.
            If prj.SpecialFoldterType = QUAVELOR.TaskPilotPlugin.eSpecialFolderType.None Then
                Dim tc As TaskCollection = TaskManager.Instance.GetProjectTasks(prj)
                If tc IsNot Nothing Then col.Add(tc)
            End If
        Next
        col.Add(UnassignedTasks)
        col.Loading = False
        Return col
    End Function

#End Region

#Region " Child tasks "

    ''' <summary>
    ''' The subtasks of a task: the tasks of its list (its folder's, or the Master List) whose
    ''' ParentUID is the task's UID. With recursive True each subtask is followed by its own
    ''' subtasks, depth first, so the whole branch below the task comes back.
    ''' </summary>
    Public Function GetChildTasks(ByVal item As Task, ByVal recursive As Boolean) As TaskCollection
        Dim col As New TaskCollection
        ' Loading keeps the new list from averaging percentages while it is filled.
        col.Loading = True
        Dim source As TaskCollection = TaskManager.Instance.GetTaskCollection(item)
        If source IsNot Nothing Then
            AddChildTasks(col, source, item, recursive)
        End If
        col.Loading = False
        Return col
    End Function

    ''' <summary>
    ''' A task already in the result is not followed again, so ParentUID links that form a loop
    ''' cannot make the walk endless.
    ''' </summary>
    Private Sub AddChildTasks(ByVal col As TaskCollection, ByVal source As TaskCollection, ByVal parent As Task, ByVal recursive As Boolean)
        For Each t As Task In source
            If t.ParentUID IsNot Nothing AndAlso t.ParentUID = parent.UID AndAlso col.IndexOf(t) < 0 Then
                col.AddExisting(t)
                If recursive Then
                    AddChildTasks(col, source, t, True)
                End If
            End If
        Next
    End Sub

#End Region

End Class
