''' <summary>
''' The data of the task report: a typed DataSet with one table, Tasks, one row per printed task.
''' Every column except Level and Checked is text, already formatted for printing (dates and
''' priority as words, the icon as Base64 PNG text from mBitmapConverter), so the report only
''' draws what it is given.
''' </summary>
Public Class TaskDS
    Inherits DataSet

#Region " Members "
    Private _Tasks As TasksDataTable
#End Region

#Region " Constructors "
    Public Sub New()
        MyBase.New()
        Me.DataSetName = "TaskDS"
        _Tasks = New TasksDataTable
        Me.Tables.Add(_Tasks)
    End Sub
#End Region

#Region " Properties "
    Public ReadOnly Property Tasks() As TasksDataTable
        Get
            Return _Tasks
        End Get
    End Property
#End Region

#Region " TasksDataTable "
    ''' <summary>
    ''' The Tasks table. Its rows are TasksRow, which NewTasksRow hands out (NewRow would too,
    ''' through NewRowFromBuilder).
    ''' </summary>
    Public Class TasksDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("Tasks")
            ' The order is the order the report reads them in; the captions head its columns.
            AddColumn("No", GetType(String), "No.")
            AddColumn("Level", GetType(Integer), "Level")
            AddColumn("Checked", GetType(Boolean), "Done")
            AddColumn("Icon", GetType(String), "Icon")
            AddColumn("Subject", GetType(String), "Subject")
            AddColumn("DueDateHolder", GetType(String), "Due Date")
            AddColumn("Priority", GetType(String), "Priority")
            AddColumn("ReminderHolder", GetType(String), "Reminder")
            AddColumn("Description", GetType(String), "Description")
            AddColumn("Notes", GetType(String), "Notes")
        End Sub

        Private Sub AddColumn(ByVal name As String, ByVal type As Type, ByVal caption As String)
            Dim col As New DataColumn(name, type)
            col.Caption = caption
            Me.Columns.Add(col)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As TasksRow
            Get
                Return CType(Me.Rows(index), TasksRow)
            End Get
        End Property

        Public Function NewTasksRow() As TasksRow
            Return CType(Me.NewRow(), TasksRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New TasksRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(TasksRow)
        End Function
    End Class
#End Region

#Region " TasksRow "
    ''' <summary>
    ''' A row of Tasks with a property per column. A column never set reads as Nothing (False and
    ''' 0 for Checked and Level), so the report can leave it blank.
    ''' </summary>
    Public Class TasksRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Private Function GetText(ByVal column As String) As String
            If Me.IsNull(column) Then Return Nothing
            Return CStr(Me(column))
        End Function

        ''' <summary>
        ''' A row cell takes DBNull, not Nothing, for "no value".
        ''' </summary>
        Private Sub SetText(ByVal column As String, ByVal value As String)
            If value Is Nothing Then
                Me(column) = DBNull.Value
            Else
                Me(column) = value
            End If
        End Sub

        Public Property No() As String
            Get
                Return GetText("No")
            End Get
            Set(ByVal Value As String)
                SetText("No", Value)
            End Set
        End Property

        Public Property Level() As Integer
            Get
                If Me.IsNull("Level") Then Return 0
                Return CInt(Me("Level"))
            End Get
            Set(ByVal Value As Integer)
                Me("Level") = Value
            End Set
        End Property

        Public Property Checked() As Boolean
            Get
                If Me.IsNull("Checked") Then Return False
                Return CBool(Me("Checked"))
            End Get
            Set(ByVal Value As Boolean)
                Me("Checked") = Value
            End Set
        End Property

        Public Property Icon() As String
            Get
                Return GetText("Icon")
            End Get
            Set(ByVal Value As String)
                SetText("Icon", Value)
            End Set
        End Property

        Public Property Subject() As String
            Get
                Return GetText("Subject")
            End Get
            Set(ByVal Value As String)
                SetText("Subject", Value)
            End Set
        End Property

        Public Property DueDateHolder() As String
            Get
                Return GetText("DueDateHolder")
            End Get
            Set(ByVal Value As String)
                SetText("DueDateHolder", Value)
            End Set
        End Property

        Public Property Priority() As String
            Get
                Return GetText("Priority")
            End Get
            Set(ByVal Value As String)
                SetText("Priority", Value)
            End Set
        End Property

        Public Property ReminderHolder() As String
            Get
                Return GetText("ReminderHolder")
            End Get
            Set(ByVal Value As String)
                SetText("ReminderHolder", Value)
            End Set
        End Property

        Public Property Description() As String
            Get
                Return GetText("Description")
            End Get
            Set(ByVal Value As String)
                SetText("Description", Value)
            End Set
        End Property

        Public Property Notes() As String
            Get
                Return GetText("Notes")
            End Get
            Set(ByVal Value As String)
                SetText("Notes", Value)
            End Set
        End Property
    End Class
#End Region

End Class
