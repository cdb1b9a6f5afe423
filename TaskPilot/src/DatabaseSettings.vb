' Holds one database's settings in memory and hands saving to DB4.Instance.SaveSettings(Me).
' Column preferences, categories and search folders are not stored here; each call fetches them
' from ProjectManager, CategoryManager or DB4. Enum-typed settings are kept as Integer fields. Row
' ids come from an in-memory counter, and DatabaseID is generated on first read.
Option Strict On
Option Explicit On 

Public Class DatabaseSettings
    Private _HasCustomLayout As Boolean
    Private _DatabaseID As String
    ''' <summary>
    ''' Starts as the running application's major.minor version, so a fresh instance carries the
    ''' current version until the setter overwrites it.
    ''' </summary>
    Private _Version As Decimal = Decimal.Parse(CStr(appInfo.VersionMajorMinor))
    Private _CurrentRowID As Integer

    Private _HasPassword As Boolean
    Private _Password As String
    Private _Title As String
    Private _Description As String
    Private _Outline As Integer
    Private _SortType As Integer
    Private _DefaultTaskImage As System.Drawing.Image
    Private _DefaultFolderImage As System.Drawing.Image
    Private _LastFolder As String

    Private _ColumnPrefs As Hashtable
    ''' <summary>
    ''' Fixed key passed to ProjectManager for every column-preference lookup and exposed unchanged
    ''' through ColumnPrefsID.
    ''' </summary>
    Private Const COLUMN_PREFS_UID As String = "0BBF2C26-0CD0-404b-BC23-5C68FEC9D3DE"

    ''' <summary>
    ''' Each call goes to ProjectManager for the named control; nothing is cached in this object.
    ''' </summary>
    Public Function ColumnPrefs(ByVal controlName As String) As ColumnPrefCollection
        Return ProjectManager.Instance.GetColumnPrefs(COLUMN_PREFS_UID, controlName)
    End Function

    Public ReadOnly Property ColumnPrefsID() As String
        Get
            Return COLUMN_PREFS_UID
        End Get
    End Property

    Public Function GetCats(ByVal catType As eCategoryType) As CategoryCollection
        Return CategoryManager.GetCats(catType)
    End Function

    Public Property LastFolder() As String
        Get
            Return _LastFolder
        End Get
        Set(ByVal Value As String)
            _LastFolder = Value
        End Set
    End Property

    Public Sub Save()
        DB4.Instance.SaveSettings(Me)
    End Sub

    Public Property DefaultFolderImage() As Image
        Get
            Return _DefaultFolderImage
        End Get
        Set(ByVal Value As Image)
            _DefaultFolderImage = Value
        End Set
    End Property

    Public Property DefaultTaskImage() As Image
        Get
            Return _DefaultTaskImage
        End Get
        Set(ByVal Value As Image)
            _DefaultTaskImage = Value
        End Set
    End Property

    ''' <summary>
    ''' The enum is stored as a plain Integer and the casts do no range check, so any Integer value
    ''' passes through unchanged in both directions.
    ''' </summary>
    Public Property Outline() As eOutlineType
        Get
            Return CType(_Outline, eOutlineType)
        End Get
        Set(ByVal Value As eOutlineType)
            _Outline = CType(Value, Integer)
        End Set
    End Property

    Public Property ProjectSortType() As eProjectSortType
        Get
            Return CType(_SortType, eProjectSortType)
        End Get
        Set(ByVal Value As eProjectSortType)
            _SortType = CType(Value, Integer)
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal Value As String)
            _Description = Value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return _Title
        End Get
        Set(ByVal Value As String)
            _Title = Value
        End Set
    End Property

    ''' <summary>
    ''' Password and HasPassword are set independently; nothing in this class keeps them consistent
    ''' with each other.
    ''' </summary>
    Public Property Password() As String
        Get
            Return _Password
        End Get
        Set(ByVal Value As String)
            _Password = Value
        End Set
    End Property

    Public Property HasPassword() As Boolean
        Get
            Return _HasPassword
        End Get
        Set(ByVal Value As Boolean)
            _HasPassword = Value
        End Set
    End Property

    Private Property CurrentRowID() As Integer
        Get
            Return _CurrentRowID
        End Get
        Set(ByVal Value As Integer)
            _CurrentRowID = Value
        End Set
    End Property

    ''' <summary>
    ''' Increments before returning: with the counter at 0, the first call returns "1" and the next
    ''' returns "2". It works on the field directly rather than through the private CurrentRowID
    ''' property.
    ''' </summary>
    Public Function NewRowID() As String
        Me._CurrentRowID += 1
        Return CStr(Me._CurrentRowID)
    End Function

    ''' <summary>
    ''' Each read asks DB4 again for the list.
    ''' </summary>
    Public ReadOnly Property SearchFolders() As ArrayList
        Get
            Return DB4.Instance.GetSearchFolders()
        End Get
    End Property
    Public Property Version() As Decimal
        Get
            Return _Version
        End Get
        Set(ByVal Value As System.Decimal)
            _Version = Value
        End Set
    End Property

    ''' <summary>
    ''' The first read creates an uppercase GUID string and caches it, and later reads return that
    ''' same string. Two separate instances that were never assigned an id get different values.
    ''' </summary>
    Public ReadOnly Property DatabaseID() As String
        Get
            If _DatabaseID Is Nothing Then
                _DatabaseID = System.Guid.NewGuid.ToString.ToUpper
            End If
            Return _DatabaseID
        End Get
    End Property


End Class
