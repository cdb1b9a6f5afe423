''' <summary>
''' Attribute placed on a class to name the database table it maps to, a friendly name, whether it
''' can be customized, and an optional temporary table. It only stores values. HasTempTable is
''' derived from TempTableName rather than kept as its own setting.
''' </summary>
<AttributeUsage(AttributeTargets.Class)> _
Public Class TableItemAttribute
    Inherits Attribute

    Private _bHasTempTable As Boolean
    ''' <summary>
    ''' Holds a string despite the _b prefix. HasTempTable reads this field.
    ''' </summary>
    Private _bTempTableName As String

    Private _bCustomizable As Boolean
    Public Property TableName() As String
        Get
            Return _strTableName
        End Get
        Set(ByVal Value As String)
            _strTableName = Value
        End Set
    End Property
    Private _strTableName As String

    Public Property FriendlyName() As String
        Get
            Return _strFriendlyName
        End Get
        Set(ByVal Value As String)
            _strFriendlyName = Value
        End Set
    End Property
    Private _strFriendlyName As String

    Public Property Customizable() As Boolean
        Get
            Return _bCustomizable
        End Get
        Set(ByVal Value As Boolean)
            _bCustomizable = Value
        End Set
    End Property

    Public Property TempTableName() As String
        Get
            Return _bTempTableName
        End Get
        Set(ByVal Value As String)
            _bTempTableName = Value
        End Set
    End Property

    ''' <summary>
    ''' True exactly when TempTableName has been given a non-Nothing value. Assigning Nothing turns
    ''' it back to False.
    ''' </summary>
    Public ReadOnly Property HasTempTable() As Boolean
        Get
            If _bTempTableName Is Nothing Then Return False
            Return True
        End Get
    End Property

End Class
