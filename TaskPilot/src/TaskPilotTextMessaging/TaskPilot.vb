' Declares the shared enumerations, interfaces and one module-level flag that the rest of the
' program codes against; no line here runs any logic. The two text-messaging enums carry an XML
' type namespace so that XML serialization emits them in that namespace. The data interfaces fit
' together around IDBitem: IDataManager fills and saves IDBitem objects, IImage extends IDBitem,
' and IClipboardItem holds an IDBitem root. IFolder builds on the plugin assembly's project-folder
' interface. Most enums number their members implicitly, so reordering members changes the
' integers they convert to.
Imports System.Xml.Serialization

Namespace TaskPilotTextMessaging

#Region "SMS Text Messaging with Router"

    ''' <summary>
    ''' XmlSerializer writes enum values by member name, so renaming a member here changes the text
    ''' that is serialized and read back.
    ''' </summary>
    <XmlTypeAttribute(Namespace:="http://www.taskservice.example/TaskPilotWS/TextMessaging")> _
    Public Enum SMSSendTextMessageResults
        ''' <summary>
        ''' As the first member it has value 0, which is what an unassigned variable of this type
        ''' holds.
        ''' </summary>
        NoActionPerformed
        MessageSentAsUnregisteredUser
        MessageSentAsRegisteredUser
        TrialAccountHasExpired
        UnknownError
        RemainingHitsHaveReachedZero
        RegisteredAccountNeedsPassword
    End Enum

    <XmlTypeAttribute(Namespace:="http://www.taskservice.example/TaskPilotWS/TextMessaging")> _
    Public Enum SMSSignOnResults
        ''' <summary>
        ''' Value 0, so it is also the default for an unassigned sign-on result.
        ''' </summary>
        NoActionPerformed
        UserIsInTrialPeriod_EmailHasAlreadyBeenValidated
        AlreadyRegistered
        TrialStarted_ValidateEmail
        EmailHasNotBeenValidated
        UnknownError
        TrialHasExpired
    End Enum

#End Region

End Namespace

#Region "TaskTreeVariables"
Public Module TaskTreeVariables
	''' <summary>
	''' A Public module member can be reached unqualified from anywhere in the project; being a
	''' Boolean, it reads False until some code sets it.
	''' </summary>
	Public CANT_EDIT_TASK_WITH_CHILDREN_WARNING As Boolean
End Module
#End Region

#Region "Enumerations"

' The caption control's enums stand once, beside the control in TPJournal (namespace TaskPilot);
' this copy stays out of the build.
#If False Then
Public Enum BorderControlBorderStyle
	None                    = 0
	Border                  = 1
End Enum

Public Enum BackGroundImageStyle
	None					= 0
	Normal					= 1
	Stretch					= 2
	Tile					= 3
	Center					= 4
End Enum

Public Enum CollapsePosition
	Expanded                = 0
	Collapsed               = 1
End Enum

Public Enum FillStyle
	Normal                  = 0
	Office2003              = 1
	FillGradientValues      = 2
	Silver                  = 3
	LightGray               = 4
End Enum

Public Enum RoundCorners
	None                    = 0
	Both                    = 1
	TopOnly                 = 2
	BottomOnly              = 3
End Enum
#End If

''' <summary>
''' The numbering does not line up with eDatabaseType: Existing is 1 here but 2 there, so converting
''' one enum to the other by integer gives the wrong member.
''' </summary>
Public Enum eInitialDatabaseType
	[New]                   = 0
	Existing                = 1
	Sample                  = 2
End Enum

Public Enum eNewDBType
	Blank                   = 0
	Template                = 1
End Enum

''' <summary>
''' None takes 0, which shifts New, Existing and Sample up by one compared with
''' eInitialDatabaseType.
''' </summary>
Public Enum eDatabaseType
	None				    = 0
	[New]				    = 1
	Existing                = 2
	Sample                  = 3
End Enum

''' <summary>
''' Pro is the only member, so every value of this type is either Pro or an integer with no name.
''' </summary>
Public Enum eAppModelType
    Pro						= 0
End Enum

#End Region

