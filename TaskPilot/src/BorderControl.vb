''' <summary>
''' The header strip of the dialogs, with its caption, image, close and collapse buttons, border
''' and body fill, and the press on it that moves the form. It is the journal plug-in's caption
''' control under the name the dialogs' designers use: properties, the CloseButtonClicked event and
''' the enumerations they are set with (TaskPilot.BorderControlBorderStyle, TaskPilot.RoundCorners,
''' TaskPilot.BackGroundImageStyle ...) all come from TPJournal.FormCaption.
''' </summary>
Public Class BorderControl
    Inherits TPJournal.FormCaption

End Class
