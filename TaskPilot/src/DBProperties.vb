' A dialog for editing the open database's settings: its title, description, and default folder
' and task icons, plus a read-only view of the database file's size and path. Load copies the
' values from GlobalVariables.DBSettings into the controls, with _Loading set so the checkbox
' handlers ignore those first changes. While the dialog is open, the checkboxes, the "clear"
' buttons and the icon pickers keep each picture box in step with its checkbox. Only cmdOK_Click
' writes the settings back. Cancel and the border's close button leave DBSettings untouched. The
' window can be moved by dragging lblLabel4.
Partial Public Class DBProperties

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Stays True until DBProperties_Load finishes. Load sets the checkboxes' Checked values, so
    ''' this flag stops the CheckedChanged handlers from clearing images or moving focus during that
    ''' setup.
    ''' </summary>
    Dim _Loading As Boolean = True
    ''' <summary>
    ''' Together with HTCAPTION, this message tells Windows a left press happened on the title bar,
    ''' so dragging a label moves the form.
    ''' </summary>
    Private Const WM_NCLBUTTONDOWN As Int32 = &HA1 'Used For Move Form
    Private Const HTCAPTION As Int32 = 2

    ''' <summary>
    ''' A picked icon becomes the task preview, and the popup closes at once.
    ''' </summary>
    Private Sub iconPicker1_ImageSelected(ByVal image As System.Drawing.Image) Handles iconPicker1.ImageSelected
        Me.picTaskDefault.Image = image
        Me.popupEditTask.ClosePopup()
    End Sub

    Private Sub DBProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' This flag is set to True every time the dialog loads, whatever else happens.
        [Global].applicationSettings("DEFAULT_FOLDER_ICON_MESSAGE_SHOWN") = True
        'initialize
        Me.popupContainerControl1.Size = iconPicker1.Size
        Me.PopupContainerControlFolder.Size = IconPickerFolder.Size

        'Default Folder Icon
        If GlobalVariables.DBSettings.DefaultFolderImage Is Nothing Then
            chkUseSystemDefault_Folder.Checked = True
            picFolderDefault.Enabled = False
            Me.popupDefaultFolderIcon.Enabled = False
        Else
            chkUseSystemDefault_Folder.Checked = False
            picFolderDefault.Image = GlobalVariables.DBSettings.DefaultFolderImage
            picFolderDefault.Enabled = True
            Me.popupDefaultFolderIcon.Enabled = True
        End If

        'Default Task Icon
        If GlobalVariables.DBSettings.DefaultTaskImage Is Nothing Then
            chkTaskDefault.Checked = True
            picTaskDefault.Enabled = False
            Me.popupEditTask.Enabled = False
        Else
            chkTaskDefault.Checked = False
            picTaskDefault.Image = GlobalVariables.DBSettings.DefaultTaskImage
            picTaskDefault.Enabled = True
            Me.popupEditTask.Enabled = True
        End If

        ' The size comes from the file on disk at GlobalVariables.DBPath, not from DBSettings.
        Dim db4oFile As New System.IO.FileInfo(GlobalVariables.DBPath)

        Dim dblSize As Integer = 0
        ' The Long length becomes a Boolean, so any nonzero length counts as True. For example,
        ' 1536 bytes gives 1.5, CInt rounds that to 2, and the label shows "2 KB ".
        If db4oFile.Length Then
            dblSize = CInt(db4oFile.Length / 1024)
        End If

        Me.lblSize.Text = dblSize.ToString("#,##0") & " KB "
        Me.lblPath.Text = GlobalVariables.DBPath
        Me.txtDescription.Text = GlobalVariables.DBSettings.Description
        Me.txtTitle.Text = GlobalVariables.DBSettings.Title
        _Loading = False
    End Sub
    Private Sub popupDefaultFolderIcon_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles popupDefaultFolderIcon.ButtonClick
        ' Only a button tagged "clear" is handled here. It resets to the system default, the same
        ' state as ticking the checkbox.
        Select Case e.Button.Tag
            Case "clear"
                picFolderDefault.Image = Nothing
                chkUseSystemDefault_Folder.Checked = True
                picFolderDefault.Enabled = False
                Me.popupDefaultFolderIcon.Enabled = False
        End Select
    End Sub
    Private Sub popupEditTask_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles popupEditTask.ButtonClick
        Select Case e.Button.Tag
            Case "clear"
                picTaskDefault.Image = Nothing
                chkTaskDefault.Checked = True
                picTaskDefault.Enabled = False
                Me.popupEditTask.Enabled = False
        End Select
    End Sub

    Private Sub chkusesystemdefault_folder_checkedchanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseSystemDefault_Folder.CheckedChanged
        If Not _Loading Then
            ' Ticking the box drops the chosen image so OK stores Nothing. Unticking it enables
            ' the picker and focuses it so an icon can be chosen.
            If chkUseSystemDefault_Folder.Checked = True Then
                picFolderDefault.Enabled = False
                popupDefaultFolderIcon.Enabled = False
                picFolderDefault.Image = Nothing
            Else
                picFolderDefault.Enabled = True
                popupDefaultFolderIcon.Enabled = True
                popupDefaultFolderIcon.Focus()
            End If
        End If
    End Sub

    Private Sub chktaskdefault_checkedchanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTaskDefault.CheckedChanged
        If Not _Loading Then
            If chkTaskDefault.Checked = True Then
                picTaskDefault.Enabled = False
                popupEditTask.Enabled = False
                picTaskDefault.Image = Nothing
            Else
                picTaskDefault.Enabled = True
                popupEditTask.Enabled = True
                popupEditTask.Focus()
            End If
        End If
    End Sub

    Private Sub IconPickerFolder_ImageSelected(ByVal image As System.Drawing.Image) Handles IconPickerFolder.ImageSelected
        Me.picFolderDefault.Image = image
        Me.popupDefaultFolderIcon.ClosePopup()
    End Sub

    Private Sub picPictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblLabel4.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ReleaseCapture()
            ' ReleaseCapture first lets go of the label's mouse capture, so the caption message
            ' can start a normal window drag.
            SendMessage(Me.FindForm().Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub
    Private Sub borderControl1_CloseButtonClicked() Handles borderControl1.CloseButtonClicked
        ' The close button reuses the cancel path, so closing never saves.
        Me.cmdCancel.PerformClick()
    End Sub

    Private Sub DBProperties_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.txtTitle.Focus()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        'save db properties
        GlobalVariables.DBSettings.Title = Me.txtTitle.Text.Trim()
        GlobalVariables.DBSettings.Description = Me.txtDescription.Text.Trim()
        'Folder Icon
        If chkUseSystemDefault_Folder.Checked = True Then
            GlobalVariables.DBSettings.DefaultFolderImage = Nothing
        Else
            If Not Me.picFolderDefault.Image Is Nothing Then
                GlobalVariables.DBSettings.DefaultFolderImage = Me.picFolderDefault.Image
            Else
                GlobalVariables.DBSettings.DefaultFolderImage = Nothing
            End If
        End If
        'Task Icon
        If chkTaskDefault.Checked = True Then
            GlobalVariables.DBSettings.DefaultTaskImage = Nothing
        Else
            If Not Me.picTaskDefault.Image Is Nothing Then
                GlobalVariables.DBSettings.DefaultTaskImage = Me.picTaskDefault.Image
            Else
                GlobalVariables.DBSettings.DefaultTaskImage = Nothing
            End If
        End If


        ' Setting OK lets a caller using ShowDialog know the settings were changed.
        Me.DialogResult = DialogResult.OK
        Me.Close()
        Application.DoEvents()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Application.DoEvents()
    End Sub

End Class