#Region "Helper Class Declarations"
''' <summary>
''' This describes a column, which is passed to IDataManager.CreateCustomColumn and
''' DeleteCustomColumn.
''' </summary>
Public Interface ICustomField
	Property Size() As Integer
	Property DBType() As String
	Property Name() As String
	Property Required() As Boolean
	Property ParentTable() As String
	Property UID() As String
End Interface

Public Interface IEditControl
	Sub LoadItem(ByVal item As Object)
	Sub StartLoading()
	Sub Cancel()
	Function Saved() As Boolean
	Sub SetFocus()
End Interface

Public Interface IClipboardItem
	Property Root() As IDBitem
	Property Subitems() As ArrayList
End Interface

Public Interface IDataManager
	Function GetDataTable(ByVal sql As String) As DataTable
	Function GetDataTableByName(ByVal sql As String, ByVal tableName As String) As DataTable
	''' <summary>
	''' When called with only a SQL string, VB resolves to the single-argument overload above and
	''' not to this ParamArray form, because overload resolution prefers the non-expanded candidate.
	''' </summary>
	Function GetDataTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
	Function GetDataSet(ByVal sql As String, ByVal tableName As String) As DataSet
	Sub ExecuteCommand(ByVal sql As String)
	''' <summary>
	''' A call with exactly one extra argument binds to this Object overload and not to the
	''' ParamArray one below.
	''' </summary>
	Sub ExecuteCommand(ByVal sql As String, ByVal paramValue As Object)
	Sub ExecuteCommand(ByVal sql As String, ByVal ParamArray values() As Object)
	Function Execute(ByVal command As Object) As Integer
    Function Save(ByVal item As IDBitem) As Integer
    Function Save(ByVal item As IDBitem, ByVal saveAsTemp As Boolean) As Integer
	Function GetList(ByVal listType As eListType) As DataTable
	Sub FillDBItemByKey(ByVal item As IDBitem)
	Sub FillDBItemByDataRow(ByVal item As IDBitem, ByVal row As DataRow)
	Function GetCurrentDateTime() As String

	Sub CreateCustomColumn(ByVal col As ICustomField)
	Sub DeleteCustomColumn(ByVal col As ICustomField)

	Sub FillItemFromDataRow(ByVal item As IDBitem, ByVal dataRow As DataRow)

    Function TransferTempRecord(ByVal item As IDBitem) As Integer
End Interface


''' <summary>
''' The event's delegate type is nested in the interface, so implementers must declare their event
''' as IDBitem.DBItemSavedEventHandler.
''' </summary>
Public Interface IDBitem
    Delegate Sub DBItemSavedEventHandler(ByVal item As IDBitem)
    Event DBItemSaved As DBItemSavedEventHandler
    ReadOnly Property Type() As System.Type
    Property UID() As String
    Property IsNew() As Boolean
    ReadOnly Property Changed() As Boolean
    Property Deleted() As Boolean

End Interface

Public Interface ITaskEditor
	Event TaskCountChanged(ByVal count As Integer)
	Event ProjectCountChanged(ByVal count As Integer)
	''' <summary>
	''' Because the list is passed ByRef, an implementer can replace the caller's collection
	''' reference as well as read it.
	''' </summary>
	Sub SetTaskListDatasource(ByRef list As TaskCollection)
	Sub ProjectCountChangedHandler(ByVal count As Integer)
	Sub TaskListCountChangedHandler(ByVal count As Integer)
	Sub SetProjectListDatasource(ByRef list As ProjectCollection)
End Interface

''' <summary>
''' As an IDBitem, an image can be passed to IDataManager.Save and FillDBItemByKey like any other
''' item.
''' </summary>
Public Interface IImage
	Inherits IDBitem
	Property Image() As System.Drawing.Image
	Property Thumbnail() As System.Drawing.Image
	Property ParentUID() As String
	Property Title() As String
	Property Description() As String
End Interface

