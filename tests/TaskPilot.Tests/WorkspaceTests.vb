''' <summary>
''' The workspace of an open database, as WSManager loads it through DB4: the subtasks of a task
''' (GetChildTasks), all tasks, and the completion rules of TaskManager that walk the subtasks
''' and parents. The database is a file made in the test.
''' </summary>
<TestFixture()> _
Public Class WorkspaceTests

    Private _DatabasePath As String
    Private _Folder As Project
    Private _Parent, _ChildA, _ChildB, _Grandchild, _Other, _MasterParent, _MasterChild As Task
    Private _CheckChildren, _CheckParent As Boolean

    ''' <summary>
    ''' A folder holding "Parent" with the subtasks "Child A" (with "Grandchild") and "Child B",
    ''' and "Other"; the Master List holding "Master parent" and its subtask.
    ''' </summary>
    <SetUp()> _
    Public Sub MakeDatabase()
        _CheckChildren = Options.CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED
        _CheckParent = Options.CHECK_PARENT_TASK_WHEN_ALL_CHILDREN_TASKS_ARE_COMPLETED

        ' The folder is named before the file opens: a folder tells the workspace of its change,
        ' which would load the new file's workspace before anything is stored in it.
        _Folder = New Project
        _Folder.Name = "Garden"

        _DatabasePath = IO.Path.Combine(IO.Path.GetTempPath(), "WorkspaceTests-" & Guid.NewGuid().ToString("N") & ".tpt")
        DB4.Instance.OpenNew(_DatabasePath)
        DB4.Instance.Save(_Folder)

        _Parent = StoredTask("Parent", _Folder.UID, Nothing)
        _ChildA = StoredTask("Child A", _Folder.UID, _Parent)
        _Grandchild = StoredTask("Grandchild", _Folder.UID, _ChildA)
        _ChildB = StoredTask("Child B", _Folder.UID, _Parent)
        _Other = StoredTask("Other", _Folder.UID, Nothing)
        _MasterParent = StoredTask("Master parent", Nothing, Nothing)
        _MasterChild = StoredTask("Master child", Nothing, _MasterParent)
    End Sub

    <TearDown()> _
    Public Sub RemoveDatabase()
        Options.CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED = _CheckChildren
        Options.CHECK_PARENT_TASK_WHEN_ALL_CHILDREN_TASKS_ARE_COMPLETED = _CheckParent
        DB4.Instance.Close()
        Try
            If IO.File.Exists(_DatabasePath) Then IO.File.Delete(_DatabasePath)
        Catch ex As IO.IOException
        End Try
    End Sub

    ''' <summary>
    ''' Filled as a loaded task, so nothing reaches a list before the workspace is read.
    ''' </summary>
    Private Function StoredTask(ByVal name As String, ByVal folderUID As String, ByVal parent As Task) As Task
        Dim t As New Task
        t.LoadingExisting = True
        t.Name = name
        t.FolderUID = folderUID
        If parent IsNot Nothing Then t.ParentUID = parent.UID
        t.LoadingExisting = False
        DB4.Instance.Save(t)
        Return t
    End Function

    Private Function Names(ByVal tasks As TaskCollection) As String
        Dim list As New ArrayList
        For Each t As Task In tasks
            list.Add(t.Name)
        Next
        Return String.Join(", ", CType(list.ToArray(GetType(String)), String()))
    End Function

    <Test()> _
    Public Sub ChildTasksOfAFolderTask()
        Dim ws As Workspace = WSManager.Instance.ActiveWorkspace
        Assert.IsNotNull(ws)
        Assert.IsNotNull(ws.Projects.GetProject(_Folder.UID))

        Assert.AreEqual("Child A, Child B", Names(ws.GetChildTasks(_Parent, False)))
        Assert.AreEqual("Child A, Grandchild, Child B", Names(ws.GetChildTasks(_Parent, True)))
        Assert.AreEqual(0, ws.GetChildTasks(_Other, True).Count)
    End Sub

    <Test()> _
    Public Sub ChildTasksOfAMasterListTask()
        Dim ws As Workspace = WSManager.Instance.ActiveWorkspace
        Assert.AreEqual("Master child", Names(ws.GetChildTasks(_MasterParent, False)))
        Assert.AreEqual(2, ws.UnassignedTasks.Count)
        Assert.AreEqual(7, ws.Tasks().Count)
    End Sub

    <Test()> _
    Public Sub CheckingAParentCompletesItsSubtasks()
        Options.CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED = True
        Options.CHECK_PARENT_TASK_WHEN_ALL_CHILDREN_TASKS_ARE_COMPLETED = False

        _Parent.Checked = True

        For Each t As Task In New Task() {_Parent, _ChildA, _Grandchild, _ChildB}
            Assert.IsTrue(t.Checked, t.Name)
            Assert.AreEqual(100, t.Percent, t.Name)
            Assert.AreNotEqual(Date.MinValue, t.Completed, t.Name)
        Next
        Assert.IsFalse(_Other.Checked)
    End Sub

    <Test()> _
    Public Sub UncheckingASubtaskReopensItsParentsOnly()
        Options.CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED = True
        Options.CHECK_PARENT_TASK_WHEN_ALL_CHILDREN_TASKS_ARE_COMPLETED = True
        _Parent.Checked = True

        _Grandchild.Checked = False

        Assert.IsFalse(_ChildA.Checked)
        Assert.IsFalse(_Parent.Checked)
        ' Reopening went up only, not down again to the other subtask.
        Assert.IsTrue(_ChildB.Checked)
        Assert.AreEqual(Date.MinValue, _Grandchild.Completed)
    End Sub

    <Test()> _
    Public Sub CheckingTheLastOpenSubtaskCompletesTheParent()
        Options.CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED = False
        Options.CHECK_PARENT_TASK_WHEN_ALL_CHILDREN_TASKS_ARE_COMPLETED = True

        _ChildB.Checked = True
        Assert.IsFalse(_Parent.Checked)

        ' The grandchild is Child A's only subtask, and Child B is done already.
        _Grandchild.Checked = True

        Assert.IsTrue(_ChildA.Checked)
        Assert.IsTrue(_Parent.Checked)
    End Sub

End Class
