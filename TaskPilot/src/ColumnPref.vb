''' <summary>
''' Holds one grid column's display preferences (captions, width, position, sort settings) tied to a
''' field name and to control and project identifiers, and gathers them in a typed collection. The
''' collection keeps two views of the same objects: the ordered list inherited from CollectionBase,
''' used for indexing and enumeration, and a Hashtable keyed by field name that GetItem reads. Every
''' constructor and AddRange overload routes through Add, which fills both views. Insert and Remove
''' change only the list, so the field-name table reflects only what went through Add.
''' </summary>
Public Class ColumnPref
    #Region "GLOBAL VARIABLES"
    Private _ControlUID As String
    Private _ProjectUID As String
    ''' <summary>
    ''' Paired with DefaultCaption and CustomCaption; this class never reads the flag itself, so
    ''' callers decide which caption wins.
    ''' </summary>
    Private _DefaultCaptionSet As Boolean
    Private _CustomCaption As String
    Private _DefaultCaption As String
    Private _Width As Integer
    Private _FieldName As String
    Private _Position As Integer
    Private _SortOrder As Integer
    Private _SortIndex As Integer
    #End Region

    #Region "PROPERTIES"
    Public Property SortIndex() As Integer
        Get 
            Return Me._SortIndex
        End Get
        Set(Value As Integer)
            Me._SortIndex = Value
        End Set
    End Property

    Public Property SortOrder() As Integer
        Get 
            Return Me._SortOrder
        End Get
        Set(Value As Integer)
            Me._SortOrder = Value
        End Set
    End Property
    Public Property Position As Integer
        Get
            Return _Position
        End Get
        Set(ByVal Value As Integer)
            _Position = Value
        End Set
    End Property

    Public Property FieldName() As String
        Get
            Return _FieldName
        End Get
        Set(ByVal Value As String)
            _FieldName = Value
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return _Width
        End Get
        Set(ByVal Value As Integer)
            _Width = Value
        End Set
    End Property

    Public Property DefaultCaption() As String
        Get
            Return Me._DefaultCaption
        End Get
        Set(ByVal Value As String)
            Me._DefaultCaption = Value
        End Set
    End Property

    Public Property CustomCaption() As String
        Get
            Return Me._CustomCaption
        End Get
        Set(ByVal Value As String)
            Me._CustomCaption = Value
        End Set
    End Property

    Public Property DefaultCaptionSet() As Boolean
        Get
            Return Me._DefaultCaptionSet
        End Get
        Set(ByVal Value As Boolean)
            Me._DefaultCaptionSet = Value
        End Set
    End Property

    Public Property ProjectUID() As String
        Get
            Return Me._ProjectUID
        End Get
        Set(ByVal Value As String)
            Me._ProjectUID = Value
        End Set
    End Property

    Public Property ControlUID() As String
        Get
            Return Me._ControlUID
        End Get
        Set(ByVal Value As String)
            Me._ControlUID = Value
        End Set
    End Property
    #End Region
End Class

