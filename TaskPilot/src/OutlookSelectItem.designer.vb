<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OutlookSelectItem
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents checkEdit1 As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblTaskSubject As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(OutlookSelectItem))
        Me.checkEdit1 = New DevExpress.XtraEditors.CheckEdit
        Me.lblTaskSubject = New System.Windows.Forms.Label
        CType(Me.checkEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'checkEdit1
        '
        Me.checkEdit1.Location = New System.Drawing.Point(4, 1)
        Me.checkEdit1.Name = "checkEdit1"
        Me.checkEdit1.Properties.Caption = ""
        Me.checkEdit1.Properties.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.checkEdit1.Properties.PictureChecked = CType(resources.GetObject("checkEdit1.Properties.PictureChecked"), System.Drawing.Image)
        Me.checkEdit1.Properties.PictureUnchecked = CType(resources.GetObject("checkEdit1.Properties.PictureUnchecked"), System.Drawing.Image)
        Me.checkEdit1.Size = New System.Drawing.Size(18, 20)
        Me.checkEdit1.TabIndex = 0
        '
        'lblTaskSubject
        '
        Me.lblTaskSubject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTaskSubject.Location = New System.Drawing.Point(25, 4)
        Me.lblTaskSubject.Name = "lblTaskSubject"
        Me.lblTaskSubject.Size = New System.Drawing.Size(507, 14)
        Me.lblTaskSubject.TabIndex = 1
        Me.lblTaskSubject.Text = "Task Name"
        '
        'OutlookSelectItem
        '
        Me.Controls.Add(Me.lblTaskSubject)
        Me.Controls.Add(Me.checkEdit1)
        Me.Name = "OutlookSelectItem"
        Me.Size = New System.Drawing.Size(540, 21)
        CType(Me.checkEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
