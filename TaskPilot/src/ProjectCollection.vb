' Keeps the workspace's projects in a bindable list plus a UID-keyed hashtable, which the
' CollectionBase insert and remove hooks keep in step. Each added project has its TaskCountChanged
' and CompletedCountChanged hooked, so the collection re-raises them with the project attached.
' Inserts, removals and project edits all arrive as ListChanged, each preceded by CountChanged
' with the current count. IBindingList sorting, searching and indexing are not offered. Two
' comparers order folders either by last access, newest first, or by title.
#Region " Option Statements "

Option Explicit On 
Option Strict On

#End Region

#Region " Imports "

Imports System
Imports System.Collections
Imports System.ComponentModel

#End Region

#Region " ProjectCollection "

#Region " Class "

''' <summary>
''' This class holds a typesafe collection of Project objects.
''' </summary>
Public Class ProjectCollection
    Inherits System.Collections.CollectionBase
    Implements System.ComponentModel.IBindingList
    Implements TaskPilot.IClipboardItem

#Region " Events "

    Public Event ListChanged As System.ComponentModel.ListChangedEventHandler Implements System.ComponentModel.IBindingList.ListChanged

    Public Event CompletedCountChanged(ByVal item As Project, ByVal count As Integer)

    Public Event CountChanged(ByVal count As Integer)

    Public Event TaskCountChanged(ByVal item As Project, ByVal count As Integer)

#End Region

#Region " Methods "


    ''' <summary>
    ''' Keyed by each project's UID as it stood when inserted. OnInsertComplete fills it and
    ''' OnRemoveComplete clears it, so GetProject and Find avoid scanning the list.
    ''' </summary>
    Private _Projects As New Hashtable

    ''' <summary>
    ''' Removing before adding keeps one subscription if the same project is added again. List.Add
    ''' then triggers OnInsertComplete, which indexes the UID and raises CountChanged and
    ''' ListChanged.
    ''' </summary>
    Public Sub Add(ByVal _record As Project)

        RemoveHandler _record.TaskCountChanged, AddressOf Me.TaskCountChangedHandler
        AddHandler _record.TaskCountChanged, AddressOf Me.TaskCountChangedHandler

        RemoveHandler _record.CompletedCountChanged, AddressOf Me.CompletedCountChangedHandler
        AddHandler _record.CompletedCountChanged, AddressOf Me.CompletedCountChangedHandler

        Me.List.Add(_record)
    End Sub
    ''' <summary>
    ''' Returns Nothing for an unknown UID; a Nothing key makes Hashtable throw
    ''' ArgumentNullException. Find behaves identically.
    ''' </summary>
    Public Function GetProject(ByVal key As String) As Project
        Return CType(_Projects(key), Project)
    End Function
    ''' <summary>
    ''' Returns -1 when the UID is not indexed; otherwise returns that project's position in the
    ''' list.
    ''' </summary>
    Public Function GetProjectIndex(ByVal key As String) As Integer
        If _Projects.ContainsKey(key) Then
            Dim p As Project = CType(_Projects(key), Project)
            Return Me.List.IndexOf(p)
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Sums each project's cached TaskCount; an empty collection gives 0.
    ''' </summary>
    Public ReadOnly Property TaskCount() As Integer
        Get
            Dim temp As Integer
            Dim p As Project
            For Each p In Me.List
                temp += p.TaskCount
            Next
            Return temp
        End Get
    End Property

    ''' <summary>
    ''' Relays project events so listeners can subscribe once to the collection rather than to each
    ''' project.
    ''' </summary>
    Public Sub CompletedCountChangedHandler(ByVal item As Project, ByVal count As Integer)
        RaiseEvent CompletedCountChanged(item, count)
    End Sub

    Public Sub TaskCountChangedHandler(ByVal item As Project, ByVal count As Integer)
        RaiseEvent TaskCountChanged(item, count)
    End Sub

    Default Public Overridable Property Item(ByVal index As Integer) As Project

        Get
            Return CType(List(index), Project)
        End Get

        Set(ByVal Value As Project)
            List(index) = Value
        End Set

    End Property


    Public Function IndexOf(ByVal _record As Project) As Integer
        Return Me.List.IndexOf(_record)
    End Function

    Public Function Find(ByVal UID As String) As Project
        Return CType(_Projects(UID), Project)
    End Function

    ''' <summary>
    ''' A binding grid calls this for a new row. The project gets a fresh GUID and IsNew True, which
    ''' also makes Changed True. It stays uncommitted until edited or EndEdit, so an earlier
    ''' CancelEdit drops it from the active workspace's collection. CountChanged fires once from
    ''' OnInsertComplete and again here.
    ''' </summary>
    Public Function AddNew() As Object Implements System.ComponentModel.IBindingList.AddNew

        Dim _record As New Project(Me)
        _record.IsNew = True

        ' Plain AddHandler is enough because a freshly built project has no subscribers yet.
        AddHandler _record.TaskCountChanged, AddressOf Me.TaskCountChangedHandler
        AddHandler _record.CompletedCountChanged, AddressOf Me.CompletedCountChangedHandler
        Me.List.Add(_record)
        RaiseEvent CountChanged(Me.List.Count)
        Return _record
    End Function

    ''' <summary>
    ''' Hooks events the same way as Add; the catch rethrows unchanged, so exceptions reach the
    ''' caller as if uncaught.
    ''' </summary>
    Public Sub AddExisting(ByVal project As Project)
        Try
            RemoveHandler project.TaskCountChanged, AddressOf Me.TaskCountChangedHandler
            AddHandler project.TaskCountChanged, AddressOf Me.TaskCountChangedHandler
            RemoveHandler project.CompletedCountChanged, AddressOf Me.CompletedCountChangedHandler
            AddHandler project.CompletedCountChanged, AddressOf Me.CompletedCountChangedHandler
            Me.List.Add(project)
        Catch ex As Exception
            Throw
        End Try

    End Sub


    Public ReadOnly Property AllowEdit() As Boolean Implements System.ComponentModel.IBindingList.AllowEdit

        Get
            Return True
        End Get

    End Property

    Public ReadOnly Property AllowNew() As Boolean Implements System.ComponentModel.IBindingList.AllowNew

        Get
            Return True
        End Get

    End Property

    Public ReadOnly Property AllowRemove() As Boolean Implements System.ComponentModel.IBindingList.AllowRemove

        Get
            Return True
        End Get

    End Property

    ''' <summary>
    ''' Friend so that Project.OnListChanged can push ItemChanged notices for single rows. Every
    ''' call announces the count first, even when the count did not change.
    ''' </summary>
    Friend Sub OnListChanged(ByVal args As System.ComponentModel.ListChangedEventArgs)
        RaiseEvent CountChanged(Me.List.Count)
        RaiseEvent ListChanged(Me, args)
    End Sub

    ''' <summary>
    ''' Runs after CollectionBase removes the item. Handlers stay hooked if the same object is still
    ''' listed at another index, since one subscription serves all its entries.
    ''' </summary>
    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        _Projects.Remove(CType(value, Project).UID)
        If Not Me.List.Contains(value) Then
            RemoveHandler CType(value, Project).TaskCountChanged, AddressOf Me.TaskCountChangedHandler
            RemoveHandler CType(value, Project).CompletedCountChanged, AddressOf Me.CompletedCountChangedHandler
        End If
        Me.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemDeleted, index))
    End Sub

    ''' <summary>
    ''' The first project stored under a UID stays indexed; a later one with the same UID is listed
    ''' but not indexed. A Nothing UID makes ContainsKey throw ArgumentNullException.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        If value IsNot Nothing AndAlso _Projects.ContainsKey(CType(value, Project).UID) = False Then
            _Projects.Add(CType(value, Project).UID, CType(value, Project))
        End If
        Me.OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemAdded, index))
    End Sub

    ''' <summary>
    ''' The index, sort and find members throw NotSupportedException; binders learn this from
    ''' SupportsSorting and SupportsSearching returning False.
    ''' </summary>
    Public Sub AddIndex(ByVal prop As System.ComponentModel.PropertyDescriptor) Implements System.ComponentModel.IBindingList.AddIndex
        Throw New System.NotSupportedException
    End Sub

    Public Sub ApplySort(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection) Implements System.ComponentModel.IBindingList.ApplySort
        Throw New System.NotSupportedException
    End Sub

    ''' <summary>
    ''' This method is not supported.  It will throw a NotSupportedException.
    ''' </summary>
    Public Function Find(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal key As Object) As Integer Implements System.ComponentModel.IBindingList.Find
        Throw New System.NotSupportedException
    End Function

    Public Sub RemoveIndex(ByVal prop As System.ComponentModel.PropertyDescriptor) Implements System.ComponentModel.IBindingList.RemoveIndex
        Throw New System.NotSupportedException
    End Sub

    Public Sub RemoveSort() Implements System.ComponentModel.IBindingList.RemoveSort
        Throw New System.NotSupportedException
    End Sub

    ''' <summary>
    ''' Even the sort-state getters throw, so callers must check SupportsSorting first.
    ''' </summary>
    Public ReadOnly Property IsSorted() As Boolean Implements System.ComponentModel.IBindingList.IsSorted
        Get
            Throw New System.NotSupportedException
        End Get
    End Property

    Public ReadOnly Property SortDirection() As System.ComponentModel.ListSortDirection Implements System.ComponentModel.IBindingList.SortDirection
        Get
            Throw New System.NotSupportedException
        End Get
    End Property

    Public ReadOnly Property SortProperty() As System.ComponentModel.PropertyDescriptor Implements System.ComponentModel.IBindingList.SortProperty
        Get
            Throw New System.NotSupportedException
        End Get
    End Property

    ''' <summary>
    ''' True because inserts, removals and project edits all raise ListChanged.
    ''' </summary>
    Public ReadOnly Property SupportsChangeNotification() As Boolean Implements System.ComponentModel.IBindingList.SupportsChangeNotification
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property SupportsSearching() As Boolean Implements System.ComponentModel.IBindingList.SupportsSearching
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property SupportsSorting() As Boolean Implements System.ComponentModel.IBindingList.SupportsSorting
        Get
            Return False
        End Get
    End Property

#End Region ' Methods

#Region " Properties "

    ''' <summary>
    ''' Project.EndEdit and Save read this to skip database writes during a bulk load.
    ''' </summary>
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


    Private _RootProjectClipboard As Project
    Public Property Root() As IDBitem Implements IClipboardItem.Root
        Get
            Return _RootProjectClipboard
        End Get
        Set(ByVal Value As IDBitem)
            ' A value that is not a Project throws InvalidCastException here.
            _RootProjectClipboard = CType(Value, Project)
        End Set
    End Property

    Private _Subitems As ArrayList

    Public Property Subitems() As ArrayList Implements IClipboardItem.Subitems
        Get
            Return _Subitems
        End Get
        Set(ByVal Value As ArrayList)
            _Subitems = Value
        End Set
    End Property

