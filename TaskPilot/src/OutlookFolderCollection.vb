' Polls an Outlook folder in the background and keeps a cached list of its mail or task items in
' sync. Late-bound COM calls such as Subject and LastModificationTime on Object variables need
' Option Strict Off. Assigning Items on an OutlookFolder starts a timer, and each tick runs
' RefreshItems. That refresh updates changed items, adds items that are new in the folder, removes
' cached items that are gone, then raises events for listeners. OutlookFolderCollection is a typed
' list of these folders with its own typed enumerator.
Option Strict Off
Option Explicit On

Imports System

Public Class OutlookFolder
    ''' <summary>
    ''' Raised at most once per poll, and only when items were added or removed. Because it comes
    ''' from a System.Threading.Timer callback, handlers run on a thread-pool thread rather than the
    ''' UI thread.
    ''' </summary>
    Public Event RefreshView()
    ''' <summary>
    ''' Raised once for each cached item whose modification time changed, on the same timer thread
    ''' as RefreshView.
    ''' </summary>
    Public Event RefreshItem(ByVal outlookItem As TaskPilot.OutlookItem)

    ''' <summary>
    ''' Timer callback. The state argument is always Nothing here. It makes three passes in a fixed
    ''' order: refresh existing items, add new items, delete missing items. Any add or delete sets
    ''' bFolderOpenedNeedsRefresh.
    ''' </summary>
    Private Sub RefreshItems(ByVal state As Object)
        Dim bFolderOpenedNeedsRefresh As Boolean

        ' A System.Threading.Timer can start a new callback while the previous one is still
        ' running. Locking on the folder makes overlapping ticks wait instead of walking and
        ' changing Items at the same time.
        SyncLock Me
            System.Threading.Thread.CurrentThread.Priority = System.Threading.ThreadPriority.BelowNormal
            System.Threading.Thread.CurrentThread.IsBackground = True

            'get the items in Outlook and see if they've changed
            Try
                ' Compares each cached LastModifiedTime with the COM item's LastModificationTime.
                ' On any difference it copies the subject and the new time, so the same change is
                ' reported only once.
                For Each oOLI As OutlookItem In _Items
                    Select Case oOLI.OutlookItemType
                        Case 0 'it's mail
                            Dim oMailItem As Object = CreateObject("Redemption.SafeMailItem", "")
                            oMailItem = oOLI.OutlookItem
                            If oOLI.LastModifiedTime <> oMailItem.LastModificationTime Then
                                oOLI.Subject = oMailItem.Subject
                                oOLI.LastModifiedTime = oMailItem.LastModificationTime
                                RaiseEvent RefreshItem(oOLI)
                            End If

                        Case 3 'it's a task
                            Dim oTaskItem As Object = CreateObject("Redemption.SafeTaskItem", "")
                            oTaskItem = oOLI.OutlookItem
                            If oOLI.LastModifiedTime <> oTaskItem.LastModificationTime Then
                                oOLI.Subject = oTaskItem.Subject
                                oOLI.LastModifiedTime = oTaskItem.LastModificationTime
                                RaiseEvent RefreshItem(oOLI)
                            End If
                    End Select
                Next
            Catch ex As Exception
                System.Diagnostics.Trace.WriteLine("Error trying to RefreshItems in OutlookFolder.vb " & ex.Message)
            End Try

            'See if there are new items to add
            Dim n As Integer
            ' The COM Items collection is 1-based, hence Count down to 1. The try block for each
            ' item means an item that fails to read or convert is skipped on this tick and tried
            ' again on the next.
            For n = MAPIFolder.Items.Count To 1 Step -1
                Try
                    Dim oTempObj As Object
                    Select Case MAPIFolder.DefaultItemType
                        Case 0
                            oTempObj = CreateObject("Redemption.SafeMailItem", "")
                        Case 3
                            oTempObj = CreateObject("Redemption.SafeTaskItem", "")
                    End Select
                    oTempObj = MAPIFolder.Items(n)
                    If Items.Exists(oTempObj.entryid) = False Then

                        Dim oOLI As OutlookItem
                        ' When this returns Nothing the folder item is not cached. It will be
                        ' offered again on every later tick.
                        oOLI = OutlookManager.Instance.GetTaskPilotOutlookItemFromRealOutlookItem(Me.MAPIFolder, MAPIFolder.items(n))
                        If oOLI IsNot Nothing Then
                            Items.Add(oOLI)
                            bFolderOpenedNeedsRefresh = True
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next

            'Check for items that have been deleted
            Try
                ' Walks Items from the end, so RemoveAt(n) only shifts entries already visited.
                ' For example, with 3 items, removing index 2 leaves indexes 0 and 1 unchanged for
                ' the next steps. The inner scan is linear, so each tick costs cached count times
                ' folder count comparisons.
                For n = Items.Count - 1 To 0 Step -1
                    Dim itemExists As Boolean = False
                    ' An exception while comparing entry i counts as no match. If every comparison
                    ' for a cached item throws, itemExists stays False and that item is removed.
                    For i As Integer = 1 To MAPIFolder.items.count
                        Try
                            Dim oMailItem As Object
                            Dim oOlItem As Object
                            Select Case MAPIFolder.DefaultItemType
                                Case 0
                                    oMailItem = CreateObject("Redemption.SafeMailItem", "")
                                    oOlItem = CreateObject("Redemption.SafeMailItem", "")
                                Case 3
                                    oMailItem = CreateObject("Redemption.SafeTaskItem", "")
                                    oOlItem = CreateObject("Redemption.SafeMailItem", "")
                            End Select
                            oMailItem = MAPIFolder.Items(i)
                            oOlItem = Items(n).OutlookItem
                            If oMailItem.entryid = oOlItem.entryid Then
                                itemExists = True
                                Exit For
                            End If
                        Catch ex As System.Runtime.InteropServices.COMException
                        Catch ex As Exception
                        End Try
                    Next
                    If itemExists = False Then
                        Items.RemoveAt(n)
                        bFolderOpenedNeedsRefresh = True
                    End If
                Next
            Catch ex As Exception
                System.Diagnostics.Trace.WriteLine("Error trying to remove Mapi Item in RefreshItems.OutlookFolder.vb " & ex.Message)
            End Try

            ' Subject-only changes do not trigger this. They are reported only through
            ' RefreshItem.
            If bFolderOpenedNeedsRefresh Then
                RaiseEvent RefreshView()
            End If
        End SyncLock
    End Sub

    Public Sub New()

    End Sub

    Private _EntryID As String
    Public Property EntryID() As String
        Get
            Return _EntryID
        End Get
        Set(ByVal Value As String)
            _EntryID = Value
        End Set
    End Property

    Private _ParentID As String
    Public Property ParentID() As String
        Get
            Return _ParentID
        End Get
        Set(ByVal Value As String)
            _ParentID = Value
        End Set
    End Property

    Private _Name As String
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property

    Private _Expanded As Boolean
    Public Property Expanded() As Boolean
        Get
            Return _Expanded
        End Get
        Set(ByVal Value As Boolean)
            _Expanded = Value
        End Set
    End Property


    Private _DefaultItemType As Integer
    ''' <summary>
    ''' Stored only. RefreshItems reads MAPIFolder.DefaultItemType directly, not this value.
    ''' </summary>
    Public Property DefaultItemType() As Integer
        Get
            Return _DefaultItemType
        End Get
        Set(ByVal Value As Integer)
            _DefaultItemType = Value
        End Set
    End Property

    ''' <summary>
    ''' This will be from COM outlook object.  It is used in OutlookManager.vb to get a safemapiitem from an outlook outlook object for it's parent member
    ''' </summary>

    Private _MAPIFolder As Object
    ''' <summary>
    ''' Late-bound COM folder. RefreshItems reads its Items and DefaultItemType on every tick, so it
    ''' must be assigned before the first tick, 5 seconds after Items is set.
    ''' </summary>
    Public Property MAPIFolder() As Object
        Get
            Return _MAPIFolder
        End Get
        Set(ByVal Value As Object)
            _MAPIFolder = Value
        End Set
    End Property

    Private _Items As OutLookItemCollection
    Public Property Items() As OutLookItemCollection
        Get
            Return _Items
        End Get
        Set(ByVal Value As OutLookItemCollection)
            ' Every non-Nothing assignment creates a new timer, with a first tick after 5000 ms
            ' and then one every 10000 ms, and stores it in ItemTimer.
            _Items = Value
            If _Items IsNot Nothing Then
                Dim tb1 As New Threading.TimerCallback(AddressOf RefreshItems)
                ItemTimer = New System.Threading.Timer(tb1, Nothing, 5000, 10000)
            End If
        End Set
    End Property

    Private _AddHandlersSet As Boolean
    Public Property AddHandlersSet() As Boolean
        Get
            Return _AddHandlersSet
        End Get
        Set(ByVal Value As Boolean)
            _AddHandlersSet = Value
        End Set
    End Property

    Private _CustomImage As Image
    Public Property CustomImage() As Image
        Get
            Return _CustomImage
        End Get
        Set(ByVal Value As Image)
            _CustomImage = Value
        End Set
    End Property

    ''' <summary>
    ''' Holding the timer in a field keeps it from being garbage collected, which would stop the
    ''' polling.
    ''' </summary>
    Private ItemTimer As Threading.Timer

