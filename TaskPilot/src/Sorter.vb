''' <summary>
''' One task in the importance analyzer: Value counts how often the user picked it over another.
''' The list shows it by its subject.
''' </summary>
Public Class Sorter
    Private _ID As String
    Private _Subject As String
    Private _Value As Integer

    Public Property ID() As String
        Get
            Return _ID
        End Get
        Set(ByVal Value As String)
            _ID = Value
        End Set
    End Property

    Public Property Subject() As String
        Get
            Return _Subject
        End Get
        Set(ByVal Value As String)
            _Subject = Value
        End Set
    End Property

    Public Property Value() As Integer
        Get
            Return _Value
        End Get
        Set(ByVal Value As Integer)
            _Value = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return _Subject
    End Function
End Class
