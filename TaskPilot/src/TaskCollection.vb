' Keeps the tasks of one project as a bindable list and rolls child completion percentages up into
' their parent tasks. A task points to its parent when its ParentUID equals that task's UID. Every
' insert through the base list reaches OnInsertComplete, which raises ListChanged and CountChanged
' and, unless Loading is set, recomputes the new task's parent. Removal does the same, and with
' Deleting set it first deletes the task through the global task manager and then re-averages its
' former parent. Callers loading many stored tasks should set Loading first and can call
' RefreshAllPercentages afterwards to rebuild every parent's percent.
Imports System
Imports System.ComponentModel
Imports System.Collections


<Serializable()> _
Public Class TaskCollection
	Inherits CollectionBase
   Implements IBindingList

       ''' <summary>
       ''' Raised with the new Count after every insert and every removal.
       ''' </summary>
       Event CountChanged(ByVal count As Integer)
       ''' <summary>
       ''' Raised with a parent task after its percent has been recomputed from its children.
       ''' </summary>
       Event PercentChanged(ByVal item As Task)
       Event CheckedChanged(ByVal count As Integer)

       Private _Parent As Object
       ''' <summary>
       ''' Set by callers before removing tasks; while True, OnRemoveComplete also deletes each
       ''' removed task from storage.
       ''' </summary>
       Private _Deleting As Boolean
       ''' <summary>
       ''' While True, OnInsertComplete skips the parent roll-up, so a bulk load does not re-average
       ''' and save parents on every insert.
       ''' </summary>
       Private _Loading As Boolean
       ''' <summary>
       ''' Copied into the FolderUID of tasks created by the AddNew overloads.
       ''' </summary>
       Private _ProjectUID As String

       ''' <summary>
       ''' Appends the new occurrence through List so the usual insert handling runs; oldTask is not
       ''' used.
       ''' </summary>
       Public Sub RecurringTaskAddedHandler(ByVal oldTask As Task, ByVal newTask As Task)
           List.Add(newTask)
       End Sub

       Public Sub Add(ByVal _record As Task)

           MyBase.List.Add(_record)

       End Sub

       ''' <summary>
       ''' Sets every task's percent to the mean of all its descendants at any depth, not just its
       ''' direct children. For example, a child at 40 whose own child is at 80 gives count 2 and
       ''' sum 120, so the parent gets 60. Tasks with no children keep their percent and raise no
       ''' event. LoadingExisting is set True around each update and reset afterwards.
       ''' </summary>
       Public Sub RefreshAllPercentages()
           Dim id, percsum As Integer
           Dim p As Task

           For Each p In List
               p.LoadingExisting = True

               id = 0
               percsum = 0

               RefreshChildPercentages(id, percsum, p)

               If id > 0 Then
                   p.Percent = percsum / id
                   RaiseEvent PercentChanged(p)
               End If

               p.LoadingExisting = False
           Next

       End Sub

       ''' <summary>
       ''' Re-averages a parent task. With IsParent False, item is a child: its parent is found by
       ''' matching UID to item.ParentUID, and only direct children are counted. With IsParent True,
       ''' item itself is the parent and every descendant is counted through
       ''' RefreshChildPercentages. For example, children at 50 and 100 give sum 150 and count 2, so
       ''' the parent gets 75.
       ''' </summary>
       Public Sub PercentChangedHandler(ByVal item As Task, ByVal IsParent As Boolean)

           Dim prid As String = item.ParentUID

           ' A task with no ParentUID returns here, even when IsParent is True.
           If prid Is Nothing Then Exit Sub

           Dim children As Integer
           Dim percentsum As Integer
           Dim par As Task
           Dim p As Task

           If IsParent Then
               par = item
               prid = item.UID
               For Each p In List
                   If Not p.ParentUID Is Nothing Then
                       If p.ParentUID.Equals(prid) Then
                           children += 1
                           percentsum += p.Percent
                           RefreshChildPercentages(children, percentsum, p)
                       End If
                   End If

               Next
           Else
               For Each p In List
                   If p.UID = prid Then
                       par = p
                   End If

                   If Not p.ParentUID Is Nothing Then
                       If p.ParentUID.Equals(prid) Then
                           children += 1
                           percentsum += p.Percent

                       End If
                   End If
               Next
           End If


           ' A parent left with no children, as after removing its last child, keeps its old
           ' percent.
           If Not par Is Nothing AndAlso children > 0 Then
               Dim before As Integer = par.Percent
               par.Percent = percentsum / children
               ' A parent that the roll-up changed is stored, as the edited task is.
               If par.Percent <> before Then par.Save()

               ' Raised whenever a parent was re-averaged, whether or not its value moved.
               RaiseEvent PercentChanged(par)

           End If

       End Sub

       ''' <summary>
       ''' Depth-first walk that adds each descendant of item to the caller's running count and
       ''' total through ByRef, so the sums build up across every level. The ParentUID links must
       ''' contain no cycle, or the recursion does not end.
       ''' </summary>
       Private Sub RefreshChildPercentages(ByRef count As Integer, ByRef total As Integer, ByRef item As Task)

           Dim par As Task = item
           Dim prid As String = item.UID
           Dim p As Task

           For Each p In List
               If Not p.ParentUID Is Nothing Then
                   If p.ParentUID.Equals(prid) Then
                       count += 1
                       total += p.Percent
                       RefreshChildPercentages(count, total, p)
                   End If
               End If
           Next

       End Sub


       ''' <summary>
       ''' Overload for a changed child task; insert and removal handling call it.
       ''' </summary>
       Public Sub PercentChangedHandler(ByVal item As Task)

           PercentChangedHandler(item, False)

       End Sub

       ''' <summary>
       ''' Number of tasks whose Checked flag is set; the whole list is scanned on every read.
       ''' </summary>
       Public ReadOnly Property Completed() As Integer
           Get
               Dim items As Integer
               Dim i As Task

               For Each i In List
                   If i.Checked Then items += 1
               Next

               Return items
           End Get
       End Property

       ''' <summary>
       ''' Returns False for an out-of-range index, because the exception is swallowed, or for an
       ''' empty slot, and True otherwise.
       ''' </summary>
       Public Function IndexExists(ByVal index As Integer) As Boolean

           Try
               If Not CType(List.Item(index), Task) Is Nothing Then
                   Return True
               End If
           Catch ex As Exception

           End Try

           Return False

       End Function
       Public Default Overridable Overloads Property Item(ByVal index As Integer) As Task
           'Me.Item(index) returns the Task object at list index position
           Get
               Return DirectCast(List.Item(index), Task)
           End Get
           Set(ByVal Value As Task)
               List.Item(index) = Value
           End Set
       End Property
       ''' <summary>
       ''' Linear search by UID; returns the first matching position, or -1 when no task matches.
       ''' </summary>
       Public Function GetIndex(ByVal taskUID As String) As Integer
           Dim i As Integer
           For i = 0 To Me.Count - 1
               If CType(List.Item(i), Task).UID.Equals(taskUID) Then
                   Return i
               End If
           Next i
           Return -1
       End Function

       Public Function IndexOf(ByVal _record As Task) As Integer
           Return (List.IndexOf(_record))
       End Function

       ''' <summary>
       ''' FolderUID is assigned after List.Add, so the insert events and roll-up run before the
       ''' task carries ProjectUID.
       ''' </summary>
       Public Sub AddNew(ByVal item As Task)
           'Add a Task object to the collection

           List.Add(item)
           item.FolderUID = ProjectUID

       End Sub

       ''' <summary>
       ''' Bound controls call this for a new row. The task gets the collection as owner, a fresh
       ''' RowID, IsNew, and equal Created and Modified stamps, then TasksUpdated marks the change
       ''' globally.
       ''' </summary>
       Public Function AddNew() As Object Implements System.ComponentModel.IBindingList.AddNew

           'Add a new Task object to the collection

           Dim x As Task
           x = New Task(Me)
           x.RowID = GlobalVariables.DBSettings.NewRowID
           x.IsNew = True

           x.Created = Date.Now
           x.Modified = x.Created

           List.Add(x)
           x.FolderUID = ProjectUID
           GlobalVariables.TasksUpdated = True

           Return x

       End Function

       Public Function AddNew(ByVal subject As String, ByVal parentUID As String) As Object

           'Add a new Task object to the collection

           Dim x As Task
           x = New Task(Me)
           x.RowID = GlobalVariables.DBSettings.NewRowID


           ' An empty parentUID is stored as Nothing, which makes the task top-level, so the
           ' insert roll-up skips it.
           If parentUID Is Nothing OrElse parentUID.Equals(String.Empty) Then
               x.ParentUID = Nothing
           Else
               x.ParentUID = parentUID
           End If

           x.Created = Date.Now
           x.Modified = x.Created

           x.Name = subject
           x.IsNew = True
           List.Add(x)
           x.FolderUID = ProjectUID
           GlobalVariables.TasksUpdated = True

           Return x

       End Function


       ''' <summary>
       ''' Appends each task of another collection; every insert runs the usual events and, unless
       ''' Loading is set, a roll-up.
       ''' </summary>
       Public Sub Add(ByVal tasks As TaskCollection)

           Dim x As Task
           For Each x In tasks
               List.Add(x)
           Next

       End Sub
       ''' <summary>
       ''' Plain append of an existing task; no folder, row id or timestamp is set here.
       ''' </summary>
       Public Sub AddExisting(ByVal task As Task)

           List.Add(task)

