' Holds a snapshot of a mail or task item (entry ID, dates, completion, reminder, body and
' subject) next to the live item object, and keeps many of these in a typed list. OutlookItem only
' stores values. OutLookItemCollection wraps CollectionBase so that adding, indexing and searching
' take and return OutlookItem without casts. Exists finds an entry by reading the entry ID from
' each live object through late binding. The nested enumerator walks the same underlying list and
' casts each element to OutlookItem.
Imports System.Runtime.InteropServices

<Serializable()> Public Class OutlookItem

    Private _EntryID As String
    Public Property EntryID() As String
        Get
            Return _EntryID
        End Get
        Set(ByVal Value As String)
            _EntryID = Value
        End Set
    End Property

    ''' <summary>
    ''' The date fields are value types, so a date that was never set reads as the default Date, not
    ''' Nothing.
    ''' </summary>
    Private _CreationTime As Date
    Public Property CreationTime() As Date
        Get
            Return _CreationTime
        End Get
        Set(ByVal Value As Date)
            _CreationTime = Value
        End Set
    End Property

    Private _LastModifiedTime As Date
    Public Property LastModifiedTime() As Date
        Get
            Return _LastModifiedTime
        End Get
        Set(ByVal Value As Date)
            _LastModifiedTime = Value
        End Set
    End Property

    ''' <summary>
    ''' Typed as Object, so members such as entryid are resolved late-bound at run time; Exists in
    ''' the collection depends on this.
    ''' </summary>
    Private _OutlookItem As Object
    Public Property OutlookItem() As Object
        Get
            Return _OutlookItem
        End Get
        Set(ByVal Value As Object)
            _OutlookItem = Value
        End Set
    End Property

    ''' <summary>
    ''' Exists switches on this value and has cases only for 0 and 3.
    ''' </summary>
    Private _OutlookItemType As Integer
    Public Property OutlookItemType() As Integer
        Get
            Return _OutlookItemType
        End Get
        Set(ByVal Value As Integer)
            _OutlookItemType = Value
        End Set
    End Property

    Private _DateCompletd As Date
    Public Property DateCompleted() As Date
        Get
            Return _DateCompletd
        End Get
        Set(ByVal Value As Date)
            _DateCompletd = Value
        End Set
    End Property

    Private _Completed As Boolean
    Public Property Completed() As Boolean
        Get
            Return _Completed
        End Get
        Set(ByVal Value As Boolean)
            _Completed = Value
        End Set
    End Property

    Private _Body As String
    Public Property Body() As String
        Get
            Return _Body
        End Get
        Set(ByVal Value As String)
            _Body = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter takes any integer; no range is enforced here.
    ''' </summary>
    Private _Percent As Integer
    Public Property Percent() As Integer
        Get
            Return _Percent
        End Get
        Set(ByVal Value As Integer)
            _Percent = Value
        End Set
    End Property

    Private _Selected As Boolean
    Public Property Selected() As Boolean
        Get
            Return _Selected
        End Get
        Set(ByVal Value As Boolean)
            _Selected = Value
        End Set
    End Property

    Private _Reminder As Date
    Public Property Reminder() As Date
        Get
            Return _Reminder
        End Get
        Set(ByVal Value As Date)
            _Reminder = Value
        End Set
    End Property

    Private _ReminderSet As Boolean
    Public Property ReminderSet() As Boolean
        Get
            Return _ReminderSet
        End Get
        Set(ByVal Value As Boolean)
            _ReminderSet = Value
        End Set
    End Property

    Private _DueDate As Date
    Public Property DueDate() As Date
        Get
            Return _DueDate
        End Get
        Set(ByVal Value As Date)
            _DueDate = Value
        End Set
    End Property

    Private _Subject As String
    Public Property Subject() As String
        Get
            Return _Subject
        End Get
        Set(ByVal Value As String)
            _Subject = Value
        End Set
    End Property

End Class


