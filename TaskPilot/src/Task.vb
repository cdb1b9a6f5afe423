' Models one task that data-bound lists edit and that is stored through DB4. Nearly every bindable
' setter stores its value, marks the task dirty unless LoadingExisting is set, and calls
' OnListChanged. OnListChanged finds the owning TaskCollection through FolderUID and raises an
' ItemChanged notification for this task's row. The IEditableObject methods build on this:
' CancelEdit drops a task that is still uncommitted, and EndEdit saves only a dirty task while
' AllowSaving is on. Setting a real completion date on a recurring task asks TaskManager for the
' next occurrence and raises RecurringTaskCreated for it, and optionally for copies of its child
' tasks.
Option Explicit On 

Imports System
Imports System.Xml.Serialization
Imports System.Collections
Imports System.Drawing

<Serializable()> Public Class Task
    Implements IDBitem
    Implements ComponentModel.IEditableObject
    Implements QUAVELOR.TaskPilotPlugin.ITaskPilotItem
    Implements ICloneable

    ''' <summary>
    ''' Raised only by EndEdit, after a dirty task has been handed to DB4.Instance.Save; the public
    ''' Save method writes without raising it.
    ''' </summary>
    Public Event DBItemSaved(ByVal item As IDBitem) Implements IDBitem.DBItemSaved
    ''' <summary>
    ''' Raised from the Percent setter only for a non-loading assignment that alters the value,
    ''' before TaskManager's percentage handler runs.
    ''' </summary>
    Public Event PercentChanged(ByVal item As Task)
    ''' <summary>
    ''' Raised with the source and the newly built task for each next occurrence, and once per
    ''' copied child when children are regenerated; this class does not itself save or insert the
    ''' copied children.
    ''' </summary>
    Public Event RecurringTaskCreated(ByVal oldTask As Task, ByVal newTask As Task)
    Private _HasAttachments As Boolean
    Private _RecurrenceGenerate As Boolean
    Private _DisableAutoRegenRecurring As Boolean
    ''' <summary>
    ''' Created by the EntryID setter when a non-Nothing ID arrives while none exists, and cleared
    ''' when EntryID is set to Nothing.
    ''' </summary>
    Private _Outlook As OutlookItem
    ''' <summary>
    ''' CreateNextRecurringTask sets this only while it raises its events. The Completed setter
    ''' clears it first and leaves it True after producing an occurrence, until the next Completed
    ''' assignment.
    ''' </summary>
    Private _ActionCreatedRecurringTask As Boolean
    Private _StatusUID As String
    Private _CategoryUID As String
    Private _OwnerUID As String
    Private _StartDate As DateTime
    Private _RTFDescription As String
    Private _RowID As Integer
    Private _RTFNotes As String
    Private _EntryID As String
    Private _Modified As DateTime
    Private _RecurrenceInfo As RecurringInfo
    Private _IsRecurring As Boolean
    Private _Checked As Boolean
    Private _Deleted As Boolean
    Private _FolderUID As String
    Private _IsFavorite As Boolean
    Private _ReminderShown As Boolean
    Private _DueDateEmpty As Boolean
    Private _Importance As String
    ''' <summary>
    ''' Defaults to True. When False, EndEdit still marks the task committed but skips the save and
    ''' keeps the dirty flag set.
    ''' </summary>
    Private _AllowSaving As Boolean = True
    Private _CustomImage As Image
    ''' <summary>
    ''' _Created keeps whatever object the Created setter received; _CreatedHolder keeps the same
    ''' value converted to DateTime.
    ''' </summary>
    Private _Created As Object
    Private _CreatedHolder As DateTime
    Private _Expanded As Boolean
    Private _HasChildren As Boolean
    Private _Bold As Boolean
    Private _Italic As Boolean
    Private _ForeColorvalue As Integer
    Private _BackColorvalue As Integer
    ''' <summary>
    ''' Nothing for a DateTime is DateTime.MinValue, which ReminderHolder and ReminderSet treat as
    ''' "no reminder".
    ''' </summary>
    Private _Reminder As DateTime = Nothing
    Private _Description As String
    ''' <summary>
    ''' While True, OnListChanged returns early, so a batch of setter calls raises no row
    ''' notifications until PostChanges is called.
    ''' </summary>
    Private _UpdatingValues As Boolean
    Private _DocumentCount As Integer
    Private _Percent As Integer
    Private _Priority As Integer
    Private _Flag As Integer
    Private _Location As String
    Private _Notes As String
    ''' <summary>
    ''' While True, setters store values without marking the task dirty, without TaskManager
    ''' callbacks and without list notifications; DueDate and Reminder also record their loaded
    ''' values as the baselines that Save compares against.
    ''' </summary>
    Private _LoadingExisting As Boolean
    Private _DueDate As DateTime
    Private _Completed As DateTime
    Private _ImageIndex As Integer
    ''' <summary>
    ''' Starts False for every constructor. EndEdit and only some setters (for example UID,
    ''' ParentUID, FolderUID and Checked, but not Name or DueDate) set it True. While it is False,
    ''' CancelEdit removes the task from its collection.
    ''' </summary>
    Private committed As Boolean
    Private _ISNew As Boolean

    ''' <summary>
    ''' Hands the task to DB4 for removal; it neither sets Deleted nor touches the owning collection
    ''' here.
    ''' </summary>
    Public Sub Delete()
        DB4.Instance.Delete(Me)
    End Sub
    Public ReadOnly Property AllDayEvent() As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' The collection argument is not kept; the owning list is found later through FolderUID.
    ''' </summary>
    Public Sub New(ByVal collection As TaskCollection)
        Me.New()
        committed = False
    End Sub
    ''' <summary>
    ''' Replaces the generated GUID with the given key by writing _UID directly, so the task is
    ''' neither marked changed nor committed.
    ''' </summary>
    Public Sub New(ByVal uid As String)
        Me.New()
        _UID = uid
    End Sub
    ''' <summary>
    ''' Resolves the owning list on every call from FolderUID. When no list is found, OnListChanged
    ''' and CancelEdit do nothing, and Save skips its loading check.
    ''' </summary>
    Public ReadOnly Property Tasks() As TaskCollection
        Get
            If _FolderUID IsNot Nothing Then
                Dim tc As TaskCollection = ProjectManager.Instance.GetProjectTasks(_FolderUID)
                If tc IsNot Nothing Then
                    Return tc
                End If
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Raises one ItemChanged notification on demand, subject to the same UpdatingValues and
    ''' LoadingExisting checks that the setters pass through.
    ''' </summary>
    Public Sub PostChanges()
        OnListChanged()
    End Sub

#Region " Individual Property Bindings "
    ''' <summary>
    ''' Every task starts with a fresh GUID string as its UID and a clear dirty flag; IsNew is not
    ''' set here.
    ''' </summary>
    Public Sub New()
        _UID = Guid.NewGuid.ToString
        _Changed = False
    End Sub

    ''' <summary>
    ''' Locates this task's row with IndexOf on every call, so the notification names the row that
    ''' bound views should refresh.
    ''' </summary>
    Private Sub OnListChanged()
        If UpdatingValues = True Then Exit Sub
        If LoadingExisting = True Then Exit Sub
        Dim tasks As TaskCollection = Me.Tasks
        If tasks Is Nothing Then Exit Sub
        Dim index As Integer = tasks.IndexOf(Me)
        tasks.OnListChanged(New ComponentModel.ListChangedEventArgs(ComponentModel.ListChangedType.ItemChanged, index))
    End Sub
#End Region

#Region " Item Editing Interface "
    ''' <summary>
    ''' No snapshot of field values is taken, so CancelEdit cannot restore earlier values; it can
    ''' only drop a task that is still uncommitted.
    ''' </summary>
    Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit

    End Sub
    Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
        ' A committed task is left in place, and its edited values stay as they are.
        If committed = True Then Exit Sub
        ''reject the changes to the object
        Dim tasks As TaskCollection = Me.Tasks
        If tasks Is Nothing Then Exit Sub
        CType(tasks, IList).Remove(Me)
    End Sub
    ''' <summary>
    ''' committed is set before the AllowSaving check, so a later CancelEdit keeps even a task that
    ''' was not saved.
    ''' </summary>
    Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
        committed = True
        If AllowSaving = False Then Exit Sub

        ' Clears the flag before saving. Unlike Save, this path skips the due date and reminder
        ' comparison and leaves IsNew unchanged.
        If _Changed = True Then
            _Changed = False
            DB4.Instance.Save(Me)
            RaiseEvent DBItemSaved(Me)
        End If
    End Sub
    ''' <summary>
    ''' Save clears this flag; nothing in this class sets it to True.
    ''' </summary>
    Public Property IsNew() As Boolean Implements QUAVELOR.TaskPilotPlugin.ITaskPilotItem.IsNew, IDBitem.IsNew
        Get
            Return _ISNew
        End Get
        Set(ByVal Value As Boolean)
            _ISNew = Value
        End Set
    End Property
    Public ReadOnly Property Type() As System.Type Implements QUAVELOR.TaskPilotPlugin.ITaskPilotItem.ItemType, IDBitem.Type
        Get
            Return Me.GetType
        End Get
    End Property
