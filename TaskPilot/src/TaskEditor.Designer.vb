Partial Public Class TaskEditor
    Inherits BaseForm

    Friend WithEvents dtStart As DevExpress.XtraEditors.DateEdit
    Friend WithEvents lblLabel11 As System.Windows.Forms.Label
    Friend WithEvents categoryImages As System.Windows.Forms.ImageList
    Friend WithEvents lblLabel12 As System.Windows.Forms.Label
    Friend WithEvents cboOwner As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents picReccurring As System.Windows.Forms.PictureBox
    Friend WithEvents tabMain As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabNotes As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tabDescription As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tabAttachments As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents textEditorNotes As TextEditor
    Friend WithEvents textEditorDescription As TextEditor
    Friend WithEvents documentEditor1 As DocumentEditor
    Friend WithEvents lblLabel7 As System.Windows.Forms.Label

    Friend WithEvents lblLabel13 As System.Windows.Forms.Label
    Friend WithEvents cboStatus As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents statusImages As System.Windows.Forms.ImageList
    Friend WithEvents ownerImages As System.Windows.Forms.ImageList
    Friend WithEvents schedulerStorage1 As DevExpress.XtraScheduler.SchedulerStorage
    Friend WithEvents ReminderScheduler As DevExpress.XtraScheduler.SchedulerControl
    Friend WithEvents DueDatesScheduler As DevExpress.XtraScheduler.SchedulerControl
    Friend WithEvents lblLabel14 As System.Windows.Forms.Label
    Friend WithEvents lblCreateDate As System.Windows.Forms.Label
    Friend WithEvents chkReminder As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdRecurrence As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblPercent As System.Windows.Forms.Label
    Friend WithEvents tabLinks As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tPLinksGrid1 As TPLinks.TPLinksGrid
End Class
