''' <summary>
''' RestoreItem holds the details of one file to restore (folder path, file name, backup file name
''' and file date) and RestoreItemCollection is a typed list of these items built on CollectionBase.
''' The collection's methods cast values to and from RestoreItem and pass each call to the
''' CollectionBase inner list. Its nested enumerator wraps the inner list's enumerator so that code
''' using the collection's own type gets typed items from Current.
''' </summary>
Public Class RestoreItem
    Private _Path As String
    Private _BackupFilename As String
    Private _FileName As String
    Private _FileDate As Date
    Public Property FileDate() As Date
        Get
            Return _FileDate
        End Get
        Set(ByVal Value As Date)
            _FileDate = Value
        End Set
    End Property
    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            _FileName = Value
        End Set
    End Property
    Public Property BackupFilename() As String
        Get
            Return _BackupFilename
        End Get
        Set(ByVal Value As String)
            _BackupFilename = Value
        End Set
    End Property
    Public Property Path() As String
        Get
            Return _Path
        End Get
        Set(ByVal Value As String)
            _Path = Value
        End Set
    End Property

End Class
Public Class RestoreItemCollection
    Inherits System.Collections.CollectionBase


    ''' <summary>
    ''' Starts empty, and the two overloads below copy items in through AddRange.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal resValue As RestoreItemCollection)
        MyBase.New()
        Me.AddRange(resValue)
    End Sub

    Public Sub New(ByVal resValue() As RestoreItem)
        MyBase.New()
        Me.AddRange(resValue)
    End Sub

    ''' <summary>
    ''' Index must be from 0 to Count - 1, or the inner list throws.
    ''' </summary>
    Default Public Property Item(ByVal intIndex As Integer) As RestoreItem
        Get
            Return CType(Me.List(intIndex), RestoreItem)
        End Get
        Set(ByVal Value As RestoreItem)
            Me.List(intIndex) = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the index of the new item. CollectionBase validation rejects Nothing.
    ''' </summary>
    Public Function Add(ByVal resValue As RestoreItem) As Integer
        Return Me.List.Add(resValue)
    End Function

    Public Sub AddRange(ByVal resValue() As RestoreItem)
        Dim intCounter As Integer
        For intCounter = 0 To resValue.Length - 1
            Me.Add(resValue(intCounter))
        Next intCounter
    End Sub

    ''' <summary>
    ''' The loop bound is read once, so passing this same collection appends each of its existing
    ''' items once and then stops, for example 3 items become 6.
    ''' </summary>
    Public Sub AddRange(ByVal resValue As RestoreItemCollection)
        Dim intCounter As Integer
        For intCounter = 0 To resValue.Count - 1
            Me.Add(resValue(intCounter))
        Next intCounter
    End Sub

    ''' <summary>
    ''' RestoreItem does not override Equals, so this and IndexOf match only the same instance, not
    ''' an item with equal field values.
    ''' </summary>
    Public Function Contains(ByVal resValue As RestoreItem) As Boolean
        Return Me.List.Contains(resValue)
    End Function

    Public Sub CopyTo(ByVal resArray() As RestoreItem, ByVal intIndex As Integer)
        Me.List.CopyTo(resArray, intIndex)
    End Sub

    Public Function IndexOf(ByVal resValue As RestoreItem) As Integer
        Return Me.List.IndexOf(resValue)
    End Function

    Public Sub Insert(ByVal intIndex As Integer, ByVal resValue As RestoreItem)
        Me.List.Insert(intIndex, resValue)
    End Sub

    ''' <summary>
    ''' Code that uses this type directly gets the typed enumerator, while code that goes through
    ''' IEnumerable still gets the CollectionBase enumerator.
    ''' </summary>
    Function GetEnumerator() As RestoreItemEnumerator
        Return New RestoreItemEnumerator(Me)
    End Function

    ''' <summary>
    ''' If the item is not in the list, CollectionBase throws instead of ignoring the call.
    ''' </summary>
    Public Shadows Sub Remove(ByVal resValue As RestoreItem)
        Me.List.Remove(resValue)
    End Sub

    Public Class RestoreItemEnumerator
        Implements System.Collections.IEnumerator

        Private Base As System.Collections.IEnumerator
        Private Local As System.Collections.IEnumerable

        Public Sub New(ByVal resMappings As RestoreItemCollection)
            ' Local is typed as IEnumerable, so GetEnumerator below calls the CollectionBase
            ' enumerator and not the collection's typed GetEnumerator, which would create another
            ' wrapper.
            Local = resMappings
            Base = Local.GetEnumerator
        End Sub

        ''' <summary>
        ''' Like the other members, this passes the call to Base, so changing the collection while
        ''' enumerating makes the inner enumerator throw.
        ''' </summary>
        Public ReadOnly Property Current() As RestoreItem
            Get
                Current = CType(Base.Current, RestoreItem)
            End Get
        End Property

        Private ReadOnly Property System_Collections_IEnumerator_Current() As Object Implements System.Collections.IEnumerator.Current
            Get
                Return Base.Current
            End Get
        End Property

        Public Function MoveNext() As Boolean
            MoveNext = Base.MoveNext
        End Function

        Public Function System_Collections_IEnumerator_MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
            Return Base.MoveNext
        End Function

        Public Sub Reset()
            Base.Reset()
        End Sub

        Public Sub System_Collections_IEnumerator_Reset() Implements System.Collections.IEnumerator.Reset
            Base.Reset()
        End Sub

    End Class
End Class
