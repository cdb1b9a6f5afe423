' Holds one project's settings as a data-bound business object and decides when they are written
' to the database. Most property setters raise two dirty flags unless LoadingExisting is set. Many
' setters also push an ItemChanged notice into the active workspace's ProjectCollection so bound
' lists redraw. EndEdit and Save write the project through DB4, but skip the write while that
' collection is loading or when AllowSaving is off. Task lists come from TaskManager keyed by this
' project: UpdateTasks routes the list's count and check events back here to be re-raised for the
' collection, and SetEvents hooks each task's PercentChanged to its list.
Imports System.Collections.Generic
Imports QUAVELOR.TaskPilotPlugin
'''<summary>
'''This class is the business object class for a project
'''</summary>
<Serializable()> _
Public Class Project
    Implements IDBitem, System.ComponentModel.IEditableObject, IFolder, ICloneable

    ''' <summary>
    ''' Raised by EndEdit after the DB4 write, with this project as the item.
    ''' </summary>
    Public Event DBItemSaved(ByVal item As IDBitem) Implements IDBitem.DBItemSaved
    ''' <summary>
    ''' Re-raised from the task list's CheckedChanged through CompletedCountChangedHandler;
    ''' ProjectCollection relays it upward.
    ''' </summary>
    Public Event CompletedCountChanged(ByVal item As Project, ByVal count As Integer)
    ''' <summary>
    ''' Raised by the TaskCount setter unless Loading is set, and by TaskCountChangedHandler only
    ''' when the count actually differs.
    ''' </summary>
    Public Event TaskCountChanged(ByVal item As Project, ByVal count As Integer) Implements IFolder.TaskCountChanged

#Region " Methods "

#Region " ParentProject "
    Public Sub RecurringTaskAdded(ByVal oldTask As Task, ByVal newTask As Task)
    End Sub

    ''' <summary>
    ''' Starts uncommitted, so a CancelEdit that comes before EndEdit or any committing setter
    ''' removes the project from the active workspace's collection.
    ''' </summary>
    Public Sub New(ByVal collection As ProjectCollection)
        _UID = System.Guid.NewGuid.ToString()
        committed = False
    End Sub
#End Region
    'Return a null object by default
    Public ReadOnly Property Projects() As ProjectCollection
        Get
            ' Looked up on every access, so the result follows whichever workspace is currently
            ' active; with none active, callers get Nothing.
            If WSManager.Instance().ActiveWorkspace IsNot Nothing Then
                Return WSManager.Instance().ActiveWorkspace.Projects
            Else : Return Nothing
            End If
        End Get
    End Property

    Public Sub New()
        _UID = System.Guid.NewGuid.ToString()
    End Sub

    ''' <summary>
    ''' Raises an ItemChanged notice for this project without touching the dirty flags.
    ''' </summary>
    Public Sub PostChanges()

        OnListChanged()

    End Sub

    ''' <summary>
    ''' Reports this project's position as ItemChanged through ProjectCollection.OnListChanged,
    ''' which also raises CountChanged. If the project is not in that list, IndexOf gives -1 and the
    ''' event carries that index. With no active workspace, nothing is raised.
    ''' </summary>
    Private Sub OnListChanged()
        Dim coll As ProjectCollection = Me.Projects
        If coll IsNot Nothing Then
            Dim index As Integer = coll.IndexOf(Me)
            coll.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, index))
        End If
    End Sub
#End Region '  Methods


