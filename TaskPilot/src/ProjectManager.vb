' Holds the one shared manager that tracks the project being viewed, builds a project's breadcrumb
' path, caches per-project column layouts, deletes projects with their data and relays folder
' notifications. Column preferences load once from DB4 into a full list. GetColumnPrefs then files
' each project/control pair's subset in a hashtable, keyed by the two UIDs joined together.
' AddColumnPref and the RemoveColumnPrefs overloads keep the cache and the database in step. The
' events are Shared, so subscribers attach to the class, while callers reach the raising methods
' through Instance; those methods update the current project before raising.
Imports DevExpress.XtraPrinting
Imports QUAVELOR.TaskPilotPlugin
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Microsoft.Win32
Imports TaskPilot.GlobalVariables

Public Class ProjectManager
    'current project being viewed
    Private _Current As Project
    'current projects in database
    Private _Projects As ProjectCollection
    Private _CurrentProjectUID As String

    Private _ColumnPrefs As ColumnPrefCollection
    ''' <summary>
    ''' Cache of column preferences: the key is projectUID &amp; controlUID joined with no
    ''' separator, and the value is that pair's ColumnPrefCollection; entries are created only by
    ''' GetColumnPrefs.
    ''' </summary>
    Private _ColPrefsHash As Hashtable = New Hashtable()

    Private Shared _ProjectManager As ProjectManager

    Private _ConfirmDelete As Boolean

    Public Shared Event ProjectChanged(ByRef folder As Project)
    Public Shared Event FindFolder(ByVal projectUID As String)
    Public Shared Event ProjectSaved(ByVal item As Project)
    Public Shared Event BulkAddFolders(ByVal folders() As String, ByVal parentFolder As Project)
    Public Shared Event ProjectCountRecomputed()
    Public Shared Event SetProjectFolderFocus(ByVal folderUID As String)
    Public Shared Event PluginProjectChanged(ByVal plugin As ITaskPilotPlugin, ByVal folder As IProjectFolder)
    Public Shared Event BeforeSwitchingFolders()

    ''' <summary>
    ''' Creates the single instance on the first call and reads ConfirmDelete from the
    ''' ASK_BEFORE_DELETE_FOLDER setting, passing True as the default; later calls return the same
    ''' object.
    ''' </summary>
    Public Shared Function Instance() As ProjectManager
        If _ProjectManager Is Nothing Then
            _ProjectManager = New ProjectManager
            _ProjectManager.ConfirmDelete = applicationSettings.DefaultItem("ASK_BEFORE_DELETE_FOLDER", True)
        End If

        Return _ProjectManager
    End Function

    Private Sub New()
        'private constructor for singleton pattern
    End Sub

    Public Sub SetProjectFolderFocusHandler(ByVal folderUID As String)
        RaiseEvent SetProjectFolderFocus(folderUID)
    End Sub
    Public Shared Sub ProjectSavedHandler(ByVal item As Project)
        RaiseEvent ProjectSaved(item)
    End Sub

    ''' <summary>
    ''' Climbs from the given project through ParentUID until a project has no parent, prepending
    ''' each name, so the root comes first; a project "Q3" under "Sales" under "Work" gives "Work
    ''' &gt; Sales &gt; Q3".
    ''' </summary>
    Public Function GetFullPath(ByVal projectUID As String) As String
        'retrieve folder set from db to search from
        Dim Projects As ProjectCollection = WSManager.Instance.ActiveWorkspace.Projects
        Dim strFullPath As String
        Dim proj As Project
        'loop thru all folders until parent is nothing
        Do
            ' The separator goes in front only once some text exists, so the path never starts or
            ' ends with " > ".
            If Not strFullPath Is Nothing AndAlso strFullPath.Length <> 0 Then
                strFullPath = " > " & strFullPath
            End If

            proj = Projects.GetProject(projectUID)
            strFullPath = proj.Name & strFullPath

            If proj.ParentUID Is Nothing Then
                Exit Do
            Else
                projectUID = proj.ParentUID
            End If
        Loop
        Return strFullPath
    End Function

    ''' <summary>
    ''' First deletes every cached entry whose key contains the UID anywhere, then deletes the
    ''' project's prefs that were never cached; any exception is swallowed, so a failure partway
    ''' leaves the rest undeleted.
    ''' </summary>
    Public Sub RemoveColumnPrefs(ByVal projectUID As String)
        Dim strProjectUID As String
        strProjectUID = projectUID
        Try
            Dim strList As New System.Collections.ArrayList()
            Dim strPref As String
            For Each strPref In _ColPrefsHash.Keys
                If strPref.IndexOf(strProjectUID) > -1 Then
                    strList.Add(strPref)
                End If
            Next

            Dim strItem As String
            For Each strItem In strList
                'found prefs to delete
                Me.DeleteColumnPrefs(_ColPrefsHash(strItem))
                _ColPrefsHash.Remove(strItem)
            Next

            ' Prefs never loaded through GetColumnPrefs are not cached, so they are found in the
            ' full list.
            If _ColumnPrefs Is Nothing Then
                _ColumnPrefs = DB4.Instance.GetColumnPrefs()
            End If
            Dim uncached As New System.Collections.ArrayList()
            Dim colPref As ColumnPref
            For Each colPref In _ColumnPrefs
                ' Skips prefs whose key was already handled from the cache, so no pref is deleted
                ' twice; a pref for this project and a control whose pair was never loaded is
                ' deleted here.
                If colPref.ProjectUID = strProjectUID AndAlso Not strList.Contains(colPref.ProjectUID & colPref.ControlUID) Then
                    uncached.Add(colPref)
                End If
            Next
            For Each colPref In uncached
                DB4.Instance.Delete(colPref)
            Next

            ' The next GetColumnPrefs reloads the list without the deleted prefs.
            Me.ResetColumnPrefsCollection()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DeleteColumnPrefs(ByVal col As ColumnPrefCollection)
        If Not col Is Nothing AndAlso col.Count <> 0 Then
            Dim colPref As ColumnPref
            For Each colPref In col
                DB4.Instance.Delete(colPref)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only touches the cache: if this pair was never loaded through GetColumnPrefs, nothing is
    ''' deleted.
    ''' </summary>
    Public Sub RemoveColumnPrefs(ByVal projectUID As String, ByVal controlUID As String)
        Dim strKeyToDel As String

        strKeyToDel = projectUID & controlUID
        Try
            If _ColPrefsHash.ContainsKey(strKeyToDel) Then
                DeleteColumnPrefs(_ColPrefsHash(strKeyToDel))
                _ColPrefsHash.Remove(strKeyToDel)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Expects GetColumnPrefs to have run for the same project and control, because it reads that
    ''' cache entry and the full list; adding to both makes the pref visible without a reload before
    ''' saving it.
    ''' </summary>
    Public Sub AddColumnPref(ByVal colPref As ColumnPref)
        Dim strKey As String
        Dim ColPrefs As ColumnPrefCollection

        strKey = colPref.ProjectUID & colPref.ControlUID
        ColPrefs = _ColPrefsHash(strKey)
        ColPrefs.Add(colPref)
        _ColumnPrefs.Add(colPref)
        DB4.Instance.Save(colPref)
    End Sub

    ''' <summary>
    ''' Drops only the full list, so the next GetColumnPrefs reloads it from DB4; subsets already in
    ''' the hashtable stay cached.
    ''' </summary>
    Public Sub ResetColumnPrefsCollection()
        If Not _ColumnPrefs Is Nothing Then
            _ColumnPrefs.Clear()
        End If
        _ColumnPrefs = Nothing
    End Sub

    ''' <summary>
    ''' The first call for a pair filters the full list and caches the result, even an empty one;
    ''' later calls return that same collection object, so changes to it show up in the cache.
    ''' </summary>
    Public Function GetColumnPrefs(ByVal projectUID As String, ByVal controlUID As String) As ColumnPrefCollection
        If _ColumnPrefs Is Nothing Then
            _ColumnPrefs = DB4.Instance.GetColumnPrefs()
        End If
        Dim colPrefs As ColumnPrefCollection = New ColumnPrefCollection()
        Dim strKey As String

        strKey = projectUID & controlUID
        If Not _ColPrefsHash.ContainsKey(strKey) Then
            Dim colPref As ColumnPref
            For Each colPref In _ColumnPrefs
                If colPref.ProjectUID = projectUID AndAlso colPref.ControlUID = controlUID Then
                    colPrefs.Add(colPref)
                End If
            Next

            _ColPrefsHash.Add(strKey, colPrefs)
        Else
            colPrefs = CType(_ColPrefsHash(strKey), ColumnPrefCollection)
        End If
        Return colPrefs
    End Function

    ''' <summary>
    ''' Returns Nothing when the active workspace has no project with this UID.
    ''' </summary>
    Public Function GetProjectTasks(ByVal projectUID As String) As TaskCollection
        Dim prj As Project
        Dim colTasks As TaskCollection

        prj = WSManager.Instance.ActiveWorkspace.Projects.GetProject(projectUID)
        If Not prj Is Nothing Then
            Return prj.Tasks
        End If

        Return colTasks
    End Function

    ''' <summary>
    ''' folders stays Nothing when the dialog is cancelled, so no event is raised; choosing root
    ''' passes Nothing as the parent instead of currentFolder.
    ''' </summary>
    Public Sub BulkAdd(ByVal currentFolder As Project)
        Dim dlg As New BulkAddFolders()
        Dim folders() As String
        Dim isRoot As Boolean

        dlg.SetFolder(currentFolder)
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            folders = dlg.Folders
            isRoot = dlg.IsRootFolder
        End If

        dlg.Close()
        dlg.Dispose()
        If Not folders Is Nothing AndAlso folders.Length > 0 Then
            If isRoot Then
                RaiseEvent BulkAddFolders(folders, Nothing)
            Else
                RaiseEvent BulkAddFolders(folders, currentFolder)
            End If
        End If
    End Sub

    'property that has a 1:1 mapping to the current project in db 
    'and the project that is currently in the inspector
    Public Property CurrentProject() As Project
        Get
            Return _Current
        End Get
        Set(ByVal Value As Project)
            _Current = Value
        End Set
    End Property

    Public Sub BeforeSwitchingFoldersHandler()
        RaiseEvent BeforeSwitchingFolders()
    End Sub
    Public Shared Sub FindProject(ByVal projectUID As String)
        RaiseEvent FindFolder(projectUID)
    End Sub
    ''' <summary>
    ''' Stores the project and its UID before raising, so handlers that read CurrentProject already
    ''' see the new folder; Nothing clears both.
    ''' </summary>
    Public Sub PluginFolderChangedHandler(ByVal plugin As ITaskPilotPlugin, ByVal project As Project)
        _Current = project
        If Not project Is Nothing Then
            _CurrentProjectUID = project.UID
        Else
            _CurrentProjectUID = Nothing
        End If
        RaiseEvent PluginProjectChanged(plugin, project)
    End Sub
    ''' <summary>
    ''' Same order as the plug-in handler: the current project is updated first, then ProjectChanged
    ''' is raised.
    ''' </summary>
    Public Sub ProjectChangedHandler(ByVal Project As Project)
        _Current = Project
        If Not project Is Nothing Then
            _CurrentProjectUID = Project.UID
        Else
            _CurrentProjectUID = Nothing
        End If
        RaiseEvent ProjectChanged(Project)
    End Sub

    ''' <summary>
    ''' Removes dependent data first (column prefs, then tasks, then links under the project) and
    ''' the project record last.
    ''' </summary>
    Public Sub Delete(ByVal prj As Project)
        'remove all saved column prefs
        Me.RemoveColumnPrefs(prj.UID)

        'delete all related tasks
        TaskMGR.DeleteTasksByProjectUID(prj.UID)

        'delete all links
        DB4.Instance.DeleteLinksByParentUID(prj.UID)

        'delete the project
        DB4.Instance.Delete(prj)
    End Sub

    Public Property ConfirmDelete() As Boolean
        Get
            Return _ConfirmDelete
        End Get
        Set(ByVal Value As Boolean)
            _ConfirmDelete = Value
        End Set
    End Property

End Class
