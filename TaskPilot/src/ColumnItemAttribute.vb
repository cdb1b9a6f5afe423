''' <summary>
''' Attribute placed on a property or field to describe it as a display column and a database
''' column: caption, visibility, grid position, format, aggregate, key flag, database column name
''' and how it is persisted. It only stores values and has no logic of its own. The five-argument
''' constructor sets the core mapping, and every other setting keeps its field default unless given
''' as a named argument. Because AllowMultiple is left at its default of False, a member can carry
''' only one instance.
''' </summary>
<AttributeUsage(AttributeTargets.Property Or AttributeTargets.Field)> _
Public Class ColumnItemAttribute
    Inherits Attribute

    ''' <summary>
    ''' The aggregate to show for the column. The numbers are explicit, so reordering the members
    ''' does not change stored or compared values.
    ''' </summary>
    Public Enum TotalFunction
        None = 0
        Count = 1
        Sum = 2
        Average = 3
    End Enum

    ''' <summary>
    ''' Which database statements the member takes part in. The numbers are explicit, and 0 is the
    ''' value an unset PersistAction holds.
    ''' </summary>
    Public Enum EditAction
        IncludeInAllDBactions = 0
        IncludeOnlyInUpdates = 1
        IncludeOnlyInInserts = 2
        DoNoInclude = 3
    End Enum

    ''' <summary>
    ''' Leaves every property at its field initializer, so Caption, DBColumnName, FormatString and
    ''' ControlID are Nothing, and the Boolean flags keep their True or False defaults.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Field initializers run before this body, so the Visible and IsDBColumn arguments override
    ''' their True defaults. Properties not in the argument list keep their initializers.
    ''' </summary>
    Public Sub New(ByVal Caption As String, ByVal Visible As Boolean, ByVal IsDBColumn As Boolean, ByVal IsKey As Boolean, ByVal dbColumnName As String)
        _Caption = Caption
        _Visible = Visible
        _IsKey = IsKey
        _IsDBColumn = IsDBColumn
        m_strDBColumnName = dbColumnName
    End Sub

    ''' <summary>
    ''' Never initialized, so it starts at 0, which is IncludeInAllDBactions. It is stored
    ''' separately from IncludeInUpdates and Saveable, and nothing in this class keeps them
    ''' consistent.
    ''' </summary>
    Private _EditAction As EditAction

    Public Property PersistAction() As EditAction
        Get
            Return _EditAction
        End Get
        Set(ByVal Value As EditAction)
            _EditAction = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True, so a member is included in updates unless the attribute sets it to False.
    ''' </summary>
    Private _IncludeInUpdates As Boolean = True
    Public Property IncludeInUpdates() As Boolean
        Get
            Return _IncludeInUpdates
        End Get
        Set(ByVal Value As Boolean)
            _IncludeInUpdates = Value
        End Set
    End Property

    Private _IsDBColumn As Boolean = True
    Public Property IsDBColumn() As Boolean
        Get
            Return _IsDBColumn
        End Get
        Set(ByVal Value As Boolean)
            _IsDBColumn = Value
        End Set
    End Property

    Private _IsKey As Boolean
    Public Property IsKey() As Boolean
        Get
            Return _IsKey
        End Get
        Set(ByVal Value As Boolean)
            _IsKey = Value
        End Set
    End Property

    Private _Caption As String
    Public Property Caption() As String
        Get
            Return _Caption
        End Get
        Set(ByVal Value As String)
            _Caption = Value
        End Set
    End Property

    Private _Visible As Boolean = True

    Public Property Visible() As Boolean
        Get
            Return _Visible
        End Get
        Set(ByVal Value As Boolean)
            _Visible = Value
        End Set
    End Property

    Private _sortable As Boolean
    Public Property Sortable() As Boolean
        Get
            Return _sortable
        End Get
        Set(ByVal Value As Boolean)
            _sortable = Value
        End Set
    End Property

    Private m_strDBColumnName As String
    Public Property DBColumnName() As String
        Get
            Return m_strDBColumnName
        End Get
        Set(ByVal Value As String)
            m_strDBColumnName = Value
        End Set
    End Property

    Private m_bReadOnly As Boolean
    Public Property IsReadOnly() As Boolean
        Get
            Return m_bReadOnly
        End Get
        Set(ByVal Value As Boolean)
            m_bReadOnly = Value
        End Set
    End Property

    Private m_bSaveable As Boolean = True
    Public Property Saveable() As Boolean
        Get
            Return m_bSaveable
        End Get
        Set(ByVal Value As Boolean)
            m_bSaveable = Value
        End Set
    End Property

    ''' <summary>
    ''' The value -1 means no grid position was given.
    ''' </summary>
    Private _intGridPosition As Integer = -1
    Public Property GridPosition() As Integer
        Get
            Return _intGridPosition
        End Get
        Set(ByVal Value As Integer)
            _intGridPosition = Value
        End Set
    End Property

    Private _bUseCurrentDateTime As Boolean = False
    Public Property UseCurrentDateTime() As Boolean
        Get
            Return _bUseCurrentDateTime
        End Get
        Set(ByVal Value As Boolean)
            _bUseCurrentDateTime = Value
        End Set
    End Property

    Private _strFormatString As String
    Public Property FormatString() As String
        Get
            Return _strFormatString
        End Get
        Set(ByVal Value As String)
            _strFormatString = Value
        End Set
    End Property

    Private _bShowInFieldChooser As Boolean = True
    Public Property ShowInFieldChooser() As Boolean
        Get
            Return _bShowInFieldChooser
        End Get
        Set(ByVal Value As Boolean)
            _bShowInFieldChooser = Value
        End Set
    End Property

    Private _strControlID As String
    Public Property ControlID() As String
        Get
            Return _strControlID
        End Get
        Set(ByVal Value As String)
            _strControlID = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to None, so no total is computed unless one is requested.
    ''' </summary>
    Private _totAggregateFunction As TotalFunction = TotalFunction.None
    Public Property AggregateFunction() As TotalFunction
        Get
            Return _totAggregateFunction
        End Get
        Set(ByVal Value As TotalFunction)
            _totAggregateFunction = Value
        End Set
    End Property

End Class
