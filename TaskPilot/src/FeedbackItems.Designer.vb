<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FeedbackItems
    Inherits BaseForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents borderControl1 As BorderControl
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents pnlPanel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlPanel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlPanel3 As System.Windows.Forms.Panel
    Friend WithEvents cmdPurge As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEdit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents colDateSent As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSupportType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDescription As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colPleaseRespond As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents colStatus As DevExpress.XtraGrid.Columns.GridColumn
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FeedbackItems))
        Me.borderControl1 = New TaskPilot.BorderControl
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl
        Me.gridView1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.colDateSent = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colSupportType = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colDescription = New DevExpress.XtraGrid.Columns.GridColumn
        Me.colPleaseRespond = New DevExpress.XtraGrid.Columns.GridColumn
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        Me.colStatus = New DevExpress.XtraGrid.Columns.GridColumn
        Me.pnlPanel1 = New System.Windows.Forms.Panel
        Me.pnlPanel2 = New System.Windows.Forms.Panel
        Me.cmdEdit = New DevExpress.XtraEditors.SimpleButton
        Me.cmdPurge = New DevExpress.XtraEditors.SimpleButton
        Me.pnlPanel3 = New System.Windows.Forms.Panel
        Me.cmdClose = New DevExpress.XtraEditors.SimpleButton
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPanel1.SuspendLayout()
        Me.pnlPanel2.SuspendLayout()
        Me.pnlPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'borderControl1
        '
        Me.borderControl1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.borderControl1.BorderStyle = TaskPilot.BorderControlBorderStyle.Border
        Me.borderControl1.CaptionLocation = New System.Drawing.Point(110, 5)
        Me.borderControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.borderControl1.DragFormByHeader = True
        Me.borderControl1.EnterKeyTabsNextControl = True
        Me.borderControl1.HeaderBackColor = System.Drawing.Color.White
        Me.borderControl1.HeaderFont = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.borderControl1.HeaderGradientColor1 = System.Drawing.Color.White
        Me.borderControl1.HeaderGradientColor2 = System.Drawing.Color.White
        Me.borderControl1.HeaderImage = CType(resources.GetObject("borderControl1.HeaderImage"), System.Drawing.Image)
        Me.borderControl1.HeaderImageLocation = New System.Drawing.Point(3, -4)
        Me.borderControl1.Location = New System.Drawing.Point(0, 0)
        Me.borderControl1.Name = "borderControl1"
        Me.borderControl1.RoundCorners = TaskPilot.RoundCorners.None
        Me.borderControl1.ShowCloseButton = True
        Me.borderControl1.ShowCollapseButton = False
        Me.borderControl1.Size = New System.Drawing.Size(712, 33)
        Me.borderControl1.TabIndex = 1
        Me.borderControl1.Text = "Customer Feedback Items"
        '
        'GridControl1
        '
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.EmbeddedNavigator.Name = ""
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.MainView = Me.gridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit1})
        Me.GridControl1.Size = New System.Drawing.Size(712, 403)
        Me.GridControl1.TabIndex = 2
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridView1})
        '
        'gridView1
        '
        Me.gridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colDateSent, Me.colSupportType, Me.colDescription, Me.colPleaseRespond, Me.colStatus})
        Me.gridView1.GridControl = Me.GridControl1
        Me.gridView1.Name = "gridView1"
        Me.gridView1.OptionsBehavior.Editable = False
        Me.gridView1.OptionsCustomization.AllowFilter = False
        Me.gridView1.OptionsCustomization.AllowGroup = False
        Me.gridView1.OptionsView.AutoCalcPreviewLineCount = True
        Me.gridView1.OptionsView.ShowFilterPanel = False
        Me.gridView1.OptionsView.ShowGroupPanel = False
        Me.gridView1.OptionsView.ShowPreview = True
        Me.gridView1.PreviewFieldName = "Feedback"
        Me.gridView1.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colDateSent, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'colDateSent
        '
        Me.colDateSent.Caption = "Date/Time"
        Me.colDateSent.DisplayFormat.FormatString = "g"
        Me.colDateSent.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colDateSent.FieldName = "DateSent"
        Me.colDateSent.Name = "colDateSent"
        Me.colDateSent.OptionsColumn.AllowFocus = False
        Me.colDateSent.Visible = True
        Me.colDateSent.VisibleIndex = 0
        '
        'colSupportType
        '
        Me.colSupportType.Caption = "Feedback Type"
        Me.colSupportType.FieldName = "Subject"
        Me.colSupportType.Name = "colSupportType"
        Me.colSupportType.OptionsColumn.AllowFocus = False
        Me.colSupportType.Visible = True
        Me.colSupportType.VisibleIndex = 1
        '
        'colDescription
        '
        Me.colDescription.Caption = "Description"
        Me.colDescription.FieldName = "Feedback"
        Me.colDescription.Name = "colDescription"
        Me.colDescription.OptionsColumn.AllowFocus = False
        '
        'colPleaseRespond
        '
        Me.colPleaseRespond.Caption = "Respond"
        Me.colPleaseRespond.ColumnEdit = Me.RepositoryItemCheckEdit1
        Me.colPleaseRespond.FieldName = "ContactMe"
        Me.colPleaseRespond.Name = "colPleaseRespond"
        Me.colPleaseRespond.OptionsColumn.AllowFocus = False
        Me.colPleaseRespond.Visible = True
        Me.colPleaseRespond.VisibleIndex = 2
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'colStatus
        '
        Me.colStatus.Caption = "Sent Status"
        Me.colStatus.FieldName = "SendStatus"
        Me.colStatus.Name = "colStatus"
        Me.colStatus.OptionsColumn.AllowFocus = False
        Me.colStatus.Visible = True
        Me.colStatus.VisibleIndex = 3
        '
        'pnlPanel1
        '
        Me.pnlPanel1.Controls.Add(Me.GridControl1)
        Me.pnlPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPanel1.Location = New System.Drawing.Point(0, 33)
        Me.pnlPanel1.Name = "pnlPanel1"
        Me.pnlPanel1.Size = New System.Drawing.Size(712, 403)
        Me.pnlPanel1.TabIndex = 3
        '
        'pnlPanel2
        '
        Me.pnlPanel2.Controls.Add(Me.cmdEdit)
        Me.pnlPanel2.Controls.Add(Me.cmdPurge)
        Me.pnlPanel2.Controls.Add(Me.pnlPanel3)
        Me.pnlPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlPanel2.Location = New System.Drawing.Point(0, 436)
        Me.pnlPanel2.Name = "pnlPanel2"
        Me.pnlPanel2.Size = New System.Drawing.Size(712, 32)
        Me.pnlPanel2.TabIndex = 4
        '
        'cmdEdit
        '
        Me.cmdEdit.Location = New System.Drawing.Point(176, 4)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(148, 25)
        Me.cmdEdit.TabIndex = 8
        Me.cmdEdit.Text = "Edit/Send Current Item"
        '
        'cmdPurge
        '
        Me.cmdPurge.Image = CType(resources.GetObject("cmdPurge.Image"), System.Drawing.Image)
        Me.cmdPurge.Location = New System.Drawing.Point(8, 4)
        Me.cmdPurge.Name = "cmdPurge"
        Me.cmdPurge.Size = New System.Drawing.Size(148, 25)
        Me.cmdPurge.TabIndex = 7
        Me.cmdPurge.Text = "Purge Feedback Items"
        '
        'pnlPanel3
        '
        Me.pnlPanel3.Controls.Add(Me.cmdClose)
        Me.pnlPanel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlPanel3.Location = New System.Drawing.Point(624, 0)
        Me.pnlPanel3.Name = "pnlPanel3"
        Me.pnlPanel3.Size = New System.Drawing.Size(88, 32)
        Me.pnlPanel3.TabIndex = 6
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(8, 4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 25)
        Me.cmdClose.TabIndex = 5
        Me.cmdClose.Text = "Close"
        '
        'FeedbackItems
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(712, 468)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlPanel1)
        Me.Controls.Add(Me.pnlPanel2)
        Me.Controls.Add(Me.borderControl1)
        Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FeedbackItems"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPanel1.ResumeLayout(False)
        Me.pnlPanel2.ResumeLayout(False)
        Me.pnlPanel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
