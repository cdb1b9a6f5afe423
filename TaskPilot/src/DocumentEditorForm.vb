' Dialog for editing a Document's title, description, category and file name. The Document
' overload of the constructor stores the item, Load copies its fields into the controls, and
' Activated/Shown fills the category combo later through BeginInvoke. The combo is rebuilt
' whenever the task tree raises CategoriesUpdated. OK writes the trimmed control text back into
' the same Document and closes with DialogResult.OK.
Imports System.IO

Public Class DocumentEditorForm
    Inherits BaseForm
    Public Sub New()
        MyBase.new()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        AddHandler TaskTreeList.CategoriesUpdated, AddressOf CategoriesUpdatedHandler

    End Sub
    ''' <summary>
    ''' Sets _Doc before the form is shown, because LoadDocument reads _Doc during Load.
    ''' </summary>
    Public Sub New(ByVal docItem As Document)
        Me.New()
        _Doc = docItem
    End Sub
    Private _Loaded As Boolean
    Private _icoSmallIcon As Icon
    Private _strFileName As String
    Private _intFileSize As Int32
    Private _imaLargeIcon As Image
    Private _imaSmallIcon As Image
    Private _strDescriptioin As String
    Private _strTitle As String
    Private _Doc As Document
    Private _DisableWarning As Boolean

    Private Sub LoadDocument()


        lblFileSize.Text = ""
        lblFileType.Text = ""

        txtFileName.Text = _Doc.FileName
        picPictureBox1.Image = _Doc.LargeImage
        Me.borderControl1.Text = _Doc.Title
        txtTitle.Text = _Doc.Title
        txtDescription.Text = _Doc.Description
        cboCategory.Text = _Doc.Category
        ' The size is shown with group separators, so 1234567 appears as "1,234,567 bytes".
        Me.lblFileSize.Text = Format(_Doc.FileSize, "#,###,##0") & " bytes"
        Me.lblFileType.Text = _Doc.FileType
        picPictureBox1.BorderStyle = BorderStyle.None


    End Sub
    ''' <summary>
    ''' Handles both Activated and Shown, and acts only while Loaded is False. BeginInvoke defers
    ''' filling the combo until the current activation message has been processed.
    ''' </summary>
    Private Sub DocumentEditorForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated, MyBase.Shown
        If Not Loaded Then
            txtDescription.Focus()
            Me.BeginInvoke(New MethodInvoker(AddressOf SetCategoryList))

        End If
    End Sub

    Private Sub borderControl1_CloseButtonClicked() Handles borderControl1.CloseButtonClicked
        ' The close button goes through the Cancel button, so both follow the same cancel path.
        Me.cmdCancel.PerformClick()
    End Sub

    Private Sub DocumentEditorForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadDocument()
    End Sub
   
    ''' <summary>
    ''' Clears the images and items before refilling them, so repeated calls do not add duplicates.
    ''' Item values carry meaning: -999 is "-None-", -1 is "Custom...", and any other value is a
    ''' category UID.
    ''' </summary>
    Private Sub SetCategoryList()
        With Me.cboCategory.Properties
            .SmallImages = categoryImages
            categoryImages.Images.Clear()
            .Items.Clear()

            .Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("-None-", -999, -1))
            Dim counter As Int32
            For Each o As Category In DBSettings.GetCats(eCategoryType.Category).GetSortedList
                If o.DefaultImage Is Nothing Then
                    .Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(o.Title, o.UID, -1))
                Else
                    categoryImages.Images.Add(o.DefaultImage)
                    .Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(o.Title, o.UID, counter))
                    ' The image index advances only when an image is added. For categories A (no
                    ' image), B and C, the indexes are -1, 0 and 1.
                    counter = counter + 1
                End If
            Next
            .Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Custom...", -1, -1))

        End With
    End Sub

    Private Sub CategoriesUpdatedHandler()

        SetCategoryList()

    End Sub

    Private Sub cboCategory_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles cboCategory.EditValueChanging
        If TypeOf e.NewValue Is Int32 Then
            Select Case e.NewValue
                ' Choosing "Custom..." cancels the change so the previous category stays selected,
                ' then opens the category manager.
                Case -1
                    Application.DoEvents()
                    e.Cancel = True
                    CategoryManager.EditCategories(DBSettings.GetCats(eCategoryType.Category), Me)
                Case -999
                    ' "-None-" is stored as Nothing rather than as -999.
                    e.NewValue = Nothing
            End Select
        End If
    End Sub

 
    Private Sub cmdOK_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        With _Doc
            Dim msg As String = "Missing the File name."
            ' Only a new document must have a file name. Exiting early leaves DialogResult unset,
            ' so the dialog stays open.
            If .IsNew AndAlso Me.txtFileName.Text.Trim.Length = 0 Then
                Helper.ShowMessageBox(msg, "Missing Field.", MessageBoxIcon.Exclamation, MessageBoxButtons.OK, False, False, False, Nothing, False, False)
                Me.txtFileName.Focus()
                Exit Sub
            End If

            .Title = Me.txtTitle.Text.Trim
            .Description = Me.txtDescription.Text.Trim
            ' The category is saved by its display text, which LoadDocument later restores through
            ' cboCategory.Text.
            .Category = Me.cboCategory.Text.Trim
            .FileName = Me.txtFileName.Text.Trim
        End With
        Me.DialogResult = DialogResult.OK
    End Sub

    Public Property Loaded() As Boolean
        Get
            Return _Loaded
        End Get
        Set(ByVal value As Boolean)
            _Loaded = value
        End Set
    End Property

End Class
