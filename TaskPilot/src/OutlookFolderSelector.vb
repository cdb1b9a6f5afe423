Imports System.Runtime.InteropServices

Public Class OutlookFolderSelector
    Inherits BaseForm

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region


    ''' <summary>
    ''' cmdOK has no DialogResult set in the designer, so the dialog closes only when this handler
    ''' sets one; a folder of the wrong type leaves it open.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If Me.FolderType <> eOutlookFolderType.olAllFolders AndAlso _
           Me.outlookList1.SelectedFolder.DefaultItemType <> Me.FolderType Then
            Helper.ShowMessageBox("The selected folder is not of the correct type.", _
                                   "Invalid Selection", System.Windows.Forms.MessageBoxIcon.Warning, _
                                   System.Windows.Forms.MessageBoxButtons.OK, False, False, False, Nothing, False, False)
            Me.outlookList1.Focus()
        Else
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private _FolderCaption As String
    Private _FoldersLoaded As Boolean
    Private _FolderType As eOutlookFolderType = eOutlookFolderType.olAllFolders

    Public Property FolderType() As eOutlookFolderType
        Get
            Return _FolderType
        End Get
        Set(ByVal Value As eOutlookFolderType)
            _FolderType = Value
        End Set
    End Property

    Public Property FolderCaption() As String
        Get
            Return _FolderCaption
        End Get
        Set(ByVal Value As String)
            _FolderCaption = Value
        End Set
    End Property

    ''' <summary>
    ''' Activated fires each time the form regains focus, so the flag loads folders only once. Set
    ''' FolderType and FolderCaption before showing the dialog, because later changes are ignored.
    ''' Shown runs it too, where the window system raises no Activated for the dialog.
    ''' </summary>
    Private Sub OutlookFolderSelector_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated, MyBase.Shown
        If _FoldersLoaded = True Then Exit Sub

        Me.lblCaption.Text = Me.FolderCaption
        Me.outlookList1.FolderType = Me.FolderType
        Me.outlookList1.LoadFolders()

        ' The designer gives the list a wait cursor, which stays until loading ends.
        outlookList1.Cursor = Cursors.Default
        _FoldersLoaded = True
    End Sub


    Private Sub borderControl1_CloseButtonClicked() Handles borderControl1.CloseButtonClicked
        Me.Close()
    End Sub

End Class
