''' <summary>
''' Edits a DailyRecurring object through three options: every N days, every weekday, or regenerate
''' a new task after N days. Reading DailyInfo copies the checked option into the object, setting
''' that mode's flag and clearing the other two. Every weekday and regenerate store an Interval of
''' 0. SetDailyInfo does the reverse, checking the options and loading the counts from the object; a
''' count of 0 or less leaves its box unchanged. While _Loading is True, which lasts from
''' construction until Load and during SetDailyInfo, editing a count does not select its option and
''' checking regenerate raises no RegenNewTaskChanged. RaiseRegenEvents lets a caller push the
''' current regenerate state to listeners on demand.
''' </summary>
Public Class recurrence_Daily
    Private _Daily As DailyRecurring
    Private _Loading As Boolean = True

    Public Event RegenNewTaskChanged(ByVal checked As Boolean)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Public ReadOnly Property DailyInfo() As DailyRecurring
        Get
            If _Daily Is Nothing Then
                _Daily = New DailyRecurring()
            End If

            If optEveryXdays.Checked Then
                _Daily.Interval = Convert.ToInt32(numEvery.Value)
                _Daily.IsXamountOfDays = True
                _Daily.EveryWeekday = False
                _Daily.IsRegenNewTask = False
            End If

            If optEveryWeekday.Checked Then
                _Daily.Interval = 0
                _Daily.EveryWeekday = True
                _Daily.IsXamountOfDays = False
                _Daily.IsRegenNewTask = False
            End If

            If optRegen.Checked Then
                _Daily.Interval = 0
                _Daily.IsRegenNewTask = True
                _Daily.IsXamountOfDays = False
                _Daily.EveryWeekday = False
                _Daily.RegenNewTaskInterval = Convert.ToInt32(numRegen.Value)
            End If

            Return _Daily
        End Get
    End Property
    Public Sub SetDailyInfo(ByVal value As DailyRecurring)
        _Daily = value
        If Not value Is Nothing Then
            _Loading = True
            With _Daily
                If .IsXamountOfDays Then
                    optEveryXdays.Checked = True
                End If

                If .Interval > 0 Then
                    numEvery.Value = .Interval
                End If

                If .IsRegenNewTask Then
                    optRegen.Checked = True
                End If

                If .EveryWeekday Then
                    optEveryWeekday.Checked = True
                End If

                If .RegenNewTaskInterval > 0 Then
                    numRegen.Value = .RegenNewTaskInterval
                End If
            End With
            _Loading = False
        End If
    End Sub

    Private Sub numEvery_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numEvery.EditValueChanged
        If _Loading Then
            Return
        End If

        optEveryXdays.Checked = True
    End Sub

    Private Sub numRegen_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numRegen.EditValueChanged
        If _Loading Then
            Return
        End If

        optRegen.Checked = True
    End Sub

    Private Sub recurrence_Daily_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _Loading = False
    End Sub

    Public Sub RaiseRegenEvents()
        RaiseEvent RegenNewTaskChanged(optRegen.Checked)
    End Sub

    Private Sub optRegen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRegen.CheckedChanged
        If _Loading Then
            Return
        End If

        RaiseEvent RegenNewTaskChanged(optRegen.Checked)
    End Sub
End Class