Public Interface IFolder
	Inherits QUAVELOR.TaskPilotPlugin.IProjectFolder
    Sub TaskCountChangedHandler(ByVal count As Integer)

    ''' <summary>
    ''' Overloads marks this as an extra signature alongside a ColumnPrefs member of the same name
    ''' inherited from the base folder interface.
    ''' </summary>
    Overloads Function ColumnPrefs(ByVal controlName As String) As ColumnPrefCollection

    Sub Save()

    ''' <summary>
    ''' The handler receives the Project that raised the event, so a single handler can serve many
    ''' folders.
    ''' </summary>
    Delegate Sub TaskCountChangedEventHandler(ByVal item As Project, ByVal count As Integer)
    Event TaskCountChanged As TaskCountChangedEventHandler

    Property CustomImage() As System.Drawing.Image
    Property DefaultImage() As System.Drawing.Image
    Property SortOrder() As eProjectSortType
    Property SortColumn() As String
    Property StartDate() As Date
    Property EndDate() As Date
    Property FullPath() As String
    ReadOnly Property ChildTasks() As TaskCollection
    ReadOnly Property Tasks() As TaskCollection
    Property LastTaskSelected() As String
    Property HasColumnLayout() As Boolean
    Property LastAccessed() As DateTime
    Property IsFavorite() As Boolean
End Interface

#End Region

#Region "Public Constants"
Public Enum eCategoryType
	Category    = 0
	Owner       = 1
	Status      = 2
	UserDefined = 3
End Enum

Public Enum eMSNPopupType
    [Task] = 0
    Download = 1
    VersionHistory = 2
End Enum

Public Enum eCategoryListSortType
	Alpha       = 0
	User        = 1
End Enum

Public Enum ePriority
    ''' <summary>
    ''' NotSet is -1, which keeps None at 0; an unassigned ePriority therefore reads None, not
    ''' NotSet.
    ''' </summary>
    NotSet = -1
    None = 0
    Low = 1
    Normal = 2
    High = 3
    Urgent = 4
End Enum

Public Enum eCompleted
    ''' <summary>
    ''' Likewise, the 0 default is NotCompleted, so NotSet has to be assigned explicitly.
    ''' </summary>
    NotSet = -1
    NotCompleted = 0
    Completed = 1
End Enum

#Region "eFlagType"
''' <summary>
''' Every member except None is a distinct power of two, so colours and styles can be combined with
''' Or; for example, Flag_Red Or Bold gives 4 + 1024 = 1028, and And with a member tests for it.
''' </summary>
Public Enum eFlagType
    None = 0
    Flag_Red = 4
    Flag_Blue = 8
    Flag_LightBlue = 16
    Flag_Yellow = 32
    Flag_LightYellow = 64
    Flag_Green = 128
    Flag_LightGreen = 256
    Flag_Gray = 512
    Bold = 1024
    Italic = 2048
End Enum
#End Region

Public Enum eProjectSortType
    Alpha = 0
    UserDefined = 1
End Enum
#End Region

#Region "Outlook"
#Region "Outlook Public Enums"
''' <summary>
''' Values 0 through 7 follow the order of Outlook's item-type constants, from mail item to
''' distribution list, and -1 is added for all folders.
''' </summary>
Public Enum eOutlookFolderType
    olAllFolders = -1
    olMailItem = 0
    olAppointmentItem = 1
    olContactItem = 2
    olTaskItem = 3
    olJournalItem = 4
    olNoteItem = 5
    olPostItem = 6
    olDistributionListItem = 7
End Enum
#End Region
#End Region

#Region "Enums"
Public Enum eLayoutSaveLoadType
    ''' <summary>
    ''' With None set to -1, the implicit values that follow are Application = 0 and Database = 1.
    ''' </summary>
    None = -1
	Application
	Database
End Enum

Public Enum eWindowsVersion
	WindowsNT
	Windows95
	Windows98
	WindowsME
	Windows2000
	WindowsXP
	WindowsOTHER
End Enum

