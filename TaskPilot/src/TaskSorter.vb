' Walks the user through every pair of loaded tasks, asks which of the two matters more, and adds
' one win per choice to a Sorter record keyed by the task's UID. LoadTasks must be called first to
' supply the task list. The Start button then shows pair (0,1), and each Top or Bottom click
' updates the tally, re-sorts the ranking and moves to the next pair through FillNext until the
' last pair is answered. SortedTasks exposes the ranking, and the Finish button closes the form
' with DialogResult.OK so the caller can read it.
Imports DevExpress.XtraEditors
Imports System.Runtime.InteropServices
Imports QUAVELOR.ApplicationHelper
Imports System.Windows.Forms

''' <summary>
''' Form dialog for moderating the importance of tasks to compared to all other tasks.
''' This is used to easily sort tasks by importance in preparation for the AutoScheduler
''' </summary>
Public Class TaskSorter
    Inherits BaseForm
    ''' <summary>
    ''' Tasks in caller order, read late-bound through UID, Name and ToString; the two index fields
    ''' below point into this list.
    ''' </summary>
    Private _Tasks As ArrayList
    ''' <summary>
    ''' Win tallies keyed by task UID, with one Sorter per task that has appeared in an answered
    ''' pair; Start and Restart replace it with an empty table.
    ''' </summary>
    Private _List As Hashtable
    ''' <summary>
    ''' Indices into _Tasks of the pair on screen; the bottom index stays above the top one.
    ''' </summary>
    Private _CurrentTop As Integer
    Private _CurrentBottom As Integer
    Private _Matched As Hashtable
    ''' <summary>
    ''' Sorter records in ascending order of wins, as last built by FillList; this is the reverse of
    ''' what listFixed shows.
    ''' </summary>
    Private _Sorted As ArrayList
    Private _Finished As Boolean
    ''' <summary>
    ''' One more than the number of pairs, n(n-1)/2 + 1, built up by GetMax.
    ''' </summary>
    Private _Max As Integer

    ''' <summary>
    ''' Sent with HTCAPTION so that a press on the header is handled as a press on the title bar,
    ''' which lets the user drag the form.
    ''' </summary>
    Private Const WM_NCLBUTTONDOWN As Int32 = &HA1
    Private Const HTCAPTION As Int32 = 2

#Region "Constructor"
    Public Sub New()
        MyBase.New()
        '
        ' Required for Windows Form Designer support
        '
        InitializeComponent()

        ' The pair labels stay empty until Start shows the first pair.
        lblTop.Text = Nothing
        lblBottom.Text = Nothing

        ' Each control takes the application-wide look and feel from OptionsManager, combined with
        ' this form's theme and skin settings.
        progressBarControl1.LookAndFeel.SetStyle( _
                  CType(OptionsManager.CurrentLookAndFeel.LookandFeel, DevExpress.LookAndFeel.LookAndFeelStyle), _
                  Me.LookAndFeel.UseWindowsXPTheme, Me.LookAndFeel.UseDefaultLookAndFeel, Me.LookAndFeel.SkinName)

        cmdStart.LookAndFeel.SetStyle( _
                 CType(OptionsManager.CurrentLookAndFeel.LookandFeel, DevExpress.LookAndFeel.LookAndFeelStyle), _
                 Me.LookAndFeel.UseWindowsXPTheme, Me.LookAndFeel.UseDefaultLookAndFeel, Me.LookAndFeel.SkinName)

        cmdRestart.LookAndFeel.SetStyle( _
                 CType(OptionsManager.CurrentLookAndFeel.LookandFeel, DevExpress.LookAndFeel.LookAndFeelStyle), _
                 Me.LookAndFeel.UseWindowsXPTheme, Me.LookAndFeel.UseDefaultLookAndFeel, Me.LookAndFeel.SkinName)

        listCurrent.LookAndFeel.SetStyle( _
                CType(OptionsManager.CurrentLookAndFeel.LookandFeel, DevExpress.LookAndFeel.LookAndFeelStyle), _
                Me.LookAndFeel.UseWindowsXPTheme, Me.LookAndFeel.UseDefaultLookAndFeel, Me.LookAndFeel.SkinName)

        listFixed.LookAndFeel.SetStyle( _
                CType(OptionsManager.CurrentLookAndFeel.LookandFeel, DevExpress.LookAndFeel.LookAndFeelStyle), _
                Me.LookAndFeel.UseWindowsXPTheme, Me.LookAndFeel.UseDefaultLookAndFeel, Me.LookAndFeel.SkinName)

        pnlTop.LookAndFeel.SetStyle( _
                CType(OptionsManager.CurrentLookAndFeel.LookandFeel, DevExpress.LookAndFeel.LookAndFeelStyle), _
                Me.LookAndFeel.UseWindowsXPTheme, Me.LookAndFeel.UseDefaultLookAndFeel, Me.LookAndFeel.SkinName)

        pnlBottom.LookAndFeel.SetStyle( _
                CType(OptionsManager.CurrentLookAndFeel.LookandFeel, DevExpress.LookAndFeel.LookAndFeelStyle), _
                Me.LookAndFeel.UseWindowsXPTheme, Me.LookAndFeel.UseDefaultLookAndFeel, Me.LookAndFeel.SkinName)


    End Sub

