Partial Class TPJournalList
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
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents timeLine1 As Janus.Windows.TimeLine.TimeLine
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents btnJournalItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents imgTimeLine As System.Windows.Forms.ImageList
    Friend WithEvents btmMoveFirst As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnMoveLast As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnToday As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnDay As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnWeek As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnMonth As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tmrFocus As System.Windows.Forms.Timer
    Friend WithEvents tmrTimer As System.Timers.Timer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TPJournalList))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager()
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.btnJournalItem = New DevExpress.XtraBars.BarButtonItem()
        Me.btnDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.btmMoveFirst = New DevExpress.XtraBars.BarButtonItem()
        Me.btnMoveLast = New DevExpress.XtraBars.BarButtonItem()
        Me.btnToday = New DevExpress.XtraBars.BarButtonItem()
        Me.btnDay = New DevExpress.XtraBars.BarButtonItem()
        Me.btnWeek = New DevExpress.XtraBars.BarButtonItem()
        Me.btnMonth = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.timeLine1 = New Janus.Windows.TimeLine.TimeLine()
        Me.imgTimeLine = New System.Windows.Forms.ImageList(Me.components)
        Me.tmrFocus = New System.Windows.Forms.Timer(Me.components)
        Me.tmrTimer = New System.Timers.Timer()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.timeLine1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmrTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnJournalItem, Me.btmMoveFirst, Me.btnMoveLast, Me.btnToday, Me.btnDay, Me.btnWeek, Me.btnMonth, Me.btnDelete})
        Me.BarManager1.MaxItemId = 8
        '
        'Bar1
        '
        Me.Bar1.BarName = "Custom 1"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnJournalItem), New DevExpress.XtraBars.LinkPersistInfo(Me.btnDelete, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btmMoveFirst, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnMoveLast), New DevExpress.XtraBars.LinkPersistInfo(Me.btnToday, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnDay, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnWeek), New DevExpress.XtraBars.LinkPersistInfo(Me.btnMonth)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableClose = True
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Custom 1"
        '
        'btnJournalItem
        '
        Me.btnJournalItem.Caption = "New"
        Me.btnJournalItem.Glyph = CType(resources.GetObject("btnJournalItem.Glyph"), System.Drawing.Image)
        Me.btnJournalItem.Id = 0
        Me.btnJournalItem.Name = "btnJournalItem"
        Me.btnJournalItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'btnDelete
        '
        Me.btnDelete.Caption = "Delete"
        Me.btnDelete.Glyph = CType(resources.GetObject("btnDelete.Glyph"), System.Drawing.Image)
        Me.btnDelete.Id = 7
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'btmMoveFirst
        '
        Me.btmMoveFirst.Caption = "First"
        Me.btmMoveFirst.Glyph = CType(resources.GetObject("btmMoveFirst.Glyph"), System.Drawing.Image)
        Me.btmMoveFirst.Id = 1
        Me.btmMoveFirst.Name = "btmMoveFirst"
        Me.btmMoveFirst.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'btnMoveLast
        '
        Me.btnMoveLast.Caption = "Last"
        Me.btnMoveLast.Glyph = CType(resources.GetObject("btnMoveLast.Glyph"), System.Drawing.Image)
        Me.btnMoveLast.Id = 2
        Me.btnMoveLast.Name = "btnMoveLast"
        Me.btnMoveLast.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'btnToday
        '
        Me.btnToday.Caption = "Today"
        Me.btnToday.Id = 3
        Me.btnToday.Name = "btnToday"
        '
        'btnDay
        '
        Me.btnDay.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.btnDay.Caption = "Day"
        Me.btnDay.Glyph = CType(resources.GetObject("btnDay.Glyph"), System.Drawing.Image)
        Me.btnDay.Id = 4
        Me.btnDay.Name = "btnDay"
        Me.btnDay.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'btnWeek
        '
        Me.btnWeek.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.btnWeek.Caption = "Week"
        Me.btnWeek.Glyph = CType(resources.GetObject("btnWeek.Glyph"), System.Drawing.Image)
        Me.btnWeek.Id = 5
        Me.btnWeek.Name = "btnWeek"
        Me.btnWeek.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'btnMonth
        '
        Me.btnMonth.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.btnMonth.Caption = "Month"
        Me.btnMonth.Glyph = CType(resources.GetObject("btnMonth.Glyph"), System.Drawing.Image)
        Me.btnMonth.Id = 6
        Me.btnMonth.Name = "btnMonth"
        Me.btnMonth.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'timeLine1
        '
        Me.timeLine1.BottomTier.CustomFormat = "dd"
        Me.timeLine1.DefaultItemsImageIndex = 0
        Me.timeLine1.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.timeLine1.DropDownCalendar.Name = ""
        Me.timeLine1.DropDownCalendar.Size = New System.Drawing.Size(164, 168)
        Me.timeLine1.DropDownCalendar.TabIndex = 0
        Me.timeLine1.DropDownCalendar.Text = "Calendar"
        Me.timeLine1.DropDownCalendar.Visible = True
        Me.timeLine1.ExternalImageList = Me.imgTimeLine
        Me.timeLine1.FirstDate = New Date(2006, 1, 16, 0, 0, 0, 0)
        Me.timeLine1.ForceDropOnIntervals = True
        Me.timeLine1.ItemToolTip = Janus.Windows.TimeLine.ItemToolTip.Always
        Me.timeLine1.Location = New System.Drawing.Point(72, 404)
        Me.timeLine1.MiddleTier.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.timeLine1.MiddleTier.Interval = Janus.Windows.TimeLine.TimeLineInterval.Weeks
        Me.timeLine1.Name = "timeLine1"
        Me.timeLine1.Size = New System.Drawing.Size(688, 236)
        Me.timeLine1.TabIndex = 0
        Me.timeLine1.Text = "TimeLine1"
        Me.timeLine1.TopTier.Count = 5
        '
        'imgTimeLine
        '
        Me.imgTimeLine.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.imgTimeLine.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgTimeLine.ImageStream = CType(resources.GetObject("imgTimeLine.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgTimeLine.TransparentColor = System.Drawing.Color.Transparent
        '
        'tmrFocus
        '
        Me.tmrFocus.Interval = 200
        '
        'tmrTimer
        '
        Me.tmrTimer.Interval = 300.0R
        Me.tmrTimer.SynchronizingObject = Me
        '
        'TPJournalList
        '
        Me.Controls.Add(Me.timeLine1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "TPJournalList"
        Me.Size = New System.Drawing.Size(828, 700)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.timeLine1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmrTimer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
