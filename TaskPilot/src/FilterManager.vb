''' <summary>
''' Holds a typed list of ITaskExplorer plugin objects built on CollectionBase, with its own
''' enumerator, plus a task filter and a single shared manager that applies it. Callers get the
''' manager through Instance and set criteria on its Filter. They call Apply to raise the shared
''' ApplyFilter event, and GetFilteredTasks builds a new TaskCollection of only the matching tasks.
''' A criterion left at NotSet matches every task, so with both at NotSet every task passes.
''' </summary>
Public Class TaskExplorerCollection
	Inherits System.Collections.CollectionBase

	' Creates the collection
	Public Sub New()

		MyBase.New()

	End Sub

	' Copy Constructor 1
	Public Sub New(ByVal iTaValue As TaskExplorerCollection)

		MyBase.New()

		' Appends the other collection's items in their existing order.
		Me.AddRange(iTaValue)

	End Sub

	' Copy Constructor 2
	Public Sub New(ByVal iTaValue() As QUAVELOR.TaskPilotPlugin.ITaskExplorer)

		MyBase.New()

		Me.AddRange(iTaValue)

	End Sub

	' Defines the Indexer
	Public Default Property Item(ByVal intIndex As Integer) As QUAVELOR.TaskPilotPlugin.ITaskExplorer
		Get

			' Casts back from the untyped list; an out-of-range index throws from CollectionBase.
			Return CType(List.Item(intIndex), QUAVELOR.TaskPilotPlugin.ITaskExplorer)

		End Get
		Set(ByVal Value As QUAVELOR.TaskPilotPlugin.ITaskExplorer)

			List.Item(intIndex) = Value

		End Set
	End Property

	' One method of adding a value
	Public Function Add(ByVal iTaValue As QUAVELOR.TaskPilotPlugin.ITaskExplorer) As Integer

		' Returns the zero-based position where the item was placed.
		Return List.Add(iTaValue)

	End Function

	' Adds an array of values to the end of the collection
	Public Sub AddRange(ByVal iTaValue() As QUAVELOR.TaskPilotPlugin.ITaskExplorer)

		Dim i As Integer

		' A Nothing array fails on Length before anything is added.
		For i = 0 To iTaValue.Length - 1

			Me.Add(iTaValue(i))

		Next i

	End Sub

	' Adds contents of a TaskExplorerCollection to the end of the collection
	Public Sub AddRange(ByVal iTaValue As TaskExplorerCollection)

		Dim i As Integer

		For i = 0 To iTaValue.Count - 1

			Me.Add(iTaValue(i))

		Next i

	End Sub

	' Gets a value indicating whether the 
	'   CollectionBase contains the specified value
	Public Function Contains(ByVal iTaValue As QUAVELOR.TaskPilotPlugin.ITaskExplorer) As Boolean

		Return List.Contains(iTaValue)

	End Function

	' Copies the CollectionBase values to an array, 
	'   starting at the specified index
	Public Sub CopyTo(ByVal iTaArray() As QUAVELOR.TaskPilotPlugin.ITaskExplorer, ByVal intIndex As Integer)

		List.CopyTo(iTaArray, intIndex)

	End Sub

	' Returns the index of a value in the CollectionBase
	'   If not found, returns -1
	Public Function IndexOf(ByVal iTaValue As QUAVELOR.TaskPilotPlugin.ITaskExplorer) As Integer

		Return List.IndexOf(iTaValue)

	End Function

	' Inserts value into the CollectionBase at the
	'   specified index
	'   All elements below index are shifted down
	'   One element is added to CollectionBase
	Public Sub Insert(ByVal intIndex As Integer, ByVal iTaValue As QUAVELOR.TaskPilotPlugin.ITaskExplorer)

		List.Insert(intIndex, iTaValue)

	End Sub

	' Returns an enumerator that can iterate 
	'   through the CollectionBase values
	Public Shadows Function GetEnumerator() As ITaskExplorerEnumerator

		' Shadows replaces CollectionBase.GetEnumerator only for calls made through this type,
		' which get the typed enumerator; calls through IEnumerable still get the base one.
		Return New ITaskExplorerEnumerator(Me)

	End Function

	' Removes value from the CollectionBase
	'   CollectionBase is resized down by one
	'   All elements after the removed value are shifted up
	Public Sub Remove(ByVal iTaValue As QUAVELOR.TaskPilotPlugin.ITaskExplorer)

		List.Remove(iTaValue)

	End Sub

	Public Class ITaskExplorerEnumerator
		Implements System.Collections.IEnumerator

		Private Base As System.Collections.IEnumerator
		''' <summary>
		''' Typed as IEnumerable so GetEnumerator dispatches to CollectionBase's implementation;
		''' through a TaskExplorerCollection reference it would reach the shadowing method and build
		''' enumerators endlessly.
		''' </summary>
		Private Local As System.Collections.IEnumerable

		Public Sub New(ByVal iTaMappings As TaskExplorerCollection)

			Me.Local = iTaMappings
			Me.Base = Me.Local.GetEnumerator

		End Sub

		Public ReadOnly Property Current() As QUAVELOR.TaskPilotPlugin.ITaskExplorer

			Get
				Return CType(Me.Base.Current, QUAVELOR.TaskPilotPlugin.ITaskExplorer)

			End Get

		End Property

		Private ReadOnly Property System_Collections_IEnumerator_Current() As Object Implements System.Collections.IEnumerator.Current

			Get
				Return Me.Base.Current

			End Get

		End Property

		Public Function MoveNext() As Boolean

			' The public and interface versions both advance the one base enumerator, so mixing
			' them shares a single position.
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

