Partial Class ProjectTree
    Inherits DevExpress.XtraEditors.XtraUserControl

    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents btnNewFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnNewSubfolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnExpand As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnCollapse As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnMoveLeft As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnMoveRight As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnMoveUp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnMoveDown As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnProperties As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupFavorite As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuCopyFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents menuPasteFolder As DevExpress.XtraBars.BarButtonItem
End Class
