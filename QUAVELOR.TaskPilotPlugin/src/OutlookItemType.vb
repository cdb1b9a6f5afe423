''' <summary>
''' Outlook item kinds, numbered from 0 for mail to 5 for notes.
''' </summary>
Public Enum OutlookItemType As Integer
    MailItem = 0
    AppointmentItem = 1
    ContactItem = 2
    TaskItem = 3
    JournalItem = 4
    NoteItem = 5
End Enum
