<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchItem
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cboField As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cboEquiv As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtValue As DevExpress.XtraEditors.TextEdit
    Friend WithEvents dateEdit1 As DevExpress.XtraEditors.DateEdit
    Friend WithEvents picDelete As System.Windows.Forms.PictureBox
    Friend WithEvents priorityImages As System.Windows.Forms.ImageList
    Friend WithEvents cboPriority As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents cboCombo As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents spinEdit1 As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents cboCategory As DevExpress.XtraEditors.ImageComboBoxEdit
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SearchItem))
        Me.cboField = New DevExpress.XtraEditors.ComboBoxEdit
        Me.cboEquiv = New DevExpress.XtraEditors.ComboBoxEdit
        Me.txtValue = New DevExpress.XtraEditors.TextEdit
        Me.dateEdit1 = New DevExpress.XtraEditors.DateEdit
        Me.picDelete = New System.Windows.Forms.PictureBox
        Me.priorityImages = New System.Windows.Forms.ImageList(Me.components)
        Me.cboPriority = New DevExpress.XtraEditors.ImageComboBoxEdit
        Me.cboCombo = New DevExpress.XtraEditors.ComboBoxEdit
        Me.spinEdit1 = New DevExpress.XtraEditors.SpinEdit
        Me.cboCategory = New DevExpress.XtraEditors.ImageComboBoxEdit
        CType(Me.cboField.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEquiv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtValue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dateEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPriority.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCombo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spinEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCategory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboField
        '
        Me.cboField.EditValue = ""
        Me.cboField.Location = New System.Drawing.Point(4, 4)
        Me.cboField.Name = "cboField"
        Me.cboField.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboField.Properties.DropDownRows = 10
        Me.cboField.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboField.Size = New System.Drawing.Size(144, 20)
        Me.cboField.TabIndex = 0
        '
        'cboEquiv
        '
        Me.cboEquiv.EditValue = ""
        Me.cboEquiv.Location = New System.Drawing.Point(156, 4)
        Me.cboEquiv.Name = "cboEquiv"
        Me.cboEquiv.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboEquiv.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboEquiv.Size = New System.Drawing.Size(124, 20)
        Me.cboEquiv.TabIndex = 1
        '
        'txtValue
        '
        Me.txtValue.Anchor = (CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.txtValue.EditValue = ""
        Me.txtValue.Location = New System.Drawing.Point(288, 4)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(155, 20)
        Me.txtValue.TabIndex = 2
        '
        'dateEdit1
        '
        Me.dateEdit1.Anchor = (CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.dateEdit1.EditValue = New Date(2005, 7, 6, 0, 0, 0, 0)
        Me.dateEdit1.Location = New System.Drawing.Point(288, 32)
        Me.dateEdit1.Name = "dateEdit1"
        Me.dateEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dateEdit1.Size = New System.Drawing.Size(155, 20)
        Me.dateEdit1.TabIndex = 3
        Me.dateEdit1.Visible = False
        '
        'picDelete
        '
        Me.picDelete.Anchor = (CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.picDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picDelete.Image = CType(resources.GetObject("picDelete.Image"), System.Drawing.Image)
        Me.picDelete.Location = New System.Drawing.Point(448, 6)
        Me.picDelete.Name = "picDelete"
        Me.picDelete.Size = New System.Drawing.Size(18, 18)
        Me.picDelete.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picDelete.TabIndex = 5
        Me.picDelete.TabStop = False
        '
        'priorityImages
        '
        Me.priorityImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.priorityImages.ImageSize = New System.Drawing.Size(16, 16)
        Me.priorityImages.ImageStream = CType(resources.GetObject("priorityImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.priorityImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'cboPriority
        '
        Me.cboPriority.Anchor = (CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.cboPriority.EditValue = ""
        Me.cboPriority.Location = New System.Drawing.Point(288, 60)
        Me.cboPriority.Name = "cboPriority"
        Me.cboPriority.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPriority.Properties.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Low", 1, 3), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Normal", 2, 0), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("High", 3, 1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Urgent", 4, 2)})
        Me.cboPriority.Properties.SmallImages = Me.priorityImages
        Me.cboPriority.Size = New System.Drawing.Size(156, 20)
        Me.cboPriority.TabIndex = 6
        Me.cboPriority.Visible = False
        '
        'cboCombo
        '
        Me.cboCombo.Anchor = (CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.cboCombo.EditValue = ""
        Me.cboCombo.Location = New System.Drawing.Point(288, 88)
        Me.cboCombo.Name = "cboCombo"
        Me.cboCombo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCombo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cboCombo.Size = New System.Drawing.Size(156, 20)
        Me.cboCombo.TabIndex = 7
        Me.cboCombo.Visible = False
        '
        'spinEdit1
        '
        Me.spinEdit1.Anchor = (CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.spinEdit1.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.spinEdit1.Location = New System.Drawing.Point(288, 116)
        Me.spinEdit1.Name = "spinEdit1"
        Me.spinEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton("spinner", DevExpress.XtraEditors.Controls.ButtonPredefines.Down), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "100%", -1, True, True, True, DevExpress.Utils.HorzAlignment.Center, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "", "100")})
        Me.spinEdit1.Properties.IsFloatValue = False
        Me.spinEdit1.Properties.Mask.EditMask = "N00"
        Me.spinEdit1.Properties.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        Me.spinEdit1.Properties.UseCtrlIncrement = False
        Me.spinEdit1.Size = New System.Drawing.Size(156, 22)
        Me.spinEdit1.TabIndex = 8
        Me.spinEdit1.Visible = False
        '
        'cboCategory
        '
        Me.cboCategory.EditValue = "ImageComboBoxEdit1"
        Me.cboCategory.Location = New System.Drawing.Point(32, 44)
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCategory.Size = New System.Drawing.Size(172, 20)
        Me.cboCategory.TabIndex = 10
        '
        'SearchItem
        '
        Me.Controls.Add(Me.cboCategory)
        Me.Controls.Add(Me.spinEdit1)
        Me.Controls.Add(Me.cboCombo)
        Me.Controls.Add(Me.cboPriority)
        Me.Controls.Add(Me.picDelete)
        Me.Controls.Add(Me.dateEdit1)
        Me.Controls.Add(Me.txtValue)
        Me.Controls.Add(Me.cboEquiv)
        Me.Controls.Add(Me.cboField)
        Me.Name = "SearchItem"
        Me.Size = New System.Drawing.Size(472, 148)
        CType(Me.cboField.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEquiv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtValue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dateEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPriority.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCombo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spinEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCategory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