End Sub

#Region " IBindingList "

       ''' <summary>
       ''' Editing, adding and removing are always allowed for bound controls.
       ''' </summary>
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

       ''' <summary>
       ''' Exceptions from any ListChanged handler are swallowed, so a failing subscriber cannot
       ''' break an insert or a removal.
       ''' </summary>
       Friend Sub OnListChanged(ByVal args As System.ComponentModel.ListChangedEventArgs)
           Try
               RaiseEvent ListChanged(Me, args)
           Catch
           End Try
       End Sub

       Public Event ListChanged As System.ComponentModel.ListChangedEventHandler Implements System.ComponentModel.IBindingList.ListChanged

       ''' <summary>
       ''' Runs after CollectionBase has removed the item, so the removed task is no longer in List
       ''' when its parent is re-averaged.
       ''' </summary>
       Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)

           OnListChanged(New ListChangedEventArgs(ComponentModel.ListChangedType.ItemDeleted, index))
           RaiseEvent CountChanged(Me.Count)

           If Me.Deleting AndAlso Not value Is Nothing Then
               Dim pid As String = CType(value, Task).ParentUID
               ' Storage deletion happens only when Deleting is set; otherwise the task is just
               ' dropped from the list.
               GlobalVariables.TaskMGR.Delete(CType(value, Task))
               PercentChangedHandler(CType(value, Task))

           End If
       End Sub

       ''' <summary>
       ''' Runs after CollectionBase has inserted the item, so the new task already counts among its
       ''' parent's children.
       ''' </summary>
       Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)

           OnListChanged(New ListChangedEventArgs(ComponentModel.ListChangedType.ItemAdded, index))
           RaiseEvent CountChanged(Me.Count)

           If Not Me.Loading Then
               PercentChangedHandler(CType(value, Task))
           End If
       End Sub

       ''' <summary>
       ''' Indexing, sorting and searching are not supported. These members throw, and
       ''' SupportsSorting and SupportsSearching report False so binders do not call them.
       ''' </summary>
       Public Sub AddIndex(ByVal prop As System.ComponentModel.PropertyDescriptor) Implements System.ComponentModel.IBindingList.AddIndex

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

       ''' <summary>
       ''' Tells binders that ListChanged is raised on inserts and removals.
       ''' </summary>
       Public ReadOnly Property SupportsChangeNotification() As Boolean Implements System.ComponentModel.IBindingList.SupportsChangeNotification

           Get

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

#End Region
       Public Property ProjectUID() As String
           Get
               Return _ProjectUID
           End Get
           Set(ByVal Value As String)
               _ProjectUID = Value
           End Set
       End Property

       Public Property Loading() As Boolean
           Get
               Return _Loading
           End Get
           Set(ByVal Value As Boolean)
               _Loading = Value
           End Set
       End Property

       Public Property Deleting() As Boolean
           Get
               Return _Deleting
           End Get
           Set(ByVal Value As Boolean)
               _Deleting = Value

           End Set
       End Property

       Public Property Parent() As Object
           Get
               Return _Parent
           End Get
           Set(ByVal Value As Object)
               _Parent = Value
           End Set
       End Property
   End Class
