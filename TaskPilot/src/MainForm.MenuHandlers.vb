' Routes the main window's menu, toolbar and recent-files clicks to the rest of the program. Task
' and folder commands call Application.DoEvents where they do and then raise a form event for
' subscribers to act on; file, help and licensing commands call manager singletons or open dialogs
' directly. Many of the dialog-opening paths set GlobalVariables.CancelReminderPopup to True while
' they run and back to False afterwards. The recent-files list is kept in the "MRU" application
' setting and shown as "&N. path" captions that later handlers parse back into paths. The
' IMainApplication members give plugins the form, the look and feel, object storage, and settings
' whose keys carry each plugin's namespace.
#Region "Namespaces"

Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Threading
Imports TXTextControl
Imports DevExpress.XtraPrinting
Imports ActiproSoftware.Shared
Imports ActiproSoftware.Wizard
Imports TaskPilot.WizardControl

#End Region

Partial Public Class MainForm
    Inherits BaseForm
    Implements QUAVELOR.TaskPilotPlugin.IMainApplication

#Region "Private Method"
    ''' <summary>
    ''' Enables or disables menu items for the current task view. Items that act on existing tasks
    ''' need bCount to be non-zero, while New Task and Search follow bEnable instead. The importance
    ''' analyzer needs totalNodeCount above 2, so 3 nodes enable it and 2 do not. Refresh needs a
    ''' current folder. Import from Outlook also needs that folder's special type to be None.
    ''' </summary>
    Private Sub SetButtonsTaskHandler(ByVal bCount As Integer, ByVal bEnable As Boolean, ByVal currentFolder As IFolder, ByVal totalNodeCount As Integer)
        _TaskMenuLoaded = True
        menuClearFormatting.Enabled = (bCount <> 0)
        menuNewTask.Enabled = bEnable
        menuDeleteTask.Enabled = (bCount <> 0)
        menuBold.Enabled = (bCount <> 0)
        menuItalic.Enabled = (bCount <> 0)
        menuEdit.Enabled = (bCount <> 0)
        menuIndentTask.Enabled = (bCount <> 0)
        menuOutdentTask.Enabled = (bCount <> 0)
        menuRaisePriority.Enabled = (bCount <> 0)
        menuLowerPriority.Enabled = (bCount <> 0)
        menuIncreasePercentage.Enabled = (bCount <> 0)
        menuDecreasePercentage.Enabled = (bCount <> 0)
        menuSearch.Enabled = bEnable
        menuTasksSelectAll.Enabled = (bCount <> 0)
        menuReportsTasksSimple.Enabled = (bCount <> 0)
        menuReportsTasksDetailed.Enabled = (bCount <> 0)
        btnPrint.Enabled = (bCount <> 0)
        menuExportToOutlook.Enabled = (bCount <> 0)
        menuImportanceAnalyzer.Enabled = totalNodeCount > 2
        ' With no current folder, both folder-dependent items are turned off, whatever bCount and
        ' bEnable are.
        If currentFolder Is Nothing Then
            menuImportFromOutlook.Enabled = False
            menuTaskRefresh.Enabled = False
        Else
            menuTaskRefresh.Enabled = True
            menuImportFromOutlook.Enabled = (currentFolder.SpecialFoldterType = QUAVELOR.TaskPilotPlugin.eSpecialFolderType.None)
        End If
        menuExpandAll.Enabled = (bCount <> 0)
        menuCollapseAll.Enabled = (bCount <> 0)
        menuNewSubTask.Enabled = (bCount <> 0)
        menuExpandAllSubTasks.Enabled = (bCount <> 0)
    End Sub

    ''' <summary>
    ''' Shows the intro wizard modally, with MainUI (this form) as its owner.
    ''' </summary>
    Private Sub RunDemo()
        Dim demo As New DemoWizard
        demo.ShowDialog(Me.MainUI)

        ' Any exception from closing or disposing the wizard is caught and dropped, so it never
        ' reaches the menu handler that called RunDemo.
        Try
            demo.Close()
            demo.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Handles the string-tagged items in the bar manager. Tags that are IFolder objects or numbers
    ''' are ignored here. Every other tagged item runs with CancelReminderPopup set to True until
    ''' its action returns.
    ''' </summary>
    Private Sub BarManager1_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' Pending window messages are processed before the action starts.
        Application.DoEvents()
        If e.Item.Tag Is Nothing = False Then
            If TypeOf e.Item.Tag Is IFolder Then
                Exit Sub
            ElseIf IsNumeric(e.Item.Tag) Then
                Exit Sub
            Else
                GlobalVariables.CancelReminderPopup = True
                ' The Tag is an Object that is matched against string constants. An unmatched tag
                ' falls through the Select and only toggles CancelReminderPopup.
                Select Case e.Item.Tag
                    Case "helpContents"
                        ' The first three help cases open the help file at its contents, index or
                        ' search pane. The "howdoi_" and "info_" cases open it at a named topic
                        ' page.
                        Help.ShowHelp(Me, HelpManager.HelpPath, HelpNavigator.TableOfContents)
                    Case "helpIndex"
                        Help.ShowHelp(Me, HelpManager.HelpPath, HelpNavigator.Index)
                    Case "helpSearch"
                        Help.ShowHelp(Me, HelpManager.HelpPath, HelpNavigator.Find)
                    Case "howdoi_Folders"
                        Help.ShowHelp(Me, HelpManager.HelpPath, "Folders.htm")
                    Case "howdoi_Tasks"
                        Help.ShowHelp(Me, HelpManager.HelpPath, "Tasks.htm")
                    Case "intro"
                        RunDemo()
                    Case "about"
                        Dim aboutForm As New About
                        aboutForm.ShowDialog(Me)
                        aboutForm.Close()
                        aboutForm.Dispose()
                    Case "synch"
                        GlobalVariables.DataMGR.SynchDatabase(Me)

                    ' Both "openFile" and "openfile" lead to OpenDatabase.
                    Case "openFile"
                        OpenDatabase()
                    Case "newFile"
                        NewDatabase()
                    Case "contactSupport"
                        Try
                            ' Failures to start the browser, such as no registered handler for the
                            ' URL, are dropped silently. The same holds for the two other web
                            ' cases below.
                            System.Diagnostics.Process.Start("http://www.product-home.example/supportrequest.aspx")
                        Catch ex As Exception
                        End Try
                    Case "quavelor"
                        Try
                            System.Diagnostics.Process.Start("http://www.vendor-home.example")
                        Catch ex As Exception
                        End Try
                    Case "taskPilotOnWeb"
                        Try
                            System.Diagnostics.Process.Start("http://www.product-home.example")
                        Catch ex As Exception
                        End Try

                    Case "options"
                        OptionsManager.ShowOptions(Me)

                    Case "Backup/Restore"
                        GlobalVariables.DataMGR.BackupRestore()
                    Case "openfile"
                        OpenDatabase()
                    Case "newTask"
                        RaiseEvent TaskNewTask()
                    Case "export"
                        ' File > Export... and Import... are the program's Outlook export and
                        ' import, as Tasks > Export to Outlook... and Import from Outlook... are.
                        RaiseEvent TasksExportOutlook()
                    Case "import"
                        RaiseEvent TasksImportOutlook()
                    Case "info_Folders"
                        Help.ShowHelp(Me, HelpManager.HelpPath, "Folders.htm")
                    Case "info_Tasks"
                        Help.ShowHelp(Me, HelpManager.HelpPath, "Tasks.htm")
                        ' No case for "exit", "newtask" and "editTask": those items have handlers
                        ' of their own, which a case here would run a second time.

                End Select
                GlobalVariables.CancelReminderPopup = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets each of the seven view buttons to not pressed.
    ''' </summary>
    Private Sub AllUpButtons()
        buttonMonth.Down = False
        buttonShowAll.Down = False
        buttonToday.Down = False
        buttonWeek.Down = False
        buttonWorkWeek.Down = False
        buttonMain.Down = False
        buttonOverdue.Down = False
    End Sub

    Private Sub workArea1_ProjectCountChanged(ByVal count As Integer) Handles WorkArea1.ProjectCountChanged
        ' The "#,##0" format adds group separators and no decimals, so 1234 shows as "Folders:
        ' 1,234" in a culture that uses commas.
        projectCount.Caption = "Folders: " & count.ToString("#,##0")
    End Sub

    Private Sub CustomerFeedback()
        ' The reminder popup flag stays True only while the feedback dialog runs.
        GlobalVariables.CancelReminderPopup = True
        Dim CtFeedback As New SupportManager
        CtFeedback.CustomerFeedback(Me)
        GlobalVariables.CancelReminderPopup = False
    End Sub

    Private Sub TaskChangedHandler()
    End Sub

    Private Sub cmdOpenLastUsedDatabase_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        GlobalVariables.DataMGR.OpenLastDatabase(Nothing)
    End Sub

    Private Sub cmdNewDatabase_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        GlobalVariables.DataMGR.NewDatabase(Me)
    End Sub

    ''' <summary>
    ''' LoadPosition runs only on the first Layout event. The flag is set before the call, so any
    ''' Layout event raised while the position is being restored does not run LoadPosition again.
    ''' </summary>
    Private Sub MainForm_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs)
        If Layoutloaded = False Then
            Layoutloaded = True
            LoadPosition()
        End If
    End Sub
    ''' <summary>
    ''' Starts the URL through the shell. Any exception is swallowed, so a failed launch gives no
    ''' message.
    ''' </summary>
    Private Sub HandleWebProcess(ByVal URL As String)
        Try
            System.Diagnostics.Process.Start(URL)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the list's captions from the "MRU" setting, or from an empty list if the setting is
    ''' absent. The "&amp;" makes the number the item's access key, so the first entry "C:\a.db"
    ''' shows as "&amp;1. C:\a.db".
    ''' </summary>
    Private Sub InitMostRecentFiles(ByVal list As DevExpress.XtraBars.BarListItem)
        Dim MRU As ArrayList = CType(applicationSettings.DefaultItem("MRU", New ArrayList), ArrayList)
        list.Strings.Clear()
        For x As Integer = 0 To MRU.Count - 1
            list.Strings.Add("&" & (x + 1).ToString & ". " & MRU(x))
        Next
    End Sub
    ''' <summary>
    ''' Writes the list's paths back to the "MRU" setting, which CloseDatabase then saves with the
    ''' other settings, so the list is there again on the next start. The captions have the
    ''' "&amp;N. path" form of InitMostRecentFiles; the path is what follows the first ". ".
    ''' </summary>
    Private Sub SaveMostRecentFiles(ByVal list As DevExpress.XtraBars.BarListItem)
        Dim MRU As New ArrayList
        For Each caption As String In list.Strings
            Dim start As Integer = caption.IndexOf(". ")
            ' A caption with no ". " is kept whole.
            If start >= 0 Then caption = caption.Substring(start + 2)
            ' Blank entries are skipped. Adding stops once MaxRecentFiles paths have been
            ' collected.
            If caption.Trim.Length > 0 AndAlso MRU.Count < MaxRecentFiles Then MRU.Add(caption.Trim)
        Next
        applicationSettings("MRU") = MRU
    End Sub
    ''' <summary>
    ''' Moves name to the top of the recent-files list, then rebuilds the captions. The match
    ''' ignores case, so "C:\A.DB" replaces "c:\a.db" instead of adding a second entry. For example,
    ''' with MaxRecentFiles at 4, adding c to [a,b,c,d] gives [c,a,b,d]. Adding e to [a,b,c,d] drops
    ''' d and gives [e,a,b,c].
    ''' </summary>
    Public Sub AddToMostRecentFiles(ByVal name As String, ByVal list As DevExpress.XtraBars.BarListItem)

        Dim MRU As ArrayList = CType(applicationSettings.DefaultItem("MRU", New ArrayList), ArrayList)

        Dim exMRU As String = Nothing
        For Each mr As String In MRU
            If mr.ToUpper = name.ToUpper Then
                exMRU = mr
                Exit For
            End If
        Next

        ' An existing entry is removed first, so a re-opened file moves to the top and is not
        ' listed twice.
        If exMRU Is Nothing = False Then
            MRU.Remove(exMRU)
        End If

        ' Only when the list is still full is the last (oldest) entry dropped, which keeps the
        ' count at MaxRecentFiles or fewer.
        If MRU.Count >= MaxRecentFiles Then
            MRU.RemoveAt(MRU.Count - 1)
        End If

        MRU.Insert(0, name)
        list.Strings.Clear()
        For x As Integer = 0 To MRU.Count - 1
            list.Strings.Add("&" & (x + 1).ToString & ". " & MRU(x))
        Next
    End Sub
    ''' <summary>
    ''' Recovers the path from the caption by taking everything after the first "." and trimming.
    ''' For example, "&amp;2. C:\x.db" becomes "C:\x.db".
    ''' </summary>
    Private Sub liMostRecentFiles_ListItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ListItemClickEventArgs)
        Dim _name As String = Me.liMostRecentFiles.Strings(e.Index)
        Dim start As Integer = _name.IndexOf(".")
        _name = _name.Substring(start + 1)

        If IO.File.Exists(_name.Trim) = False Then
            ShowMessageDialog("This file no longer exists.", "Open Database Error", MessageBoxIcon.Warning, MessageBoxButtons.OK, False, False, False, Nothing, False)
            ' The caption and the MRU entry are removed at the same index. This works because the
            ' captions are built from the MRU list in order.
            Me.liMostRecentFiles.Strings.RemoveAt(e.Index)
            Dim MRU As ArrayList = CType(applicationSettings.DefaultItem("MRU", New ArrayList), ArrayList)
            MRU.RemoveAt(e.Index)
        Else
            GlobalVariables.DataMGR.OpenDatabase(_name.Trim)
        End If
    End Sub
    Private Sub menuCustomIcons_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuCustomIcons.ItemClick
        ' The reminder popup flag is held True while the icon customizing dialog runs.
        GlobalVariables.CancelReminderPopup = True
        Images.CustomizeIcons()
        GlobalVariables.CancelReminderPopup = False
    End Sub
    Private Sub EditTaskFromReminderHandler(ByVal tsk As Task)
        TaskManager.Instance.Edit(tsk, Me)
    End Sub
    ''' <summary>
    ''' These ItemClick handlers run pending messages and then raise a form event. Whatever
    ''' subscribes to that event does the actual task or folder work.
    ''' </summary>
    Private Sub menuNewTask_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Application.DoEvents()
        RaiseEvent TaskNewTask()
    End Sub
    Private Sub menuNewSubTask_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuNewSubTask.ItemClick
        Application.DoEvents()
        RaiseEvent TaskNewSubTask()
    End Sub
    Private Sub menuExpandAll_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuExpandAll.ItemClick
        Application.DoEvents()
        RaiseEvent TaskExpandAll()
    End Sub
    Private Sub menuCollapseAll_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuCollapseAll.ItemClick
        Application.DoEvents()
        RaiseEvent TaskCollapseAll()
    End Sub
    Private Sub menuCloseDatabase_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuCloseDatabase.ItemClick
        ' The reminder popup flag is set here and not reset in this handler. The stored last-used
        ' path is emptied only after CloseDatabase returns.
        GlobalVariables.CancelReminderPopup = True
        CloseDatabase()
        applicationSettings("LAST_USED_DATABASE_PATH") = String.Empty
    End Sub
    ''' <summary>
    ''' Loads the image from the assembly on first use and caches it in _WarningImage, so later
    ''' reads reuse the same Image.
    ''' </summary>
    Private ReadOnly Property WarningImage() As Image
        Get
            If _WarningImage Is Nothing Then
                _WarningImage = Images.GetImageFromAssembly("pin_red.png")
            End If
            Return _WarningImage
        End Get
    End Property

    ''' <summary>
    ''' Estimates the size of text word-wrapped to desWidth. The width returned is always
    ''' desWidth. The height is TotalLines times the font's line height.
    ''' For example, 3 lines in a font with a line height of 15 gives (desWidth, 45).
    ''' </summary>
    Public Function MeasureStringExtend(ByVal g As Graphics, ByVal text As String, ByVal font As Font, ByVal desWidth As Integer, ByRef TotalLines As Integer) As SizeF
        ' TotalLines is ByRef and is never reset here, so lines are added to whatever count the
        ' caller passes in. Empty text, or a form no wider than desWidth, leaves the count as
        ' passed.
        Dim str As String = text
        Dim strAddon As String = ""
        Dim startPos As Integer = 1
        Dim lastPos As Integer = 0
        Dim curWidth As Integer = 0

        'find the des width

        If Me.Size.Width > desWidth Then

            ' Grows a prefix of the remaining text one character at a time. When the prefix is
            ' wider than desWidth, a line is counted and the text is cut. When the prefix passes
            ' the end of the text, the last line is counted.
            Do While str.Length > 0

                If startPos > str.Length Then
                    TotalLines += 1
                    Exit Do
                End If

                strAddon = str.Substring(0, startPos)
                curWidth = CInt(g.MeasureString(strAddon, font).Width)

                If curWidth > desWidth Then
                    'find a back " " 
                    lastPos = strAddon.LastIndexOf(" ")
                    ' For example, if "hello w" is the first prefix too wide, the last space is at
                    ' 5. The text becomes "world", one line is counted, and measuring restarts.
                    ' The end of "world" then adds a second line. A space at index 0 is not used
                    ' as a break point.
                    If lastPos > 0 Then
                        str = str.Substring(lastPos + 1, str.Length - (lastPos + 1))
                        TotalLines += 1
                        ' startPos is set to 0 so that the increment below restarts the prefix at
                        ' one character.
                        startPos = 0
                    Else
                        'just break
                        str = str.Substring(startPos, str.Length - (startPos))
                        TotalLines += 1
                        startPos = 0
                    End If
                End If
                startPos += 1
            Loop
        End If
        Return New SizeF(desWidth, TotalLines * font.GetHeight(g))
    End Function

    ''' <summary>
    ''' Handles the opening of databases
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOpenDatabase_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnOpenDatabase.ItemClick
        OpenDatabase()
    End Sub

    ''' <summary>
    ''' Handles the creating of new database files
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnNewDatabase_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnNewDatabase.ItemClick
        NewDatabase()
    End Sub
    ''' <summary>
    ''' Serves both the Properties menu item and the Properties toolbar button.
    ''' </summary>
    Private Sub menuProperties_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuProperties.ItemClick, btnProperties.ItemClick
        DataManager.Instance.Properties(Me)
    End Sub
    Private Sub menuBold_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuBold.ItemClick
        Application.DoEvents()
        RaiseEvent TaskBold()
    End Sub
    Private Sub menuItalic_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuItalic.ItemClick
        Application.DoEvents()
        RaiseEvent TaskItalic()
    End Sub
    Private Sub menuClearFormatting_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuClearFormatting.ItemClick
        Application.DoEvents()
        RaiseEvent TaskClearFormatting()
    End Sub
    Private Sub menuExpandAllSubTasks_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuExpandAllSubTasks.ItemClick
        Application.DoEvents()
        RaiseEvent TaskExpandSubTasks()
    End Sub
    Private Sub menuDeleteTask_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuDeleteTask.ItemClick
        Application.DoEvents()
        RaiseEvent TaskDelete()
    End Sub
    Private Sub menuEdit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuEdit.ItemClick
        Application.DoEvents()
        RaiseEvent TaskEdit()
    End Sub
    ''' <summary>
    ''' Each view handler from here down serves both a menu item and its toolbar button, which raise
    ''' the same event.
    ''' </summary>
    Private Sub viewUnassignedTasks_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles viewUnassignedTasks.ItemClick, btnUnassignedTasks.ItemClick
        Application.DoEvents()
        RaiseEvent TasksViewUnassigned()
    End Sub
    Private Sub viewAllTasks_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles viewAllTasks.ItemClick, btnAllTasks.ItemClick
        Application.DoEvents()
        RaiseEvent TasksViewAll()
    End Sub
    Private Sub viewPastDueTasks_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles viewPastDueTasks.ItemClick, btnPastDueTasks.ItemClick
        Application.DoEvents()
        RaiseEvent TasksViewPastDue()
    End Sub
    Private Sub viewCompletedTasks_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles viewCompletedTasks.ItemClick, btnCompletedTasks.ItemClick
        Application.DoEvents()
        RaiseEvent TasksViewCompleted()
    End Sub
    Private Sub viewTodayTasks_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles viewTodayTasks.ItemClick, btnViewTasksDueToday.ItemClick
        Application.DoEvents()
        RaiseEvent TasksViewToday()
    End Sub
    Private Sub viewNext7DaysTasks_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles viewNext7DaysTasks.ItemClick, btnViewTasksNext7Days.ItemClick
        Application.DoEvents()
        RaiseEvent TasksViewNext7Days()
    End Sub
    Private Sub viewNext30DaysTasks_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles viewNext30DaysTasks.ItemClick, btnViewTasksNext30Days.ItemClick
        Application.DoEvents()
        RaiseEvent TasksViewNext30Days()
    End Sub
    Private Sub menuNewFolder_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuNewFolder.ItemClick
        Application.DoEvents()
        RaiseEvent FoldersNewRoot()
    End Sub

    Private Sub menuSaveAs_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuSaveAs.ItemClick
        Application.DoEvents()
        ' Save As, Open Sample and Save As Template call the DataManager singleton directly,
        ' passing this form. Only Open Sample holds the reminder popup flag while it runs.
        DataManager.Instance.SaveAs(Me)
    End Sub

    Private Sub menuOpenSample_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuOpenSample.ItemClick
        Application.DoEvents()
        GlobalVariables.CancelReminderPopup = True
        DataManager.Instance.OpenSample(Me)
        GlobalVariables.CancelReminderPopup = False
    End Sub
    Private Sub buttonNewTask_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Application.DoEvents()
        RaiseEvent TaskNewTask()
    End Sub
#End Region

#Region "Public Methods"
    Public Sub SetTaskFocus()
        WorkArea1.SetTaskFocus()
    End Sub
#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Opens the purchase page in the default browser, with GlobalVariables.AppModel appended as
    ''' the "model" query value. Launch failures are swallowed.
    ''' </summary>
    Private Sub menuRegistration_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuPurchase.ItemClick, btnPurchaseKey.ItemClick
        Try
            System.Diagnostics.Process.Start("http://www.product-home.example/purchase.aspx?model=" & GlobalVariables.AppModel.ToString)
        Catch ex As Exception
        End Try
    End Sub

    Public Property Loaded() As Boolean Implements QUAVELOR.TaskPilotPlugin.IMainApplication.Loaded
        Get
            Return _Loaded
        End Get
        Set(ByVal Value As Boolean)
            _Loaded = Value
        End Set
    End Property

    ''' <summary>
    ''' MainForm_Layout reads and sets this flag so that the saved window position is loaded only
    ''' once.
    ''' </summary>
    Public Property Layoutloaded() As Boolean
        Get
            Return _Layoutloaded
        End Get
        Set(ByVal Value As Boolean)
            _Layoutloaded = Value
        End Set
    End Property

    Public Property SmallLogo() As System.Drawing.Image
        Get
            Return _SmallLogo
        End Get
        Set(ByVal Value As System.Drawing.Image)
            _SmallLogo = Value
        End Set
    End Property

    Public Property currentDate() As Date
        Get
            Return _currentDate
        End Get
        Set(ByVal Value As Date)
            _currentDate = Value
        End Set
    End Property

    Public Property ReminderPopupImage() As System.Drawing.Image
        Get
            Return _ReminderPopupImage
        End Get
        Set(ByVal Value As System.Drawing.Image)
            _ReminderPopupImage = Value
        End Set
    End Property
#End Region

#Region "File Menu"
    Private Sub menuSaveAsTemplate_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuSaveAsTemplate.ItemClick
        DataManager.Instance.SaveAsTemplate(Me)
    End Sub
#End Region

#Region "Actions/Folder Toolbar"
    ''' <summary>
    ''' Both FoldersHidden and FoldersShown lead to SetButtons.
    ''' </summary>
    Private Sub WorkArea1_FoldersShown() Handles WorkArea1.FoldersHidden, WorkArea1.FoldersShown
        SetButtons()
    End Sub
    ''' <summary>
    ''' The toolbar button and the Search menu item call the same SearchManager.Search.
    ''' </summary>
    Private Sub btnSearch_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSearch.ItemClick
        SearchManager.Instance.Search()
    End Sub
    Private Sub menuIndentFolder_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuIndentFolder.ItemClick
        RaiseEvent FoldersIndent()
    End Sub
    Private Sub menuOutdentFolder_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuOutdentFolder.ItemClick
        RaiseEvent FoldersOutdent()
    End Sub
    Private Sub menuNewSubfolder_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuNewSubfolder.ItemClick
        RaiseEvent FoldersNewSubfolder()
    End Sub
    Private Sub menuIndentTask_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuIndentTask.ItemClick
        RaiseEvent TaskIndented()
    End Sub
    Private Sub menuOutdentTask_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuOutdentTask.ItemClick
        RaiseEvent TaskOutdented()
    End Sub
    Private Sub menuRaisePriority_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuRaisePriority.ItemClick
        RaiseEvent TaskRaisePriority()
    End Sub
    Private Sub menuLowerPriority_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuLowerPriority.ItemClick
        RaiseEvent TaskLowerPriority()
    End Sub
    Private Sub menuIncreasePercentage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuIncreasePercentage.ItemClick
        RaiseEvent TaskIncreasePercentage()
    End Sub
    Private Sub menuDecreasePercentage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuDecreasePercentage.ItemClick
        RaiseEvent TaskDecreasePercentage()
    End Sub

    Private Sub menuSearch_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuSearch.ItemClick
        SearchManager.Instance.Search()
    End Sub

    Private Sub synch_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
    End Sub
#End Region

#Region "Help Menu"
    Private Sub menuActivationKey_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuActivationKey.ItemClick, btnActivate.ItemClick
        ActivateApplication()
    End Sub
    ''' <summary>
    ''' Shows the registration form modally. If its close button was used, nothing changes apart
    ''' from resetting the reminder popup flag. Otherwise, a successful activation sets IsLicensed,
    ''' hides all four purchase and activation items, and shows a thank-you message. The flag is
    ''' reset on both paths.
    ''' </summary>
    Private Sub ActivateApplication()
        GlobalVariables.CancelReminderPopup = True
        Dim frm As New RegForm
        frm.CalledFromApplication()
        frm.ShowDialog()
        If frm.CloseButtonClicked = True Then
            GlobalVariables.CancelReminderPopup = False
            Exit Sub
        Else
            If frm.IsActivated = True Then
                GlobalVariables.IsLicensed = True
                menuActivationKey.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                menuPurchase.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                btnPurchaseKey.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                btnActivate.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                ShowMessageDialog("TaskPilot " & GlobalVariables.AppModel.ToString & vbCrLf & vbCrLf & "Thank you for your purchase. This application is now unlocked.", "Licensed User", MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
            End If
            GlobalVariables.CancelReminderPopup = False
        End If
    End Sub
    Private Sub menuCheckForUpdate_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuCheckForUpdate.ItemClick
        GlobalVariables.CancelReminderPopup = True
        ' Only a Yes answer runs the check. The wait cursor is shown until CheckForUpdate(True)
        ' returns.
        If ShowMessageDialog("Check for newer version?", "Confirm Version Check", MessageBoxIcon.Question, MessageBoxButtons.YesNo, False, False, False, Nothing, False) = Windows.Forms.DialogResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            ' DisableCheckupMessageBox is set to False before each check started from this menu.
            DisableCheckupMessageBox = False
            Dim updates As New Updater()
            updates.CheckForUpdate(True)
            Me.Cursor = Cursors.Default
        End If
        GlobalVariables.CancelReminderPopup = False
    End Sub
    Private Sub menuFoldersMoveUp_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuFoldersMoveUp.ItemClick
        RaiseEvent FolderMoveUp()
    End Sub
    Private Sub menuFoldersMoveDown_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles menuFoldersMoveDown.ItemClick
        RaiseEvent FolderMoveDown()
    End Sub
#End Region

#Region "Setting,Custom fields"
    Public Sub EditCategories() Implements QUAVELOR.TaskPilotPlugin.IMainApplication.EditCategories
        ' Passes only the categories of type Category to the editor, with this form as its owner.
        CategoryManager.EditCategories(GlobalVariables.DBSettings.GetCats(eCategoryType.Category), Me)
    End Sub
#End Region

#Region "IMainApplication Members"

    ''' <summary>
    ''' Plugins get this form itself, and RunDemo also uses it as the wizard's owner.
    ''' </summary>
    Public ReadOnly Property MainUI() As System.Windows.Forms.Form Implements QUAVELOR.TaskPilotPlugin.IMainApplication.MainUI
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property CurrentLookAndFeel() As QUAVELOR.TaskPilotPlugin.TaskLookAndFeel Implements QUAVELOR.TaskPilotPlugin.IMainApplication.CurrentLookAndFeel
        Get
            Return OptionsManager.CurrentLookAndFeel
        End Get
    End Property

    ''' <summary>
    ''' Delete and Save hand the plugin's object unchanged to DB4.Instance.
    ''' </summary>
    Public Sub Delete(ByVal item As Object) Implements QUAVELOR.TaskPilotPlugin.IMainApplication.Delete
        DB4.Instance.Delete(item)
    End Sub

    Public Sub Save(ByVal item As Object) Implements QUAVELOR.TaskPilotPlugin.IMainApplication.Save
        DB4.Instance.Save(item)
    End Sub

    ''' <summary>
    ''' Prefixes the key with the plugin's namespace and "-". For example, namespace
    ''' "Plugins.Calendar" and key "Width" give the setting "Plugins.Calendar-Width". Plugins with
    ''' different namespaces therefore keep separate keys in the one settings store.
    ''' </summary>
    Public Function GetDefaultItem(ByVal plugin As QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin, ByVal settingKey As String, ByVal defaultValue As Object) As Object Implements QUAVELOR.TaskPilotPlugin.IMainApplication.GetDefaultItem
        Return applicationSettings.DefaultItem(plugin.Namespace & "-" & settingKey, defaultValue)
    End Function

    ''' <summary>
    ''' Saves the whole settings store, including every plugin's prefixed keys.
    ''' </summary>
    Public Sub SaveSettings() Implements QUAVELOR.TaskPilotPlugin.IMainApplication.SaveSettings
        applicationSettings.Save()
    End Sub

    ''' <summary>
    ''' Uses the same "namespace-key" form as GetDefaultItem, so a value set here is the one
    ''' GetDefaultItem returns for that key.
    ''' </summary>
    Public Property GetItem(ByVal plugin As QUAVELOR.TaskPilotPlugin.ITaskPilotPlugin, ByVal key As String) As Object Implements QUAVELOR.TaskPilotPlugin.IMainApplication.GetItem
        Get
            Return applicationSettings.Item(plugin.Namespace & "-" & key)
        End Get

        Set(ByVal Value As Object)
            applicationSettings.Item(plugin.Namespace & "-" & key) = Value
        End Set
    End Property

#End Region

End Class
