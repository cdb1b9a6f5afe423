''' <summary>
''' Undefined is -1 and differs from None, which is 0 and is therefore the value of any unset field
''' of this type.
''' </summary>
Public Enum eSpecialFolderType
    Undefined = -1

    None = 0
    'All
    AllTasks = 1
    'Child folder that is used as a container for child folders with the parent item
    NonFocusParent = 2
    Unassigned = 3
    Root = 4

    'DueDate

    DueDate_PastDue = 5
    DueDate_Today = 6
    DueDate_ThisWeek = 7
    DueDate_ThisMonth = 8

    ' --- Filter Folders for Master Task Items ---
    Completed = 9
    DateRange_DueDate = 10
    DateRange_Completed = 11
    DateRange_Created = 12
    Priority_Low = 13
    Priority_Normal = 14
    Priority_High = 15
    Priority_Urgent = 16
    Search = 17
    PluginFolder = 18
    UnCompleted = 19

    'Notes
    Notes = 20
    'Categories
    Category = 21
    'Owners
    Owner = 22
    'Status
    Status = 23
    'Deleted
    Deleted = 24

    'Attachments not assigned to a folder
    Unassigned_Projects = 25

End Enum
