Public Interface ITaskPilotItem
    ''' <summary>
    ''' A String, like the ID of IProjectFolder and ITreeItem.
    ''' </summary>
    Property FolderUID() As String
End Interface
