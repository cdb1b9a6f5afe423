' Shows a grid of links (web addresses, files, folders, task links and Outlook items) that belong
' to one parent ID, and serves as a plugin tab for the host through its container and plugin
' interfaces. Links come from LoadLinks, or from FolderChanged through LoadFolderLinks and the
' plugin data store. New links come from the two drop-down editors, from paste and from
' drag-and-drop, and all of them pass through AddLink. _Links is the grid's data source, and
' _parentUID names the owner stamped on new links. _DBOpen and _parentUID together decide in
' SetButtons which commands are live, so SetButtons runs after each change to rows or focus. When
' LoadPlugin has supplied _PluginData, saves and deletes go to it; otherwise the LinkCreated,
' LinkUpdated and LinkDeleted events are raised so the container can persist the change.
Imports System.IO

Public Class TPLinksGrid
    Inherits DevExpress.XtraEditors.XtraUserControl
    Implements QUAVELOR.TaskPilotPlugin.IExternalObjectContainer
    Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin

    ''' <summary>
    ''' Last row count reported through ItemCountChanged. SetButtons raises the event only when
    ''' viewMain.RowCount differs from it, so calling SetButtons again with no change raises
    ''' nothing. It starts at 0, so a first load that yields no rows reports nothing.
    ''' </summary>
    Private _CurrentRowCount As Integer
    ''' <summary>
    ''' Set by LoadLinks or LoadPlugin. It supplies the SHOW_PREVIEW setting, stores it again when
    ''' the menu toggles it, and provides the bar controller used in the Load handler.
    ''' </summary>
    Private _MainApplication As QUAVELOR.TaskPilotPlugin.IMainApplication
    ''' <summary>
    ''' Opens Outlook links by their ExternalID, and reads the current selection when Outlook items
    ''' are dropped on the grid. While it is Nothing, neither of these does anything.
    ''' </summary>
    Private _OutlookManager As QUAVELOR.TaskPilotPlugin.IOutlookManager
    ''' <summary>
    ''' Set by DatabaseOpened and cleared by DatabaseClosed. While it is False, SetButtons turns
    ''' every command off, the right-click menu is not shown, and DragEnter refuses drops.
    ''' </summary>
    Private _DBOpen As Boolean
    ''' <summary>
    ''' Focused row, updated by viewMain_FocusedRowChanged. It is Nothing when a group row has
    ''' focus. The parameterless OpenLink and the double-click handler read this field rather than
    ''' asking the grid again.
    ''' </summary>
    Private _CurrentLink As LinkItem


    ''' <summary>
    ''' Fixed value returned unchanged by PluginKey.
    ''' </summary>
    Private _Key As System.Guid = New Guid("B5C4F2AC-99D5-4793-9F19-4EC7A6A3813F")
    ''' <summary>
    ''' Built on first read of SystemTreeItems and reused after that.
    ''' </summary>
    Private _TreeItems As System.Collections.ArrayList
    ''' <summary>
    ''' ID of the single "All Links" tree item. FolderChanged compares plugin-folder IDs with it and
    ''' loads every link, without a parent filter, when they match.
    ''' </summary>
    Private Const LINKS_ALL_LINKS As String = "CF9138C9-D10A-4040-8549-F172D8C6FEF6"
    ''' <summary>
    ''' Becomes _parentUID while All Links is shown, so links added there are stamped with this
    ''' value. LoadFolderLinks also checks for it, to skip reloading All Links.
    ''' </summary>
    Private Const UNASSIGNED_KEY As String = "2C2FDB4D-CBB6-4cda-A048-A7CCC9102988"

    ''' <summary>
    ''' Integer.MinValue means the user has not yet chosen a filter. FindFile then leaves the
    ''' dialog's own index alone; after the first pick, the chosen index is reused.
    ''' </summary>
    Private _FilterIndex As Integer = Integer.MinValue
    ''' <summary>
    ''' The grid's data source. Each add and remove goes through this collection, and the grid is
    ''' unbound and rebound around the larger changes.
    ''' </summary>
    Private _Links As New LinkItemCollection

    ''' <summary>
    ''' Owner ID that AddLink stamps on each new link. Nothing means the current folder cannot hold
    ''' links: SetButtons turns the commands off, the paste timer disables Paste, DragEnter refuses
    ''' drops, and the empty grid shows an explanatory message.
    ''' </summary>
    Private _parentUID As String
    ''' <summary>
    ''' Plugin data store supplied by LoadPlugin. When it is Nothing, LoadFolderLinks does nothing,
    ''' and changes are reported through events rather than saved here.
    ''' </summary>
    Private _PluginData As QUAVELOR.TaskPilotPlugin.ITaskPilotData
    ''' <summary>
    ''' Folder ID most recently loaded by LoadFolderLinks. Nothing stands for the unfiltered All
    ''' Links load. Together with _parentUID it lets repeated requests for the same folder skip the
    ''' query.
    ''' </summary>
    Private _CurrentFolderID As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Docking uses reverse z-order, so the front-most control is docked last. Bringing the
        ' grid to the front makes it fill whatever space the other docked controls leave.
        GridControl1.Dock = DockStyle.Fill
        GridControl1.BringToFront()
        ' The rest of the setup is skipped when the current app domain is named DefaultDomain. The
        ' Load handler uses the same check.
        If AppDomain.CurrentDomain.FriendlyName.ToUpper = "DEFAULTDOMAIN" Then Exit Sub
        Dim fileTypeArray As New ArrayList
        fileTypeArray.Add("Microsoft Files (*.doc;*.xls;*.mpp;*.mdb)|*.doc;*.xls;*.mpp;*.mdb|")
        fileTypeArray.Add("Image Files (*.bmp;*.gif;*.jpg;*.jpe*;*.png;*.tif)|*.bmp;*.gif;*.jpg;*.jpe*;*.png;*.tif|")
        fileTypeArray.Add("Text (*.txt)|*.txt")
        fileTypeArray.Add("Web (*.htm;*.html)|*.htm;*.html")
        fileTypeArray.Add("All Files (*.*)|*.*")
        ' Only entries 0 to 2 are joined. The first two end in "|", so the result is "Microsoft
        ' Files ...|*.doc;...|Image Files ...|*.bmp;...|Text (*.txt)|*.txt", which gives three
        ' filter pairs with FilterIndex values 1, 2 and 3.
        Dim s As String = fileTypeArray(0) & fileTypeArray(1) & fileTypeArray(2)
        Me.openFileDialog1.Filter = s


    End Sub

    Public Event ItemCountChanged As QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.ItemCountChangedEventHandler Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.ItemCountChanged
    Public Event ItemAdded As QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.ItemAddedEventHandler Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.ItemAdded
    Public Event ItemUpdated As QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.ItemUpdatedEventHandler Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.ItemUpdated
    Public Event ItemDeleted As QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.ItemDeletedEventHandler Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.ItemDeleted

    ''' <summary>
    ''' These three events are raised only when _PluginData is Nothing, in place of Save or Delete
    ''' on the store.
    ''' </summary>
    Public Event LinkCreated(ByVal link As QUAVELOR.TaskPilotPlugin.ILink)
    Public Event LinkUpdated(ByVal link As QUAVELOR.TaskPilotPlugin.ILink)
    Public Event LinkDeleted(ByVal link As QUAVELOR.TaskPilotPlugin.ILink)


