<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OutlookList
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
    Friend WithEvents tlOutlook As DevExpress.XtraTreeList.TreeList
    Friend WithEvents TreeListColumn1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents tmrOutlookReaderLoader As System.Timers.Timer
    Friend WithEvents imgImageList1 As System.Windows.Forms.ImageList

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(OutlookList))
        Me.tlOutlook = New DevExpress.XtraTreeList.TreeList
        Me.TreeListColumn1 = New DevExpress.XtraTreeList.Columns.TreeListColumn
        Me.tmrOutlookReaderLoader = New System.Timers.Timer
        Me.imgImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.tlOutlook, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmrOutlookReaderLoader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlOutlook
        '
        Me.tlOutlook.Appearance.FocusedCell.BackColor = System.Drawing.SystemColors.Highlight
        Me.tlOutlook.Appearance.FocusedCell.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.tlOutlook.Appearance.FocusedCell.Options.UseBackColor = True
        Me.tlOutlook.Appearance.FocusedCell.Options.UseForeColor = True
        Me.tlOutlook.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TreeListColumn1})
        Me.tlOutlook.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlOutlook.KeyFieldName = "EntryID"
        Me.tlOutlook.Location = New System.Drawing.Point(0, 0)
        Me.tlOutlook.Name = "tlOutlook"
        Me.tlOutlook.OptionsBehavior.Editable = False
        Me.tlOutlook.OptionsView.ShowColumns = False
        Me.tlOutlook.OptionsView.ShowHorzLines = False
        Me.tlOutlook.OptionsView.ShowIndicator = False
        Me.tlOutlook.OptionsView.ShowVertLines = False
        Me.tlOutlook.SelectImageList = Me.imgImageList1
        Me.tlOutlook.Size = New System.Drawing.Size(288, 388)
        Me.tlOutlook.TabIndex = 1
        '
        'TreeListColumn1
        '
        Me.TreeListColumn1.Caption = "Name"
        Me.TreeListColumn1.FieldName = "Name"
        Me.TreeListColumn1.Name = "TreeListColumn1"
        Me.TreeListColumn1.VisibleIndex = 0
        '
        'tmrOutlookReaderLoader
        '
        Me.tmrOutlookReaderLoader.AutoReset = False
        Me.tmrOutlookReaderLoader.Interval = 1
        Me.tmrOutlookReaderLoader.SynchronizingObject = Me
        '
        'imgImageList1
        '
        Me.imgImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.imgImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgImageList1.ImageStream = CType(resources.GetObject("imgImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'OutlookList
        '
        Me.Controls.Add(Me.tlOutlook)
        Me.Name = "OutlookList"
        Me.Size = New System.Drawing.Size(288, 388)
        CType(Me.tlOutlook, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmrOutlookReaderLoader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
