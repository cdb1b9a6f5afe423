Partial Public Class TaskDetails
    Inherits DevExpress.XtraEditors.XtraUserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ttpToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents memoEdit1 As DevExpress.XtraEditors.MemoEdit


    Friend WithEvents tabMain As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabNotes As DevExpress.XtraTab.XtraTabPage

    Friend WithEvents tabDocuments As DevExpress.XtraTab.XtraTabPage

    Friend WithEvents documentEditor1 As DocumentEditor

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TaskDetails))
        Me.memoEdit1 = New DevExpress.XtraEditors.MemoEdit()
        Me.ttpToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabMain = New DevExpress.XtraTab.XtraTabControl()
        Me.tabNotes = New DevExpress.XtraTab.XtraTabPage()
        Me.tabDocuments = New DevExpress.XtraTab.XtraTabPage()
        Me.documentEditor1 = New TaskPilot.DocumentEditor()
        CType(Me.memoEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.tabNotes.SuspendLayout()
        Me.tabDocuments.SuspendLayout()
        Me.SuspendLayout()
        '
        'memoEdit1
        '
        Me.memoEdit1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.memoEdit1.EditValue = ""
        Me.memoEdit1.Location = New System.Drawing.Point(0, 0)
        Me.memoEdit1.Name = "memoEdit1"
        Me.memoEdit1.Properties.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.memoEdit1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.memoEdit1.Properties.Appearance.Options.UseBackColor = True
        Me.memoEdit1.Properties.Appearance.Options.UseFont = True
        Me.memoEdit1.Properties.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        Me.memoEdit1.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.memoEdit1.Properties.LookAndFeel.UseWindowsXPTheme = False
        Me.memoEdit1.Size = New System.Drawing.Size(610, 374)
        Me.memoEdit1.TabIndex = 1
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabNotes)
        Me.tabMain.Controls.Add(Me.tabDocuments)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.tabMain.LookAndFeel.UseDefaultLookAndFeel = False
        Me.tabMain.LookAndFeel.UseWindowsXPTheme = False
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedTabPage = Me.tabNotes
        Me.tabMain.Size = New System.Drawing.Size(612, 400)
        Me.tabMain.TabIndex = 1
        Me.tabMain.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabNotes, Me.tabDocuments})
        Me.tabMain.Text = "XtraTabControl1"
        '
        'tabNotes
        '
        Me.tabNotes.Controls.Add(Me.memoEdit1)
        Me.tabNotes.Image = CType(resources.GetObject("tabNotes.Image"), System.Drawing.Image)
        Me.tabNotes.Name = "tabNotes"
        Me.tabNotes.Size = New System.Drawing.Size(610, 374)
        Me.tabNotes.Text = "Notes"
        '
        'tabDocuments
        '
        Me.tabDocuments.Controls.Add(Me.documentEditor1)
        Me.tabDocuments.Image = CType(resources.GetObject("tabDocuments.Image"), System.Drawing.Image)
        Me.tabDocuments.Name = "tabDocuments"
        Me.tabDocuments.Size = New System.Drawing.Size(610, 374)
        Me.tabDocuments.Text = "Attachments"
        '
        'documentEditor1
        '
        Me.documentEditor1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.documentEditor1.Appearance.Options.UseFont = True
        Me.documentEditor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.documentEditor1.DocumentSection = Nothing
        Me.documentEditor1.Location = New System.Drawing.Point(0, 0)
        Me.documentEditor1.Name = "documentEditor1"
        Me.documentEditor1.Size = New System.Drawing.Size(610, 374)
        Me.documentEditor1.TabIndex = 0
        '
        'TaskDetails
        '
        Me.Controls.Add(Me.tabMain)
        Me.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = False
        Me.Name = "TaskDetails"
        Me.Size = New System.Drawing.Size(612, 400)
        CType(Me.memoEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.tabNotes.ResumeLayout(False)
        Me.tabDocuments.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