#End Region
#Region " Item Property Bindings "

    Private _UID As String
    ''' <summary>
    ''' Assigning the key counts as committing, so CancelEdit no longer removes a task whose UID has
    ''' been set.
    ''' </summary>
    Public Property UID() As String Implements QUAVELOR.TaskPilotPlugin.ITaskPilotItem.UID, IDBitem.UID
        Get
            Return _UID
        End Get
        Set(ByVal Value As String)
            If LoadingExisting = False Then _Changed = True
            _UID = Value
            committed = True
            OnListChanged()
        End Set
    End Property

    Private _ParentUID As String
    Private _Subject As String
    Private _Changed As Boolean
    Private _CheckedState As Integer
    ''' <summary>
    ''' Baselines for Save: the due date and reminder as loaded or as last saved, used to decide
    ''' whether TaskManager.TaskChangedHandler must run.
    ''' </summary>
    Private _ChangedDueDate As DateTime
    Private _ChangedReminderDate As DateTime
    Public Property DueDate() As DateTime
        Get
            Return _DueDate
        End Get
        Set(ByVal Value As DateTime)
            If LoadingExisting = False Then
                _Changed = True
            Else
                _ChangedDueDate = Value
            End If
            _DueDate = Value
            OnListChanged()
        End Set
    End Property
    ''' <summary>
    ''' Formats the span from StartDate to Completed from its two largest non-zero units among days,
    ''' hours and minutes; seconds are dropped. For example, 1 day 0 hours 30 minutes gives "D:1
    ''' M:30", 2 hours 5 minutes gives "H:2  M:5", and 45 seconds gives Nothing.
    ''' </summary>
    Public ReadOnly Property TimeToComplete() As String
        Get
            ' Either date unset, or a completion at or before the start, yields Nothing.
            If _Completed.Equals(DateTime.MinValue) Then Return Nothing
            If _StartDate.Equals(DateTime.MinValue) Then Return Nothing
            If _Completed.Ticks <= _StartDate.Ticks Then Return Nothing
            Dim span As TimeSpan = _Completed - _StartDate

            Dim res As String
            ''D-H  H-M   M-S
            If span.Days <> 0 Then
                ' Days are always shown when present; hours and minutes are appended only when
                ' non-zero, so 1 day exactly gives "D:1".
                res = "D:" + span.Days.ToString
                If span.Hours <> 0 Then
                    If res Is Nothing = False Then res += "  H:"
                    res += span.Hours.ToString
                End If
                If span.Minutes <> 0 Then
                    If res Is Nothing = False Then res += "  M:"
                    res += span.Minutes.ToString
                End If
            ElseIf span.Hours <> 0 Then
                res = "H:" + span.Hours.ToString
                If span.Minutes <> 0 Then
                    If res Is Nothing = False Then res += "  M:"
                    res += span.Minutes.ToString
                End If
            ElseIf span.Minutes <> 0 Then
                res = "M:" + span.Minutes.ToString
            End If
            Return res
        End Get
    End Property
    ''' <summary>
    ''' Returns the raw duration in ticks of 100 ns each; for example, 90 minutes gives
    ''' 54,000,000,000.
    ''' </summary>
    Public ReadOnly Property TimeToCompleteValue() As Long
        Get
            ' Nothing returned from a Long property becomes 0, so a missing date or a non-positive
            ' span reads as 0.
            If _Completed.Equals(DateTime.MinValue) Then Return Nothing
            If _StartDate.Equals(DateTime.MinValue) Then Return Nothing
            If _Completed.Ticks <= _StartDate.Ticks Then Return Nothing
            Return _Completed.Ticks - _StartDate.Ticks
        End Get
    End Property
    ''' <summary>
    ''' Builds the next occurrence on demand with the same steps as the Completed setter, but
    ''' without checking IsRecurring or DisableAutoRegenRecurring. Returns Nothing when TaskManager
    ''' produces no next task.
    ''' </summary>
    Public Function CreateNextRecurringTask() As Task
        Dim newTask As Task = TaskManager.Instance.GetNextRecurringTask(Me)
        If newTask IsNot Nothing Then
            ' MinValue goes through the copy's Completed setter, which marks it open; the
            ' completion branch is skipped because it runs only for a non-MinValue date.
            newTask.Completed = DateTime.MinValue
            _ActionCreatedRecurringTask = True
            RaiseEvent RecurringTaskCreated(Me, newTask)
            Dim ret As Task = newTask

            ' Reads RecurrenceInfo without a Nothing check, so this requires a task that has
            ' recurrence info.
            If RecurrenceInfo.AutoGenChildrenOnCompletion = True Then

                ' Each child's copy gets only the child's Name and, if the child recurs, its
                ' pattern. The copy is parented to the new occurrence and placed in this task's
                ' folder, not the child's.
                For Each child As Task In WSManager.Instance.ActiveWorkspace.GetChildTasks(Me, False)
                    Dim newchild As Task = New Task
                    With newchild
                        .ParentUID = newTask.UID
                        .Name = child.Name
                        .FolderUID = FolderUID
                        ' Modified is taken from the copy's own Created value.
                        .Modified = .Created
                        ' Nothing for a DateTime is MinValue, so the child copy starts open and
                        ' cannot itself trigger regeneration.
                        .Completed = Nothing
                    End With
                    If child.IsRecurring = True Then
                        newchild.RecurrenceInfo = CType(child.RecurrenceInfo.Clone, RecurringInfo)
                        ' The cloned pattern's occurrence counter goes back to its starting value,
                        ' so the copy does not inherit the child's progress through its series.
                        newchild.RecurrenceInfo.Occurences = newchild.RecurrenceInfo.StartingOccurrences
                    End If
                    RaiseEvent RecurringTaskCreated(child, newchild)
                Next
            End If
            _ActionCreatedRecurringTask = False
            Return ret
        End If
    End Function
    ''' <summary>
    ''' Checks only the plain Notes text and ignores RTFNotes. A Nothing or empty value falls
    ''' through to the default False.
    ''' </summary>
    Public ReadOnly Property HasNotes() As Boolean
        Get
            If Me.Notes IsNot Nothing AndAlso Notes.Length <> 0 Then Return True
        End Get
    End Property
    Public Property Completed() As DateTime
        Get
            Return _Completed
        End Get
        Set(ByVal Value As DateTime)
            ' Cleared on every assignment, so the flag reflects only whether this latest
            ' completion produced an occurrence.
            _ActionCreatedRecurringTask = False
            If LoadingExisting = False Then _Changed = True
            _Completed = Value
            OnListChanged()
            ' Completion handling runs only for a non-loading assignment of a real date. Clearing
            ' the date to MinValue, as unchecking does, or loading from storage only stores the
            ' value and notifies.
            If LoadingExisting = False AndAlso _Completed <> DateTime.MinValue Then
                ''enter the completed action event
                TaskManager.TaskCompletedDateSetHandler(Me)
                ' The occurrence is produced only for recurring tasks whose automatic regeneration
                ' is not disabled; TaskCompletedDateSetHandler above runs for every completed
                ' task.
                If DisableAutoRegenRecurring = False AndAlso IsRecurring = True Then
                    ''is a signal that is is being completed rather than reset?
                    Dim newTask As Task = TaskManager.Instance.GetNextRecurringTask(Me)
                    If newTask IsNot Nothing Then
                        newTask.Completed = DateTime.MinValue
                        _ActionCreatedRecurringTask = True
                        RaiseEvent RecurringTaskCreated(Me, newTask)
                        ' Like CreateNextRecurringTask, this needs RecurrenceInfo to be set when
                        ' IsRecurring is True.
                        If RecurrenceInfo.AutoGenChildrenOnCompletion = True Then

                            For Each child As Task In WSManager.Instance.ActiveWorkspace.GetChildTasks(Me, False)
                                Dim newchild As Task = New Task
                                With newchild
                                    .ParentUID = newTask.UID
                                    .Name = child.Name
                                    .FolderUID = FolderUID
                                    .Modified = .Created
                                    .Completed = Nothing
                                End With
                                If child.IsRecurring = True Then
                                    newchild.RecurrenceInfo = CType(child.RecurrenceInfo.Clone, RecurringInfo)
                                    newchild.RecurrenceInfo.Occurences = newchild.RecurrenceInfo.StartingOccurrences
                                End If
                                RaiseEvent RecurringTaskCreated(child, newchild)
                            Next
                        End If
                    End If
                End If
            End If
        End Set
    End Property
    Public Property ImageIndex() As Integer
        Get
            Return _ImageIndex
        End Get
        Set(ByVal Value As Integer)
            ' Marks the task dirty only when the index really changes, and raises no list
            ' notification for this field.
            If LoadingExisting = False Then
                If Value <> _ImageIndex Then _Changed = True
            End If
            _ImageIndex = Value
        End Set
    End Property
    Public Property Percent() As Integer
        Get
            Return _Percent
        End Get
        Set(ByVal Value As Integer)
            ' For a user change, the value is stored before PercentChanged and the TaskManager
            ' handler run, so both see the new percentage. Equal values and loading skip both and
            ' only store and notify.
            If LoadingExisting = False Then
                If Value <> _Percent Then
                    _Percent = Value
                    RaiseEvent PercentChanged(Me)
                    TaskManager.Instance.TaskPercentageChangedHandler(Me)
                End If
            End If
            _Percent = Value
            OnListChanged()
        End Set
    End Property
    Public Property ParentUID() As String
        Get
            Return _ParentUID
        End Get
        Set(ByVal Value As String)
            ' Compares before assigning, so TaskPercentageChangedHandler runs only when the parent
            ' really changes. It runs after OnListChanged, once the new parent is in place. VB's
            ' <> treats Nothing and an empty string as equal, so switching between them is not a
            ' change.
            Dim percentChange As Boolean = False
            ''if it changed by being dragged, we need to do a global percentage completion change
            ''this is not applied when reading values from existing lists
            If LoadingExisting = False Then
                If _ParentUID <> Value Then
                    _ParentUID = Value
                    percentChange = True
                End If
                ' The task is marked dirty on any non-loading assignment, even of the same parent.
                _Changed = True
            End If
            _ParentUID = Value
            committed = True
            OnListChanged()
            If percentChange = True Then TaskManager.Instance.TaskPercentageChangedHandler(Me)
        End Set
    End Property
    Public Property Name() As String
        Get
            Return _Subject
        End Get
        Set(ByVal Value As String)
            If LoadingExisting = False Then _Changed = True
            ' Blank or whitespace-only names are ignored; for example, assigning "   " keeps the
            ' old subject, yet the task is still marked dirty and notified.
            If Value IsNot Nothing AndAlso Value <> String.Empty AndAlso Value.Trim.Length <> 0 Then _Subject = Value
            OnListChanged()
        End Set
    End Property
    Public Property RTFNotes() As String
        Get
            Return _RTFNotes
        End Get
        Set(ByVal Value As String)
            ' Only user edits notify the list; a loading assignment just stores the text.
            If LoadingExisting = False Then
                _RTFNotes = Value
                _Changed = True
                OnListChanged()
            Else
                _RTFNotes = Value
            End If
        End Set
    End Property
    Public Property Notes() As String
        Get
            Return _Notes
        End Get
        Set(ByVal Value As String)
            ' Plain setter: it neither marks the task dirty nor notifies, so EndEdit does not save
            ' a change to Notes on its own.
            _Notes = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike EndEdit, Save writes whatever the dirty flag or AllowSaving say, except while the
    ''' owning collection is still loading; then it only clears the dirty flag.
    ''' </summary>
    Public Sub Save()
        Dim tc As TaskCollection = Me.Tasks
        If tc IsNot Nothing Then
            If tc.Loading = True Then
                _Changed = False
                Exit Sub
            End If
        End If
        _Changed = False
        ' A changed due date or reminder since the last baseline triggers
        ' TaskManager.TaskChangedHandler once, and then both baselines move to the current values.
        ' For example, loaded with due date D and edited to E, the first Save calls the handler
        ' and a second Save does not.
        If DueDate <> _ChangedDueDate _
        OrElse Reminder <> _ChangedReminderDate Then TaskManager.TaskChangedHandler()
        _ChangedDueDate = DueDate
        _ChangedReminderDate = Reminder
        Me.IsNew = False
        DB4.Instance.Save(Me)
    End Sub
    Public ReadOnly Property Changed() As Boolean Implements IDBitem.Changed
        Get
            Return _Changed
        End Get
    End Property

    Public Property LoadingExisting() As Boolean
        Get
            Return _LoadingExisting
        End Get
        Set(ByVal Value As Boolean)
            _LoadingExisting = Value
        End Set
    End Property

    Public Property Priority() As Integer
        Get
            Return _Priority
        End Get
        Set(ByVal Value As Integer)
            If LoadingExisting = False Then _Changed = True
            _Priority = Value
            committed = True
            OnListChanged()
        End Set
    End Property
    Public Property Flag() As Integer
        Get
            Return _Flag
        End Get
        Set(ByVal Value As Integer)
            If LoadingExisting = False Then _Changed = True
            _Flag = Value
            committed = True
            OnListChanged()
        End Set
    End Property
    ''' <summary>
    ''' Falls back to the type's full name until a non-blank Name has been stored.
    ''' </summary>
    Public Overrides Function ToString() As String
        If _Subject Is Nothing Then Return GetType(Task).ToString
        Return _Subject
    End Function

    Public Property DocumentCount() As Integer
        Get
            Return _DocumentCount
        End Get
        Set(ByVal Value As Integer)
            If LoadingExisting = False Then _Changed = True
            _DocumentCount = Value
            committed = True
            OnListChanged()
        End Set
    End Property

    Public Property UpdatingValues() As Boolean
        Get
            Return _UpdatingValues
        End Get
        Set(ByVal Value As Boolean)
            _UpdatingValues = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal Value As String)
            ' Plain setter, like Notes: no dirty flag and no notification.
            _Description = Value
        End Set
    End Property
    Public Property Reminder() As DateTime
        Get
            Return _Reminder
        End Get
        Set(ByVal Value As DateTime)
            ' Same baseline rule as DueDate: loading sets _ChangedReminderDate, user edits do not.
            If LoadingExisting = False Then
                _Changed = True
            Else
                _ChangedReminderDate = Value
            End If
            _Reminder = Value
            OnListChanged()
        End Set
    End Property

    ''' <summary>
    ''' Packed ARGB integer; BackColor reads 0 as no colour. For example, -65536 (&amp;HFFFF0000)
    ''' reads as opaque red.
    ''' </summary>
    Public Property BackColorValue() As Integer Implements QUAVELOR.TaskPilotPlugin.ITaskPilotItem.BackColorValue
        Get
            Return _BackColorvalue
        End Get
        Set(ByVal Value As Integer)
            If LoadingExisting = False Then _Changed = True
            _BackColorvalue = Value
            OnListChanged()
        End Set
    End Property
    Public ReadOnly Property FolderPath() As String
        Get
            ' A task with no folder, or the unassigned key, shows the master list label instead of
            ' a project path.
            If FolderUID Is Nothing OrElse FolderUID = GlobalVariables.UNASSIGNED_KEY Then _
            Return "Master List"
            Return ProjectManager.Instance.GetFullPath(FolderUID)
        End Get
    End Property
    Public ReadOnly Property Folder() As String
        Get
            If FolderUID Is Nothing OrElse FolderUID = GlobalVariables.UNASSIGNED_KEY Then Return "Master List"
            ' The SHOW_FULL_FOLDER_PATH setting, which defaults to True, chooses between the full
            ' path and the project title alone.
            If CBool([Global].applicationSettings.DefaultItem("SHOW_FULL_FOLDER_PATH", True)) Then Return FolderPath
            Return FolderName
        End Get
    End Property
    Public ReadOnly Property FolderName() As String
        Get
            ' Unlike Folder, this treats only Nothing as the master list; UNASSIGNED_KEY goes
            ' through the project lookup.
            If FolderUID Is Nothing Then Return "Master List"
            ' Any exception, including the NullReferenceException that Title throws when no
            ' project matches, yields an empty string.
            Try
                Dim p As Project = WSManager.Instance.ActiveWorkspace.Projects.GetProject(FolderUID)
                Return p.Title
            Catch ex As NullReferenceException
                Return ""
            Catch ex As Exception
                Return ""
            End Try

        End Get
    End Property
    Public ReadOnly Property BackColor() As Color Implements QUAVELOR.TaskPilotPlugin.ITaskPilotItem.BackColor
        Get
            ' Nothing for an Integer is 0, so an ARGB value of 0 reads as Color.Empty rather than
            ' transparent black.
            If _BackColorvalue = Nothing Then Return Color.Empty
            Return Color.FromArgb(_BackColorvalue)
        End Get
    End Property
    Public Property ForeColorValue() As Integer
        Get
            Return _ForeColorvalue
        End Get
        Set(ByVal Value As Integer)
            If LoadingExisting = False Then _Changed = True
            _ForeColorvalue = Value
            OnListChanged()
        End Set
    End Property
    Public ReadOnly Property ForeColor() As Color
        Get
            If _ForeColorvalue = Nothing Then Return Color.Empty
            Return Color.FromArgb(_ForeColorvalue)
        End Get
    End Property
    Public Property Bold() As Boolean
        Get
            Return _Bold
        End Get
        Set(ByVal Value As Boolean)
            If LoadingExisting = False AndAlso Value <> _Bold Then _Changed = True
            _Bold = Value
            OnListChanged()
        End Set
    End Property
    Public Property Italic() As Boolean
        Get
            Return _Italic
        End Get
        Set(ByVal Value As Boolean)
            If LoadingExisting = False AndAlso Value <> _Italic Then _Changed = True
            _Italic = Value
            OnListChanged()
        End Set
    End Property
    Public Property Expanded() As Boolean Implements QUAVELOR.TaskPilotPlugin.ITaskPilotItem.Expanded
        Get
            Return _Expanded
        End Get
        Set(ByVal Value As Boolean)
            _Expanded = Value
        End Set
    End Property
    Public Property Created() As Object
        Get
            Return _Created
        End Get
        Set(ByVal Value As Object)
            ' Stores the value in both backing fields, and marks the task dirty only outside
            ' loading.
            If LoadingExisting = False Then _Changed = True
            _CreatedHolder = Value
            _Created = Value
            OnListChanged()
        End Set
    End Property
    Public Shadows ReadOnly Property CategoryTitle() As String
        Get
            ' Looks the title up by UID in the category settings on each call; with no category
            ' UID, the getter returns Nothing.
            If _CategoryUID IsNot Nothing Then
                Return GlobalVariables.DBSettings.GetCats(eCategoryType.Category).GetCategory(_CategoryUID)
            End If
        End Get
    End Property
    Public ReadOnly Property Category() As String
        Get
            If _CategoryUID IsNot Nothing Then
                Return GlobalVariables.DBSettings.GetCats(eCategoryType.Category).GetCategory(_CategoryUID)
            End If
        End Get
    End Property
    Public Property CustomImage() As Image
        Get
            Return _CustomImage
        End Get
        Set(ByVal Value As Image)
            If LoadingExisting = False Then _Changed = True
            _CustomImage = Value
            committed = True
            OnListChanged()
        End Set
    End Property
    Public Property AllowSaving() As Boolean
        Get
            Return _AllowSaving
        End Get
        Set(ByVal Value As Boolean)
            _AllowSaving = Value
        End Set
    End Property
    Public Property Importance() As String
        Get
            Return _Importance
        End Get
        Set(ByVal Value As String)
            If LoadingExisting = False Then _Changed = True
            _Importance = Value
            committed = True
            OnListChanged()
        End Set
    End Property

    Public Property ReminderHolder() As Object
        Get
            ' Maps MinValue to Nothing for binding. The setter maps Nothing back to MinValue and
            ' ignores values that are not DateTime, leaving the reminder unchanged.
            If _Reminder.Equals(DateTime.MinValue) Then Return Nothing
            Return _Reminder
        End Get
        Set(ByVal Value As Object)
            If Value Is Nothing Then
                Reminder = DateTime.MinValue
            ElseIf TypeOf (Value) Is DateTime Then
                Reminder = CType(Value, DateTime)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The due date for bindings and the Outlook export: Nothing while no due date is set.
    ''' </summary>
    Public Property DueDateHolder() As Object
        Get
            If _DueDate.Equals(DateTime.MinValue) Then Return Nothing
            Return _DueDate
        End Get
        Set(ByVal Value As Object)
            ' Values that are neither Nothing nor DateTime are ignored; a real date goes through
            ' the DueDate setter, with its dirty and baseline rules.
            If Value Is Nothing Then
                DueDate = DateTime.MinValue
            ElseIf TypeOf (Value) Is DateTime Then
                DueDate = CType(Value, DateTime)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The completion date for bindings and the Outlook export: Nothing while the task is open.
    ''' </summary>
    Public Property CompletedDateHolder() As Object
        Get
            If _Completed.Equals(DateTime.MinValue) Then Return Nothing
            Return _Completed
        End Get
        Set(ByVal Value As Object)
            ' Assigning a date here goes through the Completed setter, so it can produce the next
            ' recurring occurrence.
            If Value Is Nothing Then
                Completed = DateTime.MinValue
            ElseIf TypeOf (Value) Is DateTime Then
                Completed = CType(Value, DateTime)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The check box state as CheckState values: 2 (Checked) when the task is complete.
    ''' </summary>
    Public ReadOnly Property CheckedState() As Integer
        Get
            ' Within this class only UncheckWithNoEventsRaised writes _CheckedState.
            Return _CheckedState
        End Get
    End Property

    ''' <summary>
    ''' True while a reminder is set but not yet shown; any other case falls through to the default
    ''' False.
    ''' </summary>
    Public ReadOnly Property ReminderSet() As Boolean
        Get
            If _Reminder <> DateTime.MinValue AndAlso _ReminderShown = False Then Return True
        End Get
    End Property
    ''' <summary>
    ''' Searches the tasks of the project whose UID equals FolderUID, then the workspace's
    ''' unassigned tasks, for a task naming this one as parent. This is recomputed on each call by
    ''' linear scans.
    ''' </summary>
    Public Function HasChildren() As Boolean
        For Each p As Project In WSManager.Instance.ActiveWorkspace.Projects
            If p.UID = FolderUID Then
                For Each t As Task In p.Tasks
                    If t.ParentUID IsNot Nothing AndAlso t.ParentUID = UID Then Return True
                Next
            End If
        Next
        For Each t As Task In WSManager.Instance.ActiveWorkspace.UnassignedTasks
            If t.ParentUID IsNot Nothing AndAlso t.ParentUID = UID Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' Set directly, and also forced to True when the task is checked.
    ''' </summary>
    Public Property ReminderShown() As Boolean
        Get
            Return _ReminderShown
        End Get
        Set(ByVal Value As Boolean)
            _ReminderShown = Value
        End Set
    End Property
    Public Property IsFavorite() As Boolean
        Get
            Return _IsFavorite
        End Get
        Set(ByVal Value As Boolean)
            _IsFavorite = Value
        End Set
    End Property
    Public Property Deleted() As Boolean Implements IDBitem.Deleted
        Get
            Return _Deleted
        End Get
        Set(ByVal Value As Boolean)
            _Deleted = Value
        End Set
    End Property
    ''' <summary>
    ''' Changing the folder changes which collection Tasks resolves, so this notification goes to
    ''' the new folder's list.
    ''' </summary>
    Public Property FolderUID() As String Implements QUAVELOR.TaskPilotPlugin.ITaskPilotItem.FolderUID
        Get
            Return _FolderUID
        End Get
        Set(ByVal Value As String)
            If LoadingExisting = False Then _Changed = True
            _FolderUID = Value
            committed = True
            OnListChanged()
        End Set
    End Property
    ''' <summary>
    ''' Writes the fields directly, bypassing the Completed and Checked setters: no dirty flag, no
    ''' list notification, no TaskManager callbacks and no recurrence generation.
    ''' </summary>
    Public Sub UncheckWithNoEventsRaised()
        _Checked = False
        _CheckedState = CheckState.Unchecked
        _Completed = DateTime.MinValue
    End Sub
    Public ReadOnly Property ActionCreatedRecurringTask() As Boolean
        Get
            Return _ActionCreatedRecurringTask
        End Get
    End Property
    Public Property Checked() As Boolean
        Get
            Return _Checked
        End Get
        Set(ByVal Value As Boolean)
            Dim oldShownState = _Checked
            ' TaskItemCheckChanged runs before _Checked is updated, so the handler still sees the
            ' previous check state on this task.
            If LoadingExisting = False Then
                _Changed = True
                TaskManager.Instance.TaskItemCheckChanged(Me)
            End If
            _Checked = Value
            ' Checking also marks any reminder as shown, so ReminderSet turns False; unchecking
            ' does not restore it.
            If Value = True Then _ReminderShown = True
            committed = True
            OnListChanged()
        End Set
    End Property

    Public Property IsRecurring() As Boolean
        Get
            Return _IsRecurring
        End Get
        Set(ByVal Value As Boolean)
            If LoadingExisting = False Then _Changed = True
            _IsRecurring = Value
            committed = True
            OnListChanged()
        End Set
    End Property
    ''' <summary>
    ''' Also writes _IsRecurring: Nothing turns recurrence off and any object turns it on.
    ''' IsRecurring can still be set separately afterwards.
    ''' </summary>
    Public Property RecurrenceInfo() As RecurringInfo
        Get
            Return _RecurrenceInfo
        End Get
        Set(ByVal Value As RecurringInfo)
            If LoadingExisting = False Then _Changed = True
            _RecurrenceInfo = Value
            If Value Is Nothing Then
                _IsRecurring = False
            Else
                _IsRecurring = True
            End If
            committed = True
            OnListChanged()
        End Set
    End Property
    Public Property Modified() As DateTime
        Get
            Return _Modified
        End Get
        Set(ByVal Value As DateTime)
            If LoadingExisting = False Then _Changed = True
            _Modified = Value
            OnListChanged()
        End Set
    End Property
    Public Property EntryID() As String
        Get
            Return _EntryID
        End Get
        Set(ByVal Value As String)
            If LoadingExisting = False Then _Changed = True
            ' A non-Nothing ID creates _Outlook only when none exists; an existing item keeps the
            ' EntryID it already had.
            If Value Is Nothing Then
                _Outlook = Nothing
            Else
                If _Outlook Is Nothing Then
                    _Outlook = New OutlookItem
                    _Outlook.EntryID = Value
                End If
            End If
            _EntryID = Value
            committed = True
            OnListChanged()
        End Set
    End Property
    Public Property RowID() As Integer
        Get
            Return _RowID
        End Get
        Set(ByVal Value As Integer)
            _RowID = Value
        End Set
    End Property

    Public Property RTFDescription() As String
        Get
            Return _RTFDescription
        End Get
        Set(ByVal Value As String)
            If LoadingExisting = False Then
                _RTFDescription = Value
                _Changed = True
                OnListChanged()
            Else
                _RTFDescription = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Together with Completed, this gives the span that TimeToComplete and TimeToCompleteValue
    ''' report.
    ''' </summary>
    Public Property StartDate() As DateTime
        Get
            Return _StartDate
        End Get
        Set(ByVal Value As DateTime)
            If LoadingExisting = False Then _Changed = True
            _StartDate = Value
            committed = True
            OnListChanged()
        End Set
    End Property
    ''' <summary>
    ''' Holds an owner UID, not a name; OwnerTitle resolves it through the owner settings. Status
    ''' works the same way through StatusTitle.
    ''' </summary>
    Public Property Owner() As String
        Get
            Return _OwnerUID
        End Get
        Set(ByVal Value As String)
            If LoadingExisting = False Then _Changed = True
            _OwnerUID = Value
            committed = True
            OnListChanged()
        End Set
    End Property
    Public Property Status() As String
        Get
            Return _StatusUID
        End Get
        Set(ByVal Value As String)
            If LoadingExisting = False Then _Changed = True
            _StatusUID = Value
            committed = True
            OnListChanged()
        End Set
    End Property
    Public Property CategoryUID() As String
        Get
            Return _CategoryUID
        End Get
        Set(ByVal Value As String)
            If LoadingExisting = False Then _Changed = True
            _CategoryUID = Value
            committed = True
            OnListChanged()
        End Set
    End Property
    Public Shadows ReadOnly Property StatusTitle() As String
        Get
            If _StatusUID IsNot Nothing Then
                Return GlobalVariables.DBSettings.GetCats(eCategoryType.Status).GetCategory(_StatusUID)
            End If
        End Get
    End Property
    Public Shadows ReadOnly Property OwnerTitle() As String
        Get
            If _OwnerUID IsNot Nothing Then
                Return GlobalVariables.DBSettings.GetCats(eCategoryType.Owner).GetCategory(_OwnerUID)
            End If
        End Get
    End Property

    Public Property Outlook() As OutlookItem
        Get
            Return _Outlook
        End Get
        Set(ByVal Value As OutlookItem)
            _Outlook = Value
        End Set
    End Property


