''' <summary>
''' Holds one journal entry as a set of read-write properties over private fields, plus a read-only
''' UID string. No property checks or derives anything. StartTime, StopTime, Duration and
''' DurationText are stored separately, so a caller that changes one must update the others itself
''' to keep them consistent.
''' </summary>
Public Class JournalItem

    ''' <summary>
    ''' Each instance gets its own GUID string when it is constructed, so two items with identical
    ''' fields still differ in UID. There is no setter, so callers cannot change it.
    ''' </summary>
    Private _UID As String = System.Guid.NewGuid.ToString
    Private _DurationText As String
    Private _StopTime As Date
    Private _ParentUID As String
    Private _Category As String
    Private _Notes As String
    Private _Duration As TimeSpan
    ''' <summary>
    ''' _StartDate backs the StartTime property; the field name and the property name differ.
    ''' </summary>
    Private _StartDate As Date
    Private _Company As String
    Private _EntryType As String
    Private _Subject As String

    Public Property Subject() As String
        Get
            Return Me._Subject
        End Get
        Set(ByVal Value As String)
            Me._Subject = Value
        End Set
    End Property

    Public Property EntryType() As String
        Get
            Return Me._EntryType
        End Get
        Set(ByVal Value As String)
            Me._EntryType = Value
        End Set
    End Property

    Public Property Company() As String
        Get
            Return Me._Company
        End Get
        Set(ByVal Value As String)
            Me._Company = Value
        End Set
    End Property

    Public Property StartTime() As DateTime
        Get
            Return Me._StartDate
        End Get
        Set(ByVal Value As DateTime)
            Me._StartDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Duration is stored exactly as given. It is not computed from StartTime and StopTime, and
    ''' setting it does not update DurationText.
    ''' </summary>
    Public Property Duration() As TimeSpan
        Get
            Return Me._Duration
        End Get
        Set(ByVal Value As TimeSpan)
            Me._Duration = Value
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return Me._Notes
        End Get
        Set(ByVal Value As String)
            Me._Notes = Value
        End Set
    End Property

    Public Property Category() As String
        Get
            Return Me._Category
        End Get
        Set(ByVal Value As String)
            Me._Category = Value
        End Set
    End Property

    ''' <summary>
    ''' ParentUID is a free string; nothing here checks that it matches the UID of another item.
    ''' </summary>
    Public Property ParentUID() As String
        Get
            Return Me._ParentUID
        End Get
        Set(ByVal Value As String)
            Me._ParentUID = Value
        End Set
    End Property

    Public Property StopTime() As DateTime
        Get
            Return Me._StopTime
        End Get
        Set(ByVal Value As DateTime)
            Me._StopTime = Value
        End Set
    End Property

    Public Property DurationText() As String
        Get
            Return Me._DurationText
        End Get
        Set(ByVal Value As String)
            Me._DurationText = Value
        End Set
    End Property

    Public ReadOnly Property UID() As String
        Get
            ' Creates a fresh GUID if the field is Nothing, so this property does not return
            ' Nothing.
            If Me._UID Is Nothing Then
                Me._UID = Guid.NewGuid.ToString
            End If
            Return Me._UID
        End Get
    End Property

End Class
