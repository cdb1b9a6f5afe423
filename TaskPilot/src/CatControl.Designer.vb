Partial Class CatControl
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

    Friend WithEvents picMain As System.Windows.Forms.PictureBox
    Friend WithEvents txtCategory As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents pnlPanel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlBottomBorder As System.Windows.Forms.Panel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CatControl))
        Me.picMain = New System.Windows.Forms.PictureBox
        Me.txtCategory = New DevExpress.XtraEditors.ButtonEdit
        Me.pnlPanel1 = New System.Windows.Forms.Panel
        Me.pnlBottomBorder = New System.Windows.Forms.Panel
        CType(Me.txtCategory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'picMain
        '
        Me.picMain.BackColor = System.Drawing.Color.Transparent
        Me.picMain.Dock = System.Windows.Forms.DockStyle.Left
        Me.picMain.Location = New System.Drawing.Point(0, 0)
        Me.picMain.Name = "picMain"
        Me.picMain.Size = New System.Drawing.Size(32, 31)
        Me.picMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picMain.TabIndex = 0
        Me.picMain.TabStop = False
        '
        'txtCategory
        '
        Me.txtCategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCategory.EditValue = ""
        Me.txtCategory.Location = New System.Drawing.Point(0, 5)
        Me.txtCategory.Name = "txtCategory"
        Me.txtCategory.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "icon", -1, True, True, True, DevExpress.Utils.HorzAlignment.Center, CType(resources.GetObject("resource"), System.Drawing.Image), New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "Select Image", "change"), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", 20, True, True, False, DevExpress.Utils.HorzAlignment.Center, CType(resources.GetObject("resource1"), System.Drawing.Image), New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "Move Up", "up"), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", 20, True, True, False, DevExpress.Utils.HorzAlignment.Center, CType(resources.GetObject("resource2"), System.Drawing.Image), New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "Move Down", "down"), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "Edit", 24, True, True, False, DevExpress.Utils.HorzAlignment.Center, CType(resources.GetObject("resource3"), System.Drawing.Image), New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "Edit Item", "edit"), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "Delete", 20, True, True, False, DevExpress.Utils.HorzAlignment.Center, CType(resources.GetObject("resource4"), System.Drawing.Image), New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "Delete Item", "delete"), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "Save", -1, True, True, False, DevExpress.Utils.HorzAlignment.Center, CType(resources.GetObject("resource5"), System.Drawing.Image), New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "Save Changes", "save"), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "Cancel", -1, True, False, False, DevExpress.Utils.HorzAlignment.Center, CType(resources.GetObject("resource6"), System.Drawing.Image), New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), "Cancel Changes", "cancel")})
        Me.txtCategory.Size = New System.Drawing.Size(383, 24)
        Me.txtCategory.TabIndex = 1
        '
        'pnlPanel1
        '
        Me.pnlPanel1.BackColor = System.Drawing.Color.Transparent
        Me.pnlPanel1.Controls.Add(Me.txtCategory)
        Me.pnlPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPanel1.Location = New System.Drawing.Point(32, 0)
        Me.pnlPanel1.Name = "pnlPanel1"
        Me.pnlPanel1.Size = New System.Drawing.Size(388, 31)
        Me.pnlPanel1.TabIndex = 2
        '
        'pnlBottomBorder
        '
        Me.pnlBottomBorder.BackColor = System.Drawing.Color.Gainsboro
        Me.pnlBottomBorder.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottomBorder.Location = New System.Drawing.Point(0, 31)
        Me.pnlBottomBorder.Name = "pnlBottomBorder"
        Me.pnlBottomBorder.Size = New System.Drawing.Size(420, 1)
        Me.pnlBottomBorder.TabIndex = 3
        '
        'CatControl
        '
        Me.Controls.Add(Me.pnlPanel1)
        Me.Controls.Add(Me.picMain)
        Me.Controls.Add(Me.pnlBottomBorder)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = False
        Me.Name = "CatControl"
        Me.Size = New System.Drawing.Size(420, 32)
        CType(Me.txtCategory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