#End Region
#Region " Common Property Bindings "
    ''' <summary>
    ''' Shallow copy: the copy shares reference fields such as RecurrenceInfo, CustomImage and
    ''' _Outlook, and keeps the same UID, committed flag and dirty flag. Clone RecurrenceInfo
    ''' separately when a copy must recur on its own, as the child-copy code does.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Return MemberwiseClone()
    End Function
#End Region
#Region " Custom Task Property Bindings "
    ''' <summary>
    ''' When True, setting a completion date through Completed does not ask for a next occurrence;
    ''' CreateNextRecurringTask does not check it.
    ''' </summary>
    Public Property DisableAutoRegenRecurring() As Boolean
        Get
            Return _DisableAutoRegenRecurring
        End Get
        Set(ByVal Value As Boolean)
            _DisableAutoRegenRecurring = Value
        End Set
    End Property
    ''' <summary>
    ''' Plain flag that nothing in this class reads or sets.
    ''' </summary>
    Public Property RecurrenceGenerated() As Boolean
        Get
            Return _RecurrenceGenerate
        End Get
        Set(ByVal Value As Boolean)
            _RecurrenceGenerate = Value
        End Set
    End Property
    Public Property HasAttachments() As Boolean
        Get
            Return _HasAttachments
        End Get
        Set(ByVal Value As Boolean)
            _HasAttachments = Value
        End Set
    End Property

#End Region
End Class
