#Region "Outlook Public Enums"
''' <summary>
''' The status written to an exported Outlook task (OutlookManager.ExportToOutlook). The values
''' follow the numbering of Outlook's own task status, so the item's Status field reads the same
''' in Outlook.
''' </summary>
Public Enum eOutlookTaskStatus
    olTaskNotStarted = 0
    olTaskInProgress = 1
    olTaskComplete = 2
    olTaskWaiting = 3
    olTaskDeferred = 4
End Enum
#End Region
