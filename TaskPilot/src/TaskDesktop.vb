' Quick-entry form that turns the trimmed text box contents into a standalone task. Blank input is
' ignored. The task gets a new row id, equal Created and Modified stamps and no folder, and is
' saved. The form then clears and refocuses the box and flags the global tasks as updated.
Partial Public Class TaskDesktop
	Inherits BaseForm

Public Sub New()
	MyBase.New()

	'This call is required by the Windows Form Designer.
	InitializeComponent()

	'Add any initialization after the InitializeComponent() call
End Sub

Private Sub borderControl1_CloseButtonClicked() Handles borderControl1.CloseButtonClicked
	Me.Close()
End Sub

Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
	Dim taskName As String = Me.txtTask.Text.Trim
	If taskName Is Nothing OrElse taskName.Length = 0 Then Exit Sub
	Dim currentTask As New Task
	currentTask.Name = taskName
	currentTask.RowID = CInt(GlobalVariables.DBSettings.NewRowID)

	currentTask.Created = Date.Now
	currentTask.Modified = currentTask.Created
	currentTask.FolderUID = Nothing
	currentTask.Save()

	Me.txtTask.Text = Nothing
	Me.txtTask.Focus()
	GlobalVariables.TasksUpdated = True

End Sub

Private Sub TaskDesktop_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
	Me.Width = 0
End Sub
End Class
