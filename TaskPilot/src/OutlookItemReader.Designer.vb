<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OutlookItemReader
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
    Friend WithEvents grdOutlook As DevExpress.XtraGrid.GridControl
    Friend WithEvents viewOutlook As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents columnSubject As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents popupOutlook As DevExpress.XtraBars.PopupMenu
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents popupImport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupOpen As DevExpress.XtraBars.BarButtonItem

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grdOutlook = New DevExpress.XtraGrid.GridControl
        Me.viewOutlook = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.columnSubject = New DevExpress.XtraGrid.Columns.GridColumn
        Me.popupOutlook = New DevExpress.XtraBars.PopupMenu
        Me.popupImport = New DevExpress.XtraBars.BarButtonItem
        Me.BarManager1 = New DevExpress.XtraBars.BarManager
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.popupOpen = New DevExpress.XtraBars.BarButtonItem
        CType(Me.grdOutlook, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.viewOutlook, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupOutlook, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdOutlook
        '
        Me.grdOutlook.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'grdOutlook.EmbeddedNavigator
        '
        Me.grdOutlook.EmbeddedNavigator.Name = ""
        Me.grdOutlook.Location = New System.Drawing.Point(0, 0)
        Me.grdOutlook.MainView = Me.viewOutlook
        Me.grdOutlook.Name = "grdOutlook"
        Me.BarManager1.SetPopupContextMenu(Me.grdOutlook, Me.popupOutlook)
        Me.grdOutlook.Size = New System.Drawing.Size(568, 216)
        Me.grdOutlook.TabIndex = 1
        Me.grdOutlook.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.viewOutlook})
        '
        'viewOutlook
        '
        Me.viewOutlook.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.columnSubject})
        Me.viewOutlook.GridControl = Me.grdOutlook
        Me.viewOutlook.Name = "viewOutlook"
        Me.viewOutlook.OptionsBehavior.Editable = False
        Me.viewOutlook.OptionsSelection.MultiSelect = True
        Me.viewOutlook.OptionsView.ShowGroupPanel = False
        '
        'columnSubject
        '
        Me.columnSubject.Caption = "Subject"
        Me.columnSubject.FieldName = "Subject"
        Me.columnSubject.Name = "columnSubject"
        Me.columnSubject.Visible = True
        Me.columnSubject.VisibleIndex = 0
        '
        'popupOutlook
        '
        Me.popupOutlook.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popupImport), New DevExpress.XtraBars.LinkPersistInfo(Me.popupOpen)})
        Me.popupOutlook.Manager = Me.BarManager1
        Me.popupOutlook.Name = "popupOutlook"
        '
        'popupImport
        '
        Me.popupImport.Caption = "&Import..."
        Me.popupImport.Id = 0
        Me.popupImport.Name = "popupImport"
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.popupImport, Me.popupOpen})
        Me.BarManager1.MaxItemId = 2
        '
        'popupOpen
        '
        Me.popupOpen.Caption = "&Open..."
        Me.popupOpen.Id = 1
        Me.popupOpen.Name = "popupOpen"
        '
        'OutlookItemReader
        '
        Me.Controls.Add(Me.grdOutlook)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Name = "OutlookItemReader"
        Me.Size = New System.Drawing.Size(568, 216)
        CType(Me.grdOutlook, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.viewOutlook, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupOutlook, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
