' Shows a multi-page wizard and puts an image on each page whose Tag holds a file name, loading it
' from the Images\DemoImages folder under the application's current directory. All pages except
' the last get a new picture box that fills the page, and the last page's image goes into
' picFinish instead. Cancel and Finish both close the form.
Option Explicit On 

Imports Microsoft.Win32
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class DemoWizard

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		Setup()

	End Sub

#Region "Private VaraiblesDECLARES"
	Private _Folder As String
	Private _IsFirstRun As Boolean = True

	' Make form moveable
	Private Const WM_NCLBUTTONDOWN As Integer = &HA1
	Private Const HTCAPTION As Integer = 2

	'ReleaseCapture Releases captured Mouse
	'SendMessage Sends messages to windows

#End Region

#Region "Events"

	''' <summary>
	''' Releasing mouse capture and then sending WM_NCLBUTTONDOWN with HTCAPTION makes Windows treat
	''' a left press on the label as a title-bar grab, so the form can be dragged.
	''' </summary>
	Private Sub picPictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblLabel4.MouseDown
		If e.Button = MouseButtons.Left Then
			ReleaseCapture()
			SendMessage((Me.FindForm()).Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
		End If
	End Sub

	Private Sub wizard1_CancelButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles wizard1.CancelButtonClick
		Me.Close()
	End Sub

	Private Sub Setup()
		_Folder = System.IO.Path.Combine([Global].appInfo.CurrentDirectory, "Images\DemoImages")
	End Sub

	Private Sub wizard1_FinishButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles wizard1.FinishButtonClick
		Me.Close()
	End Sub

	Private Sub DemoWizard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

		_Folder = System.IO.Path.Combine([Global].appInfo.CurrentDirectory, "Images\DemoImages")
		Dim wizardpage As ActiproSoftware.Wizard.WizardPage
		Dim i As Integer
		' Stops at Count - 2 so the last page is left to picFinish below; with 5 pages, indices 0
		' to 3 get picture boxes.
		For i = 0 To Me.wizard1.Pages.Count - 2
			wizardpage = Me.wizard1.Pages(i)

			If Not wizardpage.Tag Is Nothing Then
				Dim pb As PictureBox = New PictureBox
				pb.Image = Images.GetImageFromPath(System.IO.Path.Combine(_Folder, CStr(wizardpage.Tag)))
				pb.SizeMode = PictureBoxSizeMode.CenterImage
				wizardpage.Controls.Add(pb)
				pb.Dock = DockStyle.Fill
				' Brings the docked image in front of the page's other controls.
				pb.BringToFront()
			End If
		Next

		'One more for the Finish page = Last page
		wizardpage = Me.wizard1.Pages(Me.wizard1.Pages.Count - 1)
		If Not wizardpage.Tag Is Nothing Then
			Me.picFinish.Image = Images.GetImageFromPath(System.IO.Path.Combine(_Folder, CStr(wizardpage.Tag)))
			Me.picFinish.SizeMode = PictureBoxSizeMode.CenterImage
		End If

	End Sub

#End Region

End Class