#End Region ' ProjectCollection
End Class
#End Region


#Region " ProjectLastAccessComparer "

''' <summary>
''' Orders IFolder items by LastAccessed, most recent first, with Nothing ahead of any item.
''' </summary>
Public Class ProjectLastAccessComparer
    Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        ' Arguments that are not IFolder fail these casts with InvalidCastException before the
        ' null checks run.
        Dim projectX As IFolder = CType(x, IFolder)
        Dim projectY As IFolder = CType(y, IFolder)
        If projectX Is Nothing And projectY Is Nothing Then Return 0
        If projectX Is Nothing And Not projectY Is Nothing Then Return -1
        If Not projectX Is Nothing And projectY Is Nothing Then Return 1
        ' y is compared with x to reverse the order: if X was accessed at 10:00 and Y at 09:00,
        ' the result is negative, so X sorts first.
        Return projectY.LastAccessed.CompareTo(projectX.LastAccessed)
    End Function 'Compare
End Class

#End Region

#Region " ProjectFavoritesComparer "

''' <summary>
''' Orders IFolder items alphabetically by Title using culture-sensitive String.CompareTo, with
''' Nothing first; the Title of x must not be Nothing.
''' </summary>
Public Class ProjectFavoritesComparer
    Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim projectX As IFolder = CType(x, IFolder)
        Dim projectY As IFolder = CType(y, IFolder)
        If projectX Is Nothing And projectY Is Nothing Then Return 0
        If projectX Is Nothing And Not projectY Is Nothing Then Return -1
        If Not projectX Is Nothing And projectY Is Nothing Then Return 1
        Return projectX.Title.CompareTo(projectY.Title)
    End Function 'Compare
End Class

#End Region