<Serializable()> Public Class OutLookItemCollection
    Inherits CollectionBase

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Copies references, not items, so both collections share the same OutlookItem instances;
    ''' passing Nothing fails on the Count read.
    ''' </summary>
    Public Sub New(ByVal outValue As OutLookItemCollection)
        Dim intIndex As Integer
        intIndex = 0
        While (intIndex < outValue.Count)
            Me.Add(outValue(intIndex))
            intIndex += 1
        End While
    End Sub
    Public Sub New(ByVal outValue() As OutlookItem)
        Dim intIndex As Integer
        intIndex = 0
        While (intIndex < outValue.Length)
            Me.Add(outValue(intIndex))
            intIndex += 1
        End While
    End Sub

    ''' <summary>
    ''' The element is cast on read; an index outside 0 to Count - 1 raises
    ''' ArgumentOutOfRangeException from the underlying list.
    ''' </summary>
    Default Public Property Item(ByVal intIndex As Integer) As OutlookItem
        Get
            Return CType(Me.List(intIndex), OutlookItem)
        End Get
        Set(ByVal Value As OutlookItem)
            Me.List(intIndex) = Value
        End Set
    End Property


    Public Function Add(ByVal outValue As OutlookItem) As Integer
        Return (Me.List.Add(outValue))
    End Function

    Public Sub AddRange(ByVal outValue() As OutlookItem)
        Dim i As Integer
        For i = 0 To outValue.Length - 1
            Me.Add(outValue(i))
        Next i
    End Sub

    ''' <summary>
    ''' Walks the list in order and skips entries whose live object is Nothing. It returns True at
    ''' the first live object whose entryid equals the argument, and False for an empty list or when
    ''' nothing matches. For example, with live items whose IDs are "A" and "B", Exists("B") skips
    ''' "A" and returns True on the second entry.
    ''' </summary>
    Public Function Exists(ByVal entryID As String) As Boolean
        For Each outItem As OutlookItem In Me.List
            If Not outItem.OutlookItem Is Nothing Then
                Dim item As Object
                Select Case outItem.OutlookItemType
                    Case 0
                        item = CreateObject("Redemption.SafeMailItem")
                    Case 3
                        item = CreateObject("Redemption.SafeTaskItem")
                End Select

                item = outItem.OutlookItem
                If item Is Nothing Then Exit For
                Try
                    ' Late-bound property read on the live item. COM errors are rethrown
                    ' unchanged, while any other error is shown in a message box and then
                    ' rethrown.
                    If entryID = item.entryid Then Return True
                Catch ex As COMException
                    Throw
                Catch ex As Exception
                    MessageBox.Show("Error Checking ""Exists"" in OutlookItemCollection." + ControlChars.NewLine + ex.ToString)
                    Throw
                End Try
            End If
        Next
        Return False
    End Function

    Public Sub AddRange(ByVal outValue As OutLookItemCollection)
        Dim intIndex As Integer
        For intIndex = 0 To outValue.Count - 1
            Me.Add(outValue(intIndex))
        Next intIndex
    End Sub

    ''' <summary>
    ''' OutlookItem does not override Equals, so Contains, IndexOf and Remove match by reference;
    ''' two instances with the same EntryID count as different.
    ''' </summary>
    Public Function Contains(ByVal outValue As OutlookItem) As Boolean
        Return (Me.List.Contains(outValue))
    End Function

    Public Sub CopyTo(ByVal outArray() As OutlookItem, ByVal intIndex As Integer)
        Me.List.CopyTo(outArray, intIndex)
    End Sub

    Public Function IndexOf(ByVal outValue As OutlookItem) As Integer
        Return (Me.List.IndexOf(outValue))
    End Function

    Public Sub Insert(ByVal intIndex As Integer, ByVal outValue As OutlookItem)
        Me.List.Insert(intIndex, outValue)
    End Sub

    ''' <summary>
    ''' Returns a typed enumerator, so Current yields OutlookItem without a cast.
    ''' </summary>
    Public Function GetEnumerator() As OutLookItemEnumerator
        Return New OutLookItemEnumerator(Me)
    End Function

    Public Sub Remove(ByVal outValue As OutlookItem)
        Me.List.Remove(outValue)
    End Sub

    ''' <summary>
    ''' Every call goes to one underlying enumerator taken at construction, so changing the
    ''' collection during a walk makes that enumerator throw InvalidOperationException.
    ''' </summary>
    Public Class OutLookItemEnumerator
        Implements IEnumerator

        Private Base As IEnumerator
        Private Local As IEnumerable

        Public Sub New(ByVal outMappings As OutLookItemCollection)
            ' Held as IEnumerable so that the call goes to CollectionBase's interface
            ' implementation. A call through the typed collection would build another
            ' OutLookItemEnumerator and recurse without end.
            Me.Local = outMappings
            Me.Base = Me.Local.GetEnumerator()
        End Sub

        Public ReadOnly Property Current() As OutlookItem
            Get
                Return CType(Me.Base.Current, OutlookItem)
            End Get
        End Property

        ''' <summary>
        ''' The interface version returns the element uncast.
        ''' </summary>
        Private ReadOnly Property System_Collections_IEnumerator_Current() As Object Implements System.Collections.IEnumerator.Current
            Get
                Return (Me.Base.Current)
            End Get
        End Property

        Public Function MoveNext() As Boolean
            Return (Me.Base.MoveNext())
        End Function

        ''' <summary>
        ''' This and the public MoveNext advance the same underlying enumerator, so calling both
        ''' moves two steps.
        ''' </summary>
        Public Function System_Collections_IEnumerator_MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
            Return (Me.Base.MoveNext())
        End Function

        ''' <summary>
        ''' Puts the position back before the first element; MoveNext must then be called before
        ''' Current is read.
        ''' </summary>
        Public Sub Reset()
            Me.Base.Reset()
        End Sub

        Public Sub System_Collections_IEnumerator_Reset() Implements System.Collections.IEnumerator.Reset
            Me.Base.Reset()

        End Sub

    End Class

End Class
