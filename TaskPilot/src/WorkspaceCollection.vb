''' <summary>
''' A typed list of Workspace objects built on CollectionBase, where every member forwards to the
''' inherited List and casts results back to Workspace. The copy constructors and AddRange route
''' each element through Add, so the new collection holds the same Workspace references rather than
''' clones. GetWorkspace finds an element by its UID. The nested enumerator wraps the base list
''' enumerator so that For Each over a WorkspaceCollection yields Workspace values.
''' </summary>
Public Class WorkspaceCollection
    Inherits CollectionBase

    Public Sub New()
        ' // Initialize Base
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="WorkspaceCollection"/> class, containing
    ''' elements copied from another <see cref="WorkspaceCollection"/>.
    ''' </summary>
    ''' <param name="worValue">The collection whose elements are to be added to the new <see cref="WorkspaceCollection"/>.</param>
    Public Sub New(ByVal worValue As WorkspaceCollection)
        ' // Initialize Base
        MyBase.New()
        ' // Add Mapping Elements
        AddRange(worValue)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="WorkspaceCollection"/> class, containing
    ''' elements copied from an array.
    ''' </summary>
    ''' <param name="worValue">The array whose elements are to be added to the new <see cref="WorkspaceCollection"/>.</param>
    Public Sub New(ByVal worValue() As Workspace)
        ' // Initialize Base
        MyBase.New()
        ' // Add Mapping Elements
        AddRange(worValue)
    End Sub

    ''' <summary>
    ''' Scans the list in order and returns the first element whose UID equals key; returns Nothing
    ''' when no element matches or the list is empty.
    ''' </summary>
    Public Function GetWorkspace(ByVal key As String) As Workspace
        For Each Work As Workspace In List
            If Work.UID = key Then
                Return Work
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Default property, so coll(i) reads or writes by position; an index outside 0 to Count - 1
    ''' throws from the underlying list.
    ''' </summary>
    Default Public Property Item(ByVal intIndex As Integer) As Workspace
        Get
            Return CType(List(intIndex), Workspace)
        End Get
        Set(ByVal Value As Workspace)
            List(intIndex) = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the position the element was stored at, which is the old Count; adding to a
    ''' three-item list returns 3.
    ''' </summary>
    Public Function Add(ByVal worValue As Workspace) As Integer
        Return List.Add(worValue)
    End Function


    ''' <summary>
    ''' Appends the array's elements in their original order; a Nothing array throws when Length is
    ''' read.
    ''' </summary>
    Public Sub AddRange(ByVal worValue() As Workspace)
        Dim i As Integer = 0
        Do While (i < worValue.Length)
            Add(worValue(i))
            i = (i + 1)
        Loop
    End Sub

    ''' <summary>
    ''' Reads through the default Item property, so elements are appended in index order.
    ''' </summary>
    Public Sub AddRange(ByVal worValue As WorkspaceCollection)
        Dim intIndex As Integer = 0
        Do While intIndex < worValue.Count
            Add(worValue(intIndex))
            intIndex += 1
        Loop
    End Sub

    Public Function Contains(ByVal worValue As Workspace) As Boolean
        Return List.Contains(worValue)
    End Function

    Public Sub CopyTo(ByVal worArray() As Workspace, ByVal intIndex As Integer)
        List.CopyTo(worArray, intIndex)
    End Sub

    Public Function IndexOf(ByVal worValue As Workspace) As Integer
        Return List.IndexOf(worValue)
    End Function

    Public Sub Insert(ByVal intIndex As Integer, ByVal worValue As Workspace)
        List.Insert(intIndex, worValue)
    End Sub

    ''' <summary>
    ''' Shadows the base GetEnumerator, so For Each on a WorkspaceCollection variable uses the typed
    ''' enumerator; code holding the collection as CollectionBase or IEnumerable gets the untyped
    ''' one.
    ''' </summary>
    Public Shadows Function GetEnumerator() As WorkspaceEnumerator
        Return New WorkspaceEnumerator(Me)
    End Function

    Public Sub Remove(ByVal worValue As Workspace)
        List.Remove(worValue)
    End Sub

    Public Class WorkspaceEnumerator
        Implements System.Collections.IEnumerator

        Private Base As IEnumerator
        Private Local As IEnumerable

        Public Sub New(ByVal worMappings As WorkspaceCollection)
            MyBase.New()
            ' Holding the collection as IEnumerable makes the next call reach CollectionBase's
            ' enumerator instead of the shadowing method above, which would otherwise build
            ' another WorkspaceEnumerator.
            Local = worMappings
            Base = Local.GetEnumerator()
        End Sub

        Public ReadOnly Property Current() As Workspace
            Get
                ' Reading this before the first MoveNext or after MoveNext returns False throws
                ' from the base enumerator.
                Return CType(Base.Current, Workspace)
            End Get
        End Property


#Region " IEnumerator Interface Implemention "

        Private ReadOnly Property IEnumerator_Current() As Object Implements System.Collections.IEnumerator.Current
            Get
                Return Base.Current
            End Get
        End Property

        ''' <summary>
        ''' The public MoveNext and Reset mirror the interface members, so callers holding the typed
        ''' enumerator can call them directly.
        ''' </summary>
        Public Function MoveNext() As Boolean
            Return Base.MoveNext()
        End Function

        Public Function System_Collections_IEnumerator_MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
            Return Base.MoveNext()
        End Function

        Public Sub Reset()
            Base.Reset()
        End Sub

        Public Sub System_Collections_IEnumerator_Reset() Implements System.Collections.IEnumerator.Reset
            Base.Reset()
        End Sub

#End Region

    End Class

End Class