#Region "IEditableObject"

    ''' <summary>
    ''' False until EndEdit runs or a setter of UID, ParentUID, CustomImage, DefaultImage or Index
    ''' marks the project as kept; CancelEdit relies on it to drop rows that were never committed.
    ''' </summary>
    Dim committed As Boolean

    Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
    End Sub

    ''' <summary>
    ''' A grid that cancels a fresh AddNew row arrives here with committed False, so the row is
    ''' removed. Once the row is committed, cancelling keeps the project with its current values,
    ''' because BeginEdit keeps no snapshot to restore.
    ''' </summary>
    Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        If committed = False Then
            CType(Projects, IList).Remove(Me)
        End If
    End Sub

    Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        ' Order matters. With no collection, the call returns without committing. During a
        ' collection load, only _Changed is reset. With AllowSaving off, both flags are cleared
        ' and the row is committed without a write. Otherwise the row is committed and written
        ' only if _Changed was set.
        If Projects Is Nothing Then
            Return
        End If

        If Projects.Loading Then
            _Changed = False
            Return
        End If

        If _AllowSaving = False Then
            _Changed = False
            _ChangedSave = False
            committed = True
            Return
        End If
        committed = True

        If _Changed Then
            ' _Changed is cleared before DB4.Save, so if the write throws, the flag is already
            ' False and neither DBItemSaved nor ProjectManager is notified. _ChangedSave, which
            ' Changed reports, is left as it was.
            _Changed = False
            DB4.Instance.Save(Me)
            RaiseEvent DBItemSaved(Me)
            ProjectManager.ProjectSavedHandler(Me)
        End If
    End Sub

    ''' <summary>
    ''' Unlike EndEdit, this writes whenever saving is allowed, whether or not _Changed was set. It
    ''' raises no events and leaves committed and _ChangedSave alone. It reads Projects.Loading
    ''' directly, so it expects an active workspace.
    ''' </summary>
    Public Sub Save() Implements IFolder.Save
        If Projects.Loading Then
            Return
        End If

        If _AllowSaving = False Then
            _Changed = False
            Return
        End If
        _Changed = False
        DB4.Instance.Save(Me)
    End Sub
#End Region

#Region "Properties"

    ''' <summary>
    ''' Both constructors set this to a new GUID string; ProjectCollection uses it as its hashtable
    ''' key at insertion time.
    ''' </summary>
    Protected _UID As String

    Public ReadOnly Property Type() As System.Type Implements IDBitem.Type
        Get
            Return Me.GetType()
        End Get
    End Property


    Public Property UID() As String Implements IDBitem.UID
        Get
            Return _UID
        End Get
        Set(ByVal Value As String)
            ' LoadingExisting only suppresses the dirty flags while fields are filled from
            ' storage; the value is still stored, committed and announced.
            If (Not LoadingExisting) Then
                _Changed = True
                _ChangedSave = True
            End If
            _UID = Value
            committed = True
            OnListChanged()
        End Set
    End Property
    Private _ImageIndex As Integer

    Public Property ImageIndex() As Integer
        Get
            Return _ImageIndex
        End Get
        Set(ByVal Value As Integer)
            ' Marks the project dirty but neither commits it nor raises ItemChanged.
            If (Not LoadingExisting) Then
                _Changed = True
                _ChangedSave = True
            End If
            _ImageIndex = Value
        End Set
    End Property


    Private _ParentUID As String
    Public Property ParentUID() As String
        Get
            Return _ParentUID
        End Get
        Set(ByVal Value As String)
            If (Not LoadingExisting) Then
                _Changed = True
                _ChangedSave = True
            End If
            _ParentUID = Value
            committed = True
            OnListChanged()
        End Set
    End Property
    Private _Name As String

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            ' Unlike most setters, marking dirty here also needs AllowSaving, and the ItemChanged
            ' notice is skipped while saving is off.
            If _AllowSaving AndAlso (Not LoadingExisting) Then
                _Changed = True
                _ChangedSave = True
            End If

            ' Nothing, empty or whitespace-only names are ignored and the old name is kept. For
            ' example, "  " trims to length 0, so _Name is unchanged even though the dirty flags
            ' above were already set.
            If Value IsNot Nothing AndAlso Value <> String.Empty AndAlso Value.Trim.Length <> 0 Then

                _Name = Value
            End If
            If _AllowSaving Then
                OnListChanged()
            End If
        End Set
    End Property


    Private _LoadingExisting As Boolean

    ''' <summary>
    ''' When True, setters store values without setting _Changed or _ChangedSave. It is separate
    ''' from Loading, which only mutes TaskCountChanged.
    ''' </summary>
    Public Property LoadingExisting() As Boolean
        Get
            Return _LoadingExisting
        End Get
        Set(ByVal value As Boolean)
            _LoadingExisting = value
        End Set
    End Property
    Private _TaskCount As Integer
    Public Property TaskCount() As Integer
        Get
            Return _TaskCount
        End Get
        Set(ByVal value As Integer)
            _TaskCount = value
            ' Raises TaskCountChanged on every assignment, even when the value is unchanged,
            ' unless this project's own Loading flag is set.
            If Not Loading Then
                RaiseEvent TaskCountChanged(Me, value)
            End If
        End Set
    End Property


    Private _Loading As Boolean

    Public Property Loading() As Boolean
        Get
            Return _Loading
        End Get
        Set(ByVal value As Boolean)
            _Loading = value
        End Set
    End Property