#End Region

#Region "Dialog Handling"
    ''' <summary>
    ''' Passes in the arraylist of tasks
    ''' </summary>
    Public Function LoadTasks(ByVal tasks As ArrayList)
        _Tasks = tasks
        Dim i As Integer
        For i = 0 To tasks.Count - 1
            Me.listCurrent.Items.Add(tasks(i))
        Next
        ' The designer keeps Next off on the first page; a list of two or more tasks has a pair
        ' to rank, so the user may go on to the analysis.
        If tasks.Count > 1 Then Me.pageStart.NextButtonEnabled = ActiproSoftware.Wizard.WizardButtonEnabledDefault.True

    End Function

    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        Me.listFixed.Items.Clear()
        _List = New Hashtable
        _Finished = False
        Me.pageProcess.NextButtonEnabled = ActiproSoftware.Wizard.WizardButtonEnabledDefault.True
        _CurrentTop = 0
        ' Shows tasks 0 and 1 as the first pair; this needs at least two tasks, which LoadTasks
        ' requires before it enables Next on the first page.
        Fill(1)

        'progress bar control
        Dim count As Integer = _Tasks.Count
        _Max = 0 'reset on restart button
        Me.progressBarControl1.Position = 0
        ' count is passed ByRef and ends at 1. With four tasks, GetMax leaves _Max at 7, so the
        ' bar's maximum becomes 6, the number of pairs.
        GetMax(count)
        Me.progressBarControl1.Properties.Maximum = _Max - 1 'subtract one so the max will reach 100%
        Me.cmdBottom.Enabled = True
        Me.cmdTop.Enabled = True
        Me.cmdStart.Enabled = False
        Me.cmdRestart.Enabled = True
        Me.cmdTop.Focus()
    End Sub

    ''' <summary>
    ''' Shows the task at _CurrentTop against the task at index n and records n as the bottom index,
    ''' so callers must set _CurrentTop first.
    ''' </summary>
    Private Sub Fill(ByVal n As Integer)
        Me.lblTop.Text = _Tasks(_CurrentTop).ToString
        Me.lblBottom.Text = _Tasks(n).ToString
        _CurrentBottom = n
    End Sub

    Private Sub cmdTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTop.Click
        ' Both tasks get a Sorter entry, so the task not picked still appears in the ranking with
        ' its current count, which is zero if it has never won.
        If Not _List.ContainsKey(_Tasks(_CurrentBottom).UID) Then
            Dim s As New Sorter
            s.ID = _Tasks(_CurrentBottom).UID
            s.Subject = _Tasks(_CurrentBottom).Name
            _List.Add(s.ID, s)
        End If
        If Not _List.ContainsKey(_Tasks(_CurrentTop).UID) Then
            Dim s As New Sorter
            s.ID = _Tasks(_CurrentTop).UID
            s.Subject = _Tasks(_CurrentTop).Name
            _List.Add(s.ID, s)
        End If

        ' The top task wins this pair and gains one point.
        Dim s1 As Sorter = _List(_Tasks(_CurrentTop).UID)
        s1.Value = s1.Value + 1

        ' The ranking is rebuilt after every answer, so _Sorted is current even if the user stops
        ' early.
        FillList()
        FillNext()
    End Sub

    Private Sub FillList()
        Me.listFixed.BeginUpdate()
        Me.listFixed.Items.Clear()
        Dim i As Integer
        Dim a As New ArrayList
        Dim s As Sorter
        For Each s In _List.Values
            a.Add(s)
        Next
        ' Equal counts have no defined order, since ArrayList.Sort does not keep the order of
        ' equal items.
        a.Sort(New SorterIComparer) 'sets to ascending order
        For i = 0 To a.Count - 1
            Me.listFixed.Items.Insert(0, a(i)) ' insert at zero to reverse the items so the highest are at the top
        Next
        _Sorted = a

        Me.listFixed.EndUpdate()
    End Sub

    ''' <summary>
    ''' Orders Sorter records by Value ascending; a Nothing entry sorts before any record.
    ''' </summary>
    Private Class SorterIComparer
        Implements IComparer
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim sorter1 As Sorter = CType(x, Sorter)
            Dim sorter2 As Sorter = CType(y, Sorter)
            If sorter1 Is Nothing And sorter2 Is Nothing Then
                Return (0)
            ElseIf sorter1 Is Nothing And Not sorter2 Is Nothing Then
                Return (-1)
            ElseIf Not sorter1 Is Nothing And sorter2 Is Nothing Then
                Return (1)
            Else
                Return (sorter1.Value.CompareTo(sorter2.Value))
            End If
        End Function
    End Class

    ''' <summary>
    ''' Sorter records with their win counts, lowest first; Nothing until the first answer is given.
    ''' </summary>
    Public ReadOnly Property SortedTasks() As ArrayList
        Get
            Return _Sorted
        End Get
    End Property

    ''' <summary>
    ''' Adds max-1, max-2, down to 1 to _Max, then a final 1; for max = 4 that is 3+2+1+1 = 7. max
    ''' is ByRef, so the recursion counts down the caller's variable, and the starting value must be
    ''' at least 1.
    ''' </summary>
    Private Sub GetMax(ByRef max As Integer)
        If max = 1 Then
            _Max += 1
        Else
            max -= 1
            _Max += max
            GetMax(max)
        End If
    End Sub

    Private Sub cmdBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBottom.Click
        If Not _List.ContainsKey(_Tasks(_CurrentBottom).UID) Then
            Dim s As New Sorter
            s.ID = _Tasks(_CurrentBottom).UID
            s.Subject = _Tasks(_CurrentBottom).Name
            _List.Add(s.ID, s)
        End If
        If Not _List.ContainsKey(_Tasks(_CurrentTop).UID) Then
            Dim s As New Sorter
            s.ID = _Tasks(_CurrentTop).UID
            s.Subject = _Tasks(_CurrentTop).Name
            _List.Add(s.ID, s)
        End If

        ' The bottom task wins this pair and gains one point.
        Dim s1 As Sorter = _List(_Tasks(_CurrentBottom).UID)
        s1.Value = s1.Value + 1

        FillList()
        FillNext()
    End Sub

    ''' <summary>
    ''' Steps through the pairs in row order. The bottom index runs to the last task, then the top
    ''' index moves up one and the bottom index restarts just above it; with four tasks the order is
    ''' (0,1), (0,2), (0,3), (1,2), (1,3), (2,3).
    ''' </summary>
    Private Sub FillNext()
        ' The last pair is the final two tasks. The buttons switch back so the user can start
        ' again, and the bar moves to its end.
        If _CurrentTop = _Tasks.Count - 2 AndAlso _CurrentBottom = _Tasks.Count - 1 Then
            Me.cmdBottom.Enabled = False
            Me.cmdTop.Enabled = False
            Me.cmdStart.Enabled = True
            Me.cmdRestart.Enabled = False
            Me.lblTop.Text = Nothing
            Me.lblBottom.Text = Nothing
            _Finished = True
            Me.progressBarControl1.Position = _Max
            ' The last pair is ranked, so Next leads on to the last page, where Finish saves.
            Me.pageProcess.NextButtonEnabled = ActiproSoftware.Wizard.WizardButtonEnabledDefault.True
        Else
            If _CurrentBottom = _Tasks.Count - 1 Then
                _CurrentTop += 1
                Dim newCurrent As Integer = _CurrentTop + 1
                Me.progressBarControl1.Position += 1
                Fill(newCurrent)

            Else
                _CurrentBottom += 1
                ' Keeps the bottom index off the top one so a task is not compared with itself.
                If _CurrentBottom = _CurrentTop Then
                    _CurrentBottom += 1
                    Me.progressBarControl1.Position += 1
                    Fill(_CurrentBottom)
                Else
                    Me.progressBarControl1.Position += 1
                    Fill(_CurrentBottom)
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Clears the tallies and returns to the first pair; the progress maximum set by Start still
    ''' holds, since the task list is unchanged.
    ''' </summary>
    Private Sub cmdRestart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRestart.Click
        Me.listFixed.Items.Clear()
        _List = New Hashtable
        _CurrentTop = 0
        Fill(1)
        _Finished = False
        Me.progressBarControl1.Position = 0
        Me.pageProcess.NextButtonEnabled = ActiproSoftware.Wizard.WizardButtonEnabledDefault.True
    End Sub

    ''' <summary>
    ''' Dragging the header label moves the form: mouse capture is released and the form's window is
    ''' sent a title-bar press.
    ''' </summary>
    Private Sub picPictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblHeader.MouseDown
        If e.Button = MouseButtons.Left Then
            ReleaseCapture()
            SendMessage(Me.FindForm.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub

#End Region
#Region "Wizard Handlers"

    Private Sub wizard1_CancelButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles wizard1.CancelButtonClick
        Me.Close()
    End Sub

    Private Sub wizard1_FinishButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles wizard1.FinishButtonClick
        ' OK tells the caller to read SortedTasks; Cancel closes without setting it.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub wizard1_HelpButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles wizard1.HelpButtonClick
        ' Opens the ImportanceWizard page of the help file at HelpManager.HelpPath.
        Help.ShowHelp(Me, HelpManager.HelpPath, "ImportanceWizard.htm")
    End Sub

#End Region



End Class
