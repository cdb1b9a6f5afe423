Imports System.IO

''' <summary>
''' Asked when a new database is made (File > New Database), after the file name is chosen: start
''' blank, or start from one of the templates in the program's Templates folder (File > Save As
''' Template puts them there). The owner fills the template list through LoadTemplates and fills
''' it again when the dialog raises ReloadTemplates.
''' </summary>
Public Class NewDBType

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ' Blank is chosen until the user turns to the templates.
        _Loading = True
        Me.radioType.SelectedIndex = 0
        _Loading = False
    End Sub

#Region " Events "
    ''' <summary>
    ''' Raised when the user turns to the templates, so the list shows the Templates folder as it
    ''' is now; the handler calls LoadTemplates on this form.
    ''' </summary>
    Public Event ReloadTemplates(ByVal frm As NewDBType)
#End Region

#Region " Members "
    Private _Templates As New TemplateCollection
    Private _DBPath As String
    Private _DBType As eNewDBType = eNewDBType.Blank
    Private _SelectedTemplate As Template
    ''' <summary>
    ''' True while the form sets its own controls, so their change events do nothing.
    ''' </summary>
    Private _Loading As Boolean
#End Region

#Region " Properties "
    ''' <summary>
    ''' The chosen kind of database; Blank unless the user accepted a template.
    ''' </summary>
    Public ReadOnly Property DBType() As eNewDBType
        Get
            Return _DBType
        End Get
    End Property

    ''' <summary>
    ''' The template chosen with OK, or Nothing for a blank database.
    ''' </summary>
    Public ReadOnly Property SelectedTemplate() As Template
        Get
            Return _SelectedTemplate
        End Get
    End Property

    ''' <summary>
    ''' The file of the new database, as given to LoadFile.
    ''' </summary>
    Public ReadOnly Property DBPath() As String
        Get
            Return _DBPath
        End Get
    End Property
#End Region

#Region " Methods "
    ''' <summary>
    ''' Shows the templates by name, in name order; the template selected before stays selected
    ''' when it is still there. With no template the template choice is disabled.
    ''' </summary>
    Public Sub LoadTemplates(ByVal templates As TemplateCollection)
        _Loading = True
        Dim selectedName As String = Nothing
        If listTemplates.SelectedIndex >= 0 Then selectedName = CType(listTemplates.SelectedItem, String)

        _Templates = templates
        listTemplates.Items.Clear()
        Dim names As New ArrayList
        For Each t As Template In templates
            names.Add(t.Name)
        Next
        names.Sort()
        For Each name As String In names
            listTemplates.Items.Add(name)
        Next

        If listTemplates.Items.Count = 0 Then
            radioType.SelectedIndex = eNewDBType.Blank
            radioType.Properties.Items(eNewDBType.Template).Enabled = False
            lblNoTemplates.Visible = True
        Else
            radioType.Properties.Items(eNewDBType.Template).Enabled = True
            lblNoTemplates.Visible = False
            Dim index As Integer = -1
            If selectedName IsNot Nothing Then index = listTemplates.Items.IndexOf(selectedName)
            listTemplates.SelectedIndex = Math.Max(index, 0)
        End If
        listTemplates.Enabled = radioType.SelectedIndex = eNewDBType.Template
        _Loading = False
    End Sub

    ''' <summary>
    ''' The file the new database will be written to, shown so the user sees what is made.
    ''' </summary>
    Public Sub LoadFile(ByVal fileName As String)
        _DBPath = fileName
        txtFile.Text = Path.GetFileName(fileName)
        lblFolder.Text = Path.GetDirectoryName(fileName)
    End Sub

    Private Function FindTemplate(ByVal name As String) As Template
        For Each t As Template In _Templates
            If t.Name = name Then Return t
        Next
        Return Nothing
    End Function
#End Region

#Region " Event Handlers "
    Private Sub radioType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioType.SelectedIndexChanged
        If _Loading Then Exit Sub
        If radioType.SelectedIndex = eNewDBType.Template Then
            RaiseEvent ReloadTemplates(Me)
            listTemplates.Enabled = listTemplates.Items.Count > 0
            If listTemplates.Enabled Then listTemplates.Focus()
        Else
            listTemplates.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' A double click on a template takes it at once.
    ''' </summary>
    Private Sub listTemplates_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles listTemplates.DoubleClick
        If listTemplates.SelectedIndex >= 0 Then cmdOK.PerformClick()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If radioType.SelectedIndex = eNewDBType.Template Then
            Dim t As Template = Nothing
            If listTemplates.SelectedIndex >= 0 Then t = FindTemplate(CType(listTemplates.SelectedItem, String))
            If t Is Nothing Then
                ShowMessageDialog("Please select a template.", "Missing Information", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
                Exit Sub
            End If
            _DBType = eNewDBType.Template
            _SelectedTemplate = t
        Else
            _DBType = eNewDBType.Blank
            _SelectedTemplate = Nothing
        End If
        ' The button's own DialogResult is None, so a refused OK above keeps the dialog open.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub borderControl1_CloseButtonClicked() Handles borderControl1.CloseButtonClicked
        Me.cmdCancel.PerformClick()
    End Sub
#End Region

End Class