End Class
Public Class Filter

#Region "Variables"

#End Region

#Region "Constructors"

#End Region

#Region "Methods"

  ''' <summary>
  ''' NotSet on either field means that criterion does not restrict tasks.
  ''' </summary>
  Private _Completed As eCompleted = eCompleted.NotSet
  Private _Priority As ePriority = ePriority.NotSet

#End Region

#Region "Properties"

  Public Property Priority() As ePriority
    Get
      Return _Priority
    End Get
    Set(ByVal Value As ePriority)
      _Priority = Value
    End Set
  End Property

  Public Property Completed() As eCompleted
    Get
      Return _Completed
    End Get
    Set(ByVal Value As eCompleted)
      _Completed = Value
    End Set
  End Property

#End Region

End Class
Public Class FilterManager

#Region "Events"

  ''' <summary>
  ''' Shared, so handlers attach to the type rather than to the single instance.
  ''' </summary>
  Public Shared Event ApplyFilter(ByVal filter As Filter)

#End Region

#Region "Variables"

  Private _FilterIsApplied As Boolean
  Private _Filter As Filter
  Private Shared _FilterManager As FilterManager

#End Region

#Region "Consructors"

  Private Sub New()

  End Sub

#End Region

#Region "Methods"

  '================
  'Shared Methods
  '==============
  Public Shared Function Instance() As FilterManager

    ' Created on the first call and reused afterward; the private constructor prevents other
    ' instances.
    If _FilterManager Is Nothing Then

      _FilterManager = New FilterManager

    End If

    Return _FilterManager

  End Function

  '================
  'Public Methods
  '==============

  Public Function GetFilteredTasks(ByVal col As TaskCollection) As TaskCollection

    Dim tsk As Task
    Dim filteredTask As Task
    Dim filteredTasks As New TaskCollection

    ' Loading stays True while matches are added and is reset before the collection is returned.
    filteredTasks.Loading = True

    For Each tsk In col

      filteredTask = GetFilterTask(tsk)

      If Not filteredTask Is Nothing Then

        filteredTasks.Add(filteredTask)

      End If

    Next

    filteredTasks.Loading = False

    Return filteredTasks

  End Function
  ''' <summary>
  ''' Returns the task itself when it passes both criteria; otherwise it returns Nothing because the
  ''' function ends without a Return. Both flags start False, and each branch sets its own flag to
  ''' True only on a match.
  ''' </summary>
  Public Function GetFilterTask(ByVal tsk As Task) As Task

    Dim priorityOK As Boolean
    Dim completedOK As Boolean

    If Me.FilterIsApplied Then

      If Me.Filter.Priority <> ePriority.NotSet Then

        ' Compared as integers, so the enum's numeric value must equal the task's priority number.
        If tsk.Priority = CType(Me.Filter.Priority, Integer) Then

          priorityOK = True

        End If

      Else

        priorityOK = True

      End If

    Else

      priorityOK = True

    End If

    If Me.FilterIsApplied Then

      If Me.Filter.Completed <> eCompleted.NotSet Then

        ' Example: a Completed filter on a checked task sets completedOK; on an unchecked task the
        ' flag stays False and the task is dropped. A value matched by neither Case also leaves it
        ' False.
        Select Case Me.Filter.Completed

          Case eCompleted.NotCompleted

            If Not tsk.Checked Then

              completedOK = True

            End If

          Case eCompleted.Completed

            If tsk.Checked Then

              completedOK = True

            End If

        End Select

      Else

        completedOK = True

      End If

    Else

      completedOK = True

    End If

    If priorityOK And completedOK Then

      Return tsk

    End If

  End Function

  Public Sub Apply()

    ' Only raises the event with the current filter; the tasks themselves are filtered only when
    ' GetFilteredTasks or GetFilterTask is called.
    RaiseEvent ApplyFilter(Me.Filter)

  End Sub

  Public Sub Clear()

    ' Resetting both fields makes FilterIsApplied False; no event is raised, so listeners learn of
    ' the change only through a later Apply.
    Me.Filter.Priority = ePriority.NotSet
    Me.Filter.Completed = eCompleted.NotSet

  End Sub

#End Region

#Region "Properties"
  '================
  'Public Properties
  '==============

  Public ReadOnly Property Filter() As Filter
    Get
      ' Created lazily so Filter never returns Nothing and the members reading it need no null
      ' check.
      If _Filter Is Nothing Then

        _Filter = New Filter

      End If

      Return _Filter

    End Get
  End Property
  Public ReadOnly Property FilterIsApplied() As Boolean
    Get
      ' True as soon as either criterion is set; for example, Priority set with Completed at
      ' NotSet gives True.
      If Me.Filter.Priority = ePriority.NotSet And Me.Filter.Completed = eCompleted.NotSet Then

        Return False

      Else

        Return True

      End If

    End Get
  End Property

#End Region

End Class
