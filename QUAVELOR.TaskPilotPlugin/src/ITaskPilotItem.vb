''' <summary>
''' Item with a UID, a folder, new and expanded flags, and an integer BackColorValue beside a
''' read-only Color.
''' </summary>
Public Interface ITaskPilotItem
    Property FolderUID() As String
    Property IsNew() As Boolean
    ReadOnly Property ItemType() As System.Type
    Property UID() As String
    Property BackColorValue() As Integer
    ReadOnly Property BackColor() As System.Drawing.Color
    Property Expanded() As Boolean
End Interface
