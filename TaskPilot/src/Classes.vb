' Two plain records of name, description and path, a typed list for each, and one shared wrapper
' around a db4o object file. Each list keeps its items in the untyped inner list of
' CollectionBase, casts them on the way out, and has a nested enumerator that does the same while
' iterating. The store wrapper exists once per process and applies global db4o settings when it is
' created. Open must succeed before GetItems, Save or Delete do anything. While the store is
' closed those calls return an empty list or do nothing, and Close returns it to that state.
Imports com.db4o
Imports TPHelper
Imports System.ComponentModel

#Region " Template "


''' <summary>
''' A plain record whose three strings stay Nothing until they are set.
''' </summary>
Public Class Template

#Region " Locals "

        Private _Path, _Description, _Name As String

#End Region

#Region " Properties "

        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal Value As String)
                _Name = Value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return _Description
            End Get
            Set(ByVal Value As String)
                _Description = Value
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

#End Region

    End Class

    ''' <summary>
    ''' Stores its Template items by reference, so copies share objects with the source.
    ''' CollectionBase rejects Nothing with ArgumentNullException and accepts duplicates.
    ''' </summary>
    Public Class TemplateCollection
        Inherits System.Collections.CollectionBase

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Copies references, not objects. Passing Nothing fails on its Count.
        ''' </summary>
        Public Sub New(ByVal temValue As TemplateCollection)
            MyBase.New()
            Me.AddRange(temValue)
        End Sub

        Public Sub New(ByVal temValue() As Template)
            MyBase.New()
            Me.AddRange(temValue)
        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' An index outside 0 to Count-1 throws ArgumentOutOfRangeException from the inner list.
        ''' </summary>
        Default Public Property Item(ByVal intIndex As Integer) As Template
            Get
                Return CType(MyBase.List(intIndex), Template)
            End Get
            Set(ByVal Value As Template)
                MyBase.List(intIndex) = Value
            End Set
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Returns the new item's position, which equals Count before the call.
        ''' </summary>
        Public Function Add(ByVal temValue As Template) As Integer
            Return MyBase.List.Add(temValue)
        End Function

        ''' <summary>
        ''' Items are added one at a time, so a Nothing element stops the loop with the earlier
        ''' elements already added. Three items added to a list of two land at 2, 3 and 4.
        ''' </summary>
        Public Sub AddRange(ByVal temValue() As Template)
            Dim i As Integer

            For i = 0 To temValue.Length - 1
                Me.Add(temValue(i))
            Next
        End Sub

        ''' <summary>
        ''' The loop's upper bound is read once. AddRange(Me) on a list of two appends items 0 and 1
        ''' and ends with four.
        ''' </summary>
        Public Sub AddRange(ByVal temValue As TemplateCollection)
            Dim i As Integer

            For i = 0 To temValue.Count - 1
                Me.Add(temValue.Item(i))
            Next

        End Sub

        ''' <summary>
        ''' Template does not override Equals, so Contains, IndexOf and Remove match the same
        ''' instance, not equal field values.
        ''' </summary>
        Public Function Contains(ByVal temValue As Template) As Boolean
            Return MyBase.List.Contains(temValue)
        End Function

        ''' <summary>
        ''' Throws if the array has fewer than Count slots from intIndex onward.
        ''' </summary>
        Public Sub CopyTo(ByVal temArray() As Template, ByVal intIndex As Integer)
            MyBase.List.CopyTo(temArray, intIndex)
        End Sub

        Public Function IndexOf(ByVal temValue As Template) As Integer
            Return MyBase.List.IndexOf(temValue)
        End Function

        ''' <summary>
        ''' Items at and after intIndex move up by one. An index equal to Count appends.
        ''' </summary>
        Public Sub Insert(ByVal intIndex As Integer, ByVal temValue As Template)
            MyBase.List.Insert(intIndex, temValue)
        End Sub

        Public Function GetEnumerator() As TemplateEnumerator
            Return New TemplateEnumerator(Me)
        End Function

        ''' <summary>
        ''' CollectionBase throws ArgumentException when the item is not in the list.
        ''' </summary>
        Public Sub Remove(ByVal temValue As Template)
            MyBase.List.Remove(temValue)
        End Sub

#End Region

        ''' <summary>
        ''' Wraps the inner list's enumerator. Adding or removing items during a loop makes the next
        ''' MoveNext throw InvalidOperationException.
        ''' </summary>
        Public Class TemplateEnumerator
            Implements System.Collections.IEnumerator

#Region " Locals "

            Private Base As System.Collections.IEnumerator
            Private Local As System.Collections.IEnumerable

#End Region

            ''' <summary>
            ''' Calling GetEnumerator through IEnumerable reaches CollectionBase's implementation,
            ''' not the typed GetEnumerator of the collection, which would build another wrapper
            ''' instead of the inner enumerator.
            ''' </summary>
            Public Sub New(ByVal temMappings As TemplateCollection)
                Local = temMappings
                Base = Local.GetEnumerator
            End Sub

