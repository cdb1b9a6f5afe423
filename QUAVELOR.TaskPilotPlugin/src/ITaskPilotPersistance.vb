''' <summary>
''' Settings keyed by plug-in and string key, with a lookup that takes a default, and SaveSettings.
''' </summary>
Public Interface ITaskPilotPersistance
    Sub SaveSettings()
    Default Property GetItem(ByVal plugin As ITaskPilotPlugin, ByVal key As String) As Object
    Function GetDefaultItem(ByVal plugin As ITaskPilotPlugin, ByVal settingKey As String, ByVal defaultValue As Object) As Object
End Interface
