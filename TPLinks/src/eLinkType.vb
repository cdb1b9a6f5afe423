''' <summary>
''' Kinds of link, numbered 0 to 10, with None as -1 for no kind.
''' </summary>
Public Enum eLinkType
    None = -1
    Internet = 0
    File = 1
    Task = 2
    Attachment = 3
    Document = 4
    OutlookTask = 5
    OutlookMessage = 6
    OutlookContact = 7
    OutlookJournal = 8
    OutlookAppointment = 9
    Folder = 10
End Enum
