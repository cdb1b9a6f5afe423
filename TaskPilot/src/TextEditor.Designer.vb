<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TextEditor
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents textControl1 As TXTextControl.TextControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.textControl1 = New TXTextControl.TextControl
        Me.SuspendLayout()
        '
        'textControl1
        '
        Me.textControl1.AcceptsTab = True
        Me.textControl1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.textControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.textControl1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.textControl1.HideSelection = False
        Me.textControl1.Location = New System.Drawing.Point(0, 0)
        Me.textControl1.Name = "textControl1"
        Me.textControl1.Size = New System.Drawing.Size(400, 200)
        Me.textControl1.TabIndex = 0
        Me.textControl1.Text = ""
        '
        'TextEditor
        '
        Me.Controls.Add(Me.textControl1)
        Me.Name = "TextEditor"
        Me.Size = New System.Drawing.Size(400, 200)
        Me.ResumeLayout(False)

    End Sub

End Class
