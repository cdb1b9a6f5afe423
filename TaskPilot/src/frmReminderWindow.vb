''' <summary>
''' Keeps reminder entries in a typed list built on CollectionBase, where every add, lookup and
''' removal goes through the inner List and is cast to TaskReminderItem. The nested enumerator wraps
''' the collection's base enumerator so For Each loops yield typed items, while MoveNext and Reset
''' pass straight through. TaskReminderItem holds one reminder: a task with its due date, action,
''' snooze span, identifier and subject, and it renders as its subject.
''' </summary>
<System.Serializable()> Public Class TaskReminderItemCollection
	Inherits System.Collections.CollectionBase

	Public Sub New()
	End Sub

	''' <summary>
	''' Copies the references held by another collection; a Nothing source throws when AddRange
	''' reads its Count.
	''' </summary>
	Public Sub New(ByVal tasValue As TaskReminderItemCollection)
		Me.New()
		Me.AddRange(tasValue)
	End Sub

	Public Sub New(ByVal tasValue() As TaskReminderItem)
		Me.New()
		Me.AddRange(tasValue)
	End Sub

	Public Class TaskReminderItemEnumerator
		Implements System.Collections.IEnumerator
		Private Base As System.Collections.IEnumerator
		Private Local As System.Collections.IEnumerable

		''' <summary>
		''' Holding the collection as IEnumerable makes GetEnumerator resolve to CollectionBase's
		''' own enumerator, not the typed GetEnumerator below, which would build wrappers endlessly.
		''' </summary>
		Public Sub New(ByVal tasMappings As TaskReminderItemCollection)
			Me.Local = tasMappings
			Me.Base = Me.Local.GetEnumerator()
		End Sub

		''' <summary>
		''' Throws if read before the first MoveNext or after the last item.
		''' </summary>
		Public ReadOnly Property Current() As TaskReminderItem
			Get
				Return CType(Me.Base.Current, TaskReminderItem)
			End Get
		End Property

		Private ReadOnly Property IEnumerator_Current() As Object Implements System.Collections.IEnumerator.Current
			Get
				Return Me.Base.Current
			End Get
		End Property

		''' <summary>
		''' These public copies of MoveNext and Reset let a caller holding the typed enumerator step
		''' it directly.
		''' </summary>
		Public Function MoveNext() As Boolean
			Return Me.Base.MoveNext
		End Function

		Public Function System_Collections_IEnumerator_MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
			Return Me.Base.MoveNext
		End Function

		Public Sub Reset()
			Me.Base.Reset()
		End Sub

		Public Sub System_Collections_IEnumerator_Reset() Implements System.Collections.IEnumerator.Reset
			Me.Base.Reset()
		End Sub

	End Class

	''' <summary>
	''' An index outside 0 to Count-1 throws ArgumentOutOfRangeException.
	''' </summary>
	Default Public Property Item(ByVal intIndex As Integer) As TaskReminderItem
		Get
			Return CType(Me.List(intIndex), TaskReminderItem)
		End Get
		Set(ByVal Value As TaskReminderItem)
			Me.List(intIndex) = Value
		End Set
	End Property

	''' <summary>
	''' Returns the new zero-based position, e.g. 2 when two items are already held.
	''' </summary>
	Public Function Add(ByVal tasValue As TaskReminderItem) As Integer
		Return Me.List.Add(tasValue)
	End Function

	Public Sub AddRange(ByVal tasValue() As TaskReminderItem)
		Dim intCounter As Integer
		For intCounter = 0 To tasValue.Length - 1
			Me.Add(tasValue(intCounter))
		Next
	End Sub

	Public Sub AddRange(ByVal tasValue As TaskReminderItemCollection)
		Dim intCounter As Integer
		' The loop bound is read once, so passing this same collection doubles it exactly once: 3
		' items become 6.
		For intCounter = 0 To tasValue.Count - 1
			Me.Add(tasValue.Item(intCounter))
		Next
	End Sub

	Public Function Contains(ByVal tasValue As TaskReminderItem) As Boolean
		Return Me.List.Contains(tasValue)
	End Function

	Public Sub CopyTo(ByVal tasArray() As TaskReminderItem, ByVal intIndex As Integer)
		Me.List.CopyTo(tasArray, intIndex)
	End Sub

	Public Function IndexOf(ByVal tasValue As TaskReminderItem) As Integer
		Return Me.List.IndexOf(tasValue)
	End Function

	Public Sub Insert(ByVal intIndex As Integer, ByVal tasValue As TaskReminderItem)
		Me.List.Insert(intIndex, tasValue)
	End Sub

	Public Function GetEnumerator() As TaskReminderItemEnumerator
		Return New TaskReminderItemEnumerator(Me)
	End Function

	''' <summary>
	''' Matches by reference, since TaskReminderItem does not override Equals; CollectionBase throws
	''' ArgumentException if the item is absent.
	''' </summary>
	Public Sub Remove(ByVal tasValue As TaskReminderItem)
		Me.List.Remove(tasValue)
	End Sub

End Class

Public Class TaskReminderItem
	''' <summary>
	''' Typed as Object, so it may hold Nothing or any value and callers must cast it.
	''' </summary>
	Private _DueDate As Object
	Private _Task As Task
	Private _Action As eReminderActionType
	Private _SnoozeValue As TimeSpan
	Private _UID As String
	Private _Subject As String

	''' <summary>
	''' Yields Nothing when no subject has been set.
	''' </summary>
	Public Overrides Function ToString() As String
		Return _Subject
	End Function

	Public Property Subject() As String
		Get
			Return _Subject
		End Get
		Set(ByVal Value As String)
			_Subject = Value
		End Set
	End Property

	Public Property UID() As String
		Get
			Return _UID
		End Get
		Set(ByVal Value As String)
			_UID = Value
		End Set
	End Property

	Public Property SnoozeValue() As TimeSpan
		Get
			Return _SnoozeValue
		End Get
		Set(ByVal Value As TimeSpan)
			_SnoozeValue = Value
		End Set
	End Property

	Public Property Action() As eReminderActionType
		Get
			Return _Action
		End Get
		Set(ByVal Value As eReminderActionType)
			_Action = Value
		End Set
	End Property

	Public Property Task() As Task
		Get
			Return _Task
		End Get
		Set(ByVal Value As Task)
			_Task = Value
		End Set
	End Property

	Public Property DueDate() As Object
		Get
			Return _DueDate
		End Get
		Set(ByVal Value As Object)
			_DueDate = Value
		End Set
	End Property
End Class