<Serializable()> _
Public Class ColumnPrefCollection
    Inherits CollectionBase

    ''' <summary>
    ''' Maps FieldName to the first ColumnPref added under that name.
    ''' </summary>
    Private _Columns As New Hashtable

    Public Sub New()
    End Sub

    Public Sub New(ByVal colValue As ColumnPrefCollection)
        ' The new collection holds the same ColumnPref references as the source, so edits to one
        ' item show in both collections.
        Me.AddRange(colValue)
    End Sub

    Public Sub New(ByVal colValue() As ColumnPref)
        Me.AddRange(colValue)
    End Sub

    Default Public Property Item(ByVal intIndex As Integer) As ColumnPref
        Get
            Return CType(Me.List(intIndex), ColumnPref)
        End Get
        Set(Value As ColumnPref)
            Me.List(intIndex) = Value
        End Set
    End Property

    Public Function GetItem(ByVal fieldName As String) As ColumnPref
        ' Returns Nothing for a null name or one never registered through Add.
        If fieldName Is Nothing = False AndAlso _Columns.ContainsKey(fieldName) = True Then
            Return CType(_Columns(fieldName), ColumnPref)
        End If
        
        Dim tmpCol As ColumnPref
        Return tmpCol
    End Function

    Public Function Add(ByVal colValue As ColumnPref) As Integer
        ' Hashtable throws ArgumentNullException on a Nothing key, so every added pref needs a
        ' FieldName. A duplicate name keeps the earlier entry in the table, but the new pref is
        ' still appended to the list.
        If _Columns.ContainsKey(colValue.FieldName) = False Then
            _Columns.Add(colValue.FieldName, colValue)
        End If
        ' Returns the zero-based list index, for example 2 when two prefs are already present.
        Return (Me.List.Add(colValue))
    End Function

    Public Sub AddRange(ByVal colValue() As ColumnPref)
        Dim intCounter As Integer = 0
        Do While intCounter < colValue.Length
            Me.Add(colValue(intCounter))
            intCounter += 1
        Loop
    End Sub

    Public Sub AddRange(ByVal colValue As ColumnPrefCollection)
        Dim intCounter As Integer = 0
        ' Reads through the default Item property, so the source is walked in its list order.
        Do While intCounter < colValue.Count
            Me.Add(colValue(intCounter))
            intCounter += 1
        Loop
    End Sub

    Public Function Contains(ByVal colValue As ColumnPref) As Boolean
        Return Me.List.Contains(colValue)
    End Function

    Public Sub CopyTo(ByVal colArray() As ColumnPref, ByVal intIndex As Integer)
        Me.List.CopyTo(colArray, intIndex)
    End Sub

    Public Overloads Function GetEnumerator() As ColumnPrefEnumerator
        Return New ColumnPrefEnumerator(Me)
    End Function

    Public Function IndexOf(ByVal colValue As ColumnPref) As Integer
        Return Me.List.IndexOf(colValue)
    End Function

    Public Sub Insert(ByVal intIndex As Integer, ByVal colValue As ColumnPref)
        ' This goes into the list only, so GetItem will not find a pref placed here unless its
        ' field name was registered earlier.
        Me.List.Insert(intIndex, colValue)
    End Sub

    Public Sub Remove(ByVal colValue As ColumnPref)
        ' The field-name table still holds the removed pref, and GetItem can go on returning it.
        Me.List.Remove(colValue)
    End Sub

    Public Class ColumnPrefEnumerator
        Implements IEnumerator
        Private Base As System.Collections.IEnumerator, Local As IEnumerable
        Public Sub New(ByVal colMappings As ColumnPrefCollection)
            ' Casting to IEnumerable calls the inherited list enumerator, not the typed
            ' GetEnumerator overload, which avoids infinite recursion.
            Local = CType(colMappings, IEnumerable)
            Base = Local.GetEnumerator()
        End Sub

        Public ReadOnly Property Current() As ColumnPref
            Get
                ' Typed view of the same element that ICurrent returns untyped, for strongly typed
                ' For Each loops.
                Return CType(Base.Current, ColumnPref)
            End Get
        End Property

        Private ReadOnly Property ICurrent() As Object Implements IEnumerator.Current
            Get
                Return Base.Current()
            End Get
        End Property

        Public Function MoveNext() As Boolean
            Return Base.MoveNext()
        End Function

        ''' <summary>
        ''' Both MoveNext methods advance the same inner enumerator, so mixing typed and interface
        ''' calls moves one shared position.
        ''' </summary>
        Public Function System_Collections_IEnumerator_MoveNext() As Boolean Implements IEnumerator.MoveNext
            Return Base.MoveNext()
        End Function

        Public Sub Reset()
            Base.Reset()
        End Sub

        Public Sub System_Collections_IEnumerator_Reset() Implements IEnumerator.Reset
            Base.Reset()
        End Sub
    End Class

End Class
