''' <summary>
''' Link record with an integer kind, text, its own UID, ParentUID and ExternalID.
''' </summary>
Public Interface ILink
    Property LinkType() As Integer
    Property Description() As String
    Property Name() As String
    Property ParentUID() As String
    Property UID() As String
    Property ExternalID() As String
End Interface
