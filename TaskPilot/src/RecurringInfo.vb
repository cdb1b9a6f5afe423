''' <summary>
''' The recurrence of a task, stored with it in the database as "TaskPilot.RecurringInfo,
''' TaskPilot". The enum values are kept in Integer fields (_RecurrenceType, _Range), the form that
''' DB4.CleanDB upgrades older files to, so the field names must stay as they are. Only the pattern
''' of RecurrenceType is set; RecurrenceEditor clears the other three.
''' </summary>
<Serializable()> _
Public Class RecurringInfo
    Implements ICloneable

    Private _RecurrenceType As Integer
    Private _Range As Integer
    Private _StartDate As DateTime
    Private _EndDate As DateTime
    Private _Occurences As Integer
    Private _StartingOccurrences As Integer
    Private _AutoGenChildrenOnCompletion As Boolean
    Private _Daily As DailyRecurring
    Private _Weekly As WeeklyRecurring
    Private _Monthly As MonthlyRecurring
    Private _Yearly As YearlyRecurring

    Public Property RecurrenceType() As eRecurrenceType
        Get
            Return CType(_RecurrenceType, eRecurrenceType)
        End Get
        Set(ByVal Value As eRecurrenceType)
            _RecurrenceType = Value
        End Set
    End Property

    Public Property Range() As eRecurrenceRange
        Get
            Return CType(_Range, eRecurrenceRange)
        End Get
        Set(ByVal Value As eRecurrenceRange)
            _Range = Value
        End Set
    End Property

    Public Property StartDate() As DateTime
        Get
            Return _StartDate
        End Get
        Set(ByVal Value As DateTime)
            _StartDate = Value
        End Set
    End Property

    Public Property EndDate() As DateTime
        Get
            Return _EndDate
        End Get
        Set(ByVal Value As DateTime)
            _EndDate = Value
        End Set
    End Property

    ''' <summary>
    ''' The occurrences still to come when Range is NumberOfOccurences; each next task counts one off.
    ''' </summary>
    Public Property Occurences() As Integer
        Get
            Return _Occurences
        End Get
        Set(ByVal Value As Integer)
            _Occurences = Value
        End Set
    End Property

    ''' <summary>
    ''' The count the recurrence began with; a generated child task starts again from it.
    ''' </summary>
    Public Property StartingOccurrences() As Integer
        Get
            Return _StartingOccurrences
        End Get
        Set(ByVal Value As Integer)
            _StartingOccurrences = Value
        End Set
    End Property

    Public Property AutoGenChildrenOnCompletion() As Boolean
        Get
            Return _AutoGenChildrenOnCompletion
        End Get
        Set(ByVal Value As Boolean)
            _AutoGenChildrenOnCompletion = Value
        End Set
    End Property

    Public Property Daily() As DailyRecurring
        Get
            Return _Daily
        End Get
        Set(ByVal Value As DailyRecurring)
            _Daily = Value
        End Set
    End Property

    Public Property Weekly() As WeeklyRecurring
        Get
            Return _Weekly
        End Get
        Set(ByVal Value As WeeklyRecurring)
            _Weekly = Value
        End Set
    End Property

    Public Property Monthly() As MonthlyRecurring
        Get
            Return _Monthly
        End Get
        Set(ByVal Value As MonthlyRecurring)
            _Monthly = Value
        End Set
    End Property

    Public Property Yearly() As YearlyRecurring
        Get
            Return _Yearly
        End Get
        Set(ByVal Value As YearlyRecurring)
            _Yearly = Value
        End Set
    End Property

    ''' <summary>
    ''' A copy with its own pattern objects, so the next task's recurrence is stored apart from the
    ''' one it was made from.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim copy As RecurringInfo = CType(Me.MemberwiseClone(), RecurringInfo)
        If _Daily IsNot Nothing Then copy._Daily = CType(_Daily.Clone(), DailyRecurring)
        If _Weekly IsNot Nothing Then copy._Weekly = CType(_Weekly.Clone(), WeeklyRecurring)
        If _Monthly IsNot Nothing Then copy._Monthly = CType(_Monthly.Clone(), MonthlyRecurring)
        If _Yearly IsNot Nothing Then copy._Yearly = CType(_Yearly.Clone(), YearlyRecurring)
        Return copy
    End Function

End Class

''' <summary>
''' The members every pattern shares: Interval, and "regenerate" (IsRegenNewTask), which makes the
''' next task RegenNewTaskInterval units after the completion instead of on the schedule.
''' </summary>
<Serializable()> _
Public MustInherit Class RecurringPattern
    Implements ICloneable

    Private _Interval As Integer
    Private _IsRegenNewTask As Boolean
    Private _RegenNewTaskInterval As Integer

    Public Property Interval() As Integer
        Get
            Return _Interval
        End Get
        Set(ByVal Value As Integer)
            _Interval = Value
        End Set
    End Property

    Public Property IsRegenNewTask() As Boolean
        Get
            Return _IsRegenNewTask
        End Get
        Set(ByVal Value As Boolean)
            _IsRegenNewTask = Value
        End Set
    End Property

    Public Property RegenNewTaskInterval() As Integer
        Get
            Return _RegenNewTaskInterval
        End Get
        Set(ByVal Value As Integer)
            _RegenNewTaskInterval = Value
        End Set
    End Property

    Public Function Clone() As Object Implements ICloneable.Clone
        Return Me.MemberwiseClone()
    End Function
End Class

''' <summary>
''' Every Interval days (IsXamountOfDays), every weekday, or regenerated.
''' </summary>
<Serializable()> _
Public Class DailyRecurring
    Inherits RecurringPattern

    Private _IsXamountOfDays As Boolean
    Private _EveryWeekday As Boolean

    Public Property IsXamountOfDays() As Boolean
        Get
            Return _IsXamountOfDays
        End Get
        Set(ByVal Value As Boolean)
            _IsXamountOfDays = Value
        End Set
    End Property

    Public Property EveryWeekday() As Boolean
        Get
            Return _EveryWeekday
        End Get
        Set(ByVal Value As Boolean)
            _EveryWeekday = Value
        End Set
    End Property
