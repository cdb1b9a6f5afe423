''' <summary>
''' The options the program reads often, held in shared fields. ApplicationOptions and
''' BackupRestore write the settings store and these fields together; Load fills them again from
''' the store, under the keys those dialogs write, so the options survive a restart.
''' </summary>
Public Class Options

    Public Shared SHOW_REMINDERS As Boolean = True
    Public Shared SHOW_FOLDER_TASK_COUNT As Boolean = True
    Public Shared SHOW_FOLDER_TASK_COUNT_COLOR As Color = Color.Blue
    Public Shared SHOW_UNCOMPLETED_TASK_COUNT As Boolean = True
    Public Shared SHOW_ALL_CHILD_TASKS As Boolean
    Public Shared SHOW_FOLDER_TASK_PARENTHESIS As Boolean = True
    Public Shared SHOW_FOLDER_TASK_SHOW_PERCENTAGE_COMPLETE As Boolean
    Public Shared SHOW_FOLDER_TASK_HIDE_EMPTY_FOLDERS As Boolean
    Public Shared DATABASE_SHRINK_ON_CLOSE As Boolean
    Public Shared CHECK_PARENT_TASK_WHEN_ALL_CHILDREN_TASKS_ARE_COMPLETED As Boolean
    Public Shared CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED As Boolean
    Public Shared DB_BACKUP_ENABLED As Boolean = True
    Public Shared DB_BACKUP_FOLDER_PATH As String = ""
    Public Shared DB_BACKUP_COUNT As Integer = 1
    ''' <summary>Minutes between two backups.</summary>
    Public Shared DB_BACKUP_INTERVAL As Integer = 30

    ''' <summary>
    ''' Reads every option from the settings store; a key never written keeps the default above.
    ''' </summary>
    Public Shared Sub Load()
        With [Global].applicationSettings
            SHOW_REMINDERS = CBool(.DefaultItem("PROCESS_REMINDERS", SHOW_REMINDERS))
            SHOW_FOLDER_TASK_COUNT = CBool(.DefaultItem("SHOW_FOLDER_TASK_COUNT", SHOW_FOLDER_TASK_COUNT))
            SHOW_FOLDER_TASK_COUNT_COLOR = CType(.DefaultItem("SHOW_FOLDER_TASK_COUNT_COLOR", SHOW_FOLDER_TASK_COUNT_COLOR), Color)
            SHOW_UNCOMPLETED_TASK_COUNT = CBool(.DefaultItem("SHOW_UNCOMPLETED_TASK_COUNT_ON_FOLDER", SHOW_UNCOMPLETED_TASK_COUNT))
            SHOW_ALL_CHILD_TASKS = CBool(.DefaultItem("SHOW_ALL_CHILD_TASKS", SHOW_ALL_CHILD_TASKS))
            SHOW_FOLDER_TASK_PARENTHESIS = CBool(.DefaultItem("SHOW_FOLDER_TASK_PARENTHESIS", SHOW_FOLDER_TASK_PARENTHESIS))
            SHOW_FOLDER_TASK_SHOW_PERCENTAGE_COMPLETE = CBool(.DefaultItem("SHOW_FOLDER_TASK_SHOW_PERCENTAGE_COMPLETE", SHOW_FOLDER_TASK_SHOW_PERCENTAGE_COMPLETE))
            SHOW_FOLDER_TASK_HIDE_EMPTY_FOLDERS = CBool(.DefaultItem("SHOW_FOLDER_TASK_HIDE_EMPTY_FOLDERS", SHOW_FOLDER_TASK_HIDE_EMPTY_FOLDERS))
            DATABASE_SHRINK_ON_CLOSE = CBool(.DefaultItem("DATABASE_SHRINK_ON_CLOSE", DATABASE_SHRINK_ON_CLOSE))
            CHECK_PARENT_TASK_WHEN_ALL_CHILDREN_TASKS_ARE_COMPLETED = CBool(.DefaultItem("CHECK_PARENT_TASK_WHEN_ALL_CHILDREN_TASKS_ARE_COMPLETED", CHECK_PARENT_TASK_WHEN_ALL_CHILDREN_TASKS_ARE_COMPLETED))
            CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED = CBool(.DefaultItem("CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED", CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED))
            DB_BACKUP_ENABLED = CBool(.DefaultItem("DB_BACKUP_ENABLED", DB_BACKUP_ENABLED))
            DB_BACKUP_FOLDER_PATH = CStr(.DefaultItem("DB_BACKUP_FOLDER_PATH", DB_BACKUP_FOLDER_PATH))
            DB_BACKUP_COUNT = CInt(.DefaultItem("DB_BACKUP_COUNT", DB_BACKUP_COUNT))
            DB_BACKUP_INTERVAL = CInt(.DefaultItem("DB_BACKUP_INTERVAL", DB_BACKUP_INTERVAL))
        End With
    End Sub

End Class
