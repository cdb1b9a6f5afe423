''' <summary>
''' Explorer that raises bar, dock and selection events, and takes remote selections and the current
''' project's UID.
''' </summary>
Public Interface ITaskExplorer

    Event BarLoaded(ByVal bar As Object)
    Event ExplorerSelected(ByVal sender As System.Windows.Forms.Control)
    Event DockLoaded(ByVal dock As Object)

    Sub RemoteItemSelected(ByVal sender As System.Windows.Forms.Control)
    Sub SetCurrentProject(ByVal projectUID As String)
End Interface
