' Dialog form that wraps an icon picker. On load it applies the current look and feel to the
' picker, and on activation it sizes itself to the picker. When the picker raises ImageSelected,
' the form stores the image for SelectedImage and sets an OK result. Cancel closes the form
' without setting an image.
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports System.Drawing.Design

Partial Public Class IconSelector
    Inherits BaseForm

    Private _Image As Image

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Public ReadOnly Property SelectedImage() As Image
        Get
            ' Stays Nothing unless the picker has raised ImageSelected.
            Return _Image
        End Get
    End Property

    Private Sub IconSelector_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Width = iconPicker1.Width
        Me.Height = iconPicker1.Height + 36

    End Sub

    Private Sub iconPicker1_ImageSelected(ByVal image As System.Drawing.Image) Handles iconPicker1.ImageSelected
        _Image = image
        ' Setting DialogResult on a modal form closes it, so picking an image ends the dialog with
        ' OK.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub IconSelector_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.iconPicker1.LookAndFeel.SetStyle(OptionsManager.CurrentLookAndFeel.LookandFeel, LookAndFeel.UseWindowsXPTheme, LookAndFeel.UseDefaultLookAndFeel, LookAndFeel.SkinName)
    End Sub

End Class
