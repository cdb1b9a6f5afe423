Imports DevExpress.XtraEditors

Partial Public Class CheckImageListItem
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' This control has only designer setup and no behaviour of its own.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

End Class