Public Enum eSearchByType
    ''' <summary>
    ''' The brackets are needed because OR and AND are VB keywords; AND takes 1.
    ''' </summary>
    [OR] = 0
    [AND]
End Enum

Public Enum eSearchEquiv
    [is] = 0
    [isnt]
    Contains
    DoesNotContain
    IsAfter
    IsBefore
End Enum

''' <summary>
''' The values are implicit, running from Subject = 0 to Status = 11, so inserting a member
''' renumbers every member after it.
''' </summary>
Public Enum eSearchField
    Subject
    Description
    Priority
    Importance
    Completed_Date
    Created_Date
    Completed
    Notes
    Percent
    Category
    Owner
    Status
End Enum

Public Enum eSearchFolderType
    Tasks = 0
    Documents
End Enum

Public Enum eLookAndFeel
    Caramel = 0
    AsphaltWorld
    LiquidSky
    Coffee
    Stardust
    GlassOceans
    OfficeXP
    Office2000
    WindowsXP
    Office2003
    MoneyTwins
End Enum

'---------------------------------------------------------------
'			OUTLOOK
Public Enum eOutlookImportItemType
    Task = 0
    Mail
End Enum

Public Enum eTaskListColumnFormat
    None = 0
    [Default]
    Custom
End Enum

'-----------------------------------
'Taskqueries
Public Enum eTaskQuickAction
    ''' <summary>
    ''' UnflagAllItems is pinned at 0 after None = -1, so the rest count up to MarkCheckCompleted =
    ''' 6.
    ''' </summary>
    None = -1
    UnflagAllItems = 0
	CheckAllItems
	UncheckAllItems
	DeleteChecked
	DeleteCompleted
	DeleteAll
    MarkCheckCompleted
End Enum

Public Enum eTaskTab
	TaskList = 0
	Calendar
End Enum

''' <summary>
''' Members are numbered in order from 0 to 14, from MASTER_UnitOfMeasure to CONTACTS_FullName, and
''' IDataManager.GetList receives this value.
''' </summary>
Public Enum eListType
	MASTER_UnitOfMeasure = 0
	MASTER_Category
	MASTER_Description
	MASTER_DescriptionUID
	MASTER_Group
	MASTER_ModelNo
	MASTER_IDno
	MASTER_Classification
	MASTER_StockNo
	ITEM_ContractNo
	ITEM_ContractLotNo
	ITEM_LotNo
	ITEM_Manufacturer
	DOCUMENT_Category
	CONTACTS_FullName
End Enum

Public Enum eOutlineType
	None = 0
	Numeric
	Letter
	Header
End Enum

Public Enum eReminderActionType
	[Dismiss] = 0
	[Snooze]
	[Edit]
End Enum

Public Enum eSyncType
    None = 0
    Full
    CurrentToRemote
    RemoteToCurrent
End Enum

Public Enum eTaskMode
    [Normal] = 0
End Enum

#Region "Task Filter"

Public Enum eTaskFilterType
	None = 0
	Today
	Week
	WorkWeek
	Month
	All
	Overdue
	Day
End Enum
#End Region

#Region "Recurrence"
''' <summary>
''' Implicit numbering gives Daily = 1 through Yearly = 4, then the two NotUsed members at 5 and 6.
''' </summary>
Public Enum eRecurrenceType
	NotSet = 0
	Daily
	Weekly
	Monthly
	Yearly
    Minutely_NotUsed
    Hourly_NotUsed
End Enum

Public Enum eReccurenceReturnValueAction
    NoActionTaken       'If the repeat is not needed yet
    ReccurrenceRemoved  'If final repeat was reached
    ReccurrenceUpdated  'If the repeat was updated but not final
End Enum

Public Enum eRecurrenceNamedDateIncrement
	''' <summary>
	''' Last takes value 4, right after Fourth = 3.
	''' </summary>
	[First] = 0
	[Second]
	[Third]
	[Fourth]
	[Last]
End Enum

Public Enum eRecurrenceNamedDateValue
	''' <summary>
	''' Sunday is 3 and Saturday is 9, so these day members sit 3 above the matching
	''' System.DayOfWeek values.
	''' </summary>
	[Day] = 0
	[Weekday]
	[Weekend_day]
	[Sunday]
	[Monday]
	[Tuesday]
	[Wednesday]
	[Thursday]
	[Friday]
	[Saturday]
End Enum

Public Enum eRecurrenceRange
	''' <summary>
	''' NumberOfOccurences is 1 and EndByDate is 2.
	''' </summary>
	NoEndDate = 0
	NumberOfOccurences
	EndByDate
End Enum

#End Region
#End Region
