'this class is for special folders
'that will not need to save to db
Public Class SpecialProject
    Inherits Project
    Implements IFolder
    ''' <summary>
    ''' Every instance has saving turned off at construction.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._AllowSaving = False
    End Sub

    ''' <summary>
    ''' A special folder of the given type with a fixed ID, for the system folders: the UID of the
    ''' category, owner or status it lists, or the ID of a plug-in's tree item. The ID is set on
    ''' the field, since the UID property would mark the folder changed and notify the folder list.
    ''' </summary>
    Public Sub New(ByVal id As String, ByVal title As String, ByVal folderType As QUAVELOR.TaskPilotPlugin.eSpecialFolderType)
        Me.New()
        If Not id Is Nothing Then Me._UID = id
        Me.Name = title
        Me.SpecialFoldterType = folderType
    End Sub

    ''' <summary>
    ''' A special folder has no tasks of its own (Tasks is Nothing), so it brings the list it
    ''' stands for: the tasks of the category, owner or status whose UID is its ID. A plug-in's
    ''' folder or a group of folders lists no tasks. The views of all tasks, due dates, priorities
    ''' and searches are queried by the task list itself.
    ''' </summary>
    Public Shadows ReadOnly Property ChildTasks() As TaskCollection Implements IFolder.ChildTasks
        Get
            Select Case Me.SpecialFoldterType
                Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Category
                    Return DB4.Instance.GetTasksByCategory(Me.UID)
                Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Owner
                    Return DB4.Instance.GetTasksByOwner(Me.UID)
                Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Status
                    Return DB4.Instance.GetTasksByStatus(Me.UID)
            End Select

            Return New TaskCollection
        End Get
    End Property
End Class
