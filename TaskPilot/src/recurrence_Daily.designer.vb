<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class recurrence_Daily
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents numEvery As DevExpress.XtraEditors.SpinEdit

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblLabel2 As System.Windows.Forms.Label
    Friend WithEvents optEveryXdays As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optEveryWeekday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optRegen As DevExpress.XtraEditors.CheckEdit

    Friend WithEvents numRegen As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.numEvery = New DevExpress.XtraEditors.SpinEdit
        Me.lblLabel2 = New System.Windows.Forms.Label
        Me.optEveryXdays = New DevExpress.XtraEditors.CheckEdit
        Me.optEveryWeekday = New DevExpress.XtraEditors.CheckEdit
        Me.optRegen = New DevExpress.XtraEditors.CheckEdit
        Me.numRegen = New DevExpress.XtraEditors.SpinEdit
        Me.lblLabel1 = New System.Windows.Forms.Label
        CType(Me.numEvery.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optEveryXdays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optEveryWeekday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optRegen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numRegen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'numEvery
        '
        Me.numEvery.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numEvery.Location = New System.Drawing.Point(62, 7)
        Me.numEvery.Name = "numEvery"
        Me.numEvery.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.numEvery.Properties.IsFloatValue = False
        CType(Me.numEvery.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.EditMask = "N00"
        Me.numEvery.Properties.MaxValue = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.numEvery.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numEvery.Properties.UseCtrlIncrement = False
        Me.numEvery.Size = New System.Drawing.Size(56, 20)
        Me.numEvery.TabIndex = 1
        '
        'lblLabel2
        '
        Me.lblLabel2.AutoSize = True
        Me.lblLabel2.Location = New System.Drawing.Point(126, 10)
        Me.lblLabel2.Name = "lblLabel2"
        Me.lblLabel2.Size = New System.Drawing.Size(36, 16)
        Me.lblLabel2.TabIndex = 2
        Me.lblLabel2.Text = "day(s)"
        '
        'optEveryXdays
        '
        Me.optEveryXdays.EditValue = True
        Me.optEveryXdays.Location = New System.Drawing.Point(2, 8)
        Me.optEveryXdays.Name = "optEveryXdays"
        Me.optEveryXdays.Properties.Caption = "Every"
        Me.optEveryXdays.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optEveryXdays.Properties.RadioGroupIndex = 1
        Me.optEveryXdays.Size = New System.Drawing.Size(60, 18)
        Me.optEveryXdays.TabIndex = 0
        '
        'optEveryWeekday
        '
        Me.optEveryWeekday.Location = New System.Drawing.Point(2, 42)
        Me.optEveryWeekday.Name = "optEveryWeekday"
        Me.optEveryWeekday.Properties.Caption = "Every weekday"
        Me.optEveryWeekday.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optEveryWeekday.Properties.RadioGroupIndex = 1
        Me.optEveryWeekday.Size = New System.Drawing.Size(116, 18)
        Me.optEveryWeekday.TabIndex = 3
        Me.optEveryWeekday.TabStop = False
        '
        'optRegen
        '
        Me.optRegen.Location = New System.Drawing.Point(2, 76)
        Me.optRegen.Name = "optRegen"
        Me.optRegen.Properties.Caption = "Regenerate new task"
        Me.optRegen.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optRegen.Properties.RadioGroupIndex = 1
        Me.optRegen.Size = New System.Drawing.Size(128, 18)
        Me.optRegen.TabIndex = 4
        Me.optRegen.TabStop = False
        '
        'numRegen
        '
        Me.numRegen.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numRegen.Location = New System.Drawing.Point(132, 75)
        Me.numRegen.Name = "numRegen"
        Me.numRegen.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.numRegen.Properties.IsFloatValue = False
        CType(Me.numRegen.Properties, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit).Mask.EditMask = "N00"
        Me.numRegen.Properties.MaxValue = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.numRegen.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numRegen.Properties.UseCtrlIncrement = False
        Me.numRegen.Size = New System.Drawing.Size(56, 20)
        Me.numRegen.TabIndex = 5
        '
        'lblLabel1
        '
        Me.lblLabel1.AutoSize = True
        Me.lblLabel1.Location = New System.Drawing.Point(198, 78)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(179, 16)
        Me.lblLabel1.TabIndex = 6
        Me.lblLabel1.Text = "day(s) after each task is completed"
        '
        'recurrence_Daily
        '
        Me.Controls.Add(Me.lblLabel1)
        Me.Controls.Add(Me.numRegen)
        Me.Controls.Add(Me.optRegen)
        Me.Controls.Add(Me.optEveryWeekday)
        Me.Controls.Add(Me.numEvery)
        Me.Controls.Add(Me.lblLabel2)
        Me.Controls.Add(Me.optEveryXdays)
        Me.Name = "recurrence_Daily"
        Me.Size = New System.Drawing.Size(440, 100)
        CType(Me.numEvery.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optEveryXdays.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optEveryWeekday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optRegen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numRegen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
