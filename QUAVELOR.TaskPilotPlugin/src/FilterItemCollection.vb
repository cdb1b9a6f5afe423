''' <summary>
''' Lists the comparison kinds a FilterItem can carry, counting up from EqualTo at 0, and keeps
''' FilterItem objects in a typed, serializable list built on CollectionBase. Each collection member
''' forwards to the inherited List, casting back to FilterItem on reads, and the nested enumerator
''' wraps the base enumerator so its Current comes back as a FilterItem.
''' </summary>
Public Enum eFilterConstrainType
    EqualTo = 0
    NotEqualTo
    GreaterThan
    LessThan
    GreaterThanOrEqualTo
    LessThanOrEqualTo
    IsLike
End Enum

<Serializable()> _
Public Class FilterItemCollection
    Inherits System.Collections.CollectionBase

    ' A collection that stores FilterItem objects.

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Copies references, not items, so both collections then share the same FilterItem objects.
    ''' </summary>
    Public Sub New(ByVal filValue As FilterItemCollection)
        MyBase.New()
        AddRange(filValue)
    End Sub

    Public Sub New(ByVal filValue() As FilterItem)
        MyBase.New()
        AddRange(filValue)
    End Sub

    Default Public Property Item(ByVal intIndex As Integer) As FilterItem
        Get
            ' An index outside 0 to Count - 1 throws ArgumentOutOfRangeException from the base
            ' list.
            Return CType(List(intIndex), FilterItem)
        End Get
        Set(ByVal Value As FilterItem)
            List(intIndex) = Value
        End Set
    End Property

    Public Function Add(ByVal filValue As FilterItem) As Integer
        ' Returns the new item's index, which is the old Count: with three items stored it returns
        ' 3, and duplicates are kept.
        Return (List.Add(filValue))
    End Function

    Public Sub AddRange(ByVal filValue() As FilterItem)
        ' Add the elements of the array to the collection.
        Dim intCounter As Integer
        For intCounter = 0 To filValue.Length - 1
            Add(filValue(intCounter))
        Next intCounter
    End Sub

    Public Sub AddRange(ByVal filValue As FilterItemCollection)
        ' Add the FilterItem objects contained in the FilterItem collection.
        Dim intCounter As Integer
        ' The loop bound is read once, so passing the collection itself doubles it: two items
        ' become four.
        For intCounter = 0 To filValue.Count - 1
            Add(filValue.Item(intCounter))
        Next intCounter
    End Sub

    Public Function Contains(ByVal filValue As FilterItem) As Boolean
        ' FilterItem doesn't override Equals, so Contains, IndexOf and Remove match by reference,
        ' not by equal fields.
        Return (List.Contains(filValue))
    End Function

    Public Sub CopyTo(ByVal filArray() As FilterItem, ByVal intIndex As Integer)
        List.CopyTo(filArray, intIndex)
    End Sub

    Public Function IndexOf(ByVal filValue As FilterItem) As Integer
        Return (List.IndexOf(filValue))
    End Function

    Public Sub Insert(ByVal intIndex As Integer, ByVal filValue As FilterItem)
        ' intIndex may equal Count to append, and the items from there on shift up by one.
        List.Insert(intIndex, filValue)
    End Sub

    Public Overloads Function GetEnumerator() As FilterItemEnumerator
        Return New FilterItemEnumerator(Me)
    End Function

    Public Sub Remove(ByVal filValue As FilterItem)
        List.Remove(filValue)
    End Sub

    Public Class FilterItemEnumerator
        Implements System.Collections.IEnumerator

        ' Type-safe enumerator.

        ' Private members.
        Private myEnumerator As System.Collections.IEnumerator
        Private myCollection As System.Collections.IEnumerable

        ' Public constructor.
        Public Sub New(ByVal filMappings As FilterItemCollection)
            myCollection = filMappings
            ' Changing the collection after this makes the next MoveNext throw
            ' InvalidOperationException.
            myEnumerator = myCollection.GetEnumerator()
        End Sub

        ' Implement IEnumerator.
        Public Function MoveNext() As Boolean
            Return (myEnumerator.MoveNext())
        End Function

        Public Function System_Collections_IEnumerator_MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
            Return (myEnumerator.MoveNext())
        End Function

        Public Sub Reset()
            myEnumerator.Reset()
        End Sub

        Public Sub System_Collections_IEnumerator_Reset() Implements System.Collections.IEnumerator.Reset
            myEnumerator.Reset()
        End Sub

        Private ReadOnly Property FilterCurrent() As Object Implements System.Collections.IEnumerator.Current
            Get
                Return myEnumerator.Current
            End Get
        End Property

        Public Shadows ReadOnly Property Current() As FilterItem
            Get
                Return CType(myEnumerator.Current, FilterItem)
            End Get
        End Property
    End Class
End Class