#Region " Properties "

            ''' <summary>
            ''' Throws before the first MoveNext and after MoveNext has returned False.
            ''' </summary>
            Public ReadOnly Property Current() As Template
                Get
                    Return CType(Base.Current, Template)
                End Get
            End Property
            Private ReadOnly Property System_Collections_IEnumerator_Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    Return Base.Current
                End Get
            End Property

#End Region

#Region " Methods "

            ''' <summary>
            ''' Both MoveNext methods advance the same Base, so mixing them moves one shared
            ''' position.
            ''' </summary>
            Public Function MoveNext() As Boolean
                Return Base.MoveNext
            End Function

            Public Function System_Collections_IEnumerator_MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
                Return Base.MoveNext
            End Function

            ''' <summary>
            ''' Puts the position before the first item again, so MoveNext must be called before
            ''' Current.
            ''' </summary>
            Public Sub Reset()
                Base.Reset()
            End Sub
            Public Sub System_Collections_IEnumerator_Reset() Implements System.Collections.IEnumerator.Reset
                Base.Reset()
            End Sub

#End Region

        End Class

    End Class

#End Region

#Region " Sample "

    ''' <summary>
    ''' Same layout as Template and kept as a separate type, so a Sample cannot be stored in a
    ''' TemplateCollection.
    ''' </summary>
    Public Class Sample

#Region " Locals "

        Private _Path, _Description, _Name As String

#End Region

#Region " Properties "

        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal Value As String)
                _Name = Value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return _Description
            End Get
            Set(ByVal Value As String)
                _Description = Value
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

#End Region

    End Class


    ''' <summary>
    ''' Holds Sample items with the same rules as TemplateCollection: shared references, no Nothing,
    ''' duplicates kept, and removal matched by instance.
    ''' </summary>
    Public Class SampleCollection
        Inherits System.Collections.CollectionBase

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal samValue As SampleCollection)
            MyBase.New()
            Me.AddRange(samValue)
        End Sub

        Public Sub New(ByVal samValue() As Sample)
            MyBase.New()
            Me.AddRange(samValue)
        End Sub

#End Region

#Region " Properties "

        Default Public Property Item(ByVal intIndex As Integer) As Sample
            Get
                Return CType(MyBase.List(intIndex), Sample)
            End Get
            Set(ByVal Value As Sample)
                MyBase.List(intIndex) = Value
            End Set
        End Property

#End Region

#Region " Methods "

        Public Function Add(ByVal samValue As Sample) As Integer
            Return MyBase.List.Add(samValue)
        End Function

        Public Sub AddRange(ByVal samValue() As Sample)
            Dim i As Integer

            For i = 0 To samValue.Length - 1
                Me.Add(samValue(i))
            Next
        End Sub

        ''' <summary>
        ''' The bound is fixed before the loop, so passing this collection itself doubles it instead
        ''' of looping forever.
        ''' </summary>
        Public Sub AddRange(ByVal samValue As SampleCollection)
            Dim i As Integer

            For i = 0 To samValue.Count - 1
                Me.Add(samValue.Item(i))
            Next

        End Sub

        Public Function Contains(ByVal samValue As Sample) As Boolean
            Return MyBase.List.Contains(samValue)
        End Function

        Public Sub CopyTo(ByVal samArray() As Sample, ByVal intIndex As Integer)
            MyBase.List.CopyTo(samArray, intIndex)
        End Sub

        Public Function IndexOf(ByVal samValue As Sample) As Integer
            Return MyBase.List.IndexOf(samValue)
        End Function

        Public Sub Insert(ByVal intIndex As Integer, ByVal samValue As Sample)
            MyBase.List.Insert(intIndex, samValue)
        End Sub

        Public Function GetEnumerator() As SampleEnumerator
            Return New SampleEnumerator(Me)
        End Function

        Public Sub Remove(ByVal samValue As Sample)
            MyBase.List.Remove(samValue)
        End Sub

#End Region

        ''' <summary>
        ''' Shares its position with the collection's inner enumerator and fails after the
        ''' collection changes, like TemplateEnumerator.
        ''' </summary>
        Public Class SampleEnumerator
            Implements System.Collections.IEnumerator

#Region " Locals "

            Private Base As System.Collections.IEnumerator
            Private Local As System.Collections.IEnumerable

#End Region

            Public Sub New(ByVal samMappings As SampleCollection)
                Local = samMappings
                Base = Local.GetEnumerator
            End Sub

#Region " Properties "

            Public ReadOnly Property Current() As Sample
                Get
                    Return CType(Base.Current, Sample)
                End Get
            End Property
            Private ReadOnly Property System_Collections_IEnumerator_Current() As Object Implements System.Collections.IEnumerator.Current
                Get
                    Return Base.Current
                End Get
            End Property

#End Region

#Region " Methods "

            Public Function MoveNext() As Boolean
                Return Base.MoveNext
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

#End Region

        End Class

    End Class

#End Region

#Region " 4oDB "

''' <summary>
''' The private constructor and Instance give one object per process. The container exists only
''' after Open succeeds.
''' </summary>
Public Class AppDB4
  Private Shared _DB4 As AppDB4
  ''' <summary>
  ''' Starts True, so every store call is ignored until Open succeeds.
  ''' </summary>
  Private _Closed As Boolean = True
  Private _FileName As String
  Private db As com.db4o.ObjectContainer
  Private _DBPath As String

  ''' <summary>
  ''' These settings go to db4o's global configuration, so they apply to every file opened
  ''' afterwards. The highest activation and update depths load and save whole object graphs.
  ''' </summary>
  Private Shared Sub Configure()
    ' Configuration
    Db4o.Configure.GenerateUUIDs(Int32.MaxValue)
    Db4o.Configure.GenerateVersionNumbers(Int32.MaxValue)
    Db4o.Configure.ActivationDepth(Int32.MaxValue)
    Db4o.Configure.UpdateDepth(Int32.MaxValue)
    Db4o.Configure.DiscardFreeSpace(Int32.MaxValue)
    Db4o.Configure.FlushFileBuffers(False)

    ' Image fields are stored as null, while Bitmap values are stored through .NET serialization.
    Db4o.Configure.ObjectClass(GetType(Drawing.Image)).Translate(New com.db4o.TNull)
    Db4o.Configure.ObjectClass(GetType(Drawing.Bitmap)).Translate(New com.db4o.config.TSerializable)
  End Sub

  Private Sub New()
    Configure()
  End Sub

  ''' <summary>
  ''' Created on the first call. Later calls return the same object, whether its store is open or
  ''' closed.
  ''' </summary>
  Public Shared Function Instance() As AppDB4
    If _DB4 Is Nothing Then
      _DB4 = New AppDB4
    End If
    Return _DB4
  End Function

  ''' <summary>
  ''' Does nothing while the store is open, so calling it twice is harmless.
  ''' </summary>
  Public Sub Open()
    If _Closed Then
      Try
        ' The file name is appended with no separator, so appInfo.Path must already end with one.
        _DBPath = [Global].appInfo.Path & "TaskPilot.tpa"
        db = Db4o.OpenFile(_DBPath)
        _Closed = False
      Catch ex As IO.IOException
        ' A locked or unreadable file is kept as it is, and the store stays closed.
      Catch ex As Exception
        ' couldn't open file.  It could be due to the version mismatch 
        ' since db4o is still in beta.  so delete old file
        If IO.File.Exists(_DBPath) Then
          ' A file that is not a store of this version is deleted and a new empty one is created,
          ' so every object stored in it is lost. If no file existed, there is no retry and the
          ' store stays closed.
          Try
            IO.File.Delete(_DBPath)
          Catch ex2 As Exception
          End Try
          ' If this second open fails, the exception leaves Open and the store stays closed.
          db = Db4o.OpenFile(_DBPath)
          _Closed = False
        End If
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Builds a new ArrayList on each call. The objects in it are the store's own, so changing one
  ''' and passing it to Save updates the stored copy.
  ''' </summary>
  Public Function GetItems(ByVal itemType As Type) As ArrayList
    Dim tempList As New ArrayList
    ' Passing a Type returns every stored instance of that class. A store that could not be
    ' opened lists nothing.
    If _Closed Then Return tempList
    Dim sets As com.db4o.ObjectSet = db.Get(itemType)

    While sets.HasNext
      tempList.Add(sets.Next)
    End While
    Return tempList
  End Function

  ''' <summary>
  ''' Errors from closing are swallowed and the store is marked closed anyway, so a later Open opens
  ''' the file again.
  ''' </summary>
  Public Sub Close()
    Try
      If Not db Is Nothing Then db.Close()
    Catch ex As Exception
    End Try
    _Closed = True
  End Sub

  ''' <summary>
  ''' Set adds an unknown object or updates one already stored. With the update depth raised,
  ''' referenced objects are written too. Each call commits on its own.
  ''' </summary>
  Public Sub Save(ByVal item As Object)
    If Not _Closed AndAlso Not db Is Nothing Then
      db.Set(item)
      db.Commit()
    End If
  End Sub

  ''' <summary>
  ''' Commits at once, so the removal lasts even if the program ends without Close.
  ''' </summary>
  Public Sub Delete(ByVal item As Object)
    If Not _Closed AndAlso Not db Is Nothing Then
      db.Delete(item)
      db.Commit()
    End If
  End Sub
End Class

#End Region
