''' <summary>
''' The host as plug-ins see it: inherits data and settings access, and adds the main form, look and
''' feel, and change events.
''' </summary>
Public Interface IMainApplication
    Inherits ITaskPilotData, ITaskPilotPersistance

    Event LookAndFeelHasChanged(ByVal lookAndFeel As TaskLookAndFeel)
    Event CategoriesUpdated()

    Sub EditCategories()

    Property Loaded() As Boolean

    ReadOnly Property MainUI() As System.Windows.Forms.Form

    ReadOnly Property CurrentLookAndFeel() As TaskLookAndFeel
    ReadOnly Property BarAndToolbarController() As Object
End Interface
