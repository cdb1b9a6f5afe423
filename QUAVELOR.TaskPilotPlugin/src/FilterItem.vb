''' <summary>
''' One filter condition: the member name to test, the comparison kind and the value to compare
''' against. The properties only store and return their fields with no checks, so unset ones stay
''' Nothing, or EqualTo for FilterType, since an enum field starts at 0.
''' </summary>
Public Class FilterItem
    Private _Value As Object
    Private _FilterType As eFilterConstrainType
    Private _PrivateMemberName As String

    Public Property PrivateMemberName() As String
        Get
            Return _PrivateMemberName
        End Get
        Set(ByVal Value As String)
            _PrivateMemberName = Value
        End Set
    End Property

    Public Property FilterType() As eFilterConstrainType
        Get
            Return _FilterType
        End Get
        Set(ByVal Value As eFilterConstrainType)
            _FilterType = Value
        End Set
    End Property


    Public Property Value() As Object
        Get
            Return _Value
        End Get
        Set(ByVal Value As Object)
            _Value = Value
        End Set
    End Property

End Class
