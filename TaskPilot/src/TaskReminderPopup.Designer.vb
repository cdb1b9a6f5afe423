Partial Class TaskReminderPopup
  Inherits BaseForm

  'Form overrides dispose to clean up the component list.
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso Not components Is Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub
  Friend WithEvents borderControl1 As BorderControl
  Friend WithEvents lblHeader As System.Windows.Forms.Label
  Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
  Friend WithEvents cmdEdit As DevExpress.XtraEditors.SimpleButton
  Friend WithEvents lblLabel4 As System.Windows.Forms.Label
  Friend WithEvents cboReminder As DevExpress.XtraEditors.ComboBoxEdit
  Friend WithEvents cmdSnooze As DevExpress.XtraEditors.SimpleButton
  Friend WithEvents cmdDismissAll As DevExpress.XtraEditors.SimpleButton
  Friend WithEvents taskList As DevExpress.XtraEditors.ListBoxControl

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TaskReminderPopup))
    Me.borderControl1 = New TaskPilot.BorderControl
    Me.lblHeader = New System.Windows.Forms.Label
    Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
    Me.cmdEdit = New DevExpress.XtraEditors.SimpleButton
    Me.lblLabel4 = New System.Windows.Forms.Label
    Me.cboReminder = New DevExpress.XtraEditors.ComboBoxEdit
    Me.cmdSnooze = New DevExpress.XtraEditors.SimpleButton
    Me.cmdDismissAll = New DevExpress.XtraEditors.SimpleButton
    Me.taskList = New DevExpress.XtraEditors.ListBoxControl
    Me.borderControl1.SuspendLayout()
    CType(Me.cboReminder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.taskList, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'borderControl1
    '
    Me.borderControl1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(208, Byte), Integer))
    Me.borderControl1.BorderStyle = TaskPilot.BorderControlBorderStyle.Border
    Me.borderControl1.CaptionLocation = New System.Drawing.Point(40, 2)
    Me.borderControl1.Controls.Add(Me.lblHeader)
    Me.borderControl1.Dock = System.Windows.Forms.DockStyle.Top
    Me.borderControl1.DragFormByHeader = True
    Me.borderControl1.EnterKeyTabsNextControl = True
    Me.borderControl1.HeaderBackColor = System.Drawing.Color.White
    Me.borderControl1.HeaderFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.borderControl1.HeaderGradientColor1 = System.Drawing.Color.White
    Me.borderControl1.HeaderGradientColor2 = System.Drawing.Color.White
    Me.borderControl1.HeaderImage = CType(resources.GetObject("borderControl1.HeaderImage"), System.Drawing.Image)
    Me.borderControl1.HeaderImageLocation = New System.Drawing.Point(3, -4)
    Me.borderControl1.Location = New System.Drawing.Point(0, 0)
    Me.borderControl1.Name = "borderControl1"
    Me.borderControl1.RoundCorners = TaskPilot.RoundCorners.None
    Me.borderControl1.ShowCollapseButton = False
    Me.borderControl1.Size = New System.Drawing.Size(302, 36)
    Me.borderControl1.TabIndex = 0
    '
    'lblHeader
    '
    Me.lblHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblHeader.BackColor = System.Drawing.Color.Transparent
    Me.lblHeader.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblHeader.Location = New System.Drawing.Point(128, 8)
    Me.lblHeader.Name = "lblHeader"
    Me.lblHeader.Size = New System.Drawing.Size(168, 25)
    Me.lblHeader.TabIndex = 0
    Me.lblHeader.Text = "Task Reminder"
    Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.TopRight
    '
    'cmdCancel
    '
    Me.cmdCancel.Location = New System.Drawing.Point(232, 224)
    Me.cmdCancel.Name = "cmdCancel"
    Me.cmdCancel.Size = New System.Drawing.Size(64, 22)
    Me.cmdCancel.TabIndex = 6
    Me.cmdCancel.Text = "&Dismiss"
    '
    'cmdEdit
    '
    Me.cmdEdit.Location = New System.Drawing.Point(214, 191)
    Me.cmdEdit.Name = "cmdEdit"
    Me.cmdEdit.Size = New System.Drawing.Size(82, 22)
    Me.cmdEdit.TabIndex = 5
    Me.cmdEdit.Text = "&Open Task"
    '
    'lblLabel4
    '
    Me.lblLabel4.Location = New System.Drawing.Point(8, 176)
    Me.lblLabel4.Name = "lblLabel4"
    Me.lblLabel4.Size = New System.Drawing.Size(108, 16)
    Me.lblLabel4.TabIndex = 2
    Me.lblLabel4.Text = "&Remind me again in"
    Me.lblLabel4.TextAlign = System.Drawing.ContentAlignment.BottomLeft
    '
    'cboReminder
    '
    Me.cboReminder.EditValue = ""
    Me.cboReminder.Location = New System.Drawing.Point(8, 192)
    Me.cboReminder.Name = "cboReminder"
    Me.cboReminder.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
    Me.cboReminder.Size = New System.Drawing.Size(132, 20)
    Me.cboReminder.TabIndex = 3
    '
    'cmdSnooze
    '
    Me.cmdSnooze.Location = New System.Drawing.Point(146, 191)
    Me.cmdSnooze.Name = "cmdSnooze"
    Me.cmdSnooze.Size = New System.Drawing.Size(50, 22)
    Me.cmdSnooze.TabIndex = 4
    Me.cmdSnooze.Text = "&Snooze"
    '
    'cmdDismissAll
    '
    Me.cmdDismissAll.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.cmdDismissAll.Location = New System.Drawing.Point(8, 224)
    Me.cmdDismissAll.Name = "cmdDismissAll"
    Me.cmdDismissAll.Size = New System.Drawing.Size(71, 22)
    Me.cmdDismissAll.TabIndex = 7
    Me.cmdDismissAll.Text = "Dismiss &All"
    '
    'taskList
    '
    Me.taskList.ItemHeight = 16
    Me.taskList.Location = New System.Drawing.Point(4, 40)
    Me.taskList.Name = "taskList"
    Me.taskList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
    Me.taskList.Size = New System.Drawing.Size(294, 128)
    Me.taskList.TabIndex = 1
    '
    'TaskReminderPopup
    '
    Me.AcceptButton = Me.cmdEdit
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
    Me.CancelButton = Me.cmdDismissAll
    Me.ClientSize = New System.Drawing.Size(302, 250)
    Me.ControlBox = False
    Me.Controls.Add(Me.taskList)
    Me.Controls.Add(Me.cmdDismissAll)
    Me.Controls.Add(Me.cmdSnooze)
    Me.Controls.Add(Me.cboReminder)
    Me.Controls.Add(Me.lblLabel4)
    Me.Controls.Add(Me.cmdEdit)
    Me.Controls.Add(Me.cmdCancel)
    Me.Controls.Add(Me.borderControl1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.LookAndFeel.Style = CType(4, DevExpress.LookAndFeel.LookAndFeelStyle)
    Me.LookAndFeel.UseDefaultLookAndFeel = False
    Me.LookAndFeel.UseWindowsXPTheme = False
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "TaskReminderPopup"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.TopMost = True
    Me.borderControl1.ResumeLayout(False)
    CType(Me.cboReminder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.taskList, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
End Class
