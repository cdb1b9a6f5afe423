' A dialog that asks which way to sync. Each button stores its choice in _Sync and sets
' DialogResult to OK, which closes the modal dialog, and the caller then reads SyncType. A left
' press on lblLabel4 drags the whole window.
Imports TPHelper

Public Class SyncDB

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

   ''' <summary>
   ''' A window message and hit-test code that make a click read as a press on the title bar.
   ''' </summary>
   Private Const WM_NCLBUTTONDOWN As Integer = 161
   Private Const HTCAPTION As Integer = 2

#Region " Properties "
   Private _Sync As eSyncType

   Public ReadOnly Property SyncType() As eSyncType
     Get
       Return _Sync
     End Get
   End Property
#End Region

#Region " Controls and Events "

   Private Sub cmdUpdateRemote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdateRemote.Click
       _Sync = eSyncType.CurrentToRemote
       Me.DialogResult = DialogResult.OK
   End Sub

   Private Sub cmdUpdateCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdateCurrent.Click
       _Sync = eSyncType.RemoteToCurrent
       Me.DialogResult = DialogResult.OK
   End Sub

   Private Sub cmdFullSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFullSync.Click
       _Sync = eSyncType.Full
       Me.DialogResult = DialogResult.OK
   End Sub

   ''' <summary>
   ''' Releasing the mouse capture and then sending the title-bar press lets Windows move the form
   ''' while the button is held.
   ''' </summary>
   Private Sub picPictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblLabel4.MouseDown
       If e.Button = MouseButtons.Left Then
           ReleaseCapture()
           SendMessage(Me.FindForm().Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
       End If
   End Sub

#End Region

End Class
