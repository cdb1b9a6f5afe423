Partial Public Class WorkArea
    Inherits DevExpress.XtraEditors.XtraUserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The Tasks tab holds the task list; each plug-in adds a tab of its own beside it.
    ''' </summary>
    Friend WithEvents tabWorkArea As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabTasks As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents taskTreeList1 As TaskTreeList
    ''' <summary>
    ''' The plain-text notes and attachments panel follows the list's focused task. The list
    ''' shows the same in its own detail tabs, so the panel starts hidden.
    ''' </summary>
    Friend WithEvents taskDetails1 As TaskDetails

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.tabWorkArea = New DevExpress.XtraTab.XtraTabControl
        Me.tabTasks = New DevExpress.XtraTab.XtraTabPage
        Me.taskTreeList1 = New TaskTreeList
        Me.taskDetails1 = New TaskDetails
        CType(Me.tabWorkArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabWorkArea.SuspendLayout()
        Me.tabTasks.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabWorkArea
        '
        Me.tabWorkArea.Controls.Add(Me.tabTasks)
        Me.tabWorkArea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabWorkArea.Location = New System.Drawing.Point(0, 0)
        Me.tabWorkArea.Name = "tabWorkArea"
        Me.tabWorkArea.SelectedTabPage = Me.tabTasks
        Me.tabWorkArea.Size = New System.Drawing.Size(640, 480)
        Me.tabWorkArea.TabIndex = 0
        Me.tabWorkArea.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabTasks})
        '
        'tabTasks
        '
        Me.tabTasks.Controls.Add(Me.taskTreeList1)
        Me.tabTasks.Controls.Add(Me.taskDetails1)
        Me.tabTasks.Name = "tabTasks"
        Me.tabTasks.Size = New System.Drawing.Size(632, 452)
        Me.tabTasks.Text = "Tasks"
        '
        'taskTreeList1
        '
        Me.taskTreeList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.taskTreeList1.Location = New System.Drawing.Point(0, 0)
        Me.taskTreeList1.Name = "taskTreeList1"
        Me.taskTreeList1.Size = New System.Drawing.Size(632, 452)
        Me.taskTreeList1.TabIndex = 0
        '
        'taskDetails1
        '
        Me.taskDetails1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.taskDetails1.Location = New System.Drawing.Point(0, 302)
        Me.taskDetails1.Name = "taskDetails1"
        Me.taskDetails1.Size = New System.Drawing.Size(632, 150)
        Me.taskDetails1.TabIndex = 1
        Me.taskDetails1.Visible = False
        '
        'WorkArea
        '
        Me.Controls.Add(Me.tabWorkArea)
        Me.Name = "WorkArea"
        Me.Size = New System.Drawing.Size(640, 480)
        CType(Me.tabWorkArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabWorkArea.ResumeLayout(False)
        Me.tabTasks.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class
