''' <summary>
''' Shows the Document attachments of one base item (a task, a project or a special folder) in a
''' DevExpress grid, along with the toolbar and menu commands that add, open, print, edit, save and
''' delete them. LoadItem or FolderChangedHandler sets _BaseItem, and FillDocuments then picks the
''' list to bind. A new item keeps its in-memory _Docs, the AllTasks and Unassigned folders are
''' queried through DocumentManager, and other items are loaded by their UID. AddDocument,
''' BatchAddDocuments and EditDoc write documents through DB4 at once unless the base item is new;
''' in that case the documents stay IsNew in _Docs until Saved stores them. SetButtons runs after
''' every change to rows, selection, filters or grouping so that command state follows the grid. The
''' constructor subscribes to four manager events, and the Disposed handler removes them.
''' </summary>
Public Class DocumentEditor
    Implements IEditControl

    ''' <summary>
    ''' Raised only by FillDocuments. It carries the grid's row count after a reload, or 0 when
    ''' there is neither a base item nor a list to bind.
    ''' </summary>
    Event DocumentCountChanged(ByVal count As Integer)

#Region " Public Interface "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' When the AppDomain's friendly name is DEFAULTDOMAIN, no manager events are hooked and
        ' the buttons keep their designed state. The Load handler makes the same check before it
        ' touches GlobalVariables.MainUI.
        If AppDomain.CurrentDomain.FriendlyName.ToUpper <> "DEFAULTDOMAIN" Then
            Me.SetButtons()
            ' These events are reached through the manager types rather than through an instance,
            ' so their delegates keep this control reachable. Each AddHandler here is matched by a
            ' RemoveHandler in DocumentEditor_Disposed.
            AddHandler CategoryManager.CategoriesUpdated, AddressOf Me.CategoriesUpdatedHandler
            AddHandler DocumentManager.DocumentDeleted, AddressOf Me.DocumentDeletedHandler
            AddHandler OptionsManager.LookAndFeelChanged, AddressOf LookAndFeelChangedHandler
            AddHandler DataManager.DatabaseChanged, AddressOf DatabaseChangedHandler
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the constructor's four subscriptions. RemoveHandler on a delegate that was never
    ''' added does nothing, so this handler also runs harmlessly when the constructor skipped the
    ''' subscriptions.
    ''' </summary>
    Private Sub DocumentEditor_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        RemoveHandler CategoryManager.CategoriesUpdated, AddressOf Me.CategoriesUpdatedHandler
        RemoveHandler DocumentManager.DocumentDeleted, AddressOf Me.DocumentDeletedHandler
        RemoveHandler OptionsManager.LookAndFeelChanged, AddressOf LookAndFeelChangedHandler
        RemoveHandler DataManager.DatabaseChanged, AddressOf DatabaseChangedHandler
    End Sub

    ''' <summary>
    ''' Rebuilds the category combo only when a database was opened and has a name. A close (opened
    ''' False) or a Nothing name leaves the current list in place.
    ''' </summary>
    Private Sub DatabaseChangedHandler(ByVal databaseName As String, ByVal opened As Boolean)
        If opened AndAlso Not databaseName Is Nothing Then
            Me.SetCategoryList()
        End If
    End Sub

#End Region

#Region " Private Variables "

    Private _IsProjectViewer As Boolean
    Private _DocumentSection As String
    ''' <summary>
    ''' The item whose documents are shown. It is typed Object, so IsNew and UID are bound late at
    ''' run time. Nothing means there is no owner: the add commands are disabled, and FillDocuments
    ''' unbinds the grid unless _Docs was given through LoadDocs.
    ''' </summary>
    Private _BaseItem As Object
    Private _DocSection As String
    Private _Layout As String
    ''' <summary>
    ''' The collection bound to GridControl1. Under a new base item it is the only place its
    ''' documents live until Saved stores them.
    ''' </summary>
    Private _Docs As DocumentCollection

#End Region

#Region " Private Properties "

    ''' <summary>
    ''' Reads the grid's row count rather than _Docs.Count, so every enable rule and the count event
    ''' follow what the grid shows.
    ''' </summary>
    Private ReadOnly Property Count() As Integer
        Get
            Return Me.grdDocs.RowCount
        End Get
    End Property

    ''' <summary>
    ''' Returns the focused row's Document. When the grid has no rows, the Get ends without a Return
    ''' and yields Nothing.
    ''' </summary>
    Private ReadOnly Property CurrentDoc() As Document
        Get
            If Me.grdDocs.RowCount <> 0 Then
                Return CType(Me.grdDocs.GetRow(Me.grdDocs.FocusedRowHandle), Document)
            End If
        End Get
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Under a new base item, or under the Unassigned_Projects and search folders, FillDocuments
    ''' binds this collection as given. For any other base item, FillDocuments replaces it with a
    ''' query.
    ''' </summary>
    Public Sub LoadDocs(ByVal docs As DocumentCollection)
        _Docs = docs
        Me.FillDocuments()
    End Sub

    ''' <summary>
    ''' Opens DocumentEditorForm on the focused document. After OK, it stores the document unless
    ''' the document is new, refreshes the grid and refocuses the row by UID so the edited row stays
    ''' current.
    ''' </summary>
    Public Sub EditDoc()
        If (Me.Count = 0) Then Exit Sub
        ' DoEvents lets pending messages run before the wait cursor is set and the modal dialog
        ' opens.
        Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor

        Dim doc As Document = Me.CurrentDoc
        Dim DocEditor As DocumentEditorForm
        DocEditor = New DocumentEditorForm(doc)
        If DocEditor.ShowDialog(Me.FindForm()) = DialogResult.OK Then
            Me.grdDocs.BeginUpdate()
            ' A new document is left IsNew so that Saved stores it together with its owner.
            If Not doc.IsNew Then
                DB4.Instance.Save(doc)
            End If
            Me.grdDocs.RefreshData()
            Dim index As Integer = FindRowHandle(doc.UID, "UID")
            ' FindRowHandle returns 0 for no match, so focus moves only when the returned handle
            ' is non-zero.
            If (index <> 0) Then grdDocs.FocusedRowHandle = index
            Me.grdDocs.EndUpdate()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Ignores the Deleted special folder, and also ignores calls while the main window is closing.
    ''' Otherwise it sets _BaseItem from the folder and reloads the grid.
    ''' </summary>
    Public Sub FolderChangedHandler(ByVal projectFolder As Project)
        If projectFolder IsNot Nothing AndAlso (projectFolder.SpecialFoldterType = QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Deleted) Then
            Exit Sub
        End If
        If GlobalVariables.MainUI.IsClosing Then Exit Sub

        ' Both BeginUpdate calls are paired with the EndUpdate calls at the end, in reverse order,
        ' so the bars and the grid repaint once, after FillDocuments.
        Me.BarManager1.BeginUpdate()
        Me.grdDocs.BeginUpdate()

        'set the base item for this folder
        If Not projectFolder Is Nothing AndAlso projectFolder.IsNew Then
            ' IsNew is cleared before FillDocuments runs, so a folder reported as new is then
            ' queried by its special type or UID instead of keeping an in-memory list. Dropping
            ' _Docs makes sure the old folder's list is not reused.
            projectFolder.IsNew = False
            _BaseItem = projectFolder
            _Docs = Nothing
        ElseIf projectFolder Is Nothing Then
            _BaseItem = Nothing
        Else
            ' Every case assigns the same base item. The special folder type is acted on only
            ' later, inside FillDocuments.
            Select Case projectFolder.SpecialFoldterType
                Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.AllTasks, QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Unassigned, QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Unassigned_Projects
                    _BaseItem = projectFolder
                Case Else
                    _BaseItem = projectFolder
            End Select
            'load new folder docs
        End If

        Me.FillDocuments()
        Me.grdDocs.EndUpdate()
        Me.BarManager1.EndUpdate()

    End Sub

    ''' <summary>
    ''' Adds a document created elsewhere to the bound list and selects its row. It does not store
    ''' the document, and it needs _Docs to be bound.
    ''' </summary>
    Public Sub DocumentAddedToFolder(ByVal doc As Document)
        Me.grdDocs.BeginUpdate()
        _Docs.Add(doc)
        Me.grdDocs.RefreshData()
        Dim index As Integer = FindRowHandle(doc.UID, "UID")
        If (index <> 0) Then
            ' The selection is cleared first so the new row is the only one selected. SetButtons
            ' then enables Save As, Edit and Properties, which need exactly one selected row.
            Me.grdDocs.ClearSelection()
            Me.grdDocs.FocusedRowHandle = index
            Me.grdDocs.SelectRow(index)
        End If
        Me.grdDocs.EndUpdate()
        Me.SetButtons()
    End Sub

    ''' <summary>
    ''' Picks the list for _BaseItem, binds it, fits the columns, updates the buttons and reports
    ''' the count. It then syncs a task's cached document count, resets the selection to the first
    ''' row and widens the FileName column.
    ''' </summary>
    Private Sub FillDocuments()
        Me.BarManager1.BeginUpdate()
        ' With neither an owner nor a list, the grid is unbound and listeners receive a count of
        ' 0.
        If Me._BaseItem Is Nothing AndAlso _Docs Is Nothing Then
            GridControl1.DataSource = Nothing
            Me.SetButtons()
            RaiseEvent DocumentCountChanged(0)
        Else
            If Not Me._BaseItem Is Nothing Then
                ' A new base item has nothing stored yet, so its in-memory _Docs is kept, or an
                ' empty collection is created for it, instead of querying.
                If Me._BaseItem.IsNew Then
                    If _Docs Is Nothing Then
                        _Docs = New DocumentCollection
                    End If
                ElseIf TypeOf Me._BaseItem Is SpecialProject Then
                    ' AllTasks loads every document and Unassigned loads the manager's unassigned
                    ' list. Unassigned_Projects and search folders keep whatever _Docs already
                    ' holds.
                    Select Case CType(Me._BaseItem, SpecialProject).SpecialFoldterType
                        Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.AllTasks
                            _Docs = DocumentManager.Instance.GetAllDocs
                        Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Unassigned
                            _Docs = DocumentManager.Instance.GetUnassignedDocs
                        Case QUAVELOR.TaskPilotPlugin.eSpecialFolderType.Unassigned_Projects
                            'do nothing
                        Case Else 'search folder
                            'do nothing, handled in docMngr.SearchFoldersUpdated

                    End Select
                Else 'everything else (tasks, etc)
                    ' Any other owner, such as a task, loads the documents tied to its UID through
                    ' the UID overload of GetAllDocs.
                    _Docs = DocumentManager.Instance.GetAllDocs(CType(Me._BaseItem, IDBitem).UID)
                End If
            End If
            Me.GridControl1.DataSource = _Docs
            Me.grdDocs.BestFitColumns()
            Me.SetButtons()
            ' The reported count is the grid's row count, so an active column filter can make it
            ' smaller than _Docs.Count.
            RaiseEvent DocumentCountChanged(Me.Count)
            ' Syncs the task's cached document count with its document list. For example, a task with
            ' DocumentCount 3 whose list holds 5 is set to 5, and it is saved only if the task is
            ' already stored.
            If Not Me._BaseItem Is Nothing AndAlso TypeOf Me._BaseItem Is Task AndAlso Not _Docs Is Nothing AndAlso _Docs.Count <> CType(Me._BaseItem, Task).DocumentCount Then
                CType(Me._BaseItem, Task).DocumentCount = _Docs.Count
                If Not CType(Me._BaseItem, Task).IsNew Then
                    CType(Me._BaseItem, Task).Save()
                End If
            End If
        End If

        'fixes bug when last row in grdDocs is selected and selected doc
        'is changed to a folder with no docs; again we must manually 
        'clear the selection in the grid
        Me.grdDocs.ClearSelection()

        ' MoveFirst runs only when there are rows, so after a reload the first row is focused and
        ' CurrentDoc is not Nothing.
        If Me._Docs IsNot Nothing AndAlso Me.grdDocs.RowCount <> 0 Then
            Me.grdDocs.MoveFirst()
        End If
        Me.BarManager1.EndUpdate()
        'HACK: to prevent grid from cutting off the last character of the
        '      filename column when data is fit to column width
        Dim col As DevExpress.XtraGrid.Columns.GridColumn = grdDocs.Columns("FileName")
        ' This runs after every reload. For example, a FileName column fitted to 120 pixels ends
        ' at 160. The column named FileName must exist in the grid.
        col.Width += 40

    End Sub


    ''' <summary>
    ''' Forgets both the base item and the list without storing anything that is still new. Unlike
    ''' FillDocuments, it raises no DocumentCountChanged.
    ''' </summary>
    Public Sub ClearContents()
        Me._BaseItem = Nothing
        Me.GridControl1.DataSource = Nothing
        _Docs = Nothing
        SetButtons()
    End Sub

    ''' <summary>
    ''' Derives the Enabled state of every command from the current grid and _BaseItem. SyncLock Me
    ''' makes callers on this instance take turns.
    ''' </summary>
    Private Sub SetButtons()
        SyncLock Me

            Dim docCount As Integer = Me.Count

            ' Adding needs an owner. Open, Delete and Print need at least one row. Save As, Edit
            ' and Properties also need exactly one selected row: 3 rows with 2 selected enable
            ' Open, Delete and Print but not Save As.
            Me.btnAddDocument.Enabled = Not (_BaseItem Is Nothing)
            Me.btnOpen.Enabled = (docCount <> 0)
            Me.btnDelete.Enabled = (docCount <> 0)
            Me.btnPrint.Enabled = (docCount <> 0)
            Me.btnSaveAs.Enabled = (docCount <> 0) And (Me.grdDocs.SelectedRowsCount = 1)
            Me.btnEdit.Enabled = (docCount <> 0) And (Me.grdDocs.SelectedRowsCount = 1)

            Me.menuAddDocument.Enabled = Not (Me._BaseItem Is Nothing)
            Me.menuDelete.Enabled = (docCount <> 0)
            Me.menuOpen.Enabled = (docCount <> 0)
            Me.menuPrint.Enabled = (docCount <> 0)
            Me.menuProperties.Enabled = (docCount <> 0) And (Me.grdDocs.SelectedRowsCount = 1)
            Me.menuSaveAs.Enabled = (docCount <> 0) And (Me.grdDocs.SelectedRowsCount = 1)

            Me.btnBatchAdd.Enabled = Not (_BaseItem Is Nothing)
            ' The filter and group buttons follow the grid's own counts. The ColumnFilterChanged
            ' and EndGrouping handlers re-run this method when those counts change.
            Me.btnClearFilters.Enabled = Me.grdDocs.FilteredColumnsCount <> 0
            Me.btnClearGroups.Enabled = Me.grdDocs.GroupCount <> 0
            Me.btnExpand.Enabled = Me.grdDocs.GroupCount <> 0
            Me.btnCollapse.Enabled = Me.grdDocs.GroupCount <> 0

        End SyncLock
    End Sub

    ''' <summary>
    ''' Lets the user pick several files and builds a Document for each through DocumentManager,
    ''' without the per-document editor dialog. The row of the last document added is selected at
    ''' the end.
    ''' </summary>
    Private Sub BatchAddDocuments()
        Me.openAddDocumentDialog.FileName = Nothing
        openAddDocumentDialog.Multiselect = True
        If (Me.openAddDocumentDialog.ShowDialog() <> DialogResult.OK) Then Exit Sub

        Application.DoEvents()
        Me.grdDocs.BeginUpdate()
        Dim uid As String
        For Each addDocumentfileName As String In Me.openAddDocumentDialog.FileNames
            Dim doc As Document
            doc = DocumentManager.Instance.GetNewDocument(addDocumentfileName, True, Me.FindForm)
            If Not doc Is Nothing Then
                doc.IsNew = True
                ' A fresh GUID gives each document the UID that FindRowHandle and
                ' DocumentDeletedHandler match on later.
                doc.UID = System.Guid.NewGuid.ToString
                uid = doc.UID
                With doc
                    If Not Me._BaseItem Is Nothing Then
                        .ParentUID = _BaseItem.UID
                    End If
                    .Section = Me.DocumentSection
                    .IsNew = True
                End With
                ' With no owner, or with an owner that is already stored, the document is written
                ' at once. Under a new owner it stays IsNew in _Docs until Saved runs.
                If Me._BaseItem Is Nothing Then
                    doc.IsNew = False
                    DB4.Instance().Save(doc)
                Else
                    If Not Me._BaseItem.IsNew Then
                        doc.IsNew = False
                        DB4.Instance().Save(doc)
                    End If
                    If TypeOf Me._BaseItem Is Task Then
                        ' This sets the task's flag in memory only; the task itself is not saved
                        ' here.
                        CType(Me._BaseItem, Task).HasAttachments = True
                    End If
                End If
                _Docs.Add(doc)
            End If
        Next
        Me.grdDocs.RefreshData()
        ' uid holds the UID of the last document created, so focus ends on the final accepted
        ' file. It stays Nothing when every file was rejected, and then no row is selected.
        If Not uid Is Nothing Then
            Dim index As Integer = Me.FindRowHandle(uid, "UID")
            If (index <> 0) Then
                Me.grdDocs.ClearSelection()
                Me.grdDocs.FocusedRowHandle = index
                Me.grdDocs.SelectRow(index)
            End If
        End If
        ' BestFitColumns runs before the 40-pixel widening, so the extra width is added to a fresh
        ' fit rather than to an earlier widening.
        Me.grdDocs.BestFitColumns()
        Me.grdDocs.EndUpdate()
        'HACK: to prevent grid from cutting off the last character of the
        '      filename column when data is fit to column width
        Dim col As DevExpress.XtraGrid.Columns.GridColumn = grdDocs.Columns("FileName")
        col.Width += 40
        Me.SetButtons()

    End Sub

    ''' <summary>
    ''' Adds one file. Unlike BatchAddDocuments, it shows DocumentEditorForm before anything is
    ''' stored, so cancelling that dialog drops the document entirely.
    ''' </summary>
    Public Sub AddDocument()
        Me.openAddDocumentDialog.FileName = Nothing
        openAddDocumentDialog.Multiselect = False
        If (Me.openAddDocumentDialog.ShowDialog() <> DialogResult.OK) Then Exit Sub

        Application.DoEvents()
        Dim addDocumentfileName As String
        addDocumentfileName = Me.openAddDocumentDialog.FileName
        Dim doc As Document
        doc = DocumentManager.Instance.GetNewDocument(addDocumentfileName, True, Me.FindForm)
        If doc Is Nothing Then Exit Sub
        doc.IsNew = True
        doc.UID = System.Guid.NewGuid.ToString
        With doc
            If Not Me._BaseItem Is Nothing Then
                ' If we are adding to the "All Attachments" folder, make it possible to
                ' track the parent of this and allow the tracking
                If TypeOf (Me._BaseItem) Is IFolder Then
                    ' Under the AllTasks folder, the document is parented to
                    ' GlobalVariables.UNASSIGNED_KEY instead of the folder's UID. The Nothing
                    ' check below then keeps that value.
                    If CType(Me._BaseItem, IFolder).SpecialFoldterType = QUAVELOR.TaskPilotPlugin.eSpecialFolderType.AllTasks Then
                        .ParentUID = GlobalVariables.UNASSIGNED_KEY
                    End If
                End If
                ' Other owners become the parent only when GetNewDocument left ParentUID as
                ' Nothing.
                If .ParentUID Is Nothing Then
                    .ParentUID = _BaseItem.UID
                End If
            End If
            .Section = DocumentSection
            .IsNew = True
        End With
        ' Using disposes the form on both paths, including the early Exit Sub. At that point
        ' nothing has been stored or added to _Docs.
        Using DocEditor As New DocumentEditorForm(doc)
            If DocEditor.ShowDialog(Me.FindForm) <> DialogResult.OK Then Exit Sub
        End Using

        ' Storage follows the same rule as BatchAddDocuments: the document is written now unless
        ' the owner is new, and it is always written when there is no owner.
        If Not Me._BaseItem Is Nothing Then
            If Not Me._BaseItem.IsNew Then
                doc.IsNew = False
                DB4.Instance().Save(doc)
            End If
            If TypeOf Me._BaseItem Is Task Then
                CType(Me._BaseItem, Task).HasAttachments = True
            End If
        Else
            doc.IsNew = False
            DB4.Instance().Save(doc)
        End If


        Me.grdDocs.BeginUpdate()

        Me._Docs.Add(doc)
        Me.grdDocs.RefreshData()
        Dim index As Integer = FindRowHandle(doc.UID, "UID")
        If (index <> 0) Then
            Me.grdDocs.ClearSelection()
            Me.grdDocs.FocusedRowHandle = index
            Me.grdDocs.SelectRow(index)
        End If
        Me.grdDocs.BestFitColumns()
        Me.grdDocs.EndUpdate()
        'HACK: to prevent grid from cutting off the last character of the
        '      filename column when data is fit to column width
        Dim col As DevExpress.XtraGrid.Columns.GridColumn = grdDocs.Columns("FileName")
        col.Width += 40
        Me.SetButtons()

    End Sub

    ''' <summary>
    ''' Copied onto the Section of every document created by AddDocument and BatchAddDocuments.
    ''' </summary>
    Public Property DocumentSection() As String
        Get
            Return _DocumentSection
        End Get
        Set(ByVal Value As String)
            _DocumentSection = Value
        End Set
    End Property

    ''' <summary>
    ''' Does nothing, so documents still new in _Docs stay there until ClearContents or a reload
    ''' drops them.
    ''' </summary>
    Public Sub Cancel() Implements IEditControl.Cancel
    End Sub

    ''' <summary>
    ''' Only records the base item. The grid is filled when StartLoading calls FillDocuments, so
    ''' LoadItem must come first.
    ''' </summary>
    Public Sub LoadItem(ByVal item As Object) Implements IEditControl.LoadItem
        Me._BaseItem = item
    End Sub

    Public Sub SetFocus() Implements IEditControl.SetFocus
        Me.GridControl1.Focus()
    End Sub

    ''' <summary>
    ''' Applies the current look and feel and borrows the main window's tooltip and bar controllers.
    ''' It then restores the grid options from saved settings and checks the menu items to match.
    ''' </summary>
    Private Sub DocumentEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If AppDomain.CurrentDomain.FriendlyName.ToUpper = "DEFAULTDOMAIN" Then Exit Sub

        LookAndFeelChangedHandler(OptionsManager.CurrentLookAndFeel)
        Me.BarManager1.ToolTipController = GlobalVariables.MainUI.toolTipController1
        Me.BarManager1.Controller = GlobalVariables.MainUI.barAndDockingController1

        With Me.grdDocs
            .BeginUpdate()
            ' Each option reads its setting with False as the default argument. The menu handlers
            ' below write the same keys back when the user toggles them.
            .OptionsView.ShowPreview = CType(applicationSettings.DefaultItem("DOCUMENT_EDITOR_SHOW_DESCRIPTION", False), Boolean)
            .OptionsView.ShowAutoFilterRow = CType(applicationSettings.DefaultItem("DOCUMENT_EDITOR_SHOW_FILTER", False), Boolean)
            .OptionsView.ShowGroupPanel = CType(applicationSettings.DefaultItem("DOCUMENT_EDITOR_SHOW_GROUP", False), Boolean)
            .EndUpdate()
        End With

        If applicationSettings.DefaultItem("DOCUMENT_BUTTON_CAPTION_VISIBLE", False) = False Then
            Me.menuButtonCaptions.Checked = False
        Else
            Me.menuButtonCaptions.Checked = True
        End If
        Me.SetToolbarCaptions()
        ' The menu check states are read back from the grid after the options are applied, so each
        ' menu shows the state actually in effect.
        Me.menuGroupPanel.Checked = Me.grdDocs.OptionsView.ShowGroupPanel
        Me.menuFilterPanel.Checked = Me.grdDocs.OptionsView.ShowAutoFilterRow
        Me.menuDescription.Checked = Me.grdDocs.OptionsView.ShowPreview
        Me.categoryCombo.SmallImages = Me.CategoryImageList

        Me.SetButtons()
    End Sub

    ''' <summary>
    ''' Rebuilds the category combo with "-None-" (value -999) first, then the categories in sorted
    ''' order, each valued by its UID, and "Custom..." (value -1) last.
    ''' categoryCombo_EditValueChanging relies on those two sentinel values.
    ''' </summary>
    Private Sub SetCategoryList()
        CategoryImageList.Images.Clear()
        categoryCombo.Items.Clear()
        Me.categoryCombo.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("-None-", -999, -1))
        Dim itemIndex As Integer

        Dim cats As ArrayList = GlobalVariables.DBSettings.GetCats(eCategoryType.Category).GetSortedList
        For Each cat As Category In cats
            ' Only categories with an image use an image index. For categories A with an image, B
            ' without one and C with one, the indexes are 0, -1 and 1.
            If cat.DefaultImage Is Nothing Then
                Me.categoryCombo.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(cat.Title, cat.UID, -1))
            Else
                CategoryImageList.Images.Add(cat.DefaultImage)
                Me.categoryCombo.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(cat.Title, cat.UID, itemIndex))
                itemIndex += 1
            End If
        Next

        Me.categoryCombo.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Custom...", -1, -1))
    End Sub

    Private Sub CategoriesUpdatedHandler(ByVal catType As eCategoryType)
        ' Rebuilds the combo for any category type, because catType is not checked.
        Me.SetCategoryList()
    End Sub

#End Region

#Region " Grid Events "

    ''' <summary>
    ''' Prints every selected document when more than one row is selected. Otherwise it prints the
    ''' focused document, which needs at least one row; the Print commands are disabled when the
    ''' grid is empty.
    ''' </summary>
    Private Sub PrintDocs()
        If grdDocs.SelectedRowsCount > 1 Then
            Dim doc As Document
            Dim selectedRows() As Integer = grdDocs.GetSelectedRows
            For Each rowIndex As Integer In selectedRows
                doc = CType(grdDocs.GetRow(rowIndex), Document)
                ' Rows that give no Document are skipped.
                If (Not doc Is Nothing) Then doc.Print()
            Next
        Else
            Me.CurrentDoc.Print()
        End If
    End Sub

    Private Sub btnPrint_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPrint.ItemClick, menuPrint.ItemClick
        Me.PrintDocs()
    End Sub

    Private Sub btnDescription_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDescription.ItemClick
        ' The toolbar toggle changes the preview only. The menuDescription handler also saves the
        ' choice to settings.
        Me.grdDocs.OptionsView.ShowPreview = Me.btnDescription.Checked
    End Sub

    ''' <summary>
    ''' Paints the FileName cell as an icon plus text, and the FileSize cell as its description.
    ''' Setting e.Handled skips the grid's default drawing. A document with no SmallImage falls back
    ''' to default drawing.
    ''' </summary>
    Private Sub grdDocs_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles grdDocs.CustomDrawCell
        If (e.Column.FieldName = "FileName") Then
            Dim doc As Document = CType(e.Column.View.GetRow(e.RowHandle), Document)
            If (Not doc Is Nothing) Then
                If doc.SmallImage Is Nothing Then Exit Sub
                ' The 16x16 icon sits 2 pixels in, and the text starts 20 pixels in, clipped to
                ' the column width minus 20. A 150-pixel column leaves 130 pixels for text.
                e.Graphics.DrawImage(doc.SmallImage, New RectangleF(e.Bounds.X + 2, e.Bounds.Y + 1, 16, 16))
                Dim st As SizeF = e.Graphics.MeasureString(doc.FileName, e.Appearance.Font)
                Dim filenameStr As String = doc.FileName
                Dim rect As New RectangleF(e.Bounds.X + 20, e.Bounds.Y + 2, e.Column.Width - 20, 16)
                Using textBrush As New SolidBrush(e.Appearance.ForeColor)
                    e.Graphics.DrawString(doc.FileName, e.Appearance.Font, textBrush, rect)
                End Using
                e.Handled = True
            End If
        ElseIf (e.Column.FieldName = "FileSize") Then
            Dim doc As Document = CType(e.Column.View.GetRow(e.RowHandle), Document)
            If (Not doc Is Nothing) Then
                Using textBrush As New SolidBrush(e.Appearance.ForeColor)
                    ' Shows FileSizeDescription instead of the raw size, drawn 2 pixels down to
                    ' line up with the FileName text.
                    e.Graphics.DrawString(doc.FileSizeDescription, e.Appearance.Font, textBrush, New PointF(e.Bounds.X, e.Bounds.Y + 2))
                End Using
                e.Handled = True
            End If
        End If
    End Sub

#End Region 'Grid Events
#Region " Menu Item Code "

    ''' <summary>
    ''' Stores every document in _Docs that is still new, clearing IsNew before each save as the
    ''' other save paths do. It always returns True.
    ''' </summary>
    Public Function Saved() As Boolean Implements IEditControl.Saved
        If Not _Docs Is Nothing Then
            Dim doc As Document
            For Each doc In _Docs
                If doc.IsNew Then
                    doc.IsNew = False
                    DB4.Instance().Save(doc)
                End If
            Next
        End If
        Return True
    End Function

    Private Sub btnAddDocument_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAddDocument.ItemClick, menuAddDocument.ItemClick
        Me.AddDocument()
    End Sub

    Private Sub btnSaveAs_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSaveAs.ItemClick, menuSaveAs.ItemClick
        ' After the dialog the document is read again through CurrentDoc. Any exception from the
        ' dialog or from SaveAs is shown in a message box instead of propagating.
        Dim doc As Document = CurrentDoc
        Try
            With Me.saveFileDialog1
                If Not doc.FileExtension Is Nothing Then
                    ' The extension is used without its dot. For ".txt", the default extension is
                    ' "txt", and the filter pattern is "*.txt".
                    .DefaultExt = doc.FileExtension.Replace(".", "")
                    .Filter = doc.FileType & " (*." & doc.FileExtension.Replace(".", "") & "|*." & doc.FileExtension.Replace(".", "")
                End If
                .FileName = doc.FileName
                If .ShowDialog() <> DialogResult.OK Then Exit Sub
            End With
            CurrentDoc.SaveAs(Me.saveFileDialog1.FileName)
        Catch ex As Exception
            MessageBox.Show(Me.FindForm(), ex.Message, "Save As", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    Private Sub btnDelete_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDelete.ItemClick, menuDelete.ItemClick
        Me.DeleteDocs()
    End Sub

    ''' <summary>
    ''' Removes the first document whose UID matches. Exit For is needed because a collection
    ''' changed during For Each invalidates its enumerator. Documents with a Nothing UID are
    ''' skipped.
    ''' </summary>
    Private Sub DocumentDeletedHandler(ByVal docUID As String)
        If _Docs Is Nothing Then Exit Sub

        Me.grdDocs.BeginUpdate()
        Dim doc As Document

        For Each doc In _Docs
            If Not doc.UID Is Nothing AndAlso doc.UID.Equals(docUID) Then
                _Docs.Remove(doc)
                Exit For
            End If
        Next
        Me.grdDocs.RefreshData()
        Me.grdDocs.EndUpdate()
    End Sub

    ''' <summary>
    ''' After confirmation, each selected document is deleted through DocumentManager, and each
    ''' result is ignored. The grid rows are then removed and FillDocuments reloads from the source.
    ''' A task left with no documents has HasAttachments cleared.
    ''' </summary>
    Private Sub DeleteDocs()
        Dim optionChecked As Boolean = False
        If Helper.ShowMessageBox("Delete Selected Document(s)?", "Confirm", MessageBoxIcon.Question, MessageBoxButtons.OKCancel, False, False, False, Nothing, optionChecked, False) = DialogResult.OK Then

            Me.grdDocs.BeginUpdate()
            Dim doc As Document
            Dim selectedRows() As Integer = grdDocs.GetSelectedRows

            For Each rowIndex As Integer In selectedRows
                doc = CType(grdDocs.GetRow(rowIndex), Document)
                If Not doc Is Nothing Then
                    If DocumentManager.Instance.DeleteDocument(doc) Then
                    End If
                End If
            Next
            Me.grdDocs.DeleteSelectedRows()
            ' FillDocuments runs inside the outer BeginUpdate and EndUpdate, so the delete and the
            ' reload repaint once.
            Me.FillDocuments()
            Me.grdDocs.EndUpdate()
            If Not _Docs Is Nothing AndAlso _Docs.Count = 0 AndAlso TypeOf _BaseItem Is Task Then
                CType(_BaseItem, Task).HasAttachments = False
            End If
        End If
        Me.SetButtons()
    End Sub

    ''' <summary>
    ''' Fills the grid for the item given to LoadItem.
    ''' </summary>
    Public Sub StartLoading() Implements IEditControl.StartLoading
        Me.FillDocuments()
    End Sub

    ''' <summary>
    ''' Follows the same rule as PrintDocs: all selected documents when more than one is selected,
    ''' otherwise the focused one.
    ''' </summary>
    Private Sub OpenDocs()
        If grdDocs.SelectedRowsCount > 1 Then
            Dim doc As Document
            Dim selectedRows() As Integer = grdDocs.GetSelectedRows
            For Each rowIndex As Integer In selectedRows
                doc = CType(grdDocs.GetRow(rowIndex), Document)
                If Not doc Is Nothing Then
                    doc.Open()
                End If
            Next
        Else
            Me.CurrentDoc.Open()
        End If
    End Sub

    Private Sub btnOpen_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuOpen.ItemClick, btnOpen.ItemClick
        Me.OpenDocs()
    End Sub

    Private Sub grdDocs_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdDocs.DoubleClick
        Dim hInfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo

        ' The screen mouse position is converted to grid coordinates for CalcHitInfo, so a
        ' double-click on headers, the group panel or empty space opens nothing.
        Dim pt As Point = Control.MousePosition
        pt = GridControl1.PointToClient(pt)

        hInfo = grdDocs.CalcHitInfo(pt)
        If hInfo.InRow OrElse hInfo.InRowCell Then OpenDocs()
    End Sub

    Private Sub btnBatchAdd_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnBatchAdd.ItemClick
        BatchAddDocuments()
    End Sub

    Private Sub categoryCombo_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles categoryCombo.EditValueChanging
        ' Choosing "Custom..." (-1) cancels the change and opens the category editor. Choosing
        ' "-None-" (-999) turns the value into Nothing, so no category is set.
        If TypeOf e.NewValue Is Integer Then
            Select Case e.NewValue
                Case -1
                    e.Cancel = True
                    CategoryManager.EditCategories(GlobalVariables.DBSettings.GetCats(eCategoryType.Category), Me.FindForm)
                Case -999
                    e.NewValue = Nothing
            End Select
        End If
    End Sub

    Private Sub grdDocs_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grdDocs.FocusedRowChanged
        ' Focus, filter, grouping and selection changes all re-run SetButtons, because the enable
        ' rules depend on row and selection counts.
        Me.SetButtons()
    End Sub

    Private Sub grdDocs_ColumnFilterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdDocs.ColumnFilterChanged
        Me.SetButtons()
    End Sub

    Private Sub grdDocs_EndGrouping(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdDocs.EndGrouping
        Me.SetButtons()
    End Sub

    Private Sub btnClearFilters_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnClearFilters.ItemClick
        Me.grdDocs.ClearColumnsFilter()
    End Sub

    Private Sub btnClearGroups_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnClearGroups.ItemClick
        Me.grdDocs.ClearGrouping()
    End Sub

    Private Sub menuDescription_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuDescription.ItemClick
        Me.grdDocs.OptionsView.ShowPreview = Me.menuDescription.Checked
        applicationSettings.Item("DOCUMENT_EDITOR_SHOW_DESCRIPTION") = Me.menuDescription.Checked
    End Sub

    Private Sub menuFilterPanel_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuFilterPanel.ItemClick
        Me.grdDocs.OptionsView.ShowAutoFilterRow = Me.menuFilterPanel.Checked
        applicationSettings.Item("DOCUMENT_EDITOR_SHOW_FILTER") = Me.menuFilterPanel.Checked
    End Sub

    Private Sub menuGroupPanel_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuGroupPanel.ItemClick
        Me.grdDocs.OptionsView.ShowGroupPanel = menuGroupPanel.Checked
        applicationSettings.Item("DOCUMENT_EDITOR_SHOW_GROUP") = Me.menuGroupPanel.Checked
    End Sub

    Private Sub btnEdit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnEdit.ItemClick
        EditDoc()
    End Sub

    Private Sub grdDocs_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdDocs.KeyUp
        ' Delete shares DeleteDocs, and its confirmation prompt, with the toolbar and menu
        ' commands.
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            DeleteDocs()
        End If
    End Sub

    Private Sub grdDocs_SelectionChanged(ByVal sender As Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles grdDocs.SelectionChanged
        Me.SetButtons()
    End Sub

    ''' <summary>
    ''' Looks up value in the named column from row 0. It maps InvalidRowHandle to 0, so callers
    ''' treat 0 as no match. The column must exist.
    ''' </summary>
    Private Function FindRowHandle(ByVal value As Object, ByVal fieldName As String) As Integer
        Dim gv As DevExpress.XtraGrid.Views.Base.ColumnView = CType(GridControl1.MainView, DevExpress.XtraGrid.Views.Base.ColumnView)
        gv.BeginUpdate()
        Try
            Dim startRow As Integer = 0
            Dim col As DevExpress.XtraGrid.Columns.GridColumn = gv.Columns(fieldName)
            Dim index As Integer = gv.LocateByValue(startRow, col, value)
            If index <> DevExpress.XtraGrid.GridControl.InvalidRowHandle Then
                Return index
            End If
            Return 0
        Finally
            gv.EndUpdate()
        End Try
    End Function

    Private Sub btnCollapse_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCollapse.ItemClick
        Me.grdDocs.CollapseAllGroups()
    End Sub

    Private Sub btnExpand_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExpand.ItemClick
        Me.grdDocs.ExpandAllGroups()
    End Sub


    Private Sub menuButtonCaptions_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuButtonCaptions.CheckedChanged
        'Note: did not code this event manually
        applicationSettings.Item("DOCUMENT_BUTTON_CAPTION_VISIBLE") = Me.menuButtonCaptions.Checked
        SetToolbarCaptions()

    End Sub

    ''' <summary>
    ''' Gives every bar button and check item the CaptionGlyph style when captions are enabled, and
    ''' the Standard style otherwise. PaintStyle is set late-bound on the Object loop variable.
    ''' </summary>
    Private Sub SetToolbarCaptions()
        Dim style As DevExpress.XtraBars.BarItemPaintStyle
        If applicationSettings.DefaultItem("DOCUMENT_BUTTON_CAPTION_VISIBLE", False) = False Then
            style = DevExpress.XtraBars.BarItemPaintStyle.Standard
        Else
            style = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        End If

        Dim item As Object
        For Each item In Me.BarManager1.Items
            If TypeOf item Is DevExpress.XtraBars.BarButtonItem OrElse TypeOf item Is DevExpress.XtraBars.BarCheckItem Then
                item.PaintStyle = style
            End If
        Next
    End Sub

    Private Sub menuProperties_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuProperties.ItemClick
        EditDoc()
    End Sub
#End Region

#Region " Other Event Code "

    ''' <summary>
    ''' The DefaultValue of False tells the designer not to serialize the property while it holds
    ''' False.
    ''' </summary>
    <System.ComponentModel.DefaultValue(GetType(Boolean), "False")> _
    Public Property IsProjectViewer() As Boolean
        Get
            Return Me._IsProjectViewer
        End Get
        Set(ByVal Value As Boolean)
            Me._IsProjectViewer = Value
        End Set
    End Property

    ''' <summary>
    ''' The whole control gets the chosen style, and then the grid gets a paint style. Office2003
    ''' takes precedence; WindowsXP maps to WindowsXP; OfficeXP and Office2000 both map to MixedXP.
    ''' Anything else maps to Skin, and only in that case does GridControl1 also receive the look
    ''' and feel.
    ''' </summary>
    Private Sub LookAndFeelChangedHandler(ByVal taskLookAndFeel As QUAVELOR.TaskPilotPlugin.TaskLookAndFeel)
        Me.LookAndFeel.SetStyle(CType(taskLookAndFeel.LookandFeel, DevExpress.LookAndFeel.LookAndFeelStyle), taskLookAndFeel.UseWindowsXPTheme, taskLookAndFeel.UseDefaultLookAndFeel, taskLookAndFeel.SkinName)

        If taskLookAndFeel.LookandFeel = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003 Then
            Me.grdDocs.PaintStyleName = "Office2003"
        ElseIf taskLookAndFeel.PaintStyleName = "WindowsXP" Then
            Me.grdDocs.PaintStyleName = "WindowsXP"
        ElseIf taskLookAndFeel.PaintStyleName = "OfficeXP" Then
            Me.grdDocs.PaintStyleName = "MixedXP"
        ElseIf taskLookAndFeel.PaintStyleName = "Office2000" Then
            Me.grdDocs.PaintStyleName = "MixedXP"
        Else
            Me.grdDocs.PaintStyleName = "Skin"
            Me.GridControl1.LookAndFeel.SetStyle(CType(taskLookAndFeel.LookandFeel, DevExpress.LookAndFeel.LookAndFeelStyle), taskLookAndFeel.UseWindowsXPTheme, taskLookAndFeel.UseDefaultLookAndFeel, taskLookAndFeel.SkinName)
        End If

    End Sub

    Private Sub GridControl1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles GridControl1.DragEnter
        ' The internal drag format is left alone here. Dropped files and the message format
        ' handled by OutlookManager are accepted as copies, and any other data is refused.
        If Not e.Data.GetDataPresent("TaskPilot.DragDropHandler", True) Then
            If e.Data.GetDataPresent(DataFormats.FileDrop, True) Then
                e.Effect = DragDropEffects.Copy
            ElseIf e.Data.GetDataPresent("RenPrivateMessages", True) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    Private Sub GridControl1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles GridControl1.DragDrop
        Dim docsAdded As Boolean
        ' File drops are taken only when the effect chosen in DragEnter is Copy.
        If e.Data.GetDataPresent(DataFormats.FileDrop, True) Then
            If (e.Effect = DragDropEffects.Copy) Then
                Dim filenames() As String = e.Data.GetData(DataFormats.FileDrop)
                For Each filename As String In filenames
                    ' Each dropped file is stored at once under _BaseItem, using its file name as
                    ' the title. Under a new base item it is not stored yet: it joins the list, and
                    ' Saved stores it along with its owner, as an added document is.
                    Dim doc As Document = DocumentManager.Instance().SaveDocument(filename, _BaseItem, Nothing, Me.FindForm(), System.IO.Path.GetFileName(filename), True)
                    If Not doc Is Nothing AndAlso doc.IsNew Then _Docs.Add(doc)
                    docsAdded = True
                Next
            End If
        ElseIf e.Data.GetDataPresent("RenPrivateMessages", True) Then
            Dim msgs As ArrayList
            Dim itemType As Integer
            ' The items are taken from OutlookManager's current selection rather than from e.Data,
            ' and docsAdded is set only when there is at least one item.
            msgs = OutlookManager.Instance.GetSelectedOutlookItems(itemType)
            If Not msgs Is Nothing AndAlso msgs.Count <> 0 Then
                OutlookManager.Instance.SaveOutlookItemsToFile(_BaseItem, msgs, itemType, Me.FindForm)
                docsAdded = True
            End If
        End If
        If docsAdded Then
            ' Dropped items are stored by the managers, and only those of a new base item are
            ' added to _Docs, so the list is reloaded.
            Me.FillDocuments()
        End If
    End Sub



#End Region

End Class
