''' <summary>
''' Holds program-wide state as public module fields, including the main form, the database location
''' and settings, the manager singletons, plugins, reminders, licensing objects, backup counters and
''' the task detail tab references. Any code can read or assign these fields directly, with no
''' locking. Fields without an initialiser stay Nothing, False or zero until other code sets them.
''' </summary>
Module GlobalVariables
    'Main UI form that defines ListView and Explorer
    Public MainUI As MainForm
    Public DBSettings As DatabaseSettings
    Public DBPath As String
    Public DBName As String
    Public Const UNASSIGNED_KEY As String = "2C2FDB4D-CBB6-4cda-A048-A7CCC9102988"
    ''' <summary>
    ''' The three managers are fetched from their Instance members when the module is first used, so
    ''' every caller shares the same objects.
    ''' </summary>
    Public TaskMGR As TaskManager = TaskManager.Instance
    Public ProjectMGR As ProjectManager = ProjectManager.Instance
    Public DataMGR As DataManager = DataManager.Instance
    Public TasksUpdated As Boolean
    'Contains the collection of plugins that are loaded at runtime
    Public Plugins As New ArrayList
    'Ensure only 1 database path is supported
    Public CommandLineDatabase As String

    Public Const SYSTEM_FOLDER_SEARCH As String = "SEARCH_PARENT"
    Public Const SYSTEM_FOLDER_NOTES As String = "TASKPILOT_NOTES"
    Public Const SYSTEM_FOLDER_DELETED As String = "TASKPILOT_DELETED"

    'Explorer Reference
    Public ApplicationKey As String
    Public ClipboardItem As IClipboardItem
    Public Delegate Sub SystemMessageDelegate(ByVal msg As SystemMessage)

    Public SplashInfo As String
    'Reminder Alerts
    Public ReminderItems As New ArrayList
    Public TaskExplorers As TaskExplorerCollection
    Public CurrentExplorerControl As Control
    Public Applicense As EncryptedLicense
    Public AppModel As eAppModelType
    Public evalMon As EvaluationMonitor
    Public Const MAX_DAYS As Integer = 31

    Public CancelReminderPopup As Boolean

    Public DB_Backup_Counter As Long
    Public DB_Backup_Trigger As Boolean
    Public DB_CurrentBackupMinute As Integer
    Public DB_DISABLE_SHRINKING As Boolean
    Public PreviousVersion As Decimal
    Public DateCalendarValues As New DateCalendarTask
    ''' <summary>
    ''' Starts at DateTime.MinValue, so until a save time is assigned it compares as earlier than
    ''' any real date.
    ''' </summary>
    Public LastDatabaseSaved As DateTime = DateTime.MinValue
    Public IsLicensed As Boolean = True
    Public SignIntoSMSasRegisteredUse As Boolean


    Public TASK_TAB_Attachments As DevExpress.XtraTab.XtraTabPage
    Public TASK_TAB_Notes As DevExpress.XtraTab.XtraTabPage
    Public TASK_TAB_Description As DevExpress.XtraTab.XtraTabPage
    Public TASK_TAB_Links As DevExpress.XtraTab.XtraTabPage
    Public TASK_DETAIL_TAB_CONTAINER As DevExpress.XtraTab.XtraTabControl
    Public FocusedControl As Control

End Module
