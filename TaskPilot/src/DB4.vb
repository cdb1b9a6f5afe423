' Wraps one db4o object container that stores TaskPilot workspaces, projects, tasks, documents,
' categories, links and settings, and hands out a single shared instance. Most read methods reopen
' the last file name when the container is closed, then query by class or by a UID field; many
' task filters instead walk the active workspace's in-memory tasks. Configure must run before any
' file is opened because it sets db4o's global settings (UUIDs, version numbers, indexes,
' cascades), which replication and migration rely on. CleanDB upgrades older files by
' DBSettings.Version, sometimes rebuilding the whole file through Replicate into a .Sync copy.
' Saves and deletes commit at once unless Save is told not to, and they set the backup trigger.
Imports TPLinks
Imports QUAVELOR.TaskPilotPlugin

''' <summary>
''' Holds the container in db together with its open flag and path. Callers get the one shared
''' object through Instance. Most methods expect FileName to have been set by an earlier Open, so
''' that a closed container can be reopened on demand.
''' </summary>
Public Class DB4
    Implements QUAVELOR.TaskPilotPlugin.ITaskPilotData
    ''' <summary>
    ''' Shared instance, created on the first Instance call and reused afterwards.
    ''' </summary>
    Private Shared _DB4 As DB4
    ''' <summary>
    ''' Starts True so that no method touches db before Open. Close and the CleanDB rebuild set it
    ''' True before calling db.Close, which keeps Close from closing the same container twice or
    ''' shrinking it.
    ''' </summary>
    Dim _Closed As Boolean = True
    ''' <summary>
    ''' Path of the file last opened by Open or OpenNew. Methods that find the container closed
    ''' reopen this path. During the CleanDB rebuild it names the .Sync file for a while.
    ''' </summary>
    Dim _FileName As String
    ''' <summary>
    ''' The db4o container for FileName. Open and OpenNew replace it, and after Close it still
    ''' refers to the closed container.
    ''' </summary>
    Private db As com.db4o.ObjectContainer
#Region " Shared Methods "

#Region " Configure "
    ''' <summary>
    ''' Applies settings to db4o's global configuration, which affects containers opened after the
    ''' call, so the constructor, Open, OpenNew and OpenTest run it before OpenFile. UUIDs and
    ''' version numbers let replication tell which objects changed. The maximum activation and
    ''' update depths make reads load, and writes store, whole object graphs instead of stopping at
    ''' a nesting level.
    ''' </summary>
    Private Shared Sub Configure()
        com.db4o.Db4o.Configure().GenerateUUIDs(Int32.MaxValue)
        com.db4o.Db4o.Configure().GenerateVersionNumbers(Int32.MaxValue)
        com.db4o.Db4o.Configure().ActivationDepth(Int32.MaxValue)
        com.db4o.Db4o.Configure().UpdateDepth(Int32.MaxValue)
        com.db4o.Db4o.Configure().DiscardFreeSpace(Int32.MaxValue)
        com.db4o.Db4o.Configure().FlushFileBuffers(False)
        ' Image fields are translated to null and so are not stored, while Bitmap fields are
        ' stored through .NET serialization.
        com.db4o.Db4o.Configure().ObjectClass(GetType(System.Drawing.Image)).Translate(New com.db4o.TNull)
        com.db4o.Db4o.Configure().ObjectClass(GetType(System.Drawing.Bitmap)).Translate(New com.db4o.config.TSerializable)
        ' Indexes the UID fields that queries descend into, so a Descend constraint on one of them
        ' need not scan every stored object of the class.
        com.db4o.Db4o.Configure().ObjectClass(GetType(TaskPilot.Project)).ObjectField("_UID").Indexed(True)
        com.db4o.Db4o.Configure().ObjectClass(GetType(TaskPilot.Task)).ObjectField("_ParentUID").Indexed(True)
        com.db4o.Db4o.Configure().ObjectClass(GetType(TaskPilot.Task)).ObjectField("_FolderUID").Indexed(True)
        ' With cascades on, deleting or updating a task or project also deletes or updates the
        ' objects its fields reference, so Delete on one of them removes more than the object
        ' itself.
        com.db4o.Db4o.Configure().ObjectClass(GetType(TaskPilot.Task)).CascadeOnDelete(True)
        com.db4o.Db4o.Configure().ObjectClass(GetType(TaskPilot.Task)).CascadeOnUpdate(True)
        com.db4o.Db4o.Configure().ObjectClass(GetType(TaskPilot.Project)).CascadeOnDelete(True)
        com.db4o.Db4o.Configure().ObjectClass(GetType(TaskPilot.Project)).CascadeOnUpdate(True)
    End Sub
#End Region
    ''' <summary>
    ''' Private, so Instance is the only way to get an object; the first construction also applies
    ''' Configure.
    ''' </summary>
    Private Sub New()

        Configure()
    End Sub
    ''' <summary>
    ''' Creates the shared instance on the first call; later calls return the same object, and every
    ''' caller shares its container state.
    ''' </summary>
    Public Shared Function Instance() As DB4
        If _DB4 Is Nothing Then
            _DB4 = New DB4

        End If

        Return _DB4
    End Function
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Writes a copy of the open database to path through db4o's backup. When the container is
    ''' closed it does nothing and does not open it.
    ''' </summary>
    Public Sub Backup(ByVal path As String)
        If Closed Then Exit Sub
        db.Ext.Backup(path)

    End Sub


    ''' <summary>
    ''' Upgrades the open file according to GlobalVariables.DBSettings.Version, read as a number.
    ''' Worked cases: 2.2 deletes stored TaskCollection objects and then rebuilds the file; 2.3
    ''' deletes ColumnPref objects and rebuilds; 2.42 only converts link types; 2.44 or higher
    ''' changes nothing; 0 returns at once. Most steps swallow their own errors, so one failing
    ''' object or class does not stop the others.
    ''' </summary>
    Public Sub CleanDB()

        ' Every branch below queries db, so the container is opened first if needed.
        If Closed Then
            Open(FileName)
        End If
        If GlobalVariables.DBSettings.Version = 0 Then Exit Sub
        If Convert.ToDouble(GlobalVariables.DBSettings.Version) <= 2.2 Then
            Try
                Dim objSet As com.db4o.ObjectSet
                ' Objects are copied into a list first and deleted afterwards, so deletion never
                ' runs while the ObjectSet is still being iterated.
                objSet = db.Get(GetType(TaskCollection))
                Dim l As New System.Collections.ArrayList

                Do While objSet.HasNext()
                    l.Add(objSet.Next)
                Loop

                For i As Integer = 0 To l.Count - 1
                    Delete(l(i))
                Next
            Catch ex As Exception

            End Try
        ElseIf Convert.ToDouble(GlobalVariables.DBSettings.Version) = 2.3 Then
            Try
                Dim objSet As com.db4o.ObjectSet
                ' Removes every stored ColumnPref, one commit per object through Delete.
                objSet = db.Get(GetType(ColumnPref))
                Dim l As New System.Collections.ArrayList

                Do While objSet.HasNext()
                    l.Add(objSet.Next)
                Loop

                For i As Integer = 0 To l.Count - 1
                    Delete(l(i))
                Next
            Catch ex As Exception

            End Try
        End If
        ' Versions below 2.41 get field-level enum migration followed by a full rebuild of the
        ' file. p keeps the original path because OpenNew below changes FileName to the .Sync
        ' file.
        If Convert.ToDouble(GlobalVariables.DBSettings.Version) < 2.41 Then
            Dim l As New System.Collections.ArrayList
            Dim obj As com.db4o.ObjectSet
            Dim p As String = FileName
            Try
                ' StoredClass describes the class as it is recorded in the file, so its stored
                ' fields show data written under the older schema. Nothing means the file holds no
                ' DatabaseSettings.
                Dim sc As com.db4o.ext.StoredClass = db.Ext.StoredClass(GetType(DatabaseSettings))
                Dim sf3 As com.db4o.ext.StoredField
                Dim iscat As Boolean
                If Not sc Is Nothing Then
                    Dim sf, sf1, sf2 As com.db4o.ext.StoredField
                    Dim isOuline As Boolean
                    Dim isSort As Boolean
                    For Each sf In sc.GetStoredFields()
                        ' A field is migrated only when its stored type name is the enum's full
                        ' type name. Its raw value is then read with StoredField.Get and written
                        ' back through the current property.
                        If sf.GetName() = "_Outline" And sf.GetStoredType().GetName() = "TaskPilot.eOutlineType, TaskPilot" Then
                            sf2 = sf
                            isOuline = True
                        End If

                        If sf.GetName() = "_SortType" And sf.GetStoredType().GetName() = "TaskPilot.eProjectSortType, TaskPilot" Then
                            sf1 = sf
                            isSort = True
                        End If

                    Next

                    ' The settings objects are rewritten only when at least one of the two enum
                    ' fields was found in the stored schema.
                    If iscat OrElse isOuline OrElse isSort Then
                        Dim s_Linked As com.db4o.query.Query
                        s_Linked = db.Query()
                        s_Linked.Constrain(GetType(DatabaseSettings))
                        Dim objSet As com.db4o.ObjectSet = s_Linked.Execute
                        Do While objSet.HasNext()
                            Try
                                ' Each object is handled in its own Try, so a value that fails to
                                ' convert skips that object and the loop goes on. db.Set stores
                                ' the updated object without a commit here.
                                Dim dbs As DatabaseSettings = CType(objSet.Next(), DatabaseSettings)
                                If isOuline Then
                                    Dim sv As eOutlineType = CType(sf2.Get(dbs), eOutlineType)
                                    CType(dbs, DatabaseSettings).Outline = sv
                                End If
                                If isSort Then
                                    Dim sv As eProjectSortType = CType(sf1.Get(dbs), eProjectSortType)
                                    CType(dbs, DatabaseSettings).ProjectSortType = sv
                                End If
                                db.Set(CType(dbs, DatabaseSettings))
                            Catch ex As Exception

                            End Try
                        Loop
                    End If
                End If
                Try
                    ' Category's _CatType is migrated the same way. sf3 holds the matched field,
                    ' and the loop stops at the first match.
                    sc = db.Ext.StoredClass(GetType(Category))
                    Dim sf As com.db4o.ext.StoredField
                    iscat = False
                    If Not sc Is Nothing Then
                        For Each sf In sc.GetStoredFields()
                            If sf.GetName() = "_CatType" And sf.GetStoredType().GetName() = "TaskPilot.eCategoryType, TaskPilot" Then
                                sf3 = sf
                                iscat = True
                                Exit For
                            End If

                        Next

                        If iscat Then
                            Dim s_Linked As com.db4o.query.Query
                            s_Linked = db.Query()
                            s_Linked.Constrain(GetType(Category))
                            Dim objSet As com.db4o.ObjectSet = s_Linked.Execute
                            Do While objSet.HasNext()
                                Try
                                    Dim cat As Category = CType(objSet.Next(), Category)
                                    Dim sv As eCategoryType = CType(sf3.Get(cat), eCategoryType)
                                    CType(cat, Category).CatType = sv
                                    db.Set(cat)
                                Catch ex As Exception

                                End Try
                            Loop
                        End If

                    End If
                Catch ex As Exception

                End Try
                Try
                    ' MonthlyRecurring, and YearlyRecurring below, each have two enum fields
                    ' migrated on their own terms: either flag is enough to rewrite every object
                    ' of the class, and only the flagged fields are reassigned.
                    sc = db.Ext.StoredClass(GetType(MonthlyRecurring))
                    Dim sf, sf5 As com.db4o.ext.StoredField
                    iscat = False
                    Dim isNamedDateIncrement As Boolean = False
                    Dim isNamedDateValue As Boolean = False
                    If Not sc Is Nothing Then
                        For Each sf In sc.GetStoredFields()
                            If sf.GetName() = "_NamedDateIncrement" And sf.GetStoredType().GetName() = "TaskPilot.eRecurrenceNamedDateIncrement, TaskPilot" Then
                                sf3 = sf
                                isNamedDateIncrement = True
                            End If
                            If sf.GetName() = "_NamedDateValue" And sf.GetStoredType().GetName() = "TaskPilot.eRecurrenceNamedDateValue, TaskPilot" Then
                                sf5 = sf
                                isNamedDateValue = True
                            End If
                        Next

                        If isNamedDateValue OrElse isNamedDateIncrement Then
                            Dim s_Linked As com.db4o.query.Query
                            s_Linked = db.Query()
                            s_Linked.Constrain(GetType(MonthlyRecurring))
                            Dim objSet As com.db4o.ObjectSet = s_Linked.Execute
                            Do While objSet.HasNext()
                                Try

                                    Dim rec As MonthlyRecurring = CType(objSet.Next(), MonthlyRecurring)
                                    If isNamedDateIncrement Then
                                        Dim sv As eRecurrenceNamedDateIncrement = CType(sf3.Get(rec), eRecurrenceNamedDateIncrement)
                                        CType(rec, MonthlyRecurring).NamedDateIncrement = sv
                                    End If
                                    If isNamedDateValue Then
                                        Dim sv As eRecurrenceNamedDateValue = CType(sf5.Get(rec), eRecurrenceNamedDateValue)
                                        CType(rec, MonthlyRecurring).NamedDateValue = sv
                                    End If
                                    db.Set(rec)
                                Catch ex As Exception

                                End Try
                            Loop
                        End If

                    End If
                Catch ex As Exception

                End Try

                Try
                    sc = db.Ext.StoredClass(GetType(YearlyRecurring))
                    Dim sf, sf4 As com.db4o.ext.StoredField
                    iscat = False
                    Dim isNamedDateIncrement As Boolean = False
                    Dim isNamedDateValue As Boolean = False
                    If Not sc Is Nothing Then
                        For Each sf In sc.GetStoredFields()
                            If sf.GetName() = "_NamedDateIncrement" And sf.GetStoredType().GetName() = "TaskPilot.eRecurrenceNamedDateIncrement, TaskPilot" Then
                                sf3 = sf
                                isNamedDateIncrement = True
                            End If
                            If sf.GetName() = "_NamedDateValue" And sf.GetStoredType().GetName() = "TaskPilot.eRecurrenceNamedDateValue, TaskPilot" Then
                                sf4 = sf
                                isNamedDateValue = True
                            End If
                        Next
                        If isNamedDateValue OrElse isNamedDateIncrement Then
                            Dim s_Linked As com.db4o.query.Query
                            s_Linked = db.Query()
                            s_Linked.Constrain(GetType(YearlyRecurring))
                            Dim objSet As com.db4o.ObjectSet = s_Linked.Execute
                            Do While objSet.HasNext()
                                Try
                                    Dim rec As YearlyRecurring = CType(objSet.Next(), YearlyRecurring)
                                    If isNamedDateIncrement Then
                                        Dim sv As eRecurrenceNamedDateIncrement = CType(sf3.Get(rec), eRecurrenceNamedDateIncrement)
                                        CType(rec, YearlyRecurring).NamedDateIncrement = sv
                                    End If
                                    If isNamedDateValue Then
                                        Dim sv As eRecurrenceNamedDateValue = CType(sf4.Get(rec), eRecurrenceNamedDateValue)
                                        CType(rec, YearlyRecurring).NamedDateValue = sv
                                    End If
                                    db.Set(rec)
                                Catch ex As Exception

                                End Try
                            Loop
                        End If

                    End If
                Catch ex As Exception

                End Try


                Try
                    ' The Not isRange and Not isReccurType guards keep the first matching stored
                    ' field if the schema lists a name more than once.
                    sc = db.Ext.StoredClass(GetType(RecurringInfo))
                    Dim sf, sf4, sf5 As com.db4o.ext.StoredField
                    Dim isRange As Boolean = False
                    Dim isReccurType As Boolean = False
                    If Not sc Is Nothing Then
                        For Each sf In sc.GetStoredFields()
                            If Not isRange AndAlso sf.GetName() = "_Range" AndAlso sf.GetStoredType().GetName() = "TaskPilot.eRecurrenceRange, TaskPilot" Then
                                sf4 = sf
                                isRange = True
                            End If
                            If Not isReccurType AndAlso sf.GetName() = "_RecurrenceType" AndAlso sf.GetStoredType().GetName() = "TaskPilot.eRecurrenceType, TaskPilot" Then
                                sf5 = sf
                                isReccurType = True
                            End If
                        Next
                        If isRange OrElse isReccurType Then
                            Dim s_Linked As com.db4o.query.Query
                            s_Linked = db.Query()
                            s_Linked.Constrain(GetType(RecurringInfo))
                            Dim objSet As com.db4o.ObjectSet = s_Linked.Execute
                            Do While objSet.HasNext()
                                Try
                                    Dim rec As RecurringInfo = CType(objSet.Next(), RecurringInfo)
                                    If isReccurType Then
                                        Dim sv As eRecurrenceType = CType(sf5.Get(rec), eRecurrenceType)
                                        CType(rec, RecurringInfo).RecurrenceType = sv
                                    End If
                                    If isRange Then
                                        Dim sv As eRecurrenceRange = CType(sf4.Get(rec), eRecurrenceRange)
                                        CType(rec, RecurringInfo).Range = sv


                                    End If
                                    db.Set(rec)
                                Catch ex As Exception

                                End Try
                            Loop
                        End If

                    End If
                Catch ex As Exception

                End Try
                ' ColumnPref and CategoryListDef are not among the types ObjectsToReplicate
                ' copies, so these objects are read out now and stored into the rebuilt file by
                ' hand further down. The settings are stored again from DBSettings after the reopen.
                Dim l2 As New System.Collections.ArrayList

                ' Each kept type is read separately, so a failure reading one type still leaves
                ' the other type's objects in l2.
                For Each keptType As System.Type In New System.Type() {GetType(ColumnPref), GetType(CategoryListDef)}
                    Try
                        obj = db.Get(keptType)

                        Do While obj.HasNext()
                            l2.Add(obj.Next())
                        Loop
                    Catch ex As Exception

                    End Try
                Next

                ' Each project, and then each task, is stored again with Save, which commits.
                ' Storing them updates their version numbers, so WhereModified selects them when
                ' ObjectsToReplicate runs during the copy below.
                Try
                    obj = db.Get(GetType(Project))

                    Do While obj.HasNext()
                        l.Add(CType(obj.Next(), Project))
                    Loop

                    For i As Integer = 0 To l.Count - 1
                        Save(l(i))
                    Next

                Catch ex As Exception
                    ' does not need to be saved
                End Try
                Try
                    obj = db.Get(GetType(Task))
                    ' l is replaced so that the task pass does not save the projects a second
                    ' time.
                    l = New System.Collections.ArrayList
                    Do While obj.HasNext()
                        l.Add(CType(obj.Next(), Task))
                    Loop

                    For i As Integer = 0 To l.Count - 1
                        Save(l(i))
                    Next

                Catch ex As Exception
                    ' does not need to be saved
                End Try
                ' Closed is set before db.Close so that the Close called inside OpenNew sees the
                ' container as already closed and neither closes it again nor shrinks the file.
                Closed = True
                db.Close()
                ' Any leftover .Sync file is removed first. A failed delete is ignored because
                ' OpenNew also deletes an existing file at that path.
                Dim syncPath As String = FileName & ".Sync"
                If System.IO.File.Exists(syncPath) Then
                    Try
                        System.IO.File.Delete(syncPath)
                    Catch ex As Exception

                    End Try
                End If

                ' The container now points at a new, empty .Sync file, and FileName names it.
                ' ReplicateSynchronizeBoth opens the original p as the second peer and runs a Full
                ' replication with the version check off. The empty file contributes nothing, so
                ' every changed object of the replicated types flows from the old file into the
                ' new one.
                OpenNew(syncPath)
                ReplicateSynchronizeBoth(p, eSyncType.Full, False)
                Try
                    ' The ColumnPref and CategoryListDef objects read earlier are stored into the
                    ' new file, with a commit after each one.
                    For Each cp As Object In l2
                        db.Set(cp)
                        db.Commit()
                    Next

                Catch ex As Exception

                Finally
                    ' The .Sync container is closed in every case so the file can be copied over
                    ' the original next.
                    Closed = True
                    db.Close()
                End Try

                ' The rebuilt file overwrites the original and the temporary copy is removed. The
                ' original path is then reopened, which points FileName back at it.
                System.IO.File.Copy(syncPath, p, True)
                System.IO.File.Delete(syncPath)
                Open(p)
                SaveSettings(GlobalVariables.DBSettings)
            Catch ex As Exception
                ' On any failure, the original path is reopened if the container is closed or
                ' still on the .Sync file; an original that is already open is left as it is.
                If Closed OrElse FileName <> p Then Open(p)
            End Try
        End If
        ' Files from 2.41 up to but not including 2.44 only need LinkItem's stored m_eLiLinkType
        ' enum value copied into the LinkType property, with a commit after each link.
        If Convert.ToDouble(GlobalVariables.DBSettings.Version) >= 2.41 And Convert.ToDouble(GlobalVariables.DBSettings.Version) < 2.44 Then
            Try
                Dim sc As com.db4o.ext.StoredClass = db.Ext.StoredClass(GetType(TPLinks.LinkItem))
                Dim sf, sf2 As com.db4o.ext.StoredField
                Dim isLinkType As Boolean = False
                If Not sc Is Nothing Then
                    For Each sf In sc.GetStoredFields()
                        If sf.GetName() = "m_eLiLinkType" And sf.GetStoredType().GetName() = "TPLinks.eLinkType, TPLinks" Then
                            sf2 = sf
                            isLinkType = True
                            Exit For
                        End If
                    Next

                    If isLinkType Then
                        Dim s_Linked As com.db4o.query.Query
                        s_Linked = db.Query()
                        s_Linked.Constrain(GetType(TPLinks.LinkItem))
                        Dim objSet As com.db4o.ObjectSet = s_Linked.Execute
                        Do While objSet.HasNext()
                            Try
                                Dim li As TPLinks.LinkItem = CType(objSet.Next(), TPLinks.LinkItem)
                                Dim sv As TPLinks.eLinkType = CType(sf2.Get(li), TPLinks.eLinkType)
                                ' The enum value is converted to its underlying Integer before it
                                ' is assigned.
                                CType(li, TPLinks.LinkItem).LinkType = CType(sv, Integer)
                                db.Set(li)
                                db.Commit()
                            Catch ex As Exception

                            End Try
                        Loop
                    End If
                End If
            Catch ex As Exception

            End Try

        End If

    End Sub
    ''' <summary>
    ''' Reads settings from any file without touching the main container. It opens path in a
    ''' separate container, keeps the last DatabaseSettings object found and closes it. If the open
    ''' or the query throws, the function ends without a Return and yields Nothing; a file with no
    ''' settings also yields Nothing.
    ''' </summary>
    Public Function GetDBSettings(ByVal path As String) As DatabaseSettings
        Try
            Dim objectContainer As com.db4o.ObjectContainer
            objectContainer = com.db4o.Db4o.OpenFile(path)
            Dim objSet As com.db4o.ObjectSet
            Dim dbSettings As DatabaseSettings
            objSet = objectContainer.Get(GetType(DatabaseSettings))
            Do While objSet.HasNext()
                Dim dbSet As DatabaseSettings = CType(objSet.Next, DatabaseSettings)
                dbSettings = dbSet
            Loop
            objectContainer.Close()
            Return dbSettings
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Returns the first CategoryListDef whose _Key equals key, opening the last file if needed. No
    ''' match, or any error, yields Nothing.
    ''' </summary>
    Public Function GetCategoryListDef(ByVal key As String) As CategoryListDef
        Try
            If Closed Then
                Open(FileName)
            End If
            Dim s_Linked As com.db4o.query.Query
            s_Linked = Me.db.Query()
            s_Linked.Constrain(GetType(CategoryListDef))
            s_Linked.Descend("_Key").Constrain(key)
            Dim objSet As com.db4o.ObjectSet = s_Linked.Execute
            Try
                Do While objSet.HasNext()
                    Return CType(objSet.Next, CategoryListDef)
                Loop
            Catch ex As Exception

            End Try
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Collects one date per task for the chosen date-range folder type. It uses the full MinValue
    ''' to MaxValue range, so every task with a set date is considered. A dateType outside the three
    ''' handled cases leaves tc as Nothing and returns an empty list. Duplicates are kept, so two
    ''' tasks due on the same day add that day twice.
    ''' </summary>
    Public Function GetDates(ByVal dateType As eSpecialFolderType) As ArrayList Implements ITaskPilotData.GetDates

        Dim l As New ArrayList
        Dim tc As TaskCollection

        Select Case dateType
            Case eSpecialFolderType.DateRange_Completed
                tc = GetCompletedTasks(DateTime.MinValue, DateTime.MaxValue)
            Case eSpecialFolderType.DateRange_Created
                tc = GetCreatedTasks(DateTime.MinValue, DateTime.MaxValue)

            Case eSpecialFolderType.DateRange_DueDate
                tc = GetDueTasks(DateTime.MinValue, DateTime.MaxValue, False)
        End Select
        If tc Is Nothing Then Return l
        If tc.Count() = 0 Then Return l


        For Each t As Task In tc
            Select Case dateType
                Case eSpecialFolderType.DateRange_Completed
                    ' DateTime.MinValue marks an unset completion or due date and is skipped.
                    If Not t.Completed.Equals(DateTime.MinValue) Then l.Add(t.Completed)
                Case eSpecialFolderType.DateRange_Created
                    ' Created is turned into a string and parsed; a value that parses to
                    ' Date.MinValue counts as unset.
                    If Not t.Created Is Nothing AndAlso Date.Parse(CStr(t.Created)) <> Date.MinValue Then l.Add(Date.Parse(CStr(t.Created)))
                Case eSpecialFolderType.DateRange_DueDate
                    If Not t.DueDate.Equals(DateTime.MinValue) Then l.Add(t.DueDate)
            End Select
        Next

        Return l

    End Function


    ''' <summary>
    ''' Returns the first stored DatabaseSettings, or Nothing if none exists or the lookup throws.
    ''' </summary>
    Public Function GetDatabaseSettings() As DatabaseSettings
        Try
            If Closed Then
                Open(FileName)
            End If
            Dim set2 As com.db4o.ObjectSet = db.Get(GetType(DatabaseSettings))
            Do While set2.HasNext()
                Return CType(set2.Next, DatabaseSettings)
            Loop

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns all stored search folders sorted with SearchNameIComparer. If loading fails,
    ''' whatever was collected so far is returned, possibly unsorted.
    ''' </summary>
    Public Function GetSearchFolders() As System.Collections.ArrayList
        Dim folders As New System.Collections.ArrayList
        Try
            If Closed Or db Is Nothing Then
                Open(FileName)
            End If

            Dim set2 As com.db4o.ObjectSet = db.Get(GetType(SearchFolder))
            Do While set2.HasNext()
                Dim search As SearchFolder = CType(set2.Next, SearchFolder)
                If Not search Is Nothing Then
                    folders.Add(search)
                End If
            Loop
            folders.Sort(New SearchNameIComparer)
        Catch ex As Exception

        Finally

        End Try


        Return folders

    End Function

    ''' <summary>
    ''' Loading is set while categories are added and cleared afterwards. With no file name ever set
    ''' it returns an empty collection instead of opening. On an error the partly filled collection
    ''' is returned.
    ''' </summary>
    Public Function GetCategories() As CategoryCollection
        Dim c As New CategoryCollection
        Try
            If Closed Then
                If FileName Is Nothing Then Return c
                Open(FileName)
            End If
            If db Is Nothing Then
                Open(FileName)
            End If
            Dim set2 As com.db4o.ObjectSet = db.Get(GetType(Category))
            c.Loading = True
            Do While set2.HasNext()
                Dim cat As Object = set2.Next()
                If Not cat Is Nothing Then
                    c.Add(CType(cat, Category))
                End If
            Loop
            c.Loading = False

        Catch ex As Exception

        End Try

        Return c
    End Function

    ''' <summary>
    ''' Returns every stored Document. There is no Try here, so database errors reach the caller.
    ''' </summary>
    Public Function GetDocuments() As DocumentCollection
        Dim c As New DocumentCollection
        If Closed Then
            Open(FileName)
        End If

        Dim set2 As com.db4o.ObjectSet = db.Get(GetType(Document))
        Do While set2.HasNext()
            Dim doc As Document = CType(set2.Next, Document)
            c.Add(doc)
        Loop
        Return c
    End Function


    ''' <summary>
    ''' Returns all column preferences, and deletes along the way any whose ProjectUID or ControlUID
    ''' is Nothing; Delete commits each deletion. If an error occurs, the function ends without
    ''' reaching Return and yields Nothing.
    ''' </summary>
    Public Function GetColumnPrefs() As ColumnPrefCollection
        Dim c As New ColumnPrefCollection
        If Closed Then
            Open(FileName)
        End If

        Dim s_Linked As com.db4o.query.Query
        s_Linked = Me.db.Query()
        s_Linked.Constrain(GetType(ColumnPref))
        Dim objSet As com.db4o.ObjectSet = s_Linked.Execute()
        Try
            Do While objSet.HasNext()
                Dim pref As ColumnPref = CType(objSet.Next, ColumnPref)
                If pref.ProjectUID Is Nothing OrElse pref.ControlUID Is Nothing Then
                    Delete(pref)
                Else
                    c.Add(pref)
                End If
            Loop
            Return c
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Deletes every LinkItem whose _ParentUID equals taskUID, with one commit per link through
    ''' Delete. An error ends the loop silently.
    ''' </summary>
    Public Function DeleteLinksByParentUID(ByVal taskUID As String) As ArrayList Implements ITaskPilotData.DeleteLinksByParentUID
        If Closed Then
            Open(FileName)
        End If
        Dim s_Linked As com.db4o.query.Query
        s_Linked = db.Query()
        s_Linked.Constrain(GetType(TPLinks.LinkItem))
        s_Linked.Descend("_ParentUID").Constrain(taskUID)

        Dim objSet As com.db4o.ObjectSet = s_Linked.Execute()
        Try
            Do While objSet.HasNext()
                Delete(objSet.Next)

            Loop
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns the documents whose _ParentUID matches parentUID. GetUnassignedDocuments runs the
    ''' same query with GlobalVariables.UNASSIGNED_KEY.
    ''' </summary>
    Public Function GetDocuments(ByVal parentUID As String) As DocumentCollection
        Dim c As New DocumentCollection
        If Closed Then
            Open(FileName)
        End If

        Dim s_Linked As com.db4o.query.Query
        s_Linked = Me.db.Query()
        s_Linked.Constrain(GetType(Document))
        s_Linked.Descend("_ParentUID").Constrain(parentUID)

        Dim objSet As com.db4o.ObjectSet = s_Linked.Execute()
        Try
            Do While objSet.HasNext()
                Dim d As Document = CType(objSet.Next, Document)

                c.Add(d)
            Loop
            Return c
        Catch ex As Exception

        End Try

    End Function

    Public Function GetUnassignedDocuments() As DocumentCollection
        Dim c As New DocumentCollection
        If Closed Then
            Open(FileName)
        End If

        Dim s_Linked As com.db4o.query.Query
        s_Linked = db.Query()
        s_Linked.Constrain(GetType(Document))
        s_Linked.Descend("_ParentUID").Constrain(GlobalVariables.UNASSIGNED_KEY)

        Dim objSet As com.db4o.ObjectSet = s_Linked.Execute()
        Try
            Do While objSet.HasNext()
                Dim d As Document = CType(objSet.Next, Document)

                c.Add(d)
            Loop
            Return c
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Shorthand for the two-argument overload with Filtered set to False.
    ''' </summary>
    Public Function GetTasks(ByVal projectUID As String) As TaskCollection

        Return GetTasks(projectUID, False)

    End Function

    ''' <summary>
    ''' Queries tasks by _FolderUID, which Configure indexes, and returns those matching projectUID.
    ''' Loading is cleared in Finally, so it is False when the collection leaves this method even if
    ''' the query throws.
    ''' </summary>
    Public Function GetTasks(ByVal projectUID As String, ByVal Filtered As Boolean) As TaskCollection
        Dim c As New TaskCollection
        Try
            If Closed Then
                Open(FileName)
            End If
            c.Loading = True
            Dim s_Linked As com.db4o.query.Query
            s_Linked = db.Query()
            s_Linked.Constrain(GetType(Task))
            s_Linked.Descend("_FolderUID").Constrain(projectUID)
            Dim objSet As com.db4o.ObjectSet = s_Linked.Execute()

            Do While objSet.HasNext()
                Dim task As Task = CType(objSet.Next(), Task)
                If Not task Is Nothing Then
                    c.Add(task)
                End If
            Loop
        Catch ex As Exception

        Finally
            c.Loading = False
        End Try
        Return c
    End Function

    ''' <summary>
    ''' Returns, as a plain list, the LinkItem objects whose _ParentUID equals parentUID.
    ''' </summary>
    Public Function GetObjectByType(ByVal parentUID As String) As ArrayList
        Dim l As New ArrayList
        If Closed Then
            Open(FileName)
        End If

        Dim s_Linked As com.db4o.query.Query
        s_Linked = Me.db.Query()
        s_Linked.Constrain(GetType(TPLinks.LinkItem))
        s_Linked.Descend("_ParentUID").Constrain(parentUID)

        Dim objSet As com.db4o.ObjectSet = s_Linked.Execute()
        Try
            Do While objSet.HasNext()
                l.Add(objSet.Next)
            Loop
        Catch ex As Exception

        Finally

        End Try
        Return l

    End Function

    ''' <summary>
    ''' Returns the first Task whose _UID equals taskUID, or Nothing when none matches. tCol only
    ''' has its Loading flag toggled and is never returned.
    ''' </summary>
    Public Function GetTask(ByVal taskUID As String) As Task
        Dim tCol As New TaskCollection
        If Closed Then
            Open(FileName)
        End If
        tCol.Loading = True

        Dim s_Linked As com.db4o.query.Query
        s_Linked = Me.db.Query()
        s_Linked.Constrain(GetType(Task))
        s_Linked.Descend("_UID").Constrain(taskUID)
        Dim objSet As com.db4o.ObjectSet = s_Linked.Execute()
        Try
            Do While objSet.HasNext()
                Return CType(objSet.Next(), Task)
            Loop
        Catch ex As Exception

        Finally
            tCol.Loading = False
        End Try


    End Function

    ''' <summary>
    ''' Finds tasks whose reminder is due and not yet shown. The query requires _Reminder to equal
    ''' reminderDate or be earlier, _ReminderShown to be False, and _Reminder not to be
    ''' DateTime.MinValue, which marks no reminder. Example: with reminderDate at 10:00, an unshown
    ''' task reminding at 9:30 is returned, and one at 10:30 is not.
    ''' </summary>
    Public Function GetReminderTasks(ByVal reminderDate As DateTime) As TaskCollection
        Dim tCol As New TaskCollection
        If Closed Then
            Open(FileName)
        End If

        Dim q1 As com.db4o.query.Query
        Dim c1, c2, con2 As com.db4o.query.Constraint

        q1 = db.Query()
        c1 = q1.Descend("_Reminder").Constrain(reminderDate).Smaller()
        c2 = q1.Descend("_ReminderShown").Constrain(False).Equal()
        ' Equal().Or(c1) joins the equality and the earlier-than constraint into one
        ' less-than-or-equal condition on _Reminder.
        con2 = q1.Descend("_Reminder").Constrain(reminderDate).Equal().Or(c1)
        Dim constraints4 As com.db4o.query.Constraint
        constraints4 = q1.Descend("_Reminder").Constrain(DateTime.MinValue).Not()
        q1.Constrain(GetType(Task)).And(con2).And(c2).And(constraints4)
        Dim obj As com.db4o.ObjectSet
        obj = q1.Execute()
        Try
            Do While obj.HasNext()
                Dim t As Task = CType(obj.Next, Task)
                If Not t Is Nothing Then
                    tCol.Add(t)
                End If
            Loop
            Return tCol
        Catch ex As Exception

        Finally


        End Try

    End Function


    ''' <summary>
    ''' Works on the active workspace's tasks in memory, not on the database. An unchecked task with
    ''' a set due date is past due when DueDate is before the current moment, time of day included.
    ''' </summary>
    Public Function GetPastDueTasks() As TaskCollection
        Dim c As New TaskCollection
        c.Loading = True

        For Each t As Task In WSManager.Instance.ActiveWorkspace.Tasks()

            If Not t.DueDate.Equals(DateTime.MinValue) AndAlso t.Checked = False Then
                If t.DueDate < Date.Now Then
                    c.Add(t)
                End If

            End If

        Next
        c.Loading = False
        Return c

    End Function

    ''' <summary>
    ''' Keeps unchecked tasks whose due day lies between startDate and endDate, both ends inclusive,
    ''' comparing dates only. Example: a task due on day 5 at 18:00 is included for a range from day
    ''' 5 to day 5.
    ''' </summary>
    Public Function GetDueTasks(ByVal startDate As DateTime, ByVal endDate As DateTime, ByVal Filtered As Boolean) As TaskCollection
        Dim c As New TaskCollection
        c.Loading = True

        For Each t As Task In WSManager.Instance.ActiveWorkspace.Tasks()

            If t.Checked = False Then

                If Not t.DueDate.Equals(DateTime.MinValue) Then
                    If t.DueDate.Date >= startDate.Date Then
                        If t.DueDate.Date <= endDate.Date Then
                            c.AddExisting(t)
                        End If
                    End If
                End If

            End If

        Next
        c.Loading = False
        Return c

    End Function

    ''' <summary>
    ''' Tests one task against a search folder after the active filter, returning the task when it
    ''' passes and Nothing otherwise. In AND mode the first failing parameter ends the loop with
    ''' False. In OR mode the first passing parameter ends it with True; otherwise the result of the
    ''' last parameter tested stands. With no parameters bResult stays True, so every task that
    ''' passes the filter matches.
    ''' </summary>
    Private Function GetSearchTask(ByVal folder As SearchFolder, ByVal t As Task) As Task
        Dim tFiltered As Task = GetFilterTask(t)
        Dim bResult As Boolean = True

        If Not tFiltered Is Nothing Then

            For Each p As SearchParam In folder.Params
                Dim count As Integer
                Select Case p.Equilizer

                    ' count encodes the text test. CInt of the Boolean IndexOf = -1 gives -1 when
                    ' the text is absent and 0 when it is present. Category, Owner and Status use
                    ' 1 for an exact match and -1 otherwise. Example: Description "Buy milk" with
                    ' value "milk" gives IndexOf 4, so count is 0 and Contains passes. Case is
                    ' ignored, and only the search value is trimmed.
                    Case eSearchEquiv.Contains, eSearchEquiv.DoesNotContain
                        Select Case p.FieldName
                            Case eSearchField.Description
                                If Not tFiltered.Description Is Nothing Then
                                    count = CInt(tFiltered.Description.ToUpper.IndexOf(CStr(p.Value).ToUpper.Trim) = -1)
                                Else
                                    count = -1
                                End If
                            Case eSearchField.Notes
                                If Not tFiltered.Notes Is Nothing Then
                                    count = CInt(tFiltered.Notes.ToUpper.IndexOf(CStr(p.Value).ToUpper.Trim) = -1)
                                Else
                                    count = -1
                                End If
                            Case eSearchField.Subject
                                count = CInt(tFiltered.Name.ToUpper.IndexOf(CStr(p.Value).ToUpper.Trim) = -1)
                            Case eSearchField.Category
                                If Not tFiltered.CategoryUID Is Nothing AndAlso tFiltered.CategoryUID.Trim.Length() <> 0 Then
                                    If DirectCast(p.Value, String).Equals(tFiltered.CategoryUID) Then
                                        count = 1
                                    Else
                                        count = -1
                                    End If
                                Else
                                    count = -1
                                End If
                            Case eSearchField.Owner
                                If Not tFiltered.Owner Is Nothing AndAlso tFiltered.Owner.Trim.Length() <> 0 Then
                                    If DirectCast(p.Value, String).Equals(tFiltered.Owner) Then
                                        count = 1
                                    Else
                                        count = -1
                                    End If
                                Else
                                    count = -1
                                End If
                            Case eSearchField.Status
                                If Not tFiltered.Status Is Nothing AndAlso tFiltered.Status.Trim.Length() <> 0 Then
                                    If DirectCast(p.Value, String).Equals(tFiltered.Status) Then
                                        count = 1
                                    Else
                                        count = -1
                                    End If
                                Else
                                    count = -1
                                End If
                        End Select

                        ' A failed Contains or DoesNotContain sets bResult False. In OR mode the
                        ' loop then goes on, because a later parameter may still match.
                        If p.Equilizer = eSearchEquiv.Contains And count = -1 OrElse p.Equilizer = eSearchEquiv.DoesNotContain And count > -1 Then
                            bResult = False
                        ElseIf p.Equilizer = eSearchEquiv.Contains And count > -1 OrElse p.Equilizer = eSearchEquiv.DoesNotContain And count = -1 Then
                            If folder.SearchType = eSearchByType.OR Then
                                bResult = True
                                Exit For
                            End If
                        End If
                        If folder.SearchType = eSearchByType.AND Then
                            If bResult = False Then
                                Exit For
                            End If
                        End If

                    ' Is and Isnt compare the task field with p.Value through Equals; the date
                    ' fields compare by day only.
                    Case eSearchEquiv.Isnt, eSearchEquiv.Is
                        Dim bIs As Boolean

                        Select Case p.FieldName
                            Case eSearchField.Description
                                bIs = Not tFiltered.Description Is Nothing AndAlso tFiltered.Description.Equals(p.Value)
                            Case eSearchField.Notes
                                bIs = Not tFiltered.Notes Is Nothing AndAlso tFiltered.Notes.Equals(p.Value)
                            Case eSearchField.Subject
                                bIs = tFiltered.Name.Equals(p.Value)
                            Case eSearchField.Priority
                                bIs = tFiltered.Priority.Equals(p.Value)
                            Case eSearchField.Completed
                                bIs = tFiltered.Checked.Equals(CBool(p.Value))
                            Case eSearchField.Completed_Date
                                bIs = tFiltered.Completed.Date.Equals(CType(p.Value, DateTime).Date)
                            Case eSearchField.Created_Date
                                bIs = CDate(tFiltered.Created).Date.Equals(CType(p.Value, DateTime).Date)
                            Case eSearchField.Importance
                                If tFiltered.Importance Is Nothing AndAlso Not p.Value Is Nothing Then
                                    bIs = False
                                ElseIf Not tFiltered.Importance Is Nothing AndAlso p.Value Is Nothing Then
                                    bIs = False
                                Else
                                    bIs = tFiltered.Importance.Equals(p.Value)
                                End If
                            Case eSearchField.Percent
                                bIs = tFiltered.Percent.Equals(p.Value)
                        End Select
                        If p.Equilizer = eSearchEquiv.Is Then
                            If bIs = True And folder.SearchType = eSearchByType.OR Then
                                bResult = True
                                Exit For

                            ElseIf bIs = False And folder.SearchType = eSearchByType.OR Then
                                bResult = False
                            End If
                            If folder.SearchType = eSearchByType.AND Then
                                If bIs = False Then
                                    bResult = False
                                    Exit For
                                End If

                            End If
                        ElseIf p.Equilizer = eSearchEquiv.Isnt Then
                            ' Isnt mirrors Is with bIs inverted: a field that differs from the
                            ' value counts as a pass.
                            If bIs = False And folder.SearchType = eSearchByType.OR Then
                                bResult = True
                                Exit For

                            ElseIf bIs = True And folder.SearchType = eSearchByType.OR Then
                                bResult = False
                            End If
                            If folder.SearchType = eSearchByType.AND Then
                                If bIs = True Then
                                    bResult = False
                                    Exit For
                                End If

                            End If


                        End If

                    ' IsAfter uses the > operator against p.Value typed as Object, so strings
                    ' compare by Visual Basic string rules, and numbers and dates compare by
                    ' value. For Completed, an unset completion date never counts as after.
                    Case eSearchEquiv.IsAfter
                        Dim bIsAfter As Boolean


                        Select Case p.FieldName
                            Case eSearchField.Description
                                If Not tFiltered.Description Is Nothing Then
                                    bIsAfter = tFiltered.Description > p.Value
                                End If
                            Case eSearchField.Notes
                                If Not tFiltered.Notes Is Nothing Then

                                    bIsAfter = tFiltered.Notes > p.Value
                                End If
                            Case eSearchField.Subject
                                If Not tFiltered.Name Is Nothing Then

                                    bIsAfter = tFiltered.Name > p.Value
                                End If
                            Case eSearchField.Priority


                                bIsAfter = tFiltered.Priority > p.Value
                            Case eSearchField.Completed


                                bIsAfter = tFiltered.Completed.Date > CType(p.Value, DateTime).Date And Not tFiltered.Completed = DateTime.MinValue
                            Case eSearchField.Completed_Date


                                bIsAfter = tFiltered.Completed.Date > CType(p.Value, DateTime).Date

                            Case eSearchField.Created_Date
                                bIsAfter = tFiltered.Created.Date > CType(p.Value, DateTime).Date

                            Case eSearchField.Importance


                                If Not tFiltered.Importance Is Nothing Then


                                    bIsAfter = tFiltered.Importance > p.Value

                                End If
                            Case eSearchField.Percent


                                bIsAfter = tFiltered.Percent > p.Value
                        End Select

                        If bIsAfter And folder.SearchType = eSearchByType.OR Then
                            bResult = True
                            Exit For

                        ElseIf Not bIsAfter And folder.SearchType = eSearchByType.OR Then
                            bResult = False
                        End If
                        If folder.SearchType = eSearchByType.AND Then
                            If bIsAfter = False Then
                                bResult = False
                                Exit For
                            End If

                        End If


                    ' IsBefore mirrors IsAfter with <. For Completed_Date, an unset completion
                    ' date never counts as before.
                    Case eSearchEquiv.IsBefore
                        Dim bIsBefore As Boolean
                        Select Case p.FieldName
                            Case eSearchField.Notes
                                If Not tFiltered.Notes Is Nothing Then
                                    bIsBefore = tFiltered.Notes < p.Value

                                End If
                            Case eSearchField.Subject
                                If Not tFiltered.Name Is Nothing Then


                                    bIsBefore = tFiltered.Name < p.Value
                                End If
                            Case eSearchField.Priority


                                bIsBefore = tFiltered.Priority < p.Value
                            Case eSearchField.Completed

                            Case eSearchField.Completed_Date


                                bIsBefore = tFiltered.Completed.Date < CType(p.Value, DateTime).Date And Not tFiltered.Completed = DateTime.MinValue
                            Case eSearchField.Created_Date
                                bIsBefore = tFiltered.Created.Date < CType(p.Value, DateTime).Date

                            Case eSearchField.Description
                                If Not tFiltered.Description Is Nothing Then


                                    bIsBefore = tFiltered.Description < p.Value

                                End If
                            Case eSearchField.Importance


                                bIsBefore = tFiltered.Importance < p.Value
                            Case eSearchField.Percent


                                bIsBefore = tFiltered.Percent < p.Value

                        End Select
                        If bIsBefore And folder.SearchType = eSearchByType.OR Then
                            bResult = True
                            Exit For
                        ElseIf Not bIsBefore And folder.SearchType = eSearchByType.OR Then

                            bResult = False
                        End If
                        If folder.SearchType = eSearchByType.AND Then
                            If bIsBefore = False Then
                                bResult = False
                                Exit For
                            End If


                        End If


                End Select

            Next
            ' A task that passed the filter is returned only when the combined result is True.
            If bResult Then
                Return tFiltered
            End If
        End If
        Return Nothing

    End Function

    ''' <summary>
    ''' Runs GetSearchTask over every task in the active workspace and collects the matches.
    ''' </summary>
    Public Function GetAllSearchTasks(ByVal folder As SearchFolder) As TaskCollection
        Dim tCol As New TaskCollection
        tCol.Loading = True
        For Each t As Task In WSManager.Instance.ActiveWorkspace.Tasks()
            Dim tFiltered As Task = GetSearchTask(folder, t)


            If Not tFiltered Is Nothing Then
                tCol.Add(tFiltered)
            End If

        Next
        tCol.Loading = False
        Return tCol
    End Function

    ''' <summary>
    ''' Keeps tasks completed between startDate and endDate, inclusive and by date only.
    ''' DateTime.MinValue marks a task never completed, so passing MinValue and MaxValue, as
    ''' GetDates does, returns every task with a completion date.
    ''' </summary>
    Public Function GetCompletedTasks(ByVal startDate As DateTime, ByVal endDate As DateTime) As TaskCollection
        Dim c As New TaskCollection
        c.Loading = True

        For Each t As Task In WSManager.Instance.ActiveWorkspace.Tasks()

            If Not t.Completed.Equals(DateTime.MinValue) Then
                If t.Completed.Date >= startDate.Date Then
                    If t.Completed.Date <= endDate.Date Then
                        c.AddExisting(t)
                    End If
                End If
            End If
        Next
        c.Loading = False
        Return c

    End Function


    Public Function GetCreatedTasks(ByVal startDate As DateTime, ByVal endDate As DateTime) As TaskCollection
        Dim c As New TaskCollection
        c.Loading = True

        For Each t As Task In WSManager.Instance.ActiveWorkspace.Tasks()

            ' Tasks with no Created value are skipped; the others are converted with CDate before
            ' their day is compared.
            If Not t.Created Is Nothing Then

                If CDate(t.Created).Date >= startDate.Date Then
                    If CDate(t.Created).Date <= endDate.Date Then
                        c.AddExisting(t)
                    End If
                End If
            End If
        Next
        c.Loading = False
        Return c

    End Function

    ''' <summary>
    ''' Uses the Checked flag rather than the Completed date, so a checked task with no completion
    ''' date appears here but not in the ranged overload.
    ''' </summary>
    Public Function GetCompletedTasks() As TaskCollection

        Dim c As New TaskCollection
        c.Loading = True

        For Each t As Task In WSManager.Instance.ActiveWorkspace.Tasks()
            If t.Checked Then
                c.AddExisting(t)
            End If
        Next
        c.Loading = False
        Return c

    End Function

    ''' <summary>
    ''' Matches with case-sensitive String.Equals on the stored owner UID; tasks whose Owner is
    ''' Nothing are skipped.
    ''' </summary>
    Function GetTasksByOwner(ByVal ownerUID As String) As TaskCollection
        Dim c As New TaskCollection
        c.Loading = True

        For Each t As Task In WSManager.Instance.ActiveWorkspace.Tasks()
            If Not t.Owner Is Nothing AndAlso t.Owner.Equals(ownerUID) Then
                c.AddExisting(t)
            End If
        Next
        c.Loading = False
        Return c

    End Function
    ''' <summary>
    ''' Same pattern as GetTasksByOwner, applied to the Status UID.
    ''' </summary>
    Function GetTasksByStatus(ByVal statusUID As String) As TaskCollection
        Dim c As New TaskCollection
        c.Loading = True

        For Each t As Task In WSManager.Instance.ActiveWorkspace.Tasks()
            If Not t.Status Is Nothing AndAlso t.Status.Equals(statusUID) Then
                c.AddExisting(t)
            End If
        Next
        c.Loading = False
        Return c

    End Function

    ''' <summary>
    ''' Same pattern as GetTasksByOwner, applied to CategoryUID.
    ''' </summary>
    Function GetTasksByCategory(ByVal categoryUID As String) As TaskCollection
        Dim c As New TaskCollection
        c.Loading = True

        For Each t As Task In WSManager.Instance.ActiveWorkspace.Tasks()
            If Not t.CategoryUID Is Nothing AndAlso t.CategoryUID.Equals(categoryUID) Then
                c.AddExisting(t)
            End If
        Next
        c.Loading = False
        Return c

    End Function

    ''' <summary>
    ''' Returns all unchecked tasks in the active workspace.
    ''' </summary>
    Public Function GetUnCompletedTasks() As TaskCollection
        Dim c As New TaskCollection
        c.Loading = True

        For Each t As Task In WSManager.Instance.ActiveWorkspace.Tasks()
            If t.Checked = False Then
                c.AddExisting(t)
            End If
        Next
        c.Loading = False
        Return c

    End Function

    ''' <summary>
    ''' Keeps tasks whose Priority equals priorityValue exactly.
    ''' </summary>
    Public Function GetPriorityTasks(ByVal priorityValue As Integer) As TaskCollection
        Dim c As New TaskCollection
        c.Loading = True

        For Each t As Task In WSManager.Instance.ActiveWorkspace.Tasks()

            If t.Priority = priorityValue Then
                c.AddExisting(t)
            End If
        Next
        c.Loading = False
        Return c

    End Function

    ''' <summary>
    ''' Delegates to the workspace's own UnassignedTasks collection.
    ''' </summary>
    Public Function GetUnassignedTasks() As TaskCollection
        Return WSManager.Instance.ActiveWorkspace.UnassignedTasks

    End Function


    ''' <summary>
    ''' Reads every Task from the database, unlike the workspace-based filters above. On an error
    ''' the function ends without a Return and yields Nothing.
    ''' </summary>
    Public Function GetAllTasks() As TaskCollection
        Dim c As New TaskCollection
        If Closed Then
            Open(FileName)
        End If

        Try
            Dim objSet As com.db4o.ObjectSet
            objSet = db.Get(GetType(Task))
            c.Loading = True
            Do While objSet.HasNext()
                c.AddExisting(CType(objSet.Next(), Task))
            Loop
            c.Loading = False
            Return c
        Catch ex As Exception

        Finally

        End Try

    End Function

    ''' <summary>
    ''' Applies the global filter. A task passes when its priority matches the filter's priority and
    ''' its Checked state matches the filter's Completed setting. Each condition counts as met when
    ''' no filter is applied or that setting is NotSet. A passing task is returned; a failing one
    ''' reaches the end of the function and yields Nothing.
    ''' </summary>
    Private Function GetFilterTask(ByVal tsk As Task) As Task
        Dim bPriority, bCompleted As Boolean

        If FilterManager.Instance.FilterIsApplied Then
            If Not FilterManager.Instance.Filter.Priority = ePriority.NotSet Then


                If tsk.Priority = FilterManager.Instance.Filter.Priority Then
                    bPriority = True
                End If
            Else
                bPriority = True
            End If
        Else
            bPriority = True
        End If

        If FilterManager.Instance.FilterIsApplied Then
            If Not FilterManager.Instance.Filter.Completed = eCompleted.NotSet Then
                Select Case FilterManager.Instance.Filter.Completed

                    Case eCompleted.NotCompleted
                        If Not tsk.Checked Then
                            bCompleted = True
                        End If
                    Case eCompleted.Completed
                        If tsk.Checked Then
                            bCompleted = True
                        End If
                End Select
            Else
                bCompleted = True
            End If
        Else
            bCompleted = True
        End If

        If bPriority And bCompleted Then
            Return tsk
        End If
    End Function

    ''' <summary>
    ''' Returns every stored Workspace; errors reach the caller.
    ''' </summary>
    Public Function GetWorkspaces() As WorkspaceCollection
        Dim c As New WorkspaceCollection
        If Closed Then
            Open(FileName)
        End If

        Dim objSet As com.db4o.ObjectSet
        objSet = db.Get(GetType(Workspace))
        Do While objSet.HasNext()
            Dim o As Object = objSet.Next()
            If Not o Is Nothing Then
                c.Add(CType(o, Workspace))
            End If
        Loop
        Return c
    End Function


    ''' <summary>
    ''' Given a workspace UID, it queries only projects whose _WorkspaceUID equals it; given
    ''' Nothing, it reads every Project. Errors are swallowed and the projects gathered so far are
    ''' returned.
    ''' </summary>
    Public Function GetAllProjects(ByVal workSpaceUID As String) As ProjectCollection
        Dim c As New ProjectCollection

        Try
            If Closed Then
                Open(FileName)
            End If
            Dim objSet As com.db4o.ObjectSet
            If Not workSpaceUID Is Nothing Then

                Dim s_Linked As com.db4o.query.Query
                s_Linked = Me.db.Query()
                s_Linked.Constrain(GetType(Project))
                s_Linked.Descend("_WorkspaceUID").Constrain(workSpaceUID).Equal()
                objSet = s_Linked.Execute()

            Else

                objSet = db.Get(GetType(Project))
            End If

            c.Loading = True
            Do While objSet.HasNext()
                Dim o As Object = objSet.Next()
                ' SearchFolder objects that come back from the Project query are skipped, so only
                ' other projects are added.
                If Not o Is Nothing AndAlso Not TypeOf o Is SearchFolder Then
                    c.AddExisting(CType(o, Project))
                End If


            Loop

        Catch ex As Exception

        End Try
        If c Is Nothing Then
            c = New ProjectCollection
        End If
        c.Loading = False
        Return c
    End Function

    ''' <summary>
    ''' Returns the projects of every workspace.
    ''' </summary>
    Public Function GetAllProjects() As ProjectCollection
        Return GetAllProjects(Nothing)
    End Function



    ''' <summary>
    ''' Query by example: db4o returns the stored objects that match the non-default field values of
    ''' searchItem. Each result is cast to Task, so the template has to select tasks only.
    ''' </summary>
    Public Function GetTasks(ByVal searchItem As Object) As TaskCollection
        Dim c As New TaskCollection
        If Closed Then
            Open(FileName)
        End If

        Dim objSet As com.db4o.ObjectSet = db.Get(searchItem)

        c.Loading = True
        Do While objSet.HasNext()
            Dim task As Task = CType(objSet.Next, Task)
            If Not task Is Nothing Then
                c.Add(task)
            End If
        Loop
        c.Loading = False
        Return c
    End Function


    ''' <summary>
    ''' Synchronises the open container with the file at filePath. When CheckDatabaseVersion is
    ''' True, a DatabaseSettings in that file with a lower Version than the current settings stops
    ''' the run with a warning and returns False, because that file must be upgraded first. The
    ''' second container is closed on every path, and errors are rethrown.
    ''' </summary>
    Public Function ReplicateSynchronizeBoth(ByVal filePath As String, ByVal sync As eSyncType, Optional ByVal CheckDatabaseVersion As Boolean = True) As Boolean
        Try
            Dim objectContainer2 As com.db4o.ObjectContainer = com.db4o.Db4o.OpenFile(filePath)
            If CheckDatabaseVersion Then
                Try
                    Dim objSet2 As com.db4o.ObjectSet
                    objSet2 = objectContainer2.Get(GetType(DatabaseSettings))
                    Do While objSet2.HasNext()
                        Dim dbSettings As DatabaseSettings = CType(objSet2.Next, DatabaseSettings)
                        If dbSettings.Version < GlobalVariables.DBSettings.Version Then
                            Helper.ShowMessageBox("Please open the remote database in TaskPilot first so that TaskPilot can update the database to the current version. After that you can then synchronize.", "Database file version mismatch", MessageBoxIcon.Warning, MessageBoxButtons.OK, False, False, False, Nothing, False, False)
                            objectContainer2.Close()
                            Return False
                        End If
                    Loop
                Catch ex As Exception
                    objectContainer2.Close()
                    Throw
                End Try
            End If

            Try
                ' db becomes peer1 and the other file becomes peer2 in Replicate, so
                ' CurrentToRemote pushes changes from this file to the other one.
                Replicate(db, objectContainer2, sync)
            Finally
                objectContainer2.Close()
            End Try

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns True when filePath can be opened and closed as a db4o file; when opening throws it
    ''' ends without a Return, yielding False.
    ''' </summary>
    Public Function OpenTest(ByVal filePath As String) As Boolean
        Try
            Configure()
            Dim objectContainer As com.db4o.ObjectContainer = com.db4o.Db4o.OpenFile(filePath)
            objectContainer.Close()

            Return True
        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Closes any open container first, which may shrink it, then reopens with the global
    ''' configuration. Closed and FileName change only after OpenFile succeeds. If it throws, the
    ''' exception propagates and Closed keeps the value Close left.
    ''' </summary>
    Public Function Open(ByVal filePath As String) As String Implements ITaskPilotData.Open
        Try
            Close()

            Configure()
            db = com.db4o.Db4o.OpenFile(filePath)
            Closed = False
            GlobalVariables.LastDatabaseSaved = DateTime.Now
            FileName = filePath
            Return filePath
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Works like Open but first deletes any existing file at filePath, so the container starts
    ''' empty; exceptions are not caught.
    ''' </summary>
    Public Function OpenNew(ByVal filePath As String) As String
        Close()

        Configure()
        If System.IO.File.Exists(filePath) Then
            System.IO.File.Delete(filePath)
        End If
        db = com.db4o.Db4o.OpenFile(filePath)
        Closed = False
        GlobalVariables.LastDatabaseSaved = DateTime.Now
        FileName = filePath
        Return filePath

    End Function


    ''' <summary>
    ''' Does nothing unless a container is open. When shrinking is enabled, the closed file is
    ''' rewritten with db4o's Defragment tool, and the .bak file is removed both before and after.
    ''' Shrink errors are published, and the message is hidden in Finally. A j4o runtime error from
    ''' closing is ignored; any other exception is rethrown.
    ''' </summary>
    Public Sub Close() Implements ITaskPilotData.Close
        If Not db Is Nothing AndAlso Not Closed Then
            Try
                GlobalVariables.DB_Backup_Trigger = False
                Closed = True
                db.Close()
                GlobalVariables.LastDatabaseSaved = Nothing

                If Options.DATABASE_SHRINK_ON_CLOSE AndAlso Not GlobalVariables.DB_DISABLE_SHRINKING Then
                    Try
                        Helper.ShowMessage("Shrinking database...please wait", CType(128, MessageBoxIcon), True)
                        If IO.File.Exists(FileName & ".bak") Then
                            Try
                                IO.File.Delete(FileName & ".bak")
                            Catch ex As Exception

                            End Try

                        End If

                        ' Runs only after db.Close, because the tool works on the file itself
                        ' rather than through the open container.
                        Dim defrag As New com.db4o.tools.Defragment
                        defrag.Main(New String() {FileName, "false"})
                        defrag = Nothing
                        If IO.File.Exists(FileName & ".bak") Then
                            Try
                                IO.File.Delete(FileName & ".bak")
                            Catch ex As Exception

                            End Try

                        End If
                    Catch ex As Exception
                        Dim s As String = "DB4:Close" & vbCrLf & vbCrLf
                        s &= ex.ToString
                        Exceptions.Instance.PublishError(New System.Exception(s))
                    Finally
                        Helper.HideMessage()
                    End Try
                End If

            Catch ex As j4o.lang.RuntimeException
                Dim s As String = "DB4:Close" & vbCrLf & vbCrLf
                s &= ex.ToString
            Catch ex As Exception
                Throw

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Stores the settings object and commits at once. When the container is closed, nothing is
    ''' written and no error is raised.
    ''' </summary>
    Public Sub SaveSettings(ByVal item As Object) Implements ITaskPilotData.SaveSettings
        ' Save Database Settings
        If Not Closed Then
            Try
                db.Set(item)
                db.Commit()
            Catch ex As j4o.lang.RuntimeException
            Catch ex As Exception

            End Try
        End If
    End Sub

    Public Property FileName() As String Implements ITaskPilotData.FileName
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            _FileName = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts a db4o replication session from peer1 to peer2, with Handler resolving conflicts. It
    ''' feeds the session the changed objects that ObjectsToReplicate selects from one or both
    ''' peers, depending on sync, and commits once at the end. In Full mode peer1's objects go
    ''' first.
    ''' </summary>
    Public Sub Replicate(ByVal peer1 As com.db4o.ObjectContainer, ByVal peer2 As com.db4o.ObjectContainer, ByVal sync As eSyncType)

        Dim replication As com.db4o.replication.ReplicationProcess = peer1.Ext().ReplicationBegin(peer2, New DB4.Handler)

        Dim objSet As com.db4o.ObjectSet
        Select Case sync
            Case eSyncType.CurrentToRemote
                objSet = ObjectsToReplicate(replication, peer1)

                Do While objSet.HasNext
                    replication.Replicate(objSet.Next)
                Loop
            Case eSyncType.RemoteToCurrent
                objSet = ObjectsToReplicate(replication, peer2)

                Do While objSet.HasNext
                    replication.Replicate(objSet.Next)
                Loop
            Case eSyncType.Full
                objSet = ObjectsToReplicate(replication, peer1)

                Do While objSet.HasNext
                    replication.Replicate(objSet.Next)
                Loop
                objSet = ObjectsToReplicate(replication, peer2)

                Do While objSet.HasNext
                    replication.Replicate(objSet.Next)
                Loop
        End Select
        replication.Commit()

    End Sub

    ''' <summary>
    ''' Builds one query that matches Task, Project, Document, SearchFolder, Category or LinkItem
    ''' objects by OR-ing class constraints. Objects of other classes, such as settings and column
    ''' preferences, are never replicated.
    ''' </summary>
    Public Function ObjectsToReplicate(ByVal replication As com.db4o.replication.ReplicationProcess, ByVal peer1 As com.db4o.ObjectContainer) As com.db4o.ObjectSet
        ' we select unreplicated Item objects from the passed database
        Dim q As com.db4o.query.Query = peer1.Query()
        q.Constrain(GetType(Task)).Or(q.Constrain(GetType(Project)).Or(q.Constrain(GetType(Document)).Or(q.Constrain(GetType(SearchFolder)).Or(q.Constrain(GetType(Category)).Or(q.Constrain(GetType(TPLinks.LinkItem)))))))

        ' replication filters out objects that were not modifed since their
        ' last successful replication
        replication.WhereModified(q)
        Dim result As com.db4o.ObjectSet = q.Execute()
        Return result
    End Function
    Public Property Closed() As Boolean Implements ITaskPilotData.Closed
        Get
            Return _Closed
        End Get
        Set(ByVal Value As Boolean)
            _Closed = Value
        End Set
    End Property

    ''' <summary>
    ''' Deletes and commits at once; Configure's cascades apply to tasks and projects. On a closed
    ''' container this is a silent no-op.
    ''' </summary>
    Public Sub Delete(ByVal item As Object) Implements ITaskPilotData.Delete
        If Closed Then Exit Sub
        db.Delete(item)
        db.Commit()
        GlobalVariables.DB_Backup_Trigger = True

    End Sub

    ''' <summary>
    ''' Returns every stored object of itemType as an array with that element type. With no file
    ''' name ever set, it returns an empty array instead of opening.
    ''' </summary>
    Public Function GetItems(ByVal itemType As System.Type) As Object() Implements QUAVELOR.TaskPilotPlugin.ITaskPilotData.GetItems
        Dim c As New ArrayList

        If Closed Then
            If FileName Is Nothing Then Return c.ToArray(itemType)
            Open(FileName)
        End If

        Dim objSet As com.db4o.ObjectSet = db.Get(itemType)
        Do While objSet.HasNext()
            c.Add(objSet.Next())
        Loop

        Return c.ToArray(itemType)

    End Function

    ''' <summary>
    ''' Adds at most one constraint from filter, naming the stored field by PrivateMemberName.
    ''' GreaterThanOrEqualTo chains Greater().Equal(), so value 3 matches 3 and 4 but not 2;
    ''' NotEqualTo uses Not(). A Nothing filter returns all objects of the type.
    ''' </summary>
    Public Function GetItems(ByVal itemType As System.Type, ByVal filter As FilterItem) As Object() Implements QUAVELOR.TaskPilotPlugin.ITaskPilotData.GetItems
        Dim c As New ArrayList

        If Closed Then
            If FileName Is Nothing Then Return c.ToArray(itemType)
            Open(FileName)
        End If

        Dim s_Linked As com.db4o.query.Query
        s_Linked = db.Query()
        s_Linked.Constrain(itemType)

        If Not filter Is Nothing Then
            Select Case filter.FilterType
                Case eFilterConstrainType.EqualTo
                    s_Linked.Descend(filter.PrivateMemberName).Constrain(filter.Value).Equal()
                Case eFilterConstrainType.GreaterThan
                    s_Linked.Descend(filter.PrivateMemberName).Constrain(filter.Value).Greater()
                Case eFilterConstrainType.GreaterThanOrEqualTo
                    s_Linked.Descend(filter.PrivateMemberName).Constrain(filter.Value).Greater().Equal()
                Case eFilterConstrainType.IsLike
                    s_Linked.Descend(filter.PrivateMemberName).Constrain(filter.Value).[Like]()
                Case eFilterConstrainType.LessThan
                    s_Linked.Descend(filter.PrivateMemberName).Constrain(filter.Value).Smaller()
                Case eFilterConstrainType.LessThanOrEqualTo
                    s_Linked.Descend(filter.PrivateMemberName).Constrain(filter.Value).Smaller().Equal()
                Case eFilterConstrainType.NotEqualTo
                    s_Linked.Descend(filter.PrivateMemberName).Constrain(filter.Value).Not()

            End Select
        End If


        Dim objSet As com.db4o.ObjectSet = s_Linked.Execute()
        Do While objSet.HasNext()
            c.Add(objSet.Next())
        Loop

        Return c.ToArray(itemType)

    End Function

    ''' <summary>
    ''' Each filter adds a constraint on its field, joined with AND to the query's existing
    ''' constraints, so an object must satisfy every filter. Example: filters Priority &gt; 1 and
    ''' Priority &lt;= 3 keep the values 2 and 3.
    ''' </summary>
    Public Function GetItems(ByVal itemType As System.Type, ByVal filters As FilterItemCollection) As Object() Implements QUAVELOR.TaskPilotPlugin.ITaskPilotData.GetItems
        Dim c As New ArrayList

        If Closed Then
            If FileName Is Nothing Then Return c.ToArray(itemType)
            Open(FileName)
        End If

        Dim s_Linked As com.db4o.query.Query
        s_Linked = db.Query()
        s_Linked.Constrain(itemType)
        Dim tmpCons As com.db4o.query.Constraint
        If Not filters Is Nothing Then
            For Each filterItem As FilterItem In filters
                Select Case filterItem.FilterType
                    Case eFilterConstrainType.EqualTo
                        tmpCons = s_Linked.Descend(filterItem.PrivateMemberName).Constrain(filterItem.Value)
                    Case eFilterConstrainType.GreaterThan
                        tmpCons = s_Linked.Descend(filterItem.PrivateMemberName).Constrain(filterItem.Value).Greater()
                    Case eFilterConstrainType.GreaterThanOrEqualTo
                        tmpCons = s_Linked.Descend(filterItem.PrivateMemberName).Constrain(filterItem.Value).Greater().Equal()
                    Case eFilterConstrainType.IsLike
                        tmpCons = s_Linked.Descend(filterItem.PrivateMemberName).Constrain(filterItem.Value).[Like]()
                    Case eFilterConstrainType.LessThan
                        tmpCons = s_Linked.Descend(filterItem.PrivateMemberName).Constrain(filterItem.Value).Smaller()
                    Case eFilterConstrainType.LessThanOrEqualTo
                        tmpCons = s_Linked.Descend(filterItem.PrivateMemberName).Constrain(filterItem.Value).Smaller().Equal()
                    Case eFilterConstrainType.NotEqualTo
                        tmpCons = s_Linked.Descend(filterItem.PrivateMemberName).Constrain(filterItem.Value).Not()
                End Select
                s_Linked.Constraints.[And](tmpCons)
            Next
        End If


        Dim objSet As com.db4o.ObjectSet = s_Linked.Execute()
        Do While objSet.HasNext()
            c.Add(objSet.Next())
        Loop

        Return c.ToArray(itemType)

    End Function

    ''' <summary>
    ''' Commits work stored with Save(item, False); ignored when the container is closed.
    ''' </summary>
    Public Sub CommitUpdates() Implements ITaskPilotData.CommitUpdates
        If Closed Then Exit Sub
        db.Commit()
    End Sub

    ''' <summary>
    ''' SpecialProject objects are never stored. Any other item is stored with its whole graph,
    ''' given Configure's update depth, and committed when commit is True. The backup trigger is set
    ''' either way, but nothing happens while the container is closed.
    ''' </summary>
    Public Sub Save(ByVal item As Object, ByVal commit As Boolean) Implements ITaskPilotData.Save
        If TypeOf item Is SpecialProject Then
            Exit Sub
        End If
        If Not Closed AndAlso Not db Is Nothing Then
            db.Set(item)
            If commit Then db.Commit()
            GlobalVariables.DB_Backup_Trigger = True
        End If
    End Sub
    ''' <summary>
    ''' Stores and commits in one step.
    ''' </summary>
    Public Sub Save(ByVal item As Object) Implements ITaskPilotData.Save
        Save(item, True)

    End Sub

    ''' <summary>
    ''' Conflict handler passed to ReplicationBegin. When an object has changed in both peers, it
    ''' keeps the first of the two versions it is given.
    ''' </summary>
    Private Class Handler
        Implements com.db4o.replication.ReplicationConflictHandler
        Public Function ResolveConflict(ByVal replicationProcess As com.db4o.replication.ReplicationProcess, ByVal a As Object, ByVal b As Object) As Object Implements com.db4o.replication.ReplicationConflictHandler.ResolveConflict
            ' choose ObjectA in this case
            Return a
        End Function
    End Class
#End Region

End Class
