' Holds ILink items in a typed list built on CollectionBase and offers it to data binding through
' IBindingList. Add, Insert, Remove, IndexOf and the indexer pass straight to the base List, with
' casts to ILink. LinkItemEnumerator gives typed enumeration over the same list. Binding consumers
' are told that editing and change notification are supported but sorting and searching are not,
' and those members throw NotSupportedException. ListChanged is raised only from OnListChanged,
' which the list-changing methods here do not call.
Imports System.ComponentModel

Public Class LinkItemCollection
    Inherits CollectionBase
    Implements IBindingList


    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Appends each item of linValue in its order; linValue must not be Nothing, because its Count
    ''' is read.
    ''' </summary>
    Public Sub New(ByVal linValue As LinkItemCollection)
        MyBase.New()
        AddRange(linValue)
    End Sub

    ''' <summary>
    ''' Appends the array's items in order; a Nothing array fails when its Length is read.
    ''' </summary>
    Public Sub New(ByVal linValue() As QUAVELOR.TaskPilotPlugin.ILink)
        MyBase.New()
        AddRange(linValue)
    End Sub

    ''' <summary>
    ''' intIndex must lie from 0 to Count - 1, and the getter's cast expects every stored item to be
    ''' an ILink.
    ''' </summary>
    Default Public Property Item(ByVal intIndex As Integer) As QUAVELOR.TaskPilotPlugin.ILink
        Get
            Return CType(List(intIndex), QUAVELOR.TaskPilotPlugin.ILink)
        End Get
        Set(ByVal Value As QUAVELOR.TaskPilotPlugin.ILink)
            List(intIndex) = Value
        End Set
    End Property

    Public Function Add(ByVal linValue As QUAVELOR.TaskPilotPlugin.ILink) As Integer
        ' Returns the index of the new item, which equals Count before the add; for an empty
        ' collection that is 0.
        Return (List.Add(linValue))
    End Function

    Public Sub AddRange(ByVal linValue() As QUAVELOR.TaskPilotPlugin.ILink)
        Dim i As Integer
        ' The upper bound is evaluated once, so an empty array runs no iterations.
        For i = 0 To linValue.Length - 1
            Add(linValue(i))
        Next i
    End Sub

    Public Sub AddRange(ByVal linValue As LinkItemCollection)
        Dim i As Integer
        For i = 0 To linValue.Count - 1
            Add(linValue(i))
        Next i
    End Sub

    Public Function Contains(ByVal linValue As QUAVELOR.TaskPilotPlugin.ILink) As Boolean
        Return (List.Contains(linValue))
    End Function

    ''' <summary>
    ''' linArray needs room for Count items starting at intIndex.
    ''' </summary>
    Public Sub CopyTo(ByVal linArray() As QUAVELOR.TaskPilotPlugin.ILink, ByVal intIndex As Integer)
        List.CopyTo(linArray, intIndex)
    End Sub

    Public Function IndexOf(ByVal linValue As QUAVELOR.TaskPilotPlugin.ILink) As Integer
        Return (List.IndexOf(linValue))
    End Function

    Public Sub Insert(ByVal intIndex As Integer, ByVal linValue As QUAVELOR.TaskPilotPlugin.ILink)
        List.Insert(intIndex, linValue)
    End Sub

    ''' <summary>
    ''' Returns an enumerator whose Current is already typed as ILink, so callers need no cast.
    ''' </summary>
    Public Function GetEnumerator() As LinkItemEnumerator
        Return (New LinkItemEnumerator(Me))
    End Function

    ''' <summary>
    ''' Binding controls subscribe to this event, and SupportsChangeNotification returning True
    ''' announces it to them.
    ''' </summary>
    Public Event ListChanged As ListChangedEventHandler Implements IBindingList.ListChanged

    Public Shadows Sub Remove(ByVal linValue As QUAVELOR.TaskPilotPlugin.ILink)
        List.Remove(linValue)
    End Sub

    Public Class LinkItemEnumerator
        Implements System.Collections.IEnumerator

        ''' <summary>
        ''' iEnBase does all the enumerating; iEnLocal only keeps the collection the enumerator was
        ''' created from.
        ''' </summary>
        Private iEnBase As System.Collections.IEnumerator
        Private iEnLocal As System.Collections.IEnumerable

        Public Sub New(ByVal linMappings As LinkItemCollection)
            iEnLocal = linMappings
            iEnBase = iEnLocal.GetEnumerator()
        End Sub

        Public ReadOnly Property Current() As QUAVELOR.TaskPilotPlugin.ILink
            Get
                Return (CType(iEnBase.Current, QUAVELOR.TaskPilotPlugin.ILink))
            End Get
        End Property

        Private ReadOnly Property System_Collections_IEnumerator_Current() As Object Implements System.Collections.IEnumerator.Current
            Get
                Return (iEnBase.Current)
            End Get
        End Property

        ''' <summary>
        ''' The public members and their interface counterparts share iEnBase, so calling both kinds
        ''' moves one and the same position.
        ''' </summary>
        Public Function MoveNext() As Boolean
            Return (iEnBase.MoveNext())
        End Function

        Public Function System_Collections_IEnumerator_MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
            Return (iEnBase.MoveNext())
        End Function

        Public Sub Reset()
            iEnBase.Reset()

        End Sub

        Public Sub System_Collections_IEnumerator_Reset() Implements System.Collections.IEnumerator.Reset
            iEnBase.Reset()
        End Sub

    End Class

#Region "IBindingList"

    Public Function AddNew() As Object Implements IBindingList.AddNew
    End Function

    Public ReadOnly Property AllowEdit() As Boolean Implements IBindingList.AllowEdit
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property AllowNew() As Boolean Implements IBindingList.AllowNew
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property AllowRemove() As Boolean Implements IBindingList.AllowRemove
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Wraps RaiseEvent so that a throwing handler cannot break the caller; the exception is
    ''' dropped, and handlers later in the chain are not run for that change.
    ''' </summary>
    Friend Sub OnListChanged(ByVal args As ListChangedEventArgs)
        Try
            RaiseEvent ListChanged(Me, args)
        Catch ex As Exception
            ' trap errors raised by event handlers
        End Try
    End Sub

    ''' <summary>
    ''' Indexes, sorting and Find are not supported; SupportsSorting and SupportsSearching return
    ''' False, which tells binding code not to call them.
    ''' </summary>
    Public Sub AddIndex(ByVal prop As System.ComponentModel.PropertyDescriptor) Implements System.ComponentModel.IBindingList.AddIndex
        Throw New NotSupportedException
    End Sub

    Public Sub ApplySort(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection) Implements System.ComponentModel.IBindingList.ApplySort
        Throw New NotSupportedException
    End Sub

    Public Function Find(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal key As Object) As Integer Implements System.ComponentModel.IBindingList.Find
        Throw New NotSupportedException
    End Function

    Public Sub RemoveIndex(ByVal prop As System.ComponentModel.PropertyDescriptor) Implements System.ComponentModel.IBindingList.RemoveIndex
        Throw New NotSupportedException
    End Sub

    Public Sub RemoveSort() Implements System.ComponentModel.IBindingList.RemoveSort
        Throw New NotSupportedException
    End Sub

    ''' <summary>
    ''' The sort-state properties also throw instead of reporting an unsorted list.
    ''' </summary>
    Public ReadOnly Property IsSorted() As Boolean Implements System.ComponentModel.IBindingList.IsSorted
        Get
            Throw New NotSupportedException
        End Get
    End Property

    Public ReadOnly Property SortDirection() As System.ComponentModel.ListSortDirection Implements System.ComponentModel.IBindingList.SortDirection
        Get
            Throw New NotSupportedException
        End Get
    End Property

    Public ReadOnly Property SortProperty() As System.ComponentModel.PropertyDescriptor Implements System.ComponentModel.IBindingList.SortProperty
        Get
            Throw New NotSupportedException
        End Get
    End Property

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

#End Region

End Class
