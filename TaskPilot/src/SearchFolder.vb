''' <summary>
''' A saved search: a folder of the system tree whose tasks are those that pass its parameters
''' (SearchParam), all of them (AND) or any one (OR). It is stored with the folders, and the
''' folder queries of DB4 leave it out.
''' </summary>
<Serializable()> _
Public Class SearchFolder
    Inherits Project

    Private _Params As New ArrayList
    Private _SearchType As eSearchByType

    Public Property Params() As ArrayList
        Get
            Return _Params
        End Get
        Set(ByVal Value As ArrayList)
            _Params = Value
        End Set
    End Property

    Public Property SearchType() As eSearchByType
        Get
            Return _SearchType
        End Get
        Set(ByVal Value As eSearchByType)
            _SearchType = Value
        End Set
    End Property
End Class

''' <summary>
''' An entry of a most-recently-used list, ordered by MRUIComparer.
''' </summary>
Public Class MRUItem
    Private _LastAccessDate As Date

    Public Property LastAccessDate() As Date
        Get
            Return _LastAccessDate
        End Get
        Set(ByVal Value As Date)
            _LastAccessDate = Value
        End Set
    End Property
End Class