End Class

''' <summary>
''' Every Interval weeks on the checked days, or regenerated.
''' </summary>
<Serializable()> _
Public Class WeeklyRecurring
    Inherits RecurringPattern

    Private _IsXamountOfDays As Boolean
    Private _Monday, _Tuesday, _Wednesday, _Thursday, _Friday, _Saturday, _Sunday As Boolean

    Public Property IsXamountOfDays() As Boolean
        Get
            Return _IsXamountOfDays
        End Get
        Set(ByVal Value As Boolean)
            _IsXamountOfDays = Value
        End Set
    End Property

    Public Property Monday() As Boolean
        Get
            Return _Monday
        End Get
        Set(ByVal Value As Boolean)
            _Monday = Value
        End Set
    End Property

    Public Property Tuesday() As Boolean
        Get
            Return _Tuesday
        End Get
        Set(ByVal Value As Boolean)
            _Tuesday = Value
        End Set
    End Property

    Public Property Wednesday() As Boolean
        Get
            Return _Wednesday
        End Get
        Set(ByVal Value As Boolean)
            _Wednesday = Value
        End Set
    End Property

    Public Property Thursday() As Boolean
        Get
            Return _Thursday
        End Get
        Set(ByVal Value As Boolean)
            _Thursday = Value
        End Set
    End Property

    Public Property Friday() As Boolean
        Get
            Return _Friday
        End Get
        Set(ByVal Value As Boolean)
            _Friday = Value
        End Set
    End Property

    Public Property Saturday() As Boolean
        Get
            Return _Saturday
        End Get
        Set(ByVal Value As Boolean)
            _Saturday = Value
        End Set
    End Property

    Public Property Sunday() As Boolean
        Get
            Return _Sunday
        End Get
        Set(ByVal Value As Boolean)
            _Sunday = Value
        End Set
    End Property
End Class

''' <summary>
''' The pattern parts Monthly and Yearly share: a named date such as "the second Tuesday"
''' (NamedDateIncrement, NamedDateValue), kept in Integer fields as DB4.CleanDB upgrades them.
''' </summary>
<Serializable()> _
Public MustInherit Class NamedDateRecurring
    Inherits RecurringPattern

    Private _IsNamedDate As Boolean
    Private _NamedDateIncrement As Integer
    Private _NamedDateValue As Integer

    Public Property IsNamedDate() As Boolean
        Get
            Return _IsNamedDate
        End Get
        Set(ByVal Value As Boolean)
            _IsNamedDate = Value
        End Set
    End Property

    Public Property NamedDateIncrement() As eRecurrenceNamedDateIncrement
        Get
            Return CType(_NamedDateIncrement, eRecurrenceNamedDateIncrement)
        End Get
        Set(ByVal Value As eRecurrenceNamedDateIncrement)
            _NamedDateIncrement = Value
        End Set
    End Property

    Public Property NamedDateValue() As eRecurrenceNamedDateValue
        Get
            Return CType(_NamedDateValue, eRecurrenceNamedDateValue)
        End Get
        Set(ByVal Value As eRecurrenceNamedDateValue)
            _NamedDateValue = Value
        End Set
    End Property
End Class

''' <summary>
''' Day DayNumber of every Interval months (IsDayNumber), or a named date every Interval months
''' moved by PlusMinusDays, or regenerated.
''' </summary>
<Serializable()> _
Public Class MonthlyRecurring
    Inherits NamedDateRecurring

    Private _DayNumber As Integer
    Private _IsDayNumber As Boolean
    Private _PlusMinusDays As Integer

    Public Property DayNumber() As Integer
        Get
            Return _DayNumber
        End Get
        Set(ByVal Value As Integer)
            _DayNumber = Value
        End Set
    End Property

    Public Property IsDayNumber() As Boolean
        Get
            Return _IsDayNumber
        End Get
        Set(ByVal Value As Boolean)
            _IsDayNumber = Value
        End Set
    End Property

    Public Property PlusMinusDays() As Integer
        Get
            Return _PlusMinusDays
        End Get
        Set(ByVal Value As Integer)
            _PlusMinusDays = Value
        End Set
    End Property
End Class

''' <summary>
''' Every year on day Interval of month MonthNumber (IsMonth), or on a named date of that month, or
''' regenerated.
''' </summary>
<Serializable()> _
Public Class YearlyRecurring
    Inherits NamedDateRecurring

    Private _MonthNumber As Integer
    Private _IsMonth As Boolean

    Public Property MonthNumber() As Integer
        Get
            Return _MonthNumber
        End Get
        Set(ByVal Value As Integer)
            _MonthNumber = Value
        End Set
    End Property

    Public Property IsMonth() As Boolean
        Get
            Return _IsMonth
        End Get
        Set(ByVal Value As Boolean)
            _IsMonth = Value
        End Set
    End Property
End Class
