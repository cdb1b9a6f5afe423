Partial Class recurrence_Yearly
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents optEvery As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboEveryMonthy As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents numEveryDay As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents optNamedDate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboNamedIncrement As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cboNamedDateValue As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    Friend WithEvents cboNamedDateMonth As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents numRegen As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents optRegen As DevExpress.XtraEditors.CheckEdit
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.optEvery = New DevExpress.XtraEditors.CheckEdit
        Me.cboEveryMonthy = New DevExpress.XtraEditors.ComboBoxEdit
        Me.numEveryDay = New DevExpress.XtraEditors.SpinEdit
        Me.optNamedDate = New DevExpress.XtraEditors.CheckEdit
        Me.cboNamedIncrement = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cboNamedDateValue = New DevExpress.XtraEditors.ComboBoxEdit
        Me.lblLabel1 = New System.Windows.Forms.Label
        Me.cboNamedDateMonth = New DevExpress.XtraEditors.ComboBoxEdit
        Me.Label1 = New System.Windows.Forms.Label
        Me.numRegen = New DevExpress.XtraEditors.SpinEdit
        Me.optRegen = New DevExpress.XtraEditors.CheckEdit
        CType(Me.optEvery.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEveryMonthy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numEveryDay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optNamedDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNamedIncrement.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNamedDateValue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNamedDateMonth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numRegen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optRegen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'optEvery
        '
        Me.optEvery.EditValue = True
        Me.optEvery.Location = New System.Drawing.Point(2, 8)
        Me.optEvery.Name = "optEvery"
        Me.optEvery.Properties.Caption = "Every"
        Me.optEvery.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optEvery.Properties.RadioGroupIndex = 1
        Me.optEvery.Size = New System.Drawing.Size(56, 18)
        Me.optEvery.TabIndex = 0
        '
        'cboEveryMonthy
        '
        Me.cboEveryMonthy.EditValue = "January"
        Me.cboEveryMonthy.Location = New System.Drawing.Point(58, 8)
        Me.cboEveryMonthy.Name = "cboEveryMonthy"
        Me.cboEveryMonthy.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboEveryMonthy.Properties.DropDownRows = 12
        Me.cboEveryMonthy.Properties.Items.AddRange(New Object() {"January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December"})
        Me.cboEveryMonthy.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboEveryMonthy.Size = New System.Drawing.Size(100, 20)
        Me.cboEveryMonthy.TabIndex = 1
        '
        'numEveryDay
        '
        Me.numEveryDay.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numEveryDay.Location = New System.Drawing.Point(166, 8)
        Me.numEveryDay.Name = "numEveryDay"
        Me.numEveryDay.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.numEveryDay.Properties.IsFloatValue = False
        Me.numEveryDay.Properties.Mask.EditMask = "N00"
        Me.numEveryDay.Properties.MaxValue = New Decimal(New Integer() {31, 0, 0, 0})
        Me.numEveryDay.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numEveryDay.Properties.UseCtrlIncrement = False
        Me.numEveryDay.Size = New System.Drawing.Size(44, 20)
        Me.numEveryDay.TabIndex = 2
        '
        'optNamedDate
        '
        Me.optNamedDate.Location = New System.Drawing.Point(2, 42)
        Me.optNamedDate.Name = "optNamedDate"
        Me.optNamedDate.Properties.Caption = "The"
        Me.optNamedDate.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optNamedDate.Properties.RadioGroupIndex = 1
        Me.optNamedDate.Size = New System.Drawing.Size(56, 18)
        Me.optNamedDate.TabIndex = 3
        Me.optNamedDate.TabStop = False
        '
        'cboNamedIncrement
        '
        Me.cboNamedIncrement.EditValue = "first"
        Me.cboNamedIncrement.Location = New System.Drawing.Point(58, 41)
        Me.cboNamedIncrement.Name = "cboNamedIncrement"
        Me.cboNamedIncrement.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboNamedIncrement.Properties.Items.AddRange(New Object() {"first", "second", "third", "fourth", "last"})
        Me.cboNamedIncrement.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboNamedIncrement.Size = New System.Drawing.Size(64, 20)
        Me.cboNamedIncrement.TabIndex = 4
        '
        'cboNamedDateValue
        '
        Me.cboNamedDateValue.EditValue = "Saturday"
        Me.cboNamedDateValue.Location = New System.Drawing.Point(130, 41)
        Me.cboNamedDateValue.Name = "cboNamedDateValue"
        Me.cboNamedDateValue.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboNamedDateValue.Properties.DropDownRows = 10
        Me.cboNamedDateValue.Properties.Items.AddRange(New Object() {"Day", "Weekday", "Weekend day", "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cboNamedDateValue.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboNamedDateValue.Size = New System.Drawing.Size(120, 20)
        Me.cboNamedDateValue.TabIndex = 5
        '
        'lblLabel1
        '
        Me.lblLabel1.AutoSize = True
        Me.lblLabel1.Location = New System.Drawing.Point(255, 44)
        Me.lblLabel1.Name = "lblLabel1"
        Me.lblLabel1.Size = New System.Drawing.Size(14, 16)
        Me.lblLabel1.TabIndex = 6
        Me.lblLabel1.Text = "of"
        '
        'cboNamedDateMonth
        '
        Me.cboNamedDateMonth.EditValue = "January"
        Me.cboNamedDateMonth.Location = New System.Drawing.Point(276, 41)
        Me.cboNamedDateMonth.Name = "cboNamedDateMonth"
        Me.cboNamedDateMonth.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboNamedDateMonth.Properties.DropDownRows = 12
        Me.cboNamedDateMonth.Properties.Items.AddRange(New Object() {"January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December"})
        Me.cboNamedDateMonth.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboNamedDateMonth.Size = New System.Drawing.Size(100, 20)
        Me.cboNamedDateMonth.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(198, 78)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(183, 16)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "year(s) after each task is completed"
        '
        'numRegen
        '
        Me.numRegen.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numRegen.Location = New System.Drawing.Point(132, 75)
        Me.numRegen.Name = "numRegen"
        Me.numRegen.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.numRegen.Properties.IsFloatValue = False
        Me.numRegen.Properties.Mask.EditMask = "N00"
        Me.numRegen.Properties.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        Me.numRegen.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numRegen.Properties.UseCtrlIncrement = False
        Me.numRegen.Size = New System.Drawing.Size(56, 20)
        Me.numRegen.TabIndex = 9
        '
        'optRegen
        '
        Me.optRegen.Location = New System.Drawing.Point(2, 76)
        Me.optRegen.Name = "optRegen"
        Me.optRegen.Properties.Caption = "Regenerate new task"
        Me.optRegen.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optRegen.Properties.RadioGroupIndex = 1
        Me.optRegen.Size = New System.Drawing.Size(128, 18)
        Me.optRegen.TabIndex = 8
        Me.optRegen.TabStop = False
        '
        'recurrence_Yearly
        '
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.numRegen)
        Me.Controls.Add(Me.optRegen)
        Me.Controls.Add(Me.cboNamedDateMonth)
        Me.Controls.Add(Me.lblLabel1)
        Me.Controls.Add(Me.cboNamedDateValue)
        Me.Controls.Add(Me.cboNamedIncrement)
        Me.Controls.Add(Me.optNamedDate)
        Me.Controls.Add(Me.numEveryDay)
        Me.Controls.Add(Me.cboEveryMonthy)
        Me.Controls.Add(Me.optEvery)
        Me.Name = "recurrence_Yearly"
        Me.Size = New System.Drawing.Size(408, 104)
        CType(Me.optEvery.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEveryMonthy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numEveryDay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optNamedDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNamedIncrement.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNamedDateValue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNamedDateMonth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numRegen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optRegen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