End Class


<Serializable()> _
Public Class OutlookFolderCollection
    Inherits System.Collections.CollectionBase

    Public Sub New()
        ' Nothing to do
    End Sub
    ''' <summary>
    ''' Adds the same OutlookFolder references, so both collections share the folder objects.
    ''' Passing Nothing throws when Count is read.
    ''' </summary>
    Public Sub New(ByVal outValue As OutlookFolderCollection)
        MyBase.New()
        ' Copy contents of outValue to this list
        AddRange(outValue)
    End Sub

    Public Sub New(ByVal outValue() As OutlookFolder)
        MyBase.New()
        'Copy contents of outValue to this list
        AddRange(outValue)
    End Sub


    ' Provide default (indexed) property
    Public Default Property Item(ByVal intIndex As Integer) As OutlookFolder
        Get
            Return CType(List.Item(intIndex), OutlookFolder)
        End Get
        Set(ByVal Value As OutlookFolder)
            List.Item(intIndex) = Value
        End Set
    End Property

    ' Add all OutLookFolder in inOutlookFolder
    Public Sub AddRange(ByVal outValue() As OutlookFolder)
        Dim intCT1 As Integer
        ' An empty array adds nothing. Elements are appended in array order.
        For intCT1 = 0 To outValue.Length - 1
            Add(outValue(intCT1))
        Next
    End Sub

    ' Add all OutLookFolder in inOLFColection
    Public Sub AddRange(ByVal outValue As OutlookFolderCollection)
        Dim intCT1 As Integer
        For intCT1 = 0 To outValue.Count - 1
            Add(outValue.Item(intCT1))
        Next
    End Sub

    ' Add new OutLookFolder to the list
    Public Function Add(ByVal outValue As OutlookFolder) As Integer
        ' Returns the zero-based index of the new entry. The same folder can be added more than
        ' once.
        Return (List.Add(outValue))
    End Function

    ' Return whether this list contains outValue
    Public Function Contains(ByVal outValue As OutlookFolder) As Boolean
        ' OutlookFolder does not override Equals, so matching is by reference. Another instance
        ' with the same EntryID is not found.
        Return (List.Contains(outValue))
    End Function

    ' Copy itmes into  outArray, starting at index intIndex
    Public Sub CopyTo(ByVal outArray() As OutlookFolder, ByVal intIndex As Integer)
        List.CopyTo(outArray, intIndex)
    End Sub

    ' Find the index of the specified OutLookFolder
    Public Function IndexOf(ByVal outValue As OutlookFolder) As Integer
        ' Uses the same reference matching as Contains and returns -1 when there is no match.
        Return (List.IndexOf(outValue))
    End Function

    ' Insert outValue at intIndex
    Public Sub Insert(ByVal intIndex As Integer, ByVal outValue As OutlookFolder)
        List.Insert(intIndex, outValue)
    End Sub

    ' Return an enumerator for this list
    Public Function GetEnumerator() As OutlookFolderEnumerator
        ' For Each on a variable typed as OutlookFolderCollection binds to this method, so the
        ' loop variable comes out as OutlookFolder without a cast.
        Return New OutlookFolderEnumerator(Me)
    End Function

    ' Remove OutLookFolder from the list
    Public Sub Remove(ByVal outValue As OutlookFolder)
        List.Remove(outValue)
    End Sub

    ' Strongly typed enumerator
    Public Class OutlookFolderEnumerator
        Implements System.Collections.IEnumerator
        ''' <summary>
        ''' The list's own enumerator. Adding or removing folders during enumeration invalidates it.
        ''' </summary>
        Private Base As System.Collections.IEnumerator
        Private Local As System.Collections.IEnumerable

        ' Default constructor
        Public Sub New(ByVal outMappings As OutlookFolderCollection)
            MyBase.New()
            Local = outMappings
            Base = Local.GetEnumerator()
        End Sub

        ' Return strongly typed version of current
        Public ReadOnly Property Current() As OutlookFolder
            Get
                Return CType(Base.Current, OutlookFolder)
            End Get
        End Property

        ' Pass actual work through to base enumerator
        Public Function MoveNext() As Boolean
            Return (Base.MoveNext)
        End Function

        ''' <summary>
        ''' The interface version and the public MoveNext both forward to Base, so either call
        ''' advances the same position.
        ''' </summary>
        Public Function System_Collections_IEnumerator_MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
            Return (Base.MoveNext)
        End Function

        ' Pass actual work through to base enumerator
        Public Sub Reset()
            Base.Reset()
        End Sub

        Public Sub System_Collections_IEnumerator_Reset() Implements System.Collections.IEnumerator.Reset
            Base.Reset()
        End Sub

        ' Strongly typed version of current
        Private ReadOnly Property System_Collections_IEnumerator_Current() As Object Implements System.Collections.IEnumerator.Current
            Get
                Return (Base.Current)
            End Get
        End Property
    End Class

End Class