#Region "Private Functions"


    ''' <summary>
    ''' Works in three tiers. With no parent or a closed database, everything is off. With no rows,
    ''' only the two add buttons are on. With a real focused link, open, edit and delete come on,
    ''' and open-folder and copy are enabled only for file and folder links. Paste is turned off in
    ''' the first tier and otherwise left to tmrPaste.
    ''' </summary>
    Private Sub SetButtons()
        ' Errors while reading the row count, or thrown by ItemCountChanged handlers, are
        ' swallowed so that the button states below are still applied.
        Try
            If _CurrentRowCount <> viewMain.RowCount Then
                _CurrentRowCount = viewMain.RowCount
                RaiseEvent ItemCountChanged(Me, _CurrentRowCount)
            End If
        Catch ex As Exception
        End Try
        If _parentUID Is Nothing OrElse _DBOpen = False Then
            Me.btnAddFileLink.Enabled = False
            Me.btnAddLink.Enabled = False
            Me.btnDelete.Enabled = False
            Me.btnEditLink.Enabled = False
            btnOpen.Enabled = False
            Me.btnOpenFolder.Enabled = False
            Me.btnCopy.Enabled = False
            Me.btnPaste.Enabled = False
            popupOpen.Enabled = False
            popupOpenFolder.Enabled = False
            popupCopy.Enabled = False
        Else
            Me.btnAddFileLink.Enabled = True
            Me.btnAddLink.Enabled = True
            If viewMain.RowCount = 0 Then
                Me.btnDelete.Enabled = False
                Me.btnEditLink.Enabled = False
                Me.btnOpen.Enabled = False
                Me.btnOpenFolder.Enabled = False
                Me.btnCopy.Enabled = False
                popupCopy.Enabled = False
                popupOpen.Enabled = False
                popupOpenFolder.Enabled = False
            Else
                Dim link As LinkItem = viewMain.GetRow(viewMain.FocusedRowHandle)

                ' A group row has no link, and leaves the edit boxes as they are.
                If link IsNot Nothing Then
                    ' Points both edit drop-downs at the editor for this link type and preloads
                    ' it, so Edit opens already filled. Other types leave whichever container was
                    ' set last.
                    Select Case link.LinkType
                        Case eLinkType.Internet '0
                            popupEdit.DropDownControl = Me.containerLink
                            btnEditLink.DropDownControl = Me.containerLink
                            Me.txtDescription.Text = link.Description
                            Me.editURL.Text = link.Name
                            containerLink.Tag = link
                        Case eLinkType.File, eLinkType.Folder '1, 10
                            popupEdit.DropDownControl = Me.containerLinkFile
                            btnEditLink.DropDownControl = Me.containerLinkFile
                            Me.txtDescriptionFile.Text = link.Description
                            Me.editFile.Text = link.Name
                            containerLinkFile.Tag = link
                    End Select
                End If
                ' CurrentLink reads the same focused row through the interface type; for a group
                ' row it is Nothing, which turns edit, delete and open off.
                Dim mylink As QUAVELOR.TaskPilotPlugin.ILink
                mylink = CurrentLink()
                If mylink Is Nothing Then
                    Me.btnDelete.Enabled = False
                    Me.btnEditLink.Enabled = False
                    Me.btnOpen.Enabled = False
                    Me.btnOpenFolder.Enabled = False
                    Me.btnCopy.Enabled = False
                    popupCopy.Enabled = False
                    popupOpen.Enabled = False
                    popupOpenFolder.Enabled = False
                Else
                    Me.btnDelete.Enabled = True
                    Me.btnEditLink.Enabled = True
                    Me.btnOpen.Enabled = True
                    popupOpen.Enabled = True
                    ' Link types matched by neither case leave the open-folder and copy items as
                    ' they were after the last row that did match.
                    Select Case mylink.LinkType
                        Case eLinkType.Internet, eLinkType.Task, eLinkType.Attachment, 4, _
                            eLinkType.OutlookTask, eLinkType.OutlookMessage
                            Me.btnOpenFolder.Enabled = False
                            Me.btnCopy.Enabled = False
                            Me.popupCopy.Enabled = False
                            Me.popupOpenFolder.Enabled = False
                        Case eLinkType.Folder, eLinkType.File '10, 1
                            Me.btnOpenFolder.Enabled = True
                            Me.btnCopy.Enabled = True
                            Me.popupCopy.Enabled = True
                            popupOpenFolder.Enabled = True
                    End Select
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Removes the rows through the view, unbinds the grid and empties _Links. Setting _parentUID
    ''' to Nothing then makes SetButtons disable every command.
    ''' </summary>
    Public Sub ClearLinks()
        viewMain.SelectAll()
        viewMain.DeleteSelectedRows()
        Me.GridControl1.DataSource = Nothing
        _Links.Clear()
        _parentUID = Nothing
        SetButtons()
    End Sub


    ''' <summary>
    ''' Each element of linksList must be a LinkItem, because the typed For Each converts each
    ''' element and throws on any other type. MainApplication must not be Nothing, since the preview
    ''' setting is read from it without the check LoadPlugin makes.
    ''' </summary>
    Public Sub LoadLinks(ByVal parentUID As String, ByVal linksList As System.Collections.IList, ByVal OutlookManager As QUAVELOR.TaskPilotPlugin.IOutlookManager, ByVal MainApplication As QUAVELOR.TaskPilotPlugin.IMainApplication)
        _parentUID = parentUID
        GridControl1.DataSource = Nothing
        _Links.Clear()
        Dim link As LinkItem
        For Each link In linksList
            _Links.Add(link)
        Next
        _OutlookManager = OutlookManager
        GridControl1.DataSource = _Links
        Me._MainApplication = MainApplication
        ' The default of True means description preview lines show unless the stored setting says
        ' otherwise. menuDescriptionLine_ItemClick writes that setting.
        viewMain.OptionsView.ShowPreview = CBool(_MainApplication.GetDefaultItem(Me, "SHOW_PREVIEW", True))
        SetButtons()
    End Sub


    ''' <summary>
    ''' Resets the web editor to the bare prefix and clears the Tag, so the next save creates a new
    ''' link instead of editing the last one.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        txtDescription.Text = Nothing
        Me.editURL.Text = "http://"
        btnAddLink.DropDownControl.HidePopup()
        containerLink.Tag = Nothing
    End Sub

    ''' <summary>
    ''' FileName is cleared so the dialog opens with no name preselected. The chosen path lands in
    ''' editFile with focus on it, so Enter there triggers the save via editFile_KeyDown.
    ''' </summary>
    Private Sub FindFile()
        openFileDialog1.FileName = Nothing
        If Me._FilterIndex <> Integer.MinValue Then openFileDialog1.FilterIndex = Me._FilterIndex
        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            Dim m_Filename As String = openFileDialog1.FileName
            ' Remembered so the next browse opens with the same file type selected; for example,
            ' picking Text sets it to 3.
            _FilterIndex = openFileDialog1.FilterIndex
            editFile.Text = m_Filename
            editFile.Focus()
        End If
    End Sub

    Private Sub editFile_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles editFile.ButtonClick
        ' Only the editor button tagged "find" opens the dialog.
        If e.Button.Tag = "find" Then FindFile()
    End Sub

    Private Sub editURL_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles editURL.ButtonClick
        If e.Button.Tag = "goto" Then
            If editURL.Text.Trim.Length = 0 Then Exit Sub
            If editURL.Text.Trim = "http://" Then Exit Sub
            Try
                System.Diagnostics.Process.Start(editURL.Text.Trim)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' A non-Nothing Tag means an existing link is being edited; SetButtons or popupEdit_ItemPress
    ''' put it there. Otherwise a new Internet link is built, but blank text or the bare prefix
    ''' returns early and leaves the popup open.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim mylink As LinkItem
        If containerLink.Tag IsNot Nothing Then
            mylink = CType(containerLink.Tag, LinkItem)
            mylink.Name = editURL.Text.Trim
            mylink.Description = Me.txtDescription.Text.Trim
            If _PluginData IsNot Nothing Then
                _PluginData.Save(mylink)
            Else
                RaiseEvent LinkUpdated(mylink)
            End If
            ' The link object was changed in place rather than through the grid, so the view is
            ' told to redraw to show the new name and description.
            viewMain.LayoutChanged()
            btnAddLink.DropDownControl.HidePopup()
            txtDescription.Text = Nothing
            editURL.Text = "http://"
        Else
            mylink = New LinkItem
            If editURL.Text.Trim.Length = 0 Then Exit Sub
            If editURL.Text.Trim = "http://" Then Exit Sub
            mylink.Name = editURL.Text.Trim
            mylink.LinkType = eLinkType.Internet
            mylink.Description = Me.txtDescription.Text.Trim
            btnAddLink.DropDownControl.HidePopup()
            AddLink(mylink)
            Me.txtDescription.Text = Nothing
            editURL.Text = "http://"
        End If
        containerLink.Tag = Nothing
        SetButtons()
    End Sub

    ''' <summary>
    ''' Each new link enters the grid this way. It is stamped with the current parent, appended to
    ''' _Links, then saved to the store or announced with LinkCreated. After that the grid is
    ''' rebound, the new row is focused, and the buttons are refreshed.
    ''' </summary>
    Private Sub AddLink(ByVal link As LinkItem)
        link.ParentUID = _parentUID
        _Links.Add(link)
        If _PluginData IsNot Nothing Then
            _PluginData.Save(link)
        Else
            RaiseEvent LinkCreated(link)
        End If
        viewMain.BeginUpdate()
        GridControl1.DataSource = Nothing
        ' Processes pending window messages while the grid has no data source, before it is bound
        ' again.
        System.Windows.Forms.Application.DoEvents()
        GridControl1.DataSource = _Links
        viewMain.EndUpdate()
        ' GetRowHandle maps a data-source index to its row handle. The new link is always last in
        ' _Links, so with four links it looks up index 3, and that row gets focus even when the
        ' grid is sorted or grouped.
        viewMain.FocusedRowHandle = viewMain.GetRowHandle(_Links.Count - 1)
        SetButtons()
    End Sub

    ''' <summary>
    ''' Files and folders go to the shell with the open verb, Internet links to the default browser
    ''' as its argument (else to the system's handler), and Outlook items by ExternalID. Other types
    ''' do nothing, and start failures are swallowed.
    ''' </summary>
    Private Sub OpenLink(ByVal link As LinkItem)
        ' link must not be Nothing, because LinkType is read directly. Callers that pass the
        ' focused row while a group row has focus would raise here.
        Select Case link.LinkType
            Case eLinkType.Folder, eLinkType.File '10,1
                Dim prc As New System.Diagnostics.Process
                Try
                    prc.StartInfo.FileName = link.Name
                    prc.StartInfo.Verb = "open"
                    prc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                    prc.Start()
                Catch ex As Exception

                End Try
            Case eLinkType.Internet  '0
                Dim prc As New System.Diagnostics.Process
                Try
                    ' The link's address is passed to the default browser as its only argument.
                    prc.StartInfo.FileName = TPHelper.GeneralFunctions.getDefaultBrowser()
                    prc.StartInfo.Arguments = link.Name
                    prc.Start()
                Catch ex As Exception
                    ' With no default browser on record the system's handler opens the address, as
                    ' the Web drop-down's go button does.
                    Try
                        System.Diagnostics.Process.Start(link.Name)
                    Catch
                    End Try
                End Try
            Case eLinkType.OutlookTask, _
                eLinkType.OutlookMessage, _
                eLinkType.OutlookContact, _
                eLinkType.OutlookJournal, _
                eLinkType.OutlookAppointment '5- 9
                ' Needs both the manager and the ExternalID. The ExternalID is the item's EntryID,
                ' stored when it was dropped on the grid.
                If _OutlookManager IsNot Nothing AndAlso link.ExternalID IsNot Nothing Then
                    _OutlookManager.OpenItem(link.ExternalID)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Uses _CurrentLink, which the focus handler keeps in step. The row-count check stops a stale
    ''' link from opening once the grid is empty.
    ''' </summary>
    Private Sub OpenLink()
        If viewMain.RowCount = 0 Then Exit Sub
        If _CurrentLink Is Nothing Then Exit Sub
        OpenLink(_CurrentLink)
    End Sub

    ''' <summary>
    ''' Only the button tagged "view" opens the current link.
    ''' </summary>
    Private Sub RepositoryItemButtonEdit1_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
        Dim button As Object = e.Button.Tag
        Select Case CStr(button)
            Case "view"
                OpenLink()
        End Select
    End Sub

    ''' <summary>
    ''' Only plain Enter saves; Ctrl+Enter and Shift+Enter pass through. Marking the key handled
    ''' keeps the editor from processing Enter itself.
    ''' </summary>
    Private Sub editFile_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles editFile.KeyDown
        If e.Control = True Then Exit Sub
        If e.Shift = True Then Exit Sub
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Me.cmdSaveFileLink.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Paints the type column as a 16x16 icon followed by a label. File links take the shell icon
    ''' for the path, Attachment gets a label only, and a type not listed gets neither.
    ''' </summary>
    Private Sub viewMain_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles viewMain.CustomDrawCell
        ' An empty view is left alone, so GetRow is never asked for a row that does not exist.
        If viewMain.RowCount = 0 Then Exit Sub
        If e.Column Is colLinkType Then
            Dim link As QUAVELOR.TaskPilotPlugin.ILink = viewMain.GetRow(e.RowHandle)
            Dim LinkText As String
            Dim img As Image
            Select Case link.LinkType
                Case eLinkType.Internet
                    LinkText = "Internet"
                    img = Images.Internet
                Case eLinkType.Folder
                    LinkText = "Folder"
                    img = Images.Folder
                Case eLinkType.File
                    LinkText = "File"
                    Dim fso As New FileSystemIcons
                    Dim myIcon, myLargeIcon As System.Drawing.Icon
                    Dim typename As String

                    Try
                        ' Fills the icon variables through the helper. The large icon is drawn
                        ' scaled to 16x16 below; if the lookup fails, no image is drawn for the
                        ' row.
                        fso.GetFileIconFromFilename(link.Name, myIcon, myLargeIcon, typename)
                        img = myLargeIcon.ToBitmap
                    Catch ex As Exception
                    End Try
                Case eLinkType.Attachment
                    LinkText = "Attachment"
                Case eLinkType.Task
                    LinkText = "Task"
                    img = Images.TaskImage
                Case eLinkType.OutlookAppointment
                    LinkText = "Outlook Appt"
                    img = Images.OutlookAppointment
                Case eLinkType.OutlookJournal
                    LinkText = "Outlook Journal"
                    img = Images.OutlookJournal
                Case eLinkType.OutlookMessage
                    LinkText = "Outlook Msg"
                    img = Images.OutlookMessage
                Case eLinkType.OutlookTask
                    LinkText = "Outlook Task"
                    img = Images.OutlookTask
                Case eLinkType.OutlookContact
                    LinkText = "Outlook Contact"
                    img = Images.OutlookContact
            End Select
            Try
                ' Icon at a 2-pixel inset, label at X+20, which is 2 + 16 + 2, so the label starts
                ' 2 pixels after the icon.
                If img IsNot Nothing Then e.Graphics.DrawImage(img, e.Bounds.X + 2, e.Bounds.Y + 2, 16, 16)
            Catch ex As Exception
            End Try
            Try 'text
                ' The grid's own display text is cleared so only the label drawn here shows.
                e.DisplayText = Nothing
                e.Graphics.DrawString(LinkText, e.Appearance.Font, New SolidBrush(e.Appearance.ForeColor), e.Bounds.X + 20, e.Bounds.Y + 3)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when the focused handle is a group row or no row at all.
    ''' </summary>
    Private Function CurrentLink() As QUAVELOR.TaskPilotPlugin.ILink
        Return viewMain.GetRow(viewMain.FocusedRowHandle)
    End Function

    ''' <summary>
    ''' Opens the folder that contains the link's path. For C:\Docs\a.doc it opens C:\Docs; for a
    ''' Folder link C:\Docs it opens C:\, the parent. The focused row must be a real link, which
    ''' SetButtons ensures by enabling this only for file and folder rows.
    ''' </summary>
    Private Sub OpenFolder()
        If viewMain.RowCount = 0 Then Exit Sub
        Dim link As QUAVELOR.TaskPilotPlugin.ILink
        link = CurrentLink()
        Dim path As String
        path = System.IO.Path.GetDirectoryName(link.Name)
        Try
            System.Diagnostics.Process.Start(path)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnOpenFolder_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnOpenFolder.ItemClick
        OpenFolder()
    End Sub

    ''' <summary>
    ''' Puts a one-entry FileDrop list on the clipboard, so a paste in the shell copies the file
    ''' itself. A path that no longer exists is reported and nothing is copied.
    ''' </summary>
    Private Sub CopyFile()
        If viewMain.RowCount = 0 Then Exit Sub
        Dim link As QUAVELOR.TaskPilotPlugin.ILink
        link = CurrentLink()
        If Not IO.File.Exists(link.Name) Then
            MessageBox.Show("The current file selected no longer exists.", "Invalid File", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim Files(0) As String
        Files(0) = link.Name
        Dim dataObject As New DataObject(DataFormats.FileDrop, Files)
        Clipboard.SetDataObject(dataObject)
    End Sub

    Private Sub btnCopy_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCopy.ItemClick
        CopyFile()
    End Sub

    Private Sub btnOpen_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnOpen.ItemClick
        OpenLink()
    End Sub

    ''' <summary>
    ''' The formats are tried in order: ANSI URL, Unicode URL, then file list. Only the first one
    ''' present is used, and the tmrPaste check looks for the same three formats. Each URL's bytes
    ''' are decoded with the matching encoding and added as an Internet link.
    ''' </summary>
    Private Sub PasteFile()
        Dim Data As IDataObject
        Data = Clipboard.GetDataObject
        Dim m As MemoryStream
        If Clipboard.GetDataObject.GetDataPresent("UniformResourceLocator", True) = True Then 'IE5,IE6
            Try
                m = Data.GetData("UniformResourceLocator")
                If m IsNot Nothing Then
                    Try
                        Dim output As Byte() = m.ToArray
                        Dim url As String = System.Text.Encoding.ASCII.GetString(output)
                        Dim mylink As LinkItem
                        mylink = New LinkItem
                        mylink.Name = url
                        mylink.LinkType = eLinkType.Internet
                        AddLink(mylink)
                    Catch ex As Exception

                    End Try
                End If
            Catch ex As Exception

            End Try
        ElseIf Clipboard.GetDataObject.GetDataPresent("UniformResourceLocatorW", True) Then ' Unicode , IE6
            Try
                m = Data.GetData("UniformResourceLocatorW")
                If m IsNot Nothing Then
                    Try
                        Dim output As Byte() = m.ToArray
                        Dim url As String = System.Text.Encoding.Unicode.GetString(output)
                        Dim mylink As LinkItem
                        mylink = New LinkItem
                        mylink.Name = url
                        mylink.LinkType = eLinkType.Internet
                        AddLink(mylink)
                    Catch ex As Exception

                    End Try
                End If
            Catch ex As Exception

            End Try
        ElseIf Clipboard.GetDataObject.GetDataPresent(DataFormats.FileDrop) Then

            ' Each path goes through AddLink on its own, so each is saved or announced separately
            ' and the grid is rebound once per path.
            Dim FileName() As String = Data.GetData(DataFormats.FileDrop)
            Dim mylink As LinkItem
            Dim File As String
            For Each File In FileName
                mylink = New LinkItem
                mylink.Name = File
                mylink.Description = Nothing

                ' A path that is neither an existing file nor an existing folder keeps whatever
                ' LinkType a new LinkItem starts with.
                If System.IO.File.Exists(File) Then
                    mylink.LinkType = eLinkType.File
                ElseIf System.IO.Directory.Exists(File) Then
                    mylink.LinkType = eLinkType.Folder
                End If
                AddLink(mylink)
            Next

        End If
        ' The grid is rebound once more at the end, even when no format matched.
        Me.GridControl1.DataSource = Nothing
        Me.GridControl1.DataSource = _Links
    End Sub

    Private Sub btnPaste_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPaste.ItemClick
        PasteFile()
    End Sub

    ''' <summary>
    ''' The right-click menu appears only while the database is open. HitPoint is the click position
    ''' in grid coordinates, so it is converted to screen coordinates for the popup.
    ''' </summary>
    Private Sub GridControl1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridControl1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If _DBOpen = False Then Exit Sub
            Dim p As Point
            p = viewMain.CalcHitInfo(New Point(e.X, e.Y)).HitPoint
            p = GridControl1.PointToScreen(p)
            popupGrid.ShowPopup(p)
        End If
    End Sub

    ''' <summary>
    ''' The type this container holds; LoadFolderLinks queries the store for the same type.
    ''' </summary>
    Public ReadOnly Property ObjectType() As System.Type Implements QUAVELOR.TaskPilotPlugin.IExternalObjectContainer.ObjectType
        Get
            Return GetType(LinkItem)
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Works like cmdSave_Click, with Tag deciding between edit and create. The type comes from
    ''' what exists on disk at save time: an existing file becomes File, an existing directory
    ''' becomes Folder, and anything else defaults to File.
    ''' </summary>
    Private Sub cmdSaveFileLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveFileLink.Click

        Dim mylink As LinkItem

        If containerLinkFile.Tag IsNot Nothing Then
            mylink = CType(containerLinkFile.Tag, LinkItem)
            mylink.Name = editFile.Text.Trim
            If IO.File.Exists(editFile.Text.Trim) Then
                mylink.LinkType = eLinkType.File
            ElseIf IO.Directory.Exists(editFile.Text.Trim) Then
                mylink.LinkType = eLinkType.Folder
            Else
                mylink.LinkType = eLinkType.File
            End If

            mylink.Description = Me.txtDescriptionFile.Text.Trim
            If _PluginData IsNot Nothing Then
                _PluginData.Save(mylink)
            Else
                RaiseEvent LinkUpdated(mylink)
            End If
            viewMain.LayoutChanged()
            btnAddFileLink.DropDownControl.HidePopup()
            txtDescriptionFile.Text = Nothing
            editFile.Text = Nothing
        Else
            mylink = New LinkItem
            ' Blank text returns early and leaves the popup open.
            If editFile.Text.Trim.Length = 0 Then Exit Sub
            ' A folder path also fails File.Exists, so the question is asked for folders too;
            ' after Yes, the directory check below stores it as Folder.
            If IO.File.Exists(editFile.Text.Trim) = False Then
                If MessageBox.Show("File does not exist. Do you want to continue anyway?", "Save Invalid File", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    editFile.Focus()
                    editFile.SelectAll()
                    Exit Sub
                End If
            End If

            mylink.Name = editFile.Text.Trim
            If IO.File.Exists(editFile.Text.Trim) Then
                mylink.LinkType = eLinkType.File
            ElseIf IO.Directory.Exists(editFile.Text.Trim) Then
                mylink.LinkType = eLinkType.Folder
            Else
                mylink.LinkType = eLinkType.File
            End If
            mylink.Description = Me.txtDescriptionFile.Text.Trim
            btnAddFileLink.DropDownControl.HidePopup()
            AddLink(mylink)
            txtDescriptionFile.Text = Nothing
            editFile.Text = Nothing

        End If
        containerLinkFile.Tag = Nothing


    End Sub

    ''' <summary>
    ''' Closes the file drop-down and clears the Tag, so the next save creates a new link.
    ''' </summary>
    Private Sub cmdFileCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFileCancel.Click
        btnAddFileLink.DropDownControl.HidePopup()
        containerLinkFile.Tag = Nothing
    End Sub

    ''' <summary>
    ''' Plain Enter in the address box triggers cmdSave, just as editFile_KeyDown does for the file
    ''' box.
    ''' </summary>
    Private Sub editURL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles editURL.KeyDown
        If e.Control = True Then Exit Sub
        If e.Shift = True Then Exit Sub
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Me.cmdSave.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' A double-click on a group row is left to the grid (expand or collapse) and opens nothing.
    ''' </summary>
    Private Sub viewMain_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles viewMain.DoubleClick
        If viewMain.RowCount = 0 Then Exit Sub
        If viewMain.IsGroupRow(viewMain.FocusedRowHandle) Then Exit Sub
        If _CurrentLink IsNot Nothing Then OpenLink()
    End Sub


    ''' <summary>
    ''' Clears the editor and the Tag that SetButtons may have filled from the focused row, so Save
    ''' creates a new link instead of overwriting that one.
    ''' </summary>
    Private Sub btnAddFileLink_ItemPress(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAddFileLink.ItemPress
        txtDescriptionFile.Text = Nothing
        editFile.Text = Nothing
        containerLinkFile.Tag = Nothing

    End Sub

    ''' <summary>
    ''' Lets the host share its bar controller and tooltip controller with this control's bar
    ''' manager.
    ''' </summary>
    Public Sub BarManagerController(ByVal bar As DevExpress.XtraBars.BarAndDockingController, ByVal toolTip As DevExpress.Utils.ToolTipController) Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.BarManagerController
        Me.BarManager1.Controller = bar
        Me.BarManager1.ToolTipController = toolTip
    End Sub


    ''' <summary>
    ''' The control and both drop-down containers always take the host style. For Office 2003, the
    ''' four editors are forced to that style apart from the defaults and the method returns before
    ''' the buttons are styled; for any other style, buttons and editors take the host style.
    ''' </summary>
    Public Sub LookAndFeelChangedHandler(ByVal lookAndFeel As QUAVELOR.TaskPilotPlugin.TaskLookAndFeel) Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.LookAndFeelChangedHandler
        Me.LookAndFeel.SetStyle(lookAndFeel.LookandFeel, lookAndFeel.UseWindowsXPTheme, lookAndFeel.UseDefaultLookAndFeel, lookAndFeel.SkinName)
        Me.containerLinkFile.LookAndFeel.SetStyle(lookAndFeel.LookandFeel, lookAndFeel.UseWindowsXPTheme, lookAndFeel.UseDefaultLookAndFeel, lookAndFeel.SkinName)
        Me.containerLink.LookAndFeel.SetStyle(lookAndFeel.LookandFeel, lookAndFeel.UseWindowsXPTheme, lookAndFeel.UseDefaultLookAndFeel, lookAndFeel.SkinName)


        If lookAndFeel.LookandFeel = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003 Then
            With Me.editFile
                .LookAndFeel.UseDefaultLookAndFeel = False
                .LookAndFeel.UseWindowsXPTheme = False
                .LookAndFeel.SetOffice2003Style()
            End With
            With Me.editURL
                .LookAndFeel.UseDefaultLookAndFeel = False
                .LookAndFeel.UseWindowsXPTheme = False
                .LookAndFeel.SetOffice2003Style()
            End With
            With Me.txtDescription
                .LookAndFeel.UseDefaultLookAndFeel = False
                .LookAndFeel.UseWindowsXPTheme = False
                .LookAndFeel.SetOffice2003Style()
            End With
            With Me.txtDescriptionFile
                .LookAndFeel.UseDefaultLookAndFeel = False
                .LookAndFeel.UseWindowsXPTheme = False
                .LookAndFeel.SetOffice2003Style()
            End With
            Exit Sub
        End If

        cmdCancel.LookAndFeel.SetStyle(lookAndFeel.LookandFeel, lookAndFeel.UseWindowsXPTheme, lookAndFeel.UseDefaultLookAndFeel, lookAndFeel.SkinName)
        Me.cmdFileCancel.LookAndFeel.SetStyle(lookAndFeel.LookandFeel, lookAndFeel.UseWindowsXPTheme, lookAndFeel.UseDefaultLookAndFeel, lookAndFeel.SkinName)
        Me.cmdSave.LookAndFeel.SetStyle(lookAndFeel.LookandFeel, lookAndFeel.UseWindowsXPTheme, lookAndFeel.UseDefaultLookAndFeel, lookAndFeel.SkinName)
        Me.cmdSaveFileLink.LookAndFeel.SetStyle(lookAndFeel.LookandFeel, lookAndFeel.UseWindowsXPTheme, lookAndFeel.UseDefaultLookAndFeel, lookAndFeel.SkinName)
        txtDescription.LookAndFeel.SetStyle(lookAndFeel.LookandFeel, lookAndFeel.UseWindowsXPTheme, lookAndFeel.UseDefaultLookAndFeel, lookAndFeel.SkinName)
        txtDescriptionFile.LookAndFeel.SetStyle(lookAndFeel.LookandFeel, lookAndFeel.UseWindowsXPTheme, lookAndFeel.UseDefaultLookAndFeel, lookAndFeel.SkinName)
        editFile.LookAndFeel.SetStyle(lookAndFeel.LookandFeel, lookAndFeel.UseWindowsXPTheme, lookAndFeel.UseDefaultLookAndFeel, lookAndFeel.SkinName)
        editURL.LookAndFeel.SetStyle(lookAndFeel.LookandFeel, lookAndFeel.UseWindowsXPTheme, lookAndFeel.UseDefaultLookAndFeel, lookAndFeel.SkinName)


    End Sub

    Private Sub viewMain_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles viewMain.FocusedRowChanged
        ' GetRow gives Nothing for a group row, so _CurrentLink is cleared and the open commands
        ' then do nothing.
        _CurrentLink = viewMain.GetRow(e.FocusedRowHandle)
        SetButtons()
    End Sub

    ''' <summary>
    ''' Starts with a bare prefix and no Tag, so Save creates a new link. Focus is set by
    ''' tmrURLfocus after this handler returns.
    ''' </summary>
    Private Sub btnAddLink_ItemPress(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAddLink.ItemPress
        Me.txtDescription.Text = Nothing
        editURL.Text = "http://"
        containerLink.Tag = Nothing
        tmrURLfocus.Start()
    End Sub

    ''' <summary>
    ''' The focused row must be a real link, because its UID is read straight away. The link is
    ''' saved or announced first, then the first entry in _Links with the same UID is removed. Focus
    ''' then moves to the previous visible row, or to the first row when there is none.
    ''' </summary>
    Private Sub DeleteLink()
        Dim _link As LinkItem = viewMain.GetRow(viewMain.FocusedRowHandle)
        Dim key As String = _link.UID
        If _PluginData IsNot Nothing Then
            _PluginData.Delete(_link)
        Else
            RaiseEvent LinkDeleted(_link)
        End If
        Try
            Dim prevRow As Integer
            System.Windows.Forms.Application.DoEvents()
            Dim link As LinkItem
            GridControl1.DataSource = Nothing
            For Each link In _Links
                If link.UID = key Then
                    _Links.Remove(link)
                    Exit For
                End If
            Next
            GridControl1.DataSource = _Links
            viewMain.LayoutChanged()
            ' Taken from the row focused after rebinding. If no row comes before it, focus moves
            ' to the first row.
            prevRow = viewMain.GetPrevVisibleRow(viewMain.FocusedRowHandle)
            If _Links.Count <> 0 Then
                If prevRow <> DevExpress.XtraGrid.GridControl.InvalidRowHandle Then
                    viewMain.FocusedRowHandle = prevRow
                Else
                    viewMain.MoveFirst()
                End If
            End If
        Catch ex As Exception
        Finally
            ' Runs on every path, discarding any edit pending on the focused row after the rebind.
            viewMain.CancelUpdateCurrentRow()
        End Try
        ' Refreshes the buttons and reports the smaller row count.
        SetButtons()

    End Sub

    Private Sub btnDelete_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDelete.ItemClick
        DeleteLink()
    End Sub


    ''' <summary>
    ''' Polls the clipboard so Paste is enabled only while a format PasteFile accepts is present.
    ''' Errors while reading the clipboard are swallowed and leave the button as it was.
    ''' </summary>
    Private Sub tmrPaste_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrPaste.Elapsed
        Try
            If _parentUID Is Nothing Then
                Me.btnPaste.Enabled = False
                Exit Sub
            End If

            If Clipboard.GetDataObject.GetDataPresent(DataFormats.FileDrop) OrElse _
                    Clipboard.GetDataObject.GetDataPresent("UniformResourceLocator", True) OrElse _
                    Clipboard.GetDataObject.GetDataPresent("UniformResourceLocatorW", True) Then
                Me.btnPaste.Enabled = True
            Else
                Me.btnPaste.Enabled = False
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub tmrURLfocus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrURLfocus.Tick
        tmrURLfocus.Stop()
        editURL.SelectionStart = editURL.Text.Length
        editURL.SelectionLength = 0
        editURL.Focus()

    End Sub

    ''' <summary>
    ''' Only an unmodified Delete key removes the focused link, and any error from the delete is
    ''' swallowed.
    ''' </summary>
    Private Sub viewMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles viewMain.KeyUp
        If e.KeyCode = Keys.Delete Then
            If e.Shift = True Then Exit Sub
            If e.Control = True Then Exit Sub
            If e.Alt = True Then Exit Sub
            If viewMain.RowCount = 0 Then Exit Sub
            Try
                DeleteLink()
            Catch ex As Exception
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Unbinds and empties the grid. _DBOpen being False is enough for SetButtons to disable
    ''' everything, even though _parentUID keeps its value.
    ''' </summary>
    Public Sub DatabaseClosed() Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.DatabaseClosed
        _DBOpen = False
        GridControl1.DataSource = Nothing
        viewMain.LayoutChanged()
        If _Links IsNot Nothing Then
            _Links.Clear()
        End If
        SetButtons()
    End Sub

    Public Sub DatabaseOpened() Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.DatabaseOpened
        _DBOpen = True
        SetButtons()
    End Sub

    ''' <summary>
    ''' LoadFolderLinks runs before _parentUID is updated, because its skip test compares the
    ''' previous parent. Selecting folder X twice skips the second load, since both IDs are already
    ''' X. Returning to X from a special folder reloads, because _parentUID was Nothing.
    ''' </summary>
    Public Sub FolderChanged(ByVal folder As QUAVELOR.TaskPilotPlugin.IProjectFolder) Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.FolderChanged


        If folder IsNot Nothing Then
            ' SpecialFoldterType is used as it stands. Special folder types other than None and
            ' PluginFolder clear the grid and set the parent to Nothing, so nothing can be added
            ' there.
            Select Case folder.SpecialFoldterType
                Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.None
                    LoadFolderLinks(folder.ID)
                    _parentUID = folder.ID
                Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.PluginFolder
                    Select Case folder.ID
                        ' All Links loads every link without a filter, and links added while it is
                        ' shown get UNASSIGNED_KEY as their parent.
                        Case Me.LINKS_ALL_LINKS
                            LoadFolderLinks(Nothing)
                            _parentUID = Me.UNASSIGNED_KEY
                        Case Else
                            LoadFolderLinks(folder.ID)
                            _parentUID = folder.ID
                    End Select
                Case Else
                    _parentUID = Nothing
                    Me.GridControl1.DataSource = Nothing
                    viewMain.LayoutChanged()
                    If _Links IsNot Nothing Then
                        _Links.Clear()
                    End If
            End Select
        Else
            Me.GridControl1.DataSource = Nothing
            viewMain.LayoutChanged()
            _Links.Clear()
            _parentUID = Nothing
        End If
        SetButtons()

    End Sub

    ''' <summary>
    ''' _PluginData comes from data and _MainApplication from mainApplication. The drag-and-drop
    ''' info panel is shown only on this path.
    ''' </summary>
    Public Sub LoadPlugin(ByVal mainApplication As QUAVELOR.TaskPilotPlugin.IMainApplication, ByVal pluginFolderPath As String, ByVal data As QUAVELOR.TaskPilotPlugin.ITaskPilotData, ByVal lookAndFeel As QUAVELOR.TaskPilotPlugin.TaskLookAndFeel, ByVal OutlookManager As QUAVELOR.TaskPilotPlugin.IOutlookManager) Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.LoadPlugin

        _OutlookManager = OutlookManager
        _PluginData = data
        _MainApplication = mainApplication
        ' Shows the information panel about drag and drop.
        pnlInfo.Visible = True
        ' mainApplication may be Nothing here, so the preview setting is read only when it is
        ' present.
        If mainApplication IsNot Nothing Then
            viewMain.OptionsView.ShowPreview = CBool(_MainApplication.GetDefaultItem(Me, "SHOW_PREVIEW", True))
        End If

    End Sub

    Public ReadOnly Property [Namespace]() As String Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.[Namespace]
        Get
            ' Returns the display name of this assembly.
            Return System.Reflection.Assembly.GetExecutingAssembly.FullName
        End Get
    End Property

    Public ReadOnly Property PluginKey() As System.Guid Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.PluginKey
        Get
            Return _Key
        End Get
    End Property

    ''' <summary>
    ''' The single All Links item is created on first access. Each read returns a new array copied
    ''' from the stored list.
    ''' </summary>
    Public ReadOnly Property SystemTreeItems() As QUAVELOR.TaskPilotPlugin.ITreeItem() Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.SystemTreeItems
        Get
            If _TreeItems Is Nothing Then
                _TreeItems = New System.Collections.ArrayList
                Dim ti As New TreeItem(Me.LINKS_ALL_LINKS, True, Nothing, "All Links", Images.Link, 0)
                Me._TreeItems.Add(ti)
            End If
            Return CType(_TreeItems.ToArray(GetType(QUAVELOR.TaskPilotPlugin.ITreeItem)), QUAVELOR.TaskPilotPlugin.ITreeItem())
        End Get
    End Property

    Public ReadOnly Property TabControl() As System.Windows.Forms.Control Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.TabControl
        Get
            ' The control itself is the tab content the host displays.
            Return Me
        End Get
    End Property

    Public Sub TabHasFocus(ByVal folder As QUAVELOR.TaskPilotPlugin.IProjectFolder) Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.TabHasFocus

    End Sub

    Public ReadOnly Property TabImage() As System.Drawing.Image Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.TabImage
        Get
            Return Images.Link
        End Get
    End Property

    Public Sub TabLostFocus() Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.TabLostFocus

    End Sub

    Public ReadOnly Property TabName() As String Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.TabName
        Get
            Return "Links"
        End Get
    End Property


    ''' <summary>
    ''' Skipped when the app domain is named DefaultDomain. Otherwise it takes the host's bar
    ''' controller, starts clipboard polling for Paste, and sets the initial button states; these
    ''' stay off until a database is open and a parent is set.
    ''' </summary>
    Private Sub TPLinksGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If AppDomain.CurrentDomain.FriendlyName.ToUpper = "DEFAULTDOMAIN" Then Exit Sub
        If Not _MainApplication Is Nothing Then
            Me.BarManager1.Controller = CType(_MainApplication.BarAndToolbarController, DevExpress.XtraBars.BarAndDockingController)
        End If

        tmrPaste.Start()
        SetButtons()
    End Sub

    ''' <summary>
    ''' Loads the links for one folder from the store, or all links when folderID is Nothing, and
    ''' rebinds the grid. Without a store it does nothing.
    ''' </summary>
    Private Sub LoadFolderLinks(ByVal folderID As String)
        If _PluginData Is Nothing Then Exit Sub
        ' The link list is reloaded only if the folder ID or _parentUID differs from the request.
        ' A Nothing request while All Links is still shown also returns here.
        If _CurrentFolderID IsNot Nothing AndAlso _CurrentFolderID = folderID AndAlso _parentUID = folderID Then
            Exit Sub
        Else
            If _CurrentFolderID Is Nothing AndAlso folderID Is Nothing AndAlso _parentUID = UNASSIGNED_KEY Then Exit Sub
        End If

        ' Recorded before the query, so it changes even if the query below throws.
        _CurrentFolderID = folderID
        Try
            Dim fi As QUAVELOR.TaskPilotPlugin.FilterItem
            ' With folderID Nothing, fi stays Nothing and the query is unfiltered. Otherwise it
            ' matches LinkItem's private _ParentUID field against the folder ID.
            If folderID IsNot Nothing Then
                fi = New QUAVELOR.TaskPilotPlugin.FilterItem
                fi.FilterType = QUAVELOR.TaskPilotPlugin.eFilterConstrainType.EqualTo
                fi.PrivateMemberName = "_ParentUID"
                fi.Value = folderID
            End If
            Dim links() As Object
            links = _PluginData.GetItems(GetType(LinkItem), fi)
            _Links.Clear()

            ' The array conversion succeeds only when the returned array is typed as ILink or a
            ' derived type. Otherwise it throws, and the outer Catch leaves _Links empty while the
            ' grid still shows the same collection.
            _Links.AddRange(CType(links, QUAVELOR.TaskPilotPlugin.ILink()))
            GridControl1.DataSource = Nothing
            Try
                GridControl1.DataSource = _Links
            Catch ex As Exception
            End Try
            SetButtons()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub viewMain_CustomDrawEmptyForeground(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomDrawEventArgs) Handles viewMain.CustomDrawEmptyForeground
        ' Shown only when a store is loaded, the grid is empty and no parent is set, which means
        ' the selected folder cannot hold links. The bold text is drawn at (40, 40).
        If _PluginData IsNot Nothing AndAlso _parentUID Is Nothing AndAlso viewMain.RowCount = 0 Then
            Dim infoText As String = "Current Folder Selected is not a qualified Link container."
            e.Graphics.DrawString(infoText, New Font(e.Appearance.Font, FontStyle.Bold), New SolidBrush(Color.Black), 40, 40)
        End If
    End Sub

    ''' <summary>
    ''' Drops are allowed as Link only while the database is open and a parent is set. Four formats
    ''' are accepted: file lists, the Outlook selection format named here, and Unicode and ANSI
    ''' URLs.
    ''' </summary>
    Private Sub GridControl1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles GridControl1.DragEnter
        If _DBOpen = False OrElse _parentUID Is Nothing Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Link
        ElseIf e.Data.GetDataPresent("RenPrivateMessages", True) Then
            e.Effect = DragDropEffects.Link
        ElseIf e.Data.GetDataPresent("UniformResourceLocatorW", True) Then
            e.Effect = DragDropEffects.Link
        ElseIf e.Data.GetDataPresent("UniformResourceLocator", True) Then
            e.Effect = DragDropEffects.Link
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Formats are checked in order: file list, Outlook selection, Unicode URL. The file and URL
    ''' branches act only when DragEnter set the Link effect.
    ''' </summary>
    Private Sub GridControl1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles GridControl1.DragDrop
        Dim m As MemoryStream

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            If e.Effect <> DragDropEffects.Link Then Exit Sub
            Dim FileName() As String = e.Data.GetData(DataFormats.FileDrop)
            Dim mylink As LinkItem
            Dim File As String
            For Each File In FileName
                mylink = New LinkItem
                mylink.Name = File
                If System.IO.File.Exists(File) Then
                    mylink.LinkType = eLinkType.File
                ElseIf System.IO.Directory.Exists(File) Then
                    mylink.LinkType = eLinkType.Folder
                Else
                    ' A dropped path found neither as a file nor as a folder is stored as File.
                    mylink.LinkType = eLinkType.File
                End If
                AddLink(mylink)
            Next

        ElseIf e.Data.GetDataPresent("RenPrivateMessages", True) Then
            If _OutlookManager Is Nothing Then Exit Sub
            Dim itemType As QUAVELOR.TaskPilotPlugin.OutlookItemType
            Dim items As System.Collections.ArrayList
            ' The Outlook items come from the manager's current selection, not from e.Data, and
            ' itemType is filled by that call.
            items = _OutlookManager.GetSelectedOutlookItems(itemType)
            If items Is Nothing OrElse items.Count = 0 Then Exit Sub
            Dim TPLinksType As eLinkType = eLinkType.None
            Select Case itemType
                Case QUAVELOR.TaskPilotPlugin.OutlookItemType.TaskItem
                    TPLinksType = eLinkType.OutlookTask
                Case QUAVELOR.TaskPilotPlugin.OutlookItemType.MailItem
                    TPLinksType = eLinkType.OutlookMessage
                Case QUAVELOR.TaskPilotPlugin.OutlookItemType.NoteItem
                    ' Note items get this message and leave TPLinksType as None, so the check
                    ' below ends the drop.
                    MessageBox.Show("Drag and drop is not supported for this type of Outlook item. This will be implemented in a later version.", "TaskPilot Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case QUAVELOR.TaskPilotPlugin.OutlookItemType.ContactItem
                    TPLinksType = eLinkType.OutlookContact
                Case QUAVELOR.TaskPilotPlugin.OutlookItemType.AppointmentItem
                    TPLinksType = eLinkType.OutlookAppointment
                Case QUAVELOR.TaskPilotPlugin.OutlookItemType.JournalItem
                    TPLinksType = eLinkType.OutlookJournal
            End Select
            If TPLinksType = eLinkType.None Then Exit Sub
            Dim obj, myOutlookObject As Object
            For Each obj In items
                ' Each item is read through the manager before its Subject and EntryID are
                ' accessed. Items it returns as Nothing are skipped.
                myOutlookObject = _OutlookManager.GetSafeOutlookItem(obj, itemType)
                If myOutlookObject IsNot Nothing Then
                    Dim link As New LinkItem
                    With link
                        .Name = CType(myOutlookObject.Subject, System.String)
                        ' Kept so OpenLink can later ask the manager to open this exact item.
                        .ExternalID = CType(myOutlookObject.EntryID, System.String)
                        .LinkType = CType(TPLinksType, Integer)
                        .ParentUID = _parentUID
                    End With
                    AddLink(link)

                End If
            Next

        ElseIf e.Data.GetDataPresent("UniformResourceLocatorW", True) Then
            If e.Effect <> DragDropEffects.Link Then Exit Sub
            m = e.Data.GetData("UniformResourceLocatorW")
            If m IsNot Nothing Then
                Try
                    Dim output As Byte() = m.ToArray
                    Dim url As String = System.Text.Encoding.Unicode.GetString(output)
                    Dim mylink As LinkItem
                    mylink = New LinkItem
                    mylink.Name = url
                    mylink.LinkType = eLinkType.Internet
                    AddLink(mylink)
                Catch ex As Exception

                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Paints group rows itself, and e.Handled stops the default painting. The background is a
    ''' horizontal LemonChiffon-to-Tan gradient, or solid dark blue for the focused group row. The
    ''' expand glyph is drawn at the button's position, and the text is drawn twice: first in B2 one
    ''' pixel lower, then in B5.
    ''' </summary>
    Private Sub viewMain_CustomDrawGroupRow(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowObjectCustomDrawEventArgs) Handles viewMain.CustomDrawGroupRow
        Dim View As DevExpress.XtraGrid.Views.Grid.GridView = sender
        Dim Info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridGroupRowInfo = e.Info
        Dim Bounds As Rectangle = Info.DataBounds
        Dim B1 As Rectangle
        B1 = Info.ButtonBounds
        Dim B2 As Brush
        Dim B3 As Brush
        Dim B4 As Brush
        Dim B5 As Brush
        Dim r As Rectangle
        r = e.Bounds
        ' The text starts 4 pixels to the right of the expand button.
        r.X = B1.Right + 4
        B3 = e.Cache.GetGradientBrush(Bounds, Color.LemonChiffon, Color.Tan, Drawing2D.LinearGradientMode.Horizontal) 'Bg
        B4 = Brushes.LemonChiffon
        B5 = Brushes.Black
        B2 = Brushes.White
        ' For the focused group, both the background and the first text pass are dark blue, so
        ' only the white text shows.
        If (e.RowHandle = View.FocusedRowHandle) Then
            B3 = Brushes.DarkBlue
            B2 = Brushes.DarkBlue
            B5 = Brushes.White
        End If


        e.Graphics.FillRectangle(B3, Bounds)

        With Me.imlCustomDrawImages
            ' Image 1 is drawn for an expanded group and image 0 for a collapsed one, 2 pixels
            ' above the button's top.
            e.Graphics.DrawImageUnscaled(.Images.Item(CInt(IIf(View.GetRowExpanded(e.RowHandle), 1, 0))), B1.X, B1.Y - 2)
        End With
        Dim text As String
        text = View.GetGroupRowDisplayText(e.RowHandle)
        If Info.Column Is colLinkType Then
            ' For the link-type column, a 16x16 type icon sits at B1.X+16, and the text moves to
            ' r.X+22 to leave room for it.
            e.Appearance.DrawString(e.Cache, text, New Rectangle(r.X + 22, r.Y + 1, r.Width, r.Height), B2)
            ' The group value is compared as text, both with enum member names and with the labels
            ' the type column draws. A value that matches neither gets no icon.
            Select Case CType(Info.EditValue, System.String)


                Case eLinkType.Folder.ToString '10
                    Dim img As Image
                    img = Images.Folder
                    If img IsNot Nothing Then e.Graphics.DrawImage(img, B1.X + 16, B1.Y - 2, 16, 16)
                Case eLinkType.File.ToString '1
                    Dim img As Image
                    ' File groups use the generic link image rather than a per-file shell icon.
                    img = Images.Link
                    If img IsNot Nothing Then e.Graphics.DrawImage(img, B1.X + 16, B1.Y - 2, 16, 16)
                Case eLinkType.Internet.ToString '0
                    Dim img As Image
                    img = Images.Internet
                    If img IsNot Nothing Then e.Graphics.DrawImage(img, B1.X + 16, B1.Y - 2, 16, 16)
                Case "Outlook Appt"
                    Dim img As Image
                    img = Images.OutlookAppointment
                    If img IsNot Nothing Then e.Graphics.DrawImage(img, B1.X + 16, B1.Y - 2, 16, 16)
                Case "Outlook Contact"
                    Dim img As Image
                    img = Images.OutlookContact
                    If img IsNot Nothing Then e.Graphics.DrawImage(img, B1.X + 16, B1.Y - 2, 16, 16)
                Case "Outlook Journal"
                    Dim img As Image
                    img = Images.OutlookJournal
                    If img IsNot Nothing Then e.Graphics.DrawImage(img, B1.X + 16, B1.Y - 2, 16, 16)
                Case "Outlook Msg"
                    Dim img As Image
                    img = Images.OutlookMessage
                    If img IsNot Nothing Then e.Graphics.DrawImage(img, B1.X + 16, B1.Y - 2, 16, 16)
                Case "Outlook Task"
                    Dim img As Image
                    img = Images.OutlookTask
                    If img IsNot Nothing Then e.Graphics.DrawImage(img, B1.X + 16, B1.Y - 2, 16, 16)
            End Select

            e.Appearance.DrawString(e.Cache, text, New Rectangle(r.X + 22, r.Y, r.Width, r.Height), B5)

        Else

            e.Appearance.DrawString(e.Cache, text, New Rectangle(r.X + 6, r.Y + 1, r.Width, r.Height), B2)
            e.Appearance.DrawString(e.Cache, text, r, B5)
        End If

        e.Handled = True

    End Sub

    Private Sub viewMain_GroupLevelStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.GroupLevelStyleEventArgs) Handles viewMain.GroupLevelStyle
        ' Each group level gets LemonChiffon, the same color that starts the group-row gradient.
        e.LevelAppearance.BackColor = Color.LemonChiffon
    End Sub

    ''' <summary>
    ''' A single left click on a cell whose column editor is a hyperlink opens that row's link
    ''' straight away, without waiting for a double-click.
    ''' </summary>
    Private Sub viewMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles viewMain.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim view As DevExpress.XtraGrid.Views.Grid.GridView = sender
            Dim Info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = view.CalcHitInfo(New Point(e.X, e.Y))
            If Info.InRowCell Then
                If TypeOf Info.Column.ColumnEdit Is DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit Then
                    Dim link As LinkItem
                    link = viewMain.GetRow(Info.RowHandle)
                    OpenLink(link)
                End If
            End If
        End If
    End Sub

    Private Sub linkButtonEdit_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
        ' Any button on this editor opens the focused row's link.
        Dim link As LinkItem = viewMain.GetRow(viewMain.FocusedRowHandle)
        OpenLink(link)
    End Sub

    ''' <summary>
    ''' Counts all of _Links, whereas ItemCountChanged reports the view's row count, so the two can
    ''' differ when the grid filters rows.
    ''' </summary>
    Public ReadOnly Property ItemCount() As Integer Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.ItemCount
        Get
            Try
                If _Links IsNot Nothing Then
                    Return _Links.Count
                Else
                    Return 0
                End If
            Catch ex As Exception
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Deletes from the store every link whose _ParentUID equals key. _PluginData must be set.
    ''' _Links and the grid are left untouched.
    ''' </summary>
    Public Sub ParentItemDeleting(ByVal key As String) Implements QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin.ParentItemDeleting
        Dim filter As New QUAVELOR.TaskPilotPlugin.FilterItem
        filter.FilterType = QUAVELOR.TaskPilotPlugin.eFilterConstrainType.EqualTo
        filter.PrivateMemberName = "_ParentUID"
        filter.Value = key
        Dim items() As Object = _PluginData.GetItems(GetType(LinkItem), filter)
        Dim obj As Object
        For Each obj In items
            _PluginData.Delete(obj)
        Next

    End Sub


    Private Sub popupGrid_BeforePopup(ByVal sender As Object, ByVal e As System.EventArgs) Handles popupGrid.BeforePopup
        ' Keeps the check state of the preview item in line with the view before the menu opens.
        Me.menuDescriptionLine.Down = Me.viewMain.OptionsView.ShowPreview
        If viewMain.RowCount = 0 Then
            popupEdit.Enabled = False
            popupCopy.Enabled = False
            popupDelete.Enabled = False
        Else
            popupEdit.Enabled = True
            popupDelete.Enabled = True
        End If
        ' Paste mirrors the toolbar button, which tmrPaste keeps up to date.
        popupPaste.Enabled = btnPaste.Enabled
    End Sub

    ''' <summary>
    ''' Flips the preview lines and stores the new value under SHOW_PREVIEW, the setting LoadLinks
    ''' and LoadPlugin read back. _MainApplication must be set.
    ''' </summary>
    Private Sub menuDescriptionLine_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuDescriptionLine.ItemClick
        viewMain.OptionsView.ShowPreview = Not viewMain.OptionsView.ShowPreview
        _MainApplication.GetItem(Me, "SHOW_PREVIEW") = viewMain.OptionsView.ShowPreview
    End Sub

    Private Sub popupOpen_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupOpen.ItemClick
        OpenLink()
    End Sub


    ''' <summary>
    ''' Clears the file editor and its Tag, as btnAddFileLink_ItemPress does, so Save creates a new
    ''' link.
    ''' </summary>
    Private Sub popupNewFile_ItemPress(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupNewFile.ItemPress
        txtDescriptionFile.Text = Nothing
        editFile.Text = Nothing
        containerLinkFile.Tag = Nothing
    End Sub

    ''' <summary>
    ''' Clears the web editor as btnAddLink_ItemPress does, and uses the same timer to place the
    ''' caret.
    ''' </summary>
    Private Sub popupNewWeb_ItemPress(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupNewWeb.ItemPress
        Me.txtDescription.Text = Nothing
        editURL.Text = "http://"
        containerLink.Tag = Nothing
        tmrURLfocus.Start()
    End Sub

    Private Sub popupCopy_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupCopy.ItemClick
        CopyFile()
    End Sub


    Private Sub popupPaste_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupPaste.ItemClick
        PasteFile()
    End Sub

    Private Sub popupDelete_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupDelete.ItemClick
        DeleteLink()
    End Sub

    ''' <summary>
    ''' Shared by the menu and toolbar Edit items. It preloads the editor that matches the focused
    ''' link and sets its Tag, so Save updates that link. Other link types leave both editors
    ''' unchanged.
    ''' </summary>
    Private Sub popupEdit_ItemPress(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupEdit.ItemPress, btnEditLink.ItemPress
        Dim link As LinkItem = viewMain.GetRow(viewMain.FocusedRowHandle)
        Select Case link.LinkType
            Case eLinkType.Internet
                Me.txtDescription.Text = link.Description
                Me.editURL.Text = link.Name
                containerLink.Tag = link
            Case eLinkType.Folder, eLinkType.File
                Me.txtDescriptionFile.Text = link.Description
                Me.editFile.Text = link.Name
                containerLinkFile.Tag = link
        End Select
    End Sub


    Private Sub popupOpenFolder_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupOpenFolder.ItemClick
        OpenFolder()
    End Sub
End Class
