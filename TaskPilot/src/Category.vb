''' <summary>
''' Represents a Task category.
''' </summary>
Public Class Category
  ''' <summary>
  ''' The enum value is stored as its underlying integer in _CatType and converted back to
  ''' eCategoryType on read.
  ''' </summary>
  Public Property CatType() As eCategoryType
    Get
      Return _CatType
    End Get
    Set(ByVal Value As eCategoryType)
      _CatType = Value
    End Set
  End Property
  Private _CatType As Integer
#Region "Private Variable Declarations"
  Private _Title As String
#End Region

#Region "Construction"
  ''' <summary>
  ''' No field is set here, so the flags start False, the integers start at 0, the strings start as
  ''' Nothing and UID is created on its first read.
  ''' </summary>
  Public Sub New()

  End Sub
#End Region

#Region "Public Properties"
  ''' <summary>
  ''' CategoryComparer orders categories by this value with String.CompareTo, and FindCategoryUID
  ''' matches it after upper-casing, so either one fails if Title is Nothing.
  ''' </summary>
  Public Property Title() As String
    Get
      Return _Title
    End Get
    Set(ByVal Value As String)
      _Title = Value
    End Set
  End Property
  Public Property IconIndex() As Integer
    Get
      Return _IconIndex
    End Get
    Set(ByVal Value As Integer)
      _IconIndex = Value
    End Set
  End Property
  Private _IconIndex As Integer
  Public Property DefaultImage() As System.Drawing.Image
    Get
      Return _DefaultImage
    End Get
    Set(ByVal Value As System.Drawing.Image)
      _DefaultImage = Value
    End Set
  End Property
  Private _DefaultImage As Image
  Public Property UID() As String
    Get
      ' The GUID is made on first read and then kept, so repeated reads agree. Setting Nothing
      ' makes the next read produce a fresh GUID. CategoryCollection keys its lookup table by this
      ' value when an item is inserted, so change it only before adding the category.
      If _UID Is Nothing Then
        _UID = System.Guid.NewGuid.ToString()
      End If
      Return _UID
    End Get
    Set(ByVal Value As String)
      _UID = Value
    End Set
  End Property
  Private _UID As String
  Public Property Changed() As Boolean
    Get
      Return _Changed
    End Get
    Set(ByVal Value As Boolean)
      _Changed = Value
    End Set
  End Property
  Private _Changed As Boolean
  Public Property Deleted() As Boolean
    Get
      Return _Deleted
    End Get
    Set(ByVal Value As Boolean)
      _Deleted = Value
    End Set
  End Property
  Private _Deleted As Boolean
  Public Property IsNew() As Boolean
    Get
      Return _IsNew
    End Get
    Set(ByVal Value As Boolean)
      _IsNew = Value
    End Set
  End Property
  Private _IsNew As Boolean
  Public Property NewTitle() As String
    Get
      Return _NewTitle
    End Get
    Set(ByVal Value As String)
      _NewTitle = Value
    End Set
  End Property
  Private _NewTitle As String
  ''' <summary>
  ''' CategoryComparerUserDefined sorts ascending on this value, so positions 2, 0, 1 come out as 0,
  ''' 1, 2.
  ''' </summary>
  Public Property Position() As Integer
    Get
      Return _Position
    End Get
    Set(ByVal Value As Integer)
      _Position = Value
    End Set
  End Property
  Private _Position As Integer
  ''' <summary>
  ''' Neither comparer reads this, so only Position drives the user-defined order.
  ''' </summary>
  Public Property TempPosition() As Integer
    Get
      Return _TempPosition
    End Get
    Set(ByVal Value As Integer)
      _TempPosition = Value
    End Set
  End Property
  Private _TempPosition As Integer
  Public Property TempImage() As System.Drawing.Image
    Get
      Return _TempImage
    End Get
    Set(ByVal Value As System.Drawing.Image)
      _TempImage = Value
    End Set
  End Property
  Private _TempImage As Image
  Private _CanSave As Boolean = True

  Private _LoadingExisting As Boolean
#End Region
End Class