#End Region


    Public ReadOnly Property ID() As String Implements IFolder.ID
        Get
            Return _UID
        End Get
    End Property


    Public ReadOnly Property Title() As String Implements IFolder.Title
        Get
            Return _Name

        End Get
    End Property

    ''' <summary>
    ''' UpdateTasks hooks this to the task list's CountChanged. Equal counts are ignored, and unlike
    ''' the TaskCount setter, it raises even while Loading is set.
    ''' </summary>
    Public Sub TaskCountChangedHandler(ByVal count As Integer) Implements IFolder.TaskCountChangedHandler
        If _TaskCount = count Then Return
        _TaskCount = count
        RaiseEvent TaskCountChanged(Me, count)

    End Sub


    Private _CustomImage As Image

    Public Property CustomImage() As Image Implements IFolder.CustomImage
        Get
            Return _CustomImage
        End Get
        Set(ByVal Value As Image)
            ' Like UID, this marks the project dirty, commits it and raises ItemChanged;
            ' DefaultImage behaves the same way.
            If (Not LoadingExisting) Then
                _Changed = True
                _ChangedSave = True
            End If
            _CustomImage = Value
            committed = True
            OnListChanged()
        End Set
    End Property

    Private _Image As Image

    Public Property DefaultImage() As Image Implements IFolder.DefaultImage
        Get
            Return _Image
        End Get
        Set(ByVal Value As Image)
            If (Not LoadingExisting) Then
                _Changed = True
                _ChangedSave = True
            End If
            _Image = Value
            committed = True
            OnListChanged()
        End Set
    End Property

    Private _SortOrder As Integer
    Public Property SortOrder() As eProjectSortType Implements IFolder.SortOrder
        Get
            ' Stored as an Integer and cast back to the enum on read.
            Return CType(_SortOrder, eProjectSortType)
        End Get
        Set(ByVal Value As eProjectSortType)
            ' Sets only _ChangedSave, not _Changed, and ignores LoadingExisting. This alone makes
            ' Changed report True but does not make EndEdit write. SortColumn, Priority and IsNew
            ' follow the same pattern.
            _ChangedSave = True
            _SortOrder = Value
        End Set
    End Property

    Private _SortColumn As String
    Public Property SortColumn() As String Implements IFolder.SortColumn
        Get
            Return _SortColumn
        End Get
        Set(ByVal Value As String)
            _ChangedSave = True
            _SortColumn = Value
        End Set
    End Property

    Protected _SpecialFoldterType As Integer

    ''' <summary>
    ''' Any non-zero value makes Tasks return Nothing.
    ''' </summary>
    Public Property SpecialFoldterType() As eSpecialFolderType Implements IFolder.SpecialFoldterType
        Get
            Return CType(_SpecialFoldterType, eSpecialFolderType)
        End Get
        Set(ByVal Value As eSpecialFolderType)
            _SpecialFoldterType = Value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to True. When False, EndEdit and Save clear the dirty state without writing, and
    ''' Name neither marks dirty nor notifies.
    ''' </summary>
    Protected _AllowSaving As Boolean = True
    Public Property AllowSaving() As Boolean
        Get
            Return _AllowSaving
        End Get
        Set(ByVal Value As Boolean)
            _AllowSaving = Value
        End Set
    End Property
    Private _Priority As Integer

    Public Property Priority() As Integer
        Get
            Return _Priority
        End Get
        Set(ByVal value As Integer)
            _ChangedSave = True
            _Priority = value
        End Set
    End Property


    Private _ForeColorvalue As Integer

    Public Property ForeColorValue() As Integer
        Get
            Return _ForeColorvalue
        End Get
        Set(ByVal Value As Integer)
            If (Not LoadingExisting) Then
                _Changed = True
                _ChangedSave = True
            End If
            ' Also raises ItemChanged, but does not commit the project.
            _ForeColorvalue = Value
            OnListChanged()
        End Set
    End Property
    ''' <summary>
    ''' Stores the colour as its ARGB integer, with 0 standing for Color.Empty. Color.Red is stored
    ''' as -65536 and reads back as Red, while Color.FromArgb(0) is stored as 0 and reads back as
    ''' Color.Empty.
    ''' </summary>
    Public Property ForeColor() As Color
        Get
            If _ForeColorvalue = 0 Then
                Return System.Drawing.Color.Empty
            End If
            Return Color.FromArgb(_ForeColorvalue)
        End Get
        Set(ByVal value As Color)
            If value.Equals(Color.Empty) Then
                ForeColorValue = 0
            Else
                ForeColorValue = value.ToArgb()

            End If
        End Set
    End Property
    Private _Bold As Boolean

    Public Property Bold() As Boolean
        Get
            Return _Bold
        End Get
        Set(ByVal Value As Boolean)
            ' Marks dirty only when the value actually differs, yet raises ItemChanged on every
            ' assignment; Italic works the same way.
            If (Not LoadingExisting AndAlso Value <> _Bold) Then
                _Changed = True
                _ChangedSave = True
            End If
            _Bold = Value
            OnListChanged()
        End Set
    End Property

    Private _Italic As Boolean

    Public Property Italic() As Boolean
        Get
            Return _Italic
        End Get
        Set(ByVal Value As Boolean)
            If (Not LoadingExisting AndAlso Value <> _Italic) Then
                _Changed = True
                _ChangedSave = True
            End If
            _Italic = Value
            OnListChanged()
        End Set
    End Property


    Private _Index As Integer

    Public Property Index() As Integer
        Get
            Return _Index
        End Get
        Set(ByVal Value As Integer)
            If (Not LoadingExisting) Then
                _Changed = True
                _ChangedSave = True
            End If
            _Index = Value
            committed = True
            OnListChanged()
        End Set
    End Property

    Private _EndDate As Date
    ''' <summary>
    ''' The date setters mark the project dirty but neither commit it nor raise ItemChanged.
    ''' </summary>
    Public Property EndDate() As Date Implements IFolder.EndDate
        Get
            Return _EndDate
        End Get
        Set(ByVal Value As Date)
            If (Not LoadingExisting) Then
                _Changed = True
                _ChangedSave = True
            End If
            _EndDate = Value
        End Set
    End Property


    Private _StartDate As Date
    Public Property StartDate() As Date Implements IFolder.StartDate
        Get
            Return _StartDate
        End Get
        Set(ByVal Value As Date)
            If (Not LoadingExisting) Then
                _Changed = True
                _ChangedSave = True
            End If
            _StartDate = Value
        End Set
    End Property

    Private _ISNew As Boolean
    Public Property IsNew() As Boolean Implements IDBitem.IsNew, IFolder.IsNew
        Get
            Return _ISNew
        End Get
        Set(ByVal Value As Boolean)
            ' AddNew sets this, which also makes Changed report True for a fresh row.
            _ChangedSave = True
            _ISNew = Value
        End Set
    End Property

    Private _FullPath As String
    Public Property FullPath() As String Implements IFolder.FullPath
        Get
            Return _FullPath
        End Get
        Set(ByVal Value As String)
            _FullPath = Value
        End Set
    End Property


    ''' <summary>
    ''' UpdateTasks hooks this to the task list's CheckedChanged; it relays every count, repeats
    ''' included.
    ''' </summary>
    Public Sub CompletedCountChangedHandler(ByVal count As Integer)

        RaiseEvent CompletedCountChanged(Me, count)
    End Sub

    Public ReadOnly Property ChildTasks() As TaskCollection Implements IFolder.ChildTasks
        Get
            ' Builds a fresh collection, keeping Loading True while filling it. This project's own
            ' tasks go in first, then, depth first, the tasks of every project whose ParentUID
            ' chain leads here. Each level rescans the whole workspace list, and the ParentUID
            ' links must not form a cycle, or the recursion never ends.
            Dim col As New TaskCollection()
            col.Loading = True
            col.Add(Me.Tasks)

            For Each prj As Project In WSManager.Instance().ActiveWorkspace.Projects
                If prj.ParentUID IsNot Nothing AndAlso prj.ParentUID.Equals(UID) Then
                    col.Add(prj.Tasks)
                    GetChildTasks(col, prj)
                End If
            Next
            col.Loading = False
            Return col
        End Get
    End Property

    ''' <summary>
    ''' Adds the tasks of each direct child of prj, then recurses into that child. For parent A with
    ''' child B and grandchild C, ChildTasks yields A's tasks, then B's, then C's.
    ''' </summary>
    Private Sub GetChildTasks(ByRef col As TaskCollection, ByVal prj As Project)
        Dim temp As Project
        For Each temp In WSManager.Instance().ActiveWorkspace.Projects
            If temp.ParentUID IsNot Nothing AndAlso temp.ParentUID.Equals(prj.UID) Then
                col.Add(temp.Tasks)
                GetChildTasks(col, temp)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Asks TaskManager for this project's list without the special-folder check that Tasks
    ''' applies; QuickTasks exposes this result.
    ''' </summary>
    Private ReadOnly Property GetTasks() As TaskCollection
        Get
            Return TaskManager.Instance.GetProjectTasks(Me)
        End Get
    End Property

    Public ReadOnly Property QuickTasks() As TaskCollection
        Get
            Return GetTasks
        End Get
    End Property

    ''' <summary>
    ''' Empties the list first, then drops TaskManager's entry for this UID.
    ''' </summary>
    Public Sub ClearTasks()
        GetTasks.Clear()
        TaskManager.Instance().RemoveTaskCollection(UID)
    End Sub

    Public ReadOnly Property Tasks() As TaskCollection Implements IFolder.Tasks
        Get
            ' The enum is read as a Boolean here, so any non-zero special folder type gives
            ' Nothing; only type 0 gets a task list.
            If Me.SpecialFoldterType Then
                Return Nothing
            End If
            Return TaskManager.Instance.GetProjectTasks(Me)
        End Get
    End Property

    ''' <summary>
    ''' Stamps the list with this UID and resolves each task's category name to a category UID where
    ''' the global category list knows the name. Then it hooks the list's check and count events.
    ''' </summary>
    Private Sub UpdateTasks()
        Dim col As TaskCollection = Tasks
        col.ProjectUID = UID


        For Each tsk As Task In col
            If tsk.Category IsNot Nothing Then
                ' This local UID shadows the property inside the loop; a Nothing result keeps the
                ' task's existing CategoryUID.
                Dim UID As String = GlobalVariables.DBSettings.GetCats(eCategoryType.Category).FindCategoryUID(tsk.Category)

                If UID IsNot Nothing Then
                    tsk.CategoryUID = UID
                End If
            End If
        Next

        ' Removing before adding keeps exactly one subscription however often this runs, since
        ' RemoveHandler does nothing when the handler is absent.
        RemoveHandler col.CheckedChanged, AddressOf CompletedCountChangedHandler
        AddHandler col.CheckedChanged, AddressOf CompletedCountChangedHandler

        RemoveHandler col.CountChanged, AddressOf TaskCountChangedHandler
        AddHandler col.CountChanged, AddressOf TaskCountChangedHandler
    End Sub

    ''' <summary>
    ''' Walks the list from the end, re-hooking each task's PercentChanged to the list. The first
    ''' null slot met sets Changed and ends the pass. UpdateTasks then runs, and a second pass
    ''' re-hooks every non-null task. With three tasks and slot 1 empty, pass one hooks slot 2 and
    ''' stops; pass two re-hooks 2, skips 1 and hooks 0. Exceptions for a single task are swallowed,
    ''' so the walk goes on.
    ''' </summary>
    Public Sub SetEvents()
        Dim tc As TaskCollection = Tasks

        If tc Is Nothing Then Return
        Dim r As Boolean
        For i As Integer = tc.Count - 1 To 0 Step -1
            Try
                If tc(i) Is Nothing Then
                    r = True
                    Changed = True
                    Exit For
                End If
                RemoveHandler Tasks(i).PercentChanged, AddressOf tc.PercentChangedHandler
                AddHandler Tasks(i).PercentChanged, AddressOf tc.PercentChangedHandler
            Catch ex As Exception

            End Try
        Next

        If r Then
            r = False
            UpdateTasks()

            For i As Integer = tc.Count - 1 To 0 Step -1
                Try
                    If tc(i) Is Nothing Then
                        r = True
                        Changed = True

                        Continue For
                    End If
                    RemoveHandler Tasks(i).PercentChanged, AddressOf tc.PercentChangedHandler
                    AddHandler Tasks(i).PercentChanged, AddressOf tc.PercentChangedHandler
                Catch ex As Exception

                End Try
            Next
        End If
    End Sub


    Private _WorkspaceUID As String

    Public Property WorkspaceUID() As String
        Get
            Return _WorkspaceUID
        End Get
        Set(ByVal Value As String)
            _WorkspaceUID = Value
        End Set
    End Property


    Private _Changed As Boolean
    Private _ChangedSave As Boolean
    ''' <summary>
    ''' Reads and writes only _ChangedSave. _Changed, which decides whether EndEdit writes, is
    ''' private and is set only by the property setters above.
    ''' </summary>
    Public Property Changed() As Boolean Implements IDBitem.Changed
        Get
            Return _ChangedSave
        End Get
        Set(ByVal Value As Boolean)
            _ChangedSave = Value
        End Set
    End Property

    Private _LastTaskSelected As String


    Public Property LastTaskSelected() As String Implements IFolder.LastTaskSelected
        Get
            Return _LastTaskSelected
        End Get
        Set(ByVal Value As String)
            _LastTaskSelected = Value
        End Set
    End Property

    Private _ColumnLayout As Boolean
    Public Property HasColumnLayout() As Boolean Implements IFolder.HasColumnLayout
        Get
            Return _ColumnLayout
        End Get
        Set(ByVal Value As Boolean)
            _ColumnLayout = Value
        End Set
    End Property


    Public Function ColumnPrefs(ByVal controlName As String) As ColumnPrefCollection Implements IFolder.ColumnPrefs
        ' Fetched from ProjectManager on every call, keyed by this UID and the control name.
        Return ProjectManager.Instance().GetColumnPrefs(Me.UID, controlName)
    End Function

    Private _ColumnPrefsInherited As Boolean
    Public Property ColumnPrefsInherited() As Boolean
        Get
            Return _ColumnPrefsInherited
        End Get
        Set(ByVal Value As Boolean)
            _ColumnPrefsInherited = Value
        End Set
    End Property


    Private _Deleted As Boolean

    Public Property Deleted() As Boolean Implements IDBitem.Deleted
        Get
            Return _Deleted
        End Get
        Set(ByVal Value As Boolean)
            _Deleted = Value
        End Set
    End Property


    Private _LastAccessed As DateTime
    Public Property LastAccessed() As DateTime Implements IFolder.LastAccessed
        Get
            Return _LastAccessed
        End Get
        Set(ByVal Value As DateTime)
            _LastAccessed = Value
        End Set
    End Property
    Private _IsFavorite As Boolean
    Public Property IsFavorite() As Boolean Implements IFolder.IsFavorite
        Get
            Return _IsFavorite
        End Get
        Set(ByVal Value As Boolean)
            _IsFavorite = Value
        End Set
    End Property

#Region "ICloneable"

    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' Shallow copy: the clone keeps this UID and shares the same Image objects and other
        ' references with the original.
        Return Me.MemberwiseClone
    End Function

#End Region
End Class
