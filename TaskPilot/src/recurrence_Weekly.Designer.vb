<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class recurrence_Weekly
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents numEvery As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lblLabel2 As System.Windows.Forms.Label
    Friend WithEvents optEveryXdays As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSunday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMonday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkTuesday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWednesday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkThursday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkFriday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSaturday As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    Friend WithEvents numRegen As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents optRegen As DevExpress.XtraEditors.CheckEdit
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.numEvery = New DevExpress.XtraEditors.SpinEdit
        Me.lblLabel2 = New System.Windows.Forms.Label
        Me.optEveryXdays = New DevExpress.XtraEditors.CheckEdit
        Me.chkSunday = New DevExpress.XtraEditors.CheckEdit
        Me.chkMonday = New DevExpress.XtraEditors.CheckEdit
        Me.chkTuesday = New DevExpress.XtraEditors.CheckEdit
        Me.chkWednesday = New DevExpress.XtraEditors.CheckEdit
        Me.chkThursday = New DevExpress.XtraEditors.CheckEdit
        Me.chkFriday = New DevExpress.XtraEditors.CheckEdit
        Me.chkSaturday = New DevExpress.XtraEditors.CheckEdit
        Me.lblLabel1 = New System.Windows.Forms.Label
        Me.numRegen = New DevExpress.XtraEditors.SpinEdit
        Me.optRegen = New DevExpress.XtraEditors.CheckEdit
        CType(Me.numEvery.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optEveryXdays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSunday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMonday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTuesday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWednesday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkThursday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFriday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSaturday.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numRegen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optRegen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'numEvery
        '
        Me.numEvery.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numEvery.Location = New System.Drawing.Point(94, 7)
        Me.numEvery.Name = "numEvery"
        Me.numEvery.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.numEvery.Properties.IsFloatValue = False
        Me.numEvery.Properties.Mask.EditMask = "N00"
        Me.numEvery.Properties.MaxValue = New Decimal(New Integer() {52, 0, 0, 0})
        Me.numEvery.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numEvery.Properties.UseCtrlIncrement = False
        Me.numEvery.Size = New System.Drawing.Size(56, 20)
        Me.numEvery.TabIndex = 1
        '
        'lblLabel2
        '
        Me.lblLabel2.AutoSize = True
        Me.lblLabel2.Location = New System.Drawing.Point(158, 10)
        Me.lblLabel2.Name = "lblLabel2"
        Me.lblLabel2.Size = New System.Drawing.Size(59, 16)
        Me.lblLabel2.TabIndex = 2
        Me.lblLabel2.Text = "week(s) on"
        '
        'optEveryXdays
        '
        Me.optEveryXdays.EditValue = True
        Me.optEveryXdays.Location = New System.Drawing.Point(2, 8)
        Me.optEveryXdays.Name = "optEveryXdays"
        Me.optEveryXdays.Properties.Caption = "Recur every"
        Me.optEveryXdays.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optEveryXdays.Properties.RadioGroupIndex = 1
        Me.optEveryXdays.Size = New System.Drawing.Size(84, 18)
        Me.optEveryXdays.TabIndex = 0
        '
        'chkSunday
        '
        Me.chkSunday.Location = New System.Drawing.Point(18, 31)
        Me.chkSunday.Name = "chkSunday"
        Me.chkSunday.Properties.Caption = "Sunday"
        Me.chkSunday.Size = New System.Drawing.Size(72, 18)
        Me.chkSunday.TabIndex = 3
        '
        'chkMonday
        '
        Me.chkMonday.Location = New System.Drawing.Point(106, 31)
        Me.chkMonday.Name = "chkMonday"
        Me.chkMonday.Properties.Caption = "Monday"
        Me.chkMonday.Size = New System.Drawing.Size(72, 18)
        Me.chkMonday.TabIndex = 4
        '
        'chkTuesday
        '
        Me.chkTuesday.Location = New System.Drawing.Point(194, 31)
        Me.chkTuesday.Name = "chkTuesday"
        Me.chkTuesday.Properties.Caption = "Tuesday"
        Me.chkTuesday.Size = New System.Drawing.Size(72, 18)
        Me.chkTuesday.TabIndex = 5
        '
        'chkWednesday
        '
        Me.chkWednesday.Location = New System.Drawing.Point(282, 31)
        Me.chkWednesday.Name = "chkWednesday"
        Me.chkWednesday.Properties.Caption = "Wednesday"
        Me.chkWednesday.Size = New System.Drawing.Size(88, 18)
        Me.chkWednesday.TabIndex = 6
        '
        'chkThursday
        '
        Me.chkThursday.Location = New System.Drawing.Point(18, 52)
        Me.chkThursday.Name = "chkThursday"
        Me.chkThursday.Properties.Caption = "Thursday"
        Me.chkThursday.Size = New System.Drawing.Size(72, 18)
        Me.chkThursday.TabIndex = 7
        '
        'chkFriday
        '
        Me.chkFriday.Location = New System.Drawing.Point(106, 52)
        Me.chkFriday.Name = "chkFriday"
        Me.chkFriday.Properties.Caption = "Friday"
        Me.chkFriday.Size = New System.Drawing.Size(72, 18)
        Me.chkFriday.TabIndex = 8
        '
        'chkSaturday
        '
        Me.chkSaturday.Location = New System.Drawing.Point(194, 52)
        Me.chkSaturday.Name = "chkSaturday"
        Me.chkSaturday.Properties.Caption = "Saturday"
        Me.chkSaturday.Size = New System.Drawing.Size(72, 18)
        Me.chkSaturday.TabIndex = 9
        '
        'lblLabel1
        '
        Me.lblLabel1.AutoSize = True
        Me.lblLabel1.Location = New System.Drawing.Point(198, 78)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(187, 16)
        Me.lblLabel1.TabIndex = 12
        Me.lblLabel1.Text = "week(s) after each task is completed"
        '
        'numRegen
        '
        Me.numRegen.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numRegen.Location = New System.Drawing.Point(132, 75)
        Me.numRegen.Name = "numRegen"
        Me.numRegen.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.numRegen.Properties.IsFloatValue = False
        Me.numRegen.Properties.Mask.EditMask = "N00"
        Me.numRegen.Properties.MaxValue = New Decimal(New Integer() {52, 0, 0, 0})
        Me.numRegen.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numRegen.Properties.UseCtrlIncrement = False
        Me.numRegen.Size = New System.Drawing.Size(56, 20)
        Me.numRegen.TabIndex = 11
        '
        'optRegen
        '
        Me.optRegen.Location = New System.Drawing.Point(2, 76)
        Me.optRegen.Name = "optRegen"
        Me.optRegen.Properties.Caption = "Regenerate new task"
        Me.optRegen.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optRegen.Properties.RadioGroupIndex = 1
        Me.optRegen.Size = New System.Drawing.Size(128, 18)
        Me.optRegen.TabIndex = 10
        Me.optRegen.TabStop = False
        '
        'recurrence_Weekly
        '
        Me.Controls.Add(Me.lblLabel1)
        Me.Controls.Add(Me.numRegen)
        Me.Controls.Add(Me.optRegen)
        Me.Controls.Add(Me.chkSaturday)
        Me.Controls.Add(Me.chkFriday)
        Me.Controls.Add(Me.chkThursday)
        Me.Controls.Add(Me.chkWednesday)
        Me.Controls.Add(Me.chkTuesday)
        Me.Controls.Add(Me.chkMonday)
        Me.Controls.Add(Me.chkSunday)
        Me.Controls.Add(Me.numEvery)
        Me.Controls.Add(Me.lblLabel2)
        Me.Controls.Add(Me.optEveryXdays)
        Me.Name = "recurrence_Weekly"
        Me.Size = New System.Drawing.Size(448, 124)
        CType(Me.numEvery.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optEveryXdays.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSunday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMonday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTuesday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWednesday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkThursday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFriday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSaturday.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numRegen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optRegen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
