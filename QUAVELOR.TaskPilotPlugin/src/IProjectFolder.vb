''' <summary>
''' Folder with a read-only ID and title, a settable kind and an IsNew flag.
''' </summary>
Public Interface IProjectFolder

    Property SpecialFoldterType() As eSpecialFolderType

    ReadOnly Property ID() As String
    ReadOnly Property Title() As String
    Property IsNew() As Boolean
End Interface
