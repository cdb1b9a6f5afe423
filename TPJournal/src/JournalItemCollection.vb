' Keeps an ordered list of JournalItem objects on top of CollectionBase. It adds typed accessors,
' typed Add/Insert/Remove methods and a typed enumerator over the base class's untyped List, and
' it implements IBindingList so the list can serve as a data-binding source. The typed members
' forward straight to List, so ordering, duplicates and out-of-range indexes behave as that inner
' list does. ListChanged is raised only through the Friend OnListChanged helper, which the add and
' remove methods here do not call. Sorting, indexing and searching members throw
' NotSupportedException, which matches SupportsSorting and SupportsSearching returning False.
Imports System.ComponentModel

Public Class JournalItemCollection
    Inherits CollectionBase
    Implements IBindingList

    Public Sub New()
        'here only to make it public
    End Sub

    ''' <summary>
    ''' Adds each element of the array in order through Add; passing Nothing fails when AddRange
    ''' reads Length.
    ''' </summary>
    Public Sub New(ByVal jouValue() As JournalItem)
        AddRange(jouValue)
    End Sub

    ''' <summary>
    ''' Adds the other collection's items by reference, so both collections then hold the same
    ''' JournalItem objects.
    ''' </summary>
    Public Sub New(ByVal jouValue As JournalItemCollection)
        AddRange(jouValue)
    End Sub

    Default Public Property Item(ByVal intIndex As Integer) As JournalItem
        Get
            ' List is untyped. If a non-JournalItem is placed in it through the IList interface,
            ' this CType throws InvalidCastException.
            Return CType(List(intIndex), JournalItem)
        End Get
        Set(ByVal Value As JournalItem)
            List(intIndex) = Value
        End Set
    End Property

    Public Function Add(ByVal jouValue As JournalItem) As Integer
        ' Returns the index where the item landed; List.Add appends, so this equals the Count
        ' before the call.
        Return (List.Add(jouValue))
    End Function

    Public Sub AddRange(ByVal jouValue() As JournalItem)
        Dim intCounter As Integer

        ' For an empty array the upper bound is -1, so the loop body never runs.
        For intCounter = 0 To jouValue.Length - 1
            Me.Add(jouValue(intCounter))
        Next
    End Sub

    Public Sub AddRange(ByVal jouValue As JournalItemCollection)
        Dim intCounter As Integer

        ' VB reads the loop bound once. Passing the collection to its own AddRange with 3 items
        ' copies indexes 0 to 2 and leaves 6 items, rather than looping without end.
        For intCounter = 0 To jouValue.Count - 1
            Me.Add(jouValue(intCounter))
        Next
    End Sub

    Public Function Contains(ByVal jouValue As JournalItem) As Boolean
        ' JournalItem does not override Equals, so this is a reference match. A different object
        ' with the same field values is not found. The same holds for IndexOf and Remove.
        Return (List.Contains(jouValue))
    End Function

    Public Sub CopyTo(ByVal jouArray() As JournalItem, ByVal intIndex As Integer)
        List.CopyTo(jouArray, intIndex)
    End Sub

    Public Function IndexOf(ByVal jouValue As JournalItem) As Integer
        Return (List.IndexOf(jouValue))
    End Function

    Public Sub Insert(ByVal intIndex As Integer, ByVal jouValue As JournalItem)
        List.Insert(intIndex, jouValue)
    End Sub

    ''' <summary>
    ''' Lets For Each over a variable of this type receive JournalItem values through the typed
    ''' Current property.
    ''' </summary>
    Public Function GetEnumerator() As JournalItemEnumerator
        Return New JournalItemEnumerator(Me)
    End Function

    Public Sub Remove(ByVal jouValue As JournalItem)
        List.Remove(jouValue)
    End Sub

    ''' <summary>
    ''' Wraps the base enumerator and exposes Current typed as JournalItem. The public members and
    ''' the interface members each forward to the same Base enumerator.
    ''' </summary>
    Public Class JournalItemEnumerator
        Implements System.Collections.IEnumerator

        Private Base As System.Collections.IEnumerator
        Private Local As System.Collections.IEnumerable

        Public Sub New(ByVal jouMappings As JournalItemCollection)
            ' Calling GetEnumerator through IEnumerable reaches the base collection's own
            ' enumerator, not the typed GetEnumerator declared above.
            Me.Local = jouMappings
            Me.Base = Local.GetEnumerator
        End Sub

        Public ReadOnly Property Current() As JournalItem
            Get
                Return CType(Base.Current, JournalItem)
            End Get
        End Property

        Private ReadOnly Property IEnumerator_Current() As Object Implements IEnumerator.Current
            Get
                Return Base.Current
            End Get
        End Property

        Public Function MoveNext() As Boolean
            Return Base.MoveNext
        End Function

        Public Function System_Collections_IEnumerator_MoveNext() As Boolean Implements IEnumerator.MoveNext
            Return Base.MoveNext
        End Function

        Public Sub Reset()
            Base.Reset()
        End Sub

        Public Sub System_Collections_IEnumerator_Reset() Implements IEnumerator.Reset
            Base.Reset()
        End Sub
    End Class

    Public Function AddNew() As Object Implements System.ComponentModel.IBindingList.AddNew

    End Function

    ''' <summary>
    ''' AllowEdit, AllowNew and AllowRemove are constant True whatever the collection's state.
    ''' </summary>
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

    Event ListChanged As System.ComponentModel.ListChangedEventHandler Implements System.ComponentModel.IBindingList.ListChanged

    ''' <summary>
    ''' An exception from a handler is swallowed, so the caller continues. Handlers after the
    ''' failing one in the invocation list are not run, because the raise stops at the throw.
    ''' </summary>
    Friend Sub OnListChanged(ByVal args As System.ComponentModel.ListChangedEventArgs)
        Try
            RaiseEvent ListChanged(Me, args)
        Catch ex As Exception
            'eat the exception
        End Try
    End Sub

    ''' <summary>
    ''' Binding consumers can check SupportsSorting and SupportsSearching, both False, before
    ''' calling these throwing members.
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

    ''' <summary>
    ''' Reading IsSorted throws instead of returning False, so even this query fails.
    ''' </summary>
    Public ReadOnly Property IsSorted() As Boolean Implements System.ComponentModel.IBindingList.IsSorted
        Get
            Throw New NotSupportedException
        End Get
    End Property

    Public Sub RemoveIndex(ByVal prop As System.ComponentModel.PropertyDescriptor) Implements System.ComponentModel.IBindingList.RemoveIndex
        Throw New NotSupportedException
    End Sub

    Public Sub RemoveSort() Implements System.ComponentModel.IBindingList.RemoveSort
        Throw New NotSupportedException
    End Sub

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

    ''' <summary>
    ''' Subscribers hear about changes only when code in the same assembly calls the Friend
    ''' OnListChanged.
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

End Class
