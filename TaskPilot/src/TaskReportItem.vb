''' <summary>
''' One line of a task report: the task and how deep it sits under its parent tasks, so the
''' report can indent sub-tasks (0 for a task at the top of its folder).
''' </summary>
Public Class TaskReportItem

#Region " Members "
    Private _Task As Task
    Private _Level As Integer
#End Region

#Region " Constructors "
    Public Sub New()
    End Sub
#End Region

#Region " Properties "
    Public Property Task() As Task
        Get
            Return _Task
        End Get
        Set(ByVal Value As Task)
            _Task = Value
        End Set
    End Property

    Public Property Level() As Integer
        Get
            Return _Level
        End Get
        Set(ByVal Value As Integer)
            _Level = Value
        End Set
    End Property
#End Region

End Class
