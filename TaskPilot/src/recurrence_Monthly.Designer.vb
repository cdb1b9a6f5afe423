<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class recurrence_Monthly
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.numEvery = New DevExpress.XtraEditors.SpinEdit
        Me.lblLabel2 = New System.Windows.Forms.Label
        Me.optEvery = New DevExpress.XtraEditors.CheckEdit
        Me.numEveryMonths = New DevExpress.XtraEditors.SpinEdit
        Me.lblLabel1 = New System.Windows.Forms.Label
        Me.optNamedDate = New DevExpress.XtraEditors.CheckEdit
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboNamedDateValue = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cboNamedIncrement = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblLabel3 = New System.Windows.Forms.Label
        Me.numNamedDate = New DevExpress.XtraEditors.SpinEdit
        Me.Label2 = New System.Windows.Forms.Label
        Me.numRegen = New DevExpress.XtraEditors.SpinEdit
        Me.optRegen = New DevExpress.XtraEditors.CheckEdit
        Me.spinDays = New DevExpress.XtraEditors.SpinEdit
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        CType(Me.numEvery.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optEvery.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numEveryMonths.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optNamedDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNamedDateValue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNamedIncrement.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numNamedDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numRegen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optRegen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spinDays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'numEvery
        '
        Me.numEvery.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numEvery.Location = New System.Drawing.Point(54, 7)
        Me.numEvery.Name = "numEvery"
        Me.numEvery.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.numEvery.Properties.IsFloatValue = False
        Me.numEvery.Properties.Mask.EditMask = "N00"
        Me.numEvery.Properties.MaxValue = New Decimal(New Integer() {31, 0, 0, 0})
        Me.numEvery.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numEvery.Properties.UseCtrlIncrement = False
        Me.numEvery.Size = New System.Drawing.Size(40, 20)
        Me.numEvery.TabIndex = 1
        '
        'lblLabel2
        '
        Me.lblLabel2.AutoSize = True
        Me.lblLabel2.Location = New System.Drawing.Point(100, 10)
        Me.lblLabel2.Name = "lblLabel2"
        Me.lblLabel2.Size = New System.Drawing.Size(44, 16)
        Me.lblLabel2.TabIndex = 2
        Me.lblLabel2.Text = "of every"
        '
        'optEvery
        '
        Me.optEvery.EditValue = True
        Me.optEvery.Location = New System.Drawing.Point(2, 8)
        Me.optEvery.Name = "optEvery"
        Me.optEvery.Properties.Caption = "Day"
        Me.optEvery.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optEvery.Properties.RadioGroupIndex = 1
        Me.optEvery.Size = New System.Drawing.Size(52, 18)
        Me.optEvery.TabIndex = 0
        '
        'numEveryMonths
        '
        Me.numEveryMonths.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numEveryMonths.Location = New System.Drawing.Point(148, 7)
        Me.numEveryMonths.Name = "numEveryMonths"
        Me.numEveryMonths.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.numEveryMonths.Properties.IsFloatValue = False
        Me.numEveryMonths.Properties.Mask.EditMask = "N00"
        Me.numEveryMonths.Properties.MaxValue = New Decimal(New Integer() {60, 0, 0, 0})
        Me.numEveryMonths.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numEveryMonths.Properties.UseCtrlIncrement = False
        Me.numEveryMonths.Size = New System.Drawing.Size(56, 20)
        Me.numEveryMonths.TabIndex = 3
        '
        'lblLabel1
        '
        Me.lblLabel1.AutoSize = True
        Me.lblLabel1.Location = New System.Drawing.Point(209, 10)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(49, 16)
        Me.lblLabel1.TabIndex = 4
        Me.lblLabel1.Text = "month(s)"
        '
        'optNamedDate
        '
        Me.optNamedDate.Location = New System.Drawing.Point(2, 42)
        Me.optNamedDate.Name = "optNamedDate"
        Me.optNamedDate.Properties.Caption = "The"
        Me.optNamedDate.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optNamedDate.Properties.RadioGroupIndex = 1
        Me.optNamedDate.Size = New System.Drawing.Size(44, 18)
        Me.optNamedDate.TabIndex = 5
        Me.optNamedDate.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(221, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 16)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "of every"
        '
        'cboNamedDateValue
        '
        Me.cboNamedDateValue.EditValue = "Saturday"
        Me.cboNamedDateValue.Location = New System.Drawing.Point(119, 41)
        Me.cboNamedDateValue.Name = "cboNamedDateValue"
        Me.cboNamedDateValue.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboNamedDateValue.Properties.DropDownRows = 10
        Me.cboNamedDateValue.Properties.Items.AddRange(New Object() {"Day", "Weekday", "Weekend day", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cboNamedDateValue.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboNamedDateValue.Size = New System.Drawing.Size(100, 20)
        Me.cboNamedDateValue.TabIndex = 7
        '
        'cboNamedIncrement
        '
        Me.cboNamedIncrement.EditValue = "first"
        Me.cboNamedIncrement.Location = New System.Drawing.Point(54, 41)
        Me.cboNamedIncrement.Name = "cboNamedIncrement"
        Me.cboNamedIncrement.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboNamedIncrement.Properties.Items.AddRange(New Object() {"first", "second", "third", "fourth", "last"})
        Me.cboNamedIncrement.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboNamedIncrement.Size = New System.Drawing.Size(59, 20)
        Me.cboNamedIncrement.TabIndex = 6
        '
        'lblLabel3
        '
        Me.lblLabel3.AutoSize = True
        Me.lblLabel3.Location = New System.Drawing.Point(308, 44)
        Me.lblLabel3.Name = "lblLabel3"
        Me.lblLabel3.Size = New System.Drawing.Size(49, 16)
        Me.lblLabel3.TabIndex = 10
        Me.lblLabel3.Text = "month(s)"
        '
        'numNamedDate
        '
        Me.numNamedDate.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numNamedDate.Location = New System.Drawing.Point(266, 41)
        Me.numNamedDate.Name = "numNamedDate"
        Me.numNamedDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.numNamedDate.Properties.IsFloatValue = False
        Me.numNamedDate.Properties.Mask.EditMask = "N00"
        Me.numNamedDate.Properties.MaxValue = New Decimal(New Integer() {60, 0, 0, 0})
        Me.numNamedDate.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numNamedDate.Properties.UseCtrlIncrement = False
        Me.numNamedDate.Size = New System.Drawing.Size(40, 20)
        Me.numNamedDate.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(198, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(192, 16)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "month(s) after each task is completed"
        '
        'numRegen
        '
        Me.numRegen.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numRegen.Location = New System.Drawing.Point(132, 92)
        Me.numRegen.Name = "numRegen"
        Me.numRegen.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.numRegen.Properties.IsFloatValue = False
        Me.numRegen.Properties.Mask.EditMask = "N00"
        Me.numRegen.Properties.MaxValue = New Decimal(New Integer() {60, 0, 0, 0})
        Me.numRegen.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numRegen.Properties.UseCtrlIncrement = False
        Me.numRegen.Size = New System.Drawing.Size(56, 20)
        Me.numRegen.TabIndex = 12
        '
        'optRegen
        '
        Me.optRegen.Location = New System.Drawing.Point(2, 93)
        Me.optRegen.Name = "optRegen"
        Me.optRegen.Properties.Caption = "Regenerate new task"
        Me.optRegen.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optRegen.Properties.RadioGroupIndex = 1
        Me.optRegen.Size = New System.Drawing.Size(128, 18)
        Me.optRegen.TabIndex = 11
        Me.optRegen.TabStop = False
        '
        'spinDays
        '
        Me.spinDays.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spinDays.Location = New System.Drawing.Point(266, 64)
        Me.spinDays.Name = "spinDays"
        Me.spinDays.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spinDays.Properties.IsFloatValue = False
        Me.spinDays.Properties.Mask.EditMask = "N00"
        Me.spinDays.Properties.MaxValue = New Decimal(New Integer() {31, 0, 0, 0})
        Me.spinDays.Properties.MinValue = New Decimal(New Integer() {31, 0, 0, -2147483648})
        Me.spinDays.Properties.UseCtrlIncrement = False
        Me.spinDays.Size = New System.Drawing.Size(40, 20)
        Me.spinDays.TabIndex = 17
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(308, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 16)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "days"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(204, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(58, 16)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "plus/minus"
        '
        'recurrence_Monthly
        '
        Me.Controls.Add(Me.spinDays)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.numRegen)
        Me.Controls.Add(Me.optRegen)
        Me.Controls.Add(Me.numNamedDate)
        Me.Controls.Add(Me.lblLabel3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboNamedDateValue)
        Me.Controls.Add(Me.cboNamedIncrement)
        Me.Controls.Add(Me.optNamedDate)
        Me.Controls.Add(Me.lblLabel1)
        Me.Controls.Add(Me.numEveryMonths)
        Me.Controls.Add(Me.numEvery)
        Me.Controls.Add(Me.lblLabel2)
        Me.Controls.Add(Me.optEvery)
        Me.Name = "recurrence_Monthly"
        Me.Size = New System.Drawing.Size(504, 132)
        CType(Me.numEvery.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optEvery.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numEveryMonths.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optNamedDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNamedDateValue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNamedIncrement.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numNamedDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numRegen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optRegen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spinDays.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents numEvery As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lblLabel2 As System.Windows.Forms.Label
    Friend WithEvents numEveryMonths As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    Friend WithEvents optEvery As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboNamedDateValue As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cboNamedIncrement As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblLabel3 As System.Windows.Forms.Label
    Friend WithEvents numNamedDate As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents numRegen As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents optRegen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optNamedDate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents spinDays As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label

End Class
