Imports System.ComponentModel
''' <summary>
''' A collection of Categories.
''' </summary>
Public Class CategoryCollection
  Inherits CollectionBase
  Implements IBindingList

  Public Event ListChanged As ListChangedEventHandler Implements System.ComponentModel.IBindingList.ListChanged

  ''' <summary>
  ''' Looks up a title through the UID index. It returns Nothing when the UID is not indexed. It
  ''' also returns Nothing before the first insert, because the index does not exist yet and the
  ''' exception is swallowed.
  ''' </summary>
  Public Function GetCategory(ByVal uid As String) As String
    Try
      If _Categories.ContainsKey(uid) Then
        Return DirectCast(_Categories.Item(uid), Category).Title
      End If
    Catch ex As Exception

    End Try
  End Function
  'Default Class Constructor.
  Public Sub New()

  End Sub

  'Class Constructor for initializing from another collection.
  Public Sub New(ByVal catValue As CategoryCollection)
    ' Each item goes through Add, so ListChanged fires and the UID index is built per item. The
    ' categories are shared with the source collection, not copied.
    AddRange(catValue)
  End Sub

  Public Function FindCategoryUID(ByVal title As String)
    Dim oCategory As Category
    For Each oCategory In List
      ' The match ignores case, and the first match in list order wins. When no title matches, the
      ' function returns Nothing.
      If oCategory.Title.ToUpper = title.ToUpper Then
        Return oCategory.UID
      End If
    Next
  End Function

  'Returns the list after sorting it by title or by user-defined position.
  Public Function GetSortedList() As ArrayList
    Dim lstSortedList As New ArrayList
    Dim tmpCategory As Category
    ' Sorting works on this copy, so the collection's own order and indexes stay unchanged.
    For Each tmpCategory In List
      lstSortedList.Add(tmpCategory)
    Next

    ' The sort mode is looked up per CatType and UserDefinedKey. Any mode other than Alpha falls
    ' back to the Position order.
    If CategoryManager.GetCatListDef(_CatType, _UserDefinedKey).SortType = eCategoryListSortType.Alpha Then
      lstSortedList.Sort(New CategoryComparer)
    Else
      lstSortedList.Sort(New CategoryComparerUserDefined)
    End If


    Return lstSortedList
  End Function

  'Class Constructor for initializing from a Category array.
  Public Sub New(ByVal catValue As Category())
    AddRange(catValue)
  End Sub

  Public Property Loading() As Boolean
    Get
      Return _Loading
    End Get
    Set(ByVal Value As Boolean)
      _Loading = Value
    End Set
  End Property
  Private _Loading As Boolean
  ' use this to access categories directly by index instead of as a collection
  Default Public Property Item(ByVal intIndex As Integer) As Category
    Get
      Return CType(List.Item(intIndex), Category)
    End Get
    Set(ByVal Value As Category)
      ' Replacing an item here raises no ListChanged and leaves the UID index untouched. Only
      ' insertions and removals update them.
      List.Item(intIndex) = Value
    End Set
  End Property


  ' Add a Category to the collection
  Public Function Add(ByVal catValue As Category) As Integer
    Return (List.Add(catValue))
  End Function

  ' Copy a Category array into the existing collection
  Public Sub AddRange(ByVal catValue As Category())
    For Each tmpCat As Category In catValue
      Add(tmpCat)
    Next
  End Sub

  Public Sub AddRange(ByVal catValue As CategoryCollection)
    For intCtr As Integer = 0 To catValue.Count - 1
      Add(catValue.Item(intCtr))
    Next
  End Sub

  'This method is called automatically, after the item is completely removed from the list.
  Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
    ' Listeners are notified before the UID entry is removed, so during the event the index still
    ' holds the removed category.
    OnListChanged(New ListChangedEventArgs(ListChangedType.ItemDeleted, index))
    If (Not value Is Nothing AndAlso Not _Categories Is Nothing) Then
      ' The key is the UID as it reads now. If the UID was reassigned after insertion, the old key
      ' stays in the index.
      If _Categories.ContainsKey(DirectCast(value, Category).UID) Then
        _Categories.Remove(DirectCast(value, Category).UID)
      End If
    End If
  End Sub 'OnRemoveComplete

  Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
    ' The UID index is created on the first insertion.
    OnListChanged(New ListChangedEventArgs(ListChangedType.ItemAdded, index))
    If Not value Is Nothing Then
      If _Categories Is Nothing Then
        _Categories = New Hashtable()
      End If

      ' Reading UID here assigns a GUID to a category that has none, so the key cannot change on a
      ' later read. A second category with an already indexed UID stays in the list but is not
      ' indexed. Removing either of them drops the shared key.
      If Not _Categories.ContainsKey(DirectCast(value, Category).UID) Then
        _Categories.Add(DirectCast(value, Category).UID, value)
      End If
    End If
  End Sub 'OnInsertComplete

  ' return if the category is already in the collection
  Public Function Contains(ByVal catValue As Category) As Boolean
    Return (List.Contains(catValue))
  End Function

  ' copy the collection into an Array
  Public Sub CopyTo(ByVal catArray As Category(), ByVal intIndex As Integer)
    List.CopyTo(catArray, intIndex)
  End Sub

  'Return the index of a specific category within a list
  Public Function IndexOf(ByVal catValue As Category) As Integer
    Return (List.IndexOf(catValue))
  End Function

  'Insert a new category into the list
  Public Sub Insert(ByVal intIndex As Integer, _
    ByVal catValue As Category)
    List.Insert(intIndex, catValue)
  End Sub

  'Remove a category from the list
  Public Sub Remove(ByVal catValue As Category)
    List.Remove(catValue)
  End Sub

  Private _Categories As Hashtable

  Protected Overrides Sub OnClearComplete()
    If Not _Categories Is Nothing Then
      _Categories.Clear()
    End If
    OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
  End Sub

  ''' <summary>
  ''' The new category is added to the list, which raises ListChanged and indexes it, and is then
  ''' returned.
  ''' </summary>
  Public Function AddNew() As Object Implements System.ComponentModel.IBindingList.AddNew
    Dim newCategory As New Category
    List.Add(newCategory)
    Return newCategory
  End Function

  Friend Sub OnListChanged(ByVal args As ListChangedEventArgs)
    RaiseEvent ListChanged(Me, args)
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

  Public Sub AddIndex(ByVal prop As System.ComponentModel.PropertyDescriptor) Implements System.ComponentModel.IBindingList.AddIndex
    ' Binding sorting, searching and indexing are not supported, and SupportsSorting and
    ' SupportsSearching report False. Use GetSortedList for ordered output.
    Throw New NotSupportedException()
  End Sub

  Public Sub ApplySort(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection) Implements System.ComponentModel.IBindingList.ApplySort
    Throw New NotSupportedException()
  End Sub

  Public Function Find(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal key As Object) As Integer Implements System.ComponentModel.IBindingList.Find
    Throw New NotSupportedException()
  End Function

  Public Sub RemoveIndex(ByVal prop As System.ComponentModel.PropertyDescriptor) Implements System.ComponentModel.IBindingList.RemoveIndex
    Throw New NotSupportedException()
  End Sub

  Public Sub RemoveSort() Implements System.ComponentModel.IBindingList.RemoveSort
    Throw New NotSupportedException()
  End Sub

  Public ReadOnly Property IsSorted() As Boolean Implements System.ComponentModel.IBindingList.IsSorted
    Get
      Throw New NotSupportedException()
    End Get
  End Property

  Public ReadOnly Property SortDirection() As System.ComponentModel.ListSortDirection Implements System.ComponentModel.IBindingList.SortDirection
    Get
      Throw New NotSupportedException()
    End Get
  End Property

  Public ReadOnly Property SortProperty() As System.ComponentModel.PropertyDescriptor Implements System.ComponentModel.IBindingList.SortProperty
    Get
      Throw New NotSupportedException()
    End Get
  End Property

  Public ReadOnly Property SupportsChangeNotification() As Boolean Implements System.ComponentModel.IBindingList.SupportsChangeNotification
    Get
      ' ListChanged is raised only for additions and removals.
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

  Public Property CatType() As eCategoryType
    Get
      Return _CatType
    End Get
    Set(ByVal Value As eCategoryType)
      _CatType = Value
    End Set
  End Property
  ''' <summary>
  ''' Together with UserDefinedKey, this selects the sort definition used by GetSortedList.
  ''' </summary>
  Private _CatType As eCategoryType

    Public Property UserDefinedKey() As String
        Get
            Return _UserDefinedKey
        End Get
        Set(ByVal Value As String)
            _UserDefinedKey = Value
        End Set
    End Property
    Private _UserDefinedKey As String
End Class

#Region "Custom Sorting Class"
''' <summary>
''' This class implements the IComparer interface and defines a different comparison
''' implementation for the Category class.  It sorts by Title ascending.
''' </summary>
Public Class CategoryComparer
  Implements IComparer

  Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
    Dim a As Category = CType(x, Category)
    Dim b As Category = CType(y, Category)

    ' Do the sorting...
    If (a Is Nothing And b Is Nothing) Then
      Return 0
    ElseIf (a Is Nothing And Not b Is Nothing) Then
      Return -1
    ElseIf (Not a Is Nothing And b Is Nothing) Then
      Return 1
    End If

    ' Alphabetical catsort
    Return (a.Title.CompareTo(b.Title))
  End Function
End Class


''' <summary>
''' This class implements the IComparer interface and defines a different comparison
''' implementation for the Category class.  It sorts by position ascending.
''' </summary>
Public Class CategoryComparerUserDefined
  Implements IComparer

  Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
    Dim a As Category = CType(x, Category)
    Dim b As Category = CType(y, Category)

    ' Do the sorting...
    If (a Is Nothing And b Is Nothing) Then
      Return 0
    ElseIf (a Is Nothing And Not b Is Nothing) Then
      Return -1
    ElseIf (Not a Is Nothing And b Is Nothing) Then
      Return 1
    End If

    ' Position sort
    Return (a.Position.CompareTo(b.Position))
  End Function
End Class
#End Region
