' Presents an options dialog that loads application settings into checkboxes, a look-and-feel
' combo, a style list and a task-count color picker, and writes them back through SetValue when
' OK, Apply or Apply Style is pressed. Load reads from [Global].applicationSettings, the Options
' values and the TaskMGR and ProjectMGR objects, and it checks the current user's Windows Run
' registry key to set the startup checkbox. SetValue pushes the same control values back into
' settings, those runtime objects and Options, then calls OptionsManager.UpdateOptions last.
' Navigation links and tree nodes swap the visible panel through SetPanel, while the style list
' previews layout XML files from the Layouts folder on a sample tree.
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList
Imports DevExpress.Utils
Imports Microsoft.Win32

Public Class ApplicationOptions

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        AddHandler OptionsManager.OptionsChanged, AddressOf OptionsChangedHandler
        ' Caches the gradient-direction flag, defaulting to True when the setting is absent;
        ' OptionsChangedHandler refreshes it whenever options change while the form is open.
        _BackColorAsBackColor = CBool([Global].applicationSettings.DefaultItem("TASK_BACKCOLOR_FIRST", True))
        pnlFormattingTasks.Dock = DockStyle.Fill
        pnlFormattingTasks.BringToFront()
        Dim currentLookAndFeel As QUAVELOR.TaskPilotPlugin.TaskLookAndFeel = OptionsManager.CurrentLookAndFeel
        RefreshLookAndFeel()
    End Sub

    ''' <summary>
    ''' Shared state of the dialog. _Loading guards change handlers until Load finishes,
    ''' _LookAndFeel is the combo index restored on Close, _ApplyStyleChange is True only while
    ''' cmdApplyStyle runs, and _ShowAllFoldersTasks is the last loaded or saved value used to
    ''' detect a change.
    ''' </summary>
    Private _Nodes As New System.Collections.Hashtable
    Private _CurrentPanel As Control
    Private _Checkbox As System.Drawing.Image
    Private _Checkbox_Checked As System.Drawing.Image
    Private _Checkbox_Dithered As System.Drawing.Image
    Private _NodeHasInitialFocus As String
    Private _ApplyStyleChange As Boolean
    ''' <summary>
    ''' Starts True so handlers that check it ignore the control changes Load makes while filling
    ''' the form.
    ''' </summary>
    Private _Loading As Boolean = True
    Private _UseGradient As Boolean
    Private _BackColorAsBackColor As Boolean
    Private _Datasource As TaskCollection
    Private _TaskImageSelectedPastDue As System.Drawing.Image
    Private _TaskImagePastDue As System.Drawing.Image
    Private _TaskSelectedImage As System.Drawing.Image
    Private _InPlaceEdit As Boolean
    Private _TaskImage As System.Drawing.Image
    Private _LookAndFeel As Integer
    Private _ShowAllFoldersTasks As Boolean
    Public Event ValuesChanged()

    Public Event ShowAllFolderTasksChanged()

#Region " Form Events "
    ''' <summary>
    ''' Keeps the cached flag in step with the stored setting after any OptionsManager change, since
    ''' the cell drawing reads only the cached value.
    ''' </summary>
    Private Sub OptionsChangedHandler()
        _BackColorAsBackColor = CBool([Global].applicationSettings.DefaultItem("TASK_BACKCOLOR_FIRST", True))
    End Sub

    Private Sub ApplicationOptions_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' Detaches the handler added in the constructor so the event source no longer calls into
        ' this form after disposal.
        RemoveHandler OptionsManager.OptionsChanged, AddressOf OptionsChangedHandler
    End Sub

    ''' <summary>
    ''' Copies every control back into the settings store, TaskMGR, ProjectMGR and Options in that
    ''' order, and then calls OptionsManager.UpdateOptions after all of them are written. Style and
    ''' alternating rows are written only while _ApplyStyleChange is set, so OK and Apply leave the
    ''' stored style unchanged.
    ''' </summary>
    Private Sub SetValue()

        [Global].applicationSettings.Item("OPEN_LAST_DATABASE_ON_STARTUP") = chkDatabaseOpenOnStartup.Checked

        With [Global].applicationSettings
            .Item("CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED") = chkCheckChildTasks.Checked
            .Item("CHECK_PARENT_TASK_WHEN_ALL_CHILDREN_TASKS_ARE_COMPLETED") = chkCheckParentTask.Checked
            .Item("FLAG_OVERDUE_TASKS") = chkOverdueTask.Checked
            .Item("SHOW_FOLDER_TASK_HIDE_EMPTY_FOLDERS") = chkHideNoTaskFolders.Checked
            .Item("SHOW_FOLDER_TASK_PARENTHESIS") = chkShowTaskParenthesis.Checked
            .Item("SHOW_FOLDER_TASK_SHOW_PERCENTAGE_COMPLETE") = chkTaskPercentageCompleted.Checked
            .Item("SHOW_ALL_CHILD_TASKS") = chkShowSubFolderTasks.Checked
            .Item("SHOW_UNCOMPLETED_TASK_COUNT_ON_FOLDER") = chkShowUncompleted.Checked
            .Item("SHOW_FULL_FOLDER_PATH") = chkFullFolderPath.Checked
            .Item("AUTO_CHECK_VERSION") = chkAutoCheckVersion.Checked
            .Item("PROCESS_REMINDERS") = chkProcessReminders.Checked

            .Item("ASK_BEFORE_DELETE_FOLDER") = chkConfirmFolderDelete.Checked
            .Item("LINE_OUT_CHECKED_ITEMS") = chkLineoutText.Checked
            .Item("GRAY_CHECKED_ITEMS") = chkSetFontColorGray.Checked
            .Item("INLINE_EDIT_TASKS") = chkDoubleClickEditing.Checked
            .Item("PERFORM_TASK_COMPLETED_FUNCTIONS") = chkPerformCompletedTaskActions.Checked
            ' True only during cmdApplyStyle_Click, which sets it before calling here and clears
            ' it afterwards.
            If _ApplyStyleChange Then
                .Item("TASK_TREE_STYLE") = listStyles.SelectedItem
                .Item("USE_ALTERNATING_ROWS") = chkAlternatingColors.Checked
            End If
            .Item("PROCESS_REMINDERS") = chkProcessReminders.Checked
            .Item("DATABASE_SHRINK_ON_CLOSE") = chkShrink.Checked
        End With

        ' The startup checkbox maps to the presence of the "TaskPilot" value under the current
        ' user's Run key rather than to a settings entry.
        If chkStartup.Checked Then
            RunOnWindowsStartup()
        Else
            RemoveWindowsFromStartup()
        End If

        If _ApplyStyleChange Then
            GlobalVariables.TaskMGR.AppearanceStyle = CStr(listStyles.SelectedItem)
            GlobalVariables.TaskMGR.AlternatingRows = chkAlternatingColors.Checked
        End If

        GlobalVariables.TaskMGR.InlineEditing = chkDoubleClickEditing.Checked
        GlobalVariables.TaskMGR.LineOutChecked = chkLineoutText.Checked
        GlobalVariables.TaskMGR.GrayChecked = chkSetFontColorGray.Checked
        GlobalVariables.TaskMGR.SetTaskCompletedActions = chkPerformCompletedTaskActions.Checked
        GlobalVariables.TaskMGR.FlagOverdue = chkOverdueTask.Checked
        GlobalVariables.ProjectMGR.ConfirmDelete = chkConfirmFolderDelete.Checked
        Options.SHOW_REMINDERS = chkProcessReminders.Checked

        [Global].applicationSettings.Item("SHOW_ALL_ERRORS") = chkShowErrors.Checked
        ' Saving the index also makes it the new revert point, so a later Close keeps this look
        ' and feel instead of the one shown when the dialog opened.
        [Global].applicationSettings.Item("LOOK_AND_FEEL") = cboLookAndFeel.SelectedIndex
        _LookAndFeel = cboLookAndFeel.SelectedIndex

        ' Rewrites TASK_BACKCOLOR_FIRST as an explicit True or False, taking True when the setting
        ' has never been stored.
        If [Global].applicationSettings.DefaultItem("TASK_BACKCOLOR_FIRST", True) = True Then
            [Global].applicationSettings.Item("TASK_BACKCOLOR_FIRST") = True
        Else
            [Global].applicationSettings.Item("TASK_BACKCOLOR_FIRST") = False
        End If

        [Global].applicationSettings.Item("SHOW_FOLDER_TASK_COUNT") = chkDisplayTaskCount.Checked
        [Global].applicationSettings.Item("SHOW_FOLDER_TASK_COUNT_COLOR") = colorTaskCount.Color

        ' These three values are read back from the settings just written, so Options holds the
        ' same converted values that the store now holds.
        Options.SHOW_FOLDER_TASK_COUNT = CBool([Global].applicationSettings.Item("SHOW_FOLDER_TASK_COUNT"))
        Options.SHOW_FOLDER_TASK_COUNT_COLOR = CType([Global].applicationSettings.Item("SHOW_FOLDER_TASK_COUNT_COLOR"), Color)
        Options.SHOW_UNCOMPLETED_TASK_COUNT = CBool([Global].applicationSettings.Item("SHOW_UNCOMPLETED_TASK_COUNT_ON_FOLDER"))
        Options.SHOW_ALL_CHILD_TASKS = chkShowSubFolderTasks.Checked
        Options.SHOW_FOLDER_TASK_PARENTHESIS = chkShowTaskParenthesis.Checked
        Options.SHOW_FOLDER_TASK_SHOW_PERCENTAGE_COMPLETE = chkTaskPercentageCompleted.Checked
        Options.SHOW_FOLDER_TASK_HIDE_EMPTY_FOLDERS = chkHideNoTaskFolders.Checked
        Options.DATABASE_SHRINK_ON_CLOSE = chkShrink.Checked
        Options.CHECK_PARENT_TASK_WHEN_ALL_CHILDREN_TASKS_ARE_COMPLETED = chkCheckParentTask.Checked
        Options.CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED = chkCheckChildTasks.Checked

        ' Raises the event only on an actual change: loaded False and now checked raises it once,
        ' and a second Apply with no change raises nothing.
        If chkShowSubFolderTasks.Checked <> _ShowAllFoldersTasks Then
            _ShowAllFoldersTasks = chkShowSubFolderTasks.Checked
            RaiseEvent ShowAllFolderTasksChanged()
        End If

        OptionsManager.UpdateOptions()
    End Sub

    Public Sub SetSMSFocus()
        _NodeHasInitialFocus = "SMS Messaging"
    End Sub
#End Region

    ''' <summary>
    ''' Hides the previously shown panel, if any, and fills the client area with the new one; on the
    ''' first call there is no previous panel to hide.
    ''' </summary>
    Private Sub SetPanel(ByVal panel As Control)
        If _CurrentPanel IsNot Nothing Then _CurrentPanel.Visible = False
        panel.Visible = True
        panel.Dock = DockStyle.Fill
        panel.BringToFront()
        _CurrentPanel = panel
    End Sub

    ''' <summary>
    ''' Fills each control from its stored value. Index is a progress marker: if a step after "Index
    ''' = 106" fails, the rethrown message reports 106, which points to the failing block.
    ''' </summary>
    Private Sub ApplicationOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Index As Integer
        Dim bTemp As Boolean
        Dim blnRes As Boolean

        Try

            Me.Width = 588

            Index = 100

            chkOverdueTask.Checked = GlobalVariables.TaskMGR.FlagOverdue
            chkCheckChildTasks.Checked = Options.CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED
            chkCheckParentTask.Checked = Options.CHECK_PARENT_TASK_WHEN_ALL_CHILDREN_TASKS_ARE_COMPLETED
            chkShrink.Checked = Options.DATABASE_SHRINK_ON_CLOSE

            chkDisplayTaskCount.Checked = Options.SHOW_FOLDER_TASK_COUNT
            colorTaskCount.Color = Options.SHOW_FOLDER_TASK_COUNT_COLOR
            chkShowTaskParenthesis.Checked = Options.SHOW_FOLDER_TASK_PARENTHESIS
            chkTaskPercentageCompleted.Checked = Options.SHOW_FOLDER_TASK_SHOW_PERCENTAGE_COMPLETE
            chkHideNoTaskFolders.Checked = Options.SHOW_FOLDER_TASK_HIDE_EMPTY_FOLDERS

            Index = 104

            chkShowUncompleted.Checked = CBool([Global].applicationSettings.DefaultItem("SHOW_UNCOMPLETED_TASK_COUNT_ON_FOLDER", True))
            chkPerformCompletedTaskActions.Checked = CBool([Global].applicationSettings.DefaultItem("PERFORM_TASK_COMPLETED_FUNCTIONS", True))
            chkSetFontColorGray.Checked = GlobalVariables.TaskMGR.GrayChecked
            chkLineoutText.Checked = GlobalVariables.TaskMGR.LineOutChecked
            ' The checkbox value is also kept in _ShowAllFoldersTasks, so SetValue can tell
            ' whether the user changed it.
            chkShowSubFolderTasks.Checked = CBool([Global].applicationSettings.DefaultItem("SHOW_ALL_CHILD_TASKS", False))
            _ShowAllFoldersTasks = chkShowSubFolderTasks.Checked
            chkFullFolderPath.Checked = CBool([Global].applicationSettings.DefaultItem("SHOW_FULL_FOLDER_PATH", True))
            Index = 105

            ' Set directly here because chkPerformCompletedTaskActions_CheckedChanged returns
            ' early while _Loading is True.
            chkSetFontColorGray.Enabled = chkPerformCompletedTaskActions.Checked
            chkLineoutText.Enabled = chkPerformCompletedTaskActions.Checked
            chkDatabaseOpenOnStartup.Checked = CBool([Global].applicationSettings.DefaultItem("OPEN_LAST_DATABASE_ON_STARTUP", True))
            chkAutoCheckVersion.Checked = CBool([Global].applicationSettings.DefaultItem("AUTO_CHECK_VERSION", True))
            chkDoubleClickEditing.Checked = CBool([Global].applicationSettings.DefaultItem("INLINE_EDIT_TASKS", False))
            Index = 106

            chkConfirmFolderDelete.Checked = GlobalVariables.ProjectMGR.ConfirmDelete
            ' Setting the index does not change the look and feel, because the combo handler
            ' returns while _Loading is True; the same index becomes the revert point used by
            ' cmdClose_Click.
            cboLookAndFeel.SelectedIndex = CInt([Global].applicationSettings.DefaultItem("LOOK_AND_FEEL", 0))
            _LookAndFeel = cboLookAndFeel.SelectedIndex
            chkShowErrors.Checked = CBool([Global].applicationSettings.DefaultItem("SHOW_ALL_ERRORS", True))
            Index = 107

            ' Registry failures are caught here so the form still loads; the startup checkbox then
            ' keeps its designer state.
            Try
                Dim regWindowsStartup, regLocalMachine As Microsoft.Win32.RegistryKey

                regLocalMachine = Microsoft.Win32.Registry.CurrentUser
                ' Opens the Run key of the current user hive for writing, whatever the local
                ' variable is called.
                regWindowsStartup = regLocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)

                Index = 108

                ' When the Run key is missing it is created, closed and opened again; blnRes
                ' becomes True only if a writable key was actually obtained.
                If regWindowsStartup Is Nothing Then
                    regLocalMachine.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run").Close()
                    regWindowsStartup = regLocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)

                    If regWindowsStartup IsNot Nothing Then
                        blnRes = True
                    End If

                Else
                    blnRes = True
                End If

                Index = 109

                If blnRes Then
                    Dim TPC3Path As Object

                    ' Any value stored under the name "TaskPilot" counts as registered, whatever
                    ' path it holds.
                    TPC3Path = regWindowsStartup.GetValue("TaskPilot")
                    If TPC3Path IsNot Nothing Then
                        chkStartup.Checked = True
                    End If
                End If
                If regWindowsStartup IsNot Nothing Then regWindowsStartup.Close()


            Catch ex As Exception


            End Try

            Index = 110

            chkProcessReminders.Checked = TaskPilot.Options.SHOW_REMINDERS

            chkAlternatingColors.Checked = CBool([Global].applicationSettings.DefaultItem("USE_ALTERNATING_ROWS", True))
            bTemp = CBool([Global].applicationSettings.DefaultItem("USE_CUSTOM_FORMATTING", True))

            ' From here on the change handlers react to user input.
            _Loading = False

            Index = 111

            ' Shows the General panel first and then fills the style list; selecting the current
            ' style there loads its layout onto the sample tree.
            SetPanel(pnlGeneral)
            treeListTaskStyles.ExpandAll()
            LoadTaskStyles()

        Catch ex As Exception
            ' Wraps the failure with the last Index checkpoint reached and the full original
            ' exception text.
            Throw New Exception("ApplicationOptions_Load, Line No.: " & CStr(Index) & vbNewLine & vbNewLine & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Lists each file in the Layouts folder by name without extension, so "Blue.xml" appears as
    ''' "Blue". A file that cannot be added is skipped, and if the folder cannot be read the list
    ''' stays empty.
    ''' </summary>
    Private Sub LoadTaskStyles()
        Dim diLayouts As IO.DirectoryInfo
        Dim fi As IO.FileInfo
        Dim eSub As Exception
        Dim eGen As Exception

        Try

            ' The folder name is appended directly to appInfo.Path with no separator, so that path
            ' must already end in one.
            diLayouts = New IO.DirectoryInfo([Global].appInfo.Path & "Layouts")

            For Each fi In diLayouts.GetFiles()
                Try
                    listStyles.Items.Add(IO.Path.GetFileNameWithoutExtension(fi.Name))
                Catch eSub
                    Exit Try
                End Try
            Next

        Catch eGen


        End Try

        ' Selects the style currently in use; when it matches a listed name, the selection change
        ' loads that layout through listStyles_SelectedIndexChanged.
        listStyles.SelectedItem = GlobalVariables.TaskMGR.AppearanceStyle

    End Sub

    ''' <summary>
    ''' Registers the running executable path under the "TaskPilot" value of the current user's Run
    ''' key, so Windows starts it at logon. If the key cannot be opened, the resulting exception is
    ''' swallowed and nothing is written.
    ''' </summary>
    Private Sub RunOnWindowsStartup()
        Try
            Dim regWindowsStartup, regLocalMachine As Microsoft.Win32.RegistryKey

            regLocalMachine = Microsoft.Win32.Registry.CurrentUser
            regWindowsStartup = regLocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)

            regWindowsStartup.SetValue("TaskPilot", [Global].appInfo.CurrentApplicationPath)
            regWindowsStartup.Close()


        Catch ex As Exception

        End Try
    End Sub

    Private Sub RemoveWindowsFromStartup()

        Try
            Dim regWindowsStartup, regLocalMachine As Microsoft.Win32.RegistryKey

            regLocalMachine = Microsoft.Win32.Registry.CurrentUser
            regWindowsStartup = regLocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
            ' The False argument means an absent value is not an error, so unchecking startup when
            ' it was never registered does nothing.
            regWindowsStartup.DeleteValue("TaskPilot", False)
            regWindowsStartup.Close()


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Colors a node cell from the task at the same position in _Datasource. A node whose Id is not
    ''' a valid index is left as is: with Count 3, Id 3 fails the check because 2 &lt; 3. An empty
    ''' task BackColor gives the window color; otherwise a gradient runs window to task color when
    ''' UseBackColorAsBackColor is True and the other way round when it is False.
    ''' </summary>
    Private Sub treeList1_CustomDrawNodeCell(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CustomDrawNodeCellEventArgs)
        Dim oTask As Task
        Dim oFlagType As eFlagType
        Dim newColor As Color

        If e.Node Is Nothing Then Return
        If _Datasource Is Nothing Then Return
        If _Datasource.Count = 0 Then Return
        If _Datasource.Count - 1 < e.Node.Id Then Return

        oFlagType = CType(e.Node.Item(0), eFlagType)
        oTask = _Datasource.Item(e.Node.Id)
        newColor = SystemColors.Window

        If Not oTask.BackColor.Equals(Color.Empty) Then
            If UseGradient Then
                If UseBackColorAsBackColor Then
                    e.Appearance.BackColor = SystemColors.Window
                    e.Appearance.BackColor2 = oTask.BackColor
                Else
                    e.Appearance.BackColor = oTask.BackColor
                    e.Appearance.BackColor2 = SystemColors.Window
                End If

            Else
                e.Appearance.BackColor = oTask.BackColor
            End If

        Else
            e.Appearance.BackColor = SystemColors.Window
        End If

        ' The foreground is overridden only when the task has its own color, so an empty ForeColor
        ' keeps the default appearance.
        If Not oTask.ForeColor.Equals(Color.Empty) Then
            e.Appearance.ForeColor = oTask.ForeColor
        End If

        newColor = e.Appearance.BackColor

        ' Each cell is reset to a regular font, dropping any bold or strikeout from the base
        ' appearance.
        e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Regular)

    End Sub

    Private ReadOnly Property UseBackColorAsBackColor() As Boolean
        Get
            Return _BackColorAsBackColor
        End Get
    End Property


    Private ReadOnly Property UseGradient() As Boolean
        Get
            Return _UseGradient
        End Get
    End Property

    ''' <summary>
    ''' Draws the node images itself with the same Id-to-index guard as the cell handler. It clears
    ''' the area, adds a horizontal gradient toward the task color when one is set, draws the task
    ''' image at 16x16 and then the checkbox image.
    ''' </summary>
    Private Sub treeList1_CustomDrawNodeImages(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CustomDrawNodeImagesEventArgs)
        Dim oTask As Task

        If e.Node Is Nothing Then Return
        If _Datasource Is Nothing Then Return
        If _Datasource.Count = 0 Then Return
        If _Datasource.Count - 1 < e.Node.Id Then Return

        oTask = _Datasource.Item(e.Node.Id)
        e.Graphics.FillRectangle(SystemBrushes.Window, e.Bounds)

        ' Clear all forms in the cells and replace with window color

        If Not oTask.BackColor.Equals(Color.Empty) Then
            Dim brush As New Drawing2D.LinearGradientBrush(e.Bounds, SystemColors.Window, oTask.BackColor, Drawing2D.LinearGradientMode.Horizontal)

            ' Inset by one pixel on the left and shortened by one pixel, so the gradient stays
            ' just inside the cleared bounds.
            Dim rect As New Rectangle(e.Bounds.X + 1, e.Bounds.Y, e.Bounds.Width - 1, e.Bounds.Height)
            rect.Height -= 1
            e.Graphics.FillRectangle(brush, rect)

        End If

        ' We have removed the image, so now draw it

        If Not oTask.CustomImage Is Nothing Then
            ' A task's own image takes priority; otherwise the shared task.png image is drawn.
            e.Graphics.DrawImage(oTask.CustomImage, e.SelectImageLocation.X, e.SelectImageLocation.Y, 16, 16)

        Else
            e.Graphics.DrawImage(TaskImage, e.SelectImageLocation.X, e.SelectImageLocation.Y, 16, 16)
        End If

        e.Graphics.DrawImage(CheckBoxImage, e.StateImageLocation.X, e.StateImageLocation.Y, 16, 16)
        ' Marks the event handled so the tree does not draw its own images over these.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Each image property loads its resource from the assembly on first use and returns the same
    ''' cached instance afterwards.
    ''' </summary>
    Private ReadOnly Property CheckBoxImageDithered() As System.Drawing.Image
        Get
            If _Checkbox_Dithered Is Nothing Then
                _Checkbox_Dithered = Images.GetImageFromAssembly("checkbox_dithered.png")
            End If

            Return _Checkbox_Dithered
        End Get
    End Property

    Private ReadOnly Property CheckBoxImageChecked() As System.Drawing.Image
        Get
            If _Checkbox_Checked Is Nothing Then
                _Checkbox_Checked = Images.GetImageFromAssembly("checkbox_checked.png")
            End If

            Return _Checkbox_Checked
        End Get
    End Property

    Private ReadOnly Property CheckBoxImage() As System.Drawing.Image
        Get
            If _Checkbox Is Nothing Then
                _Checkbox = Images.GetImageFromAssembly("checkbox.png")
            End If

            Return _Checkbox
        End Get
    End Property

    Private ReadOnly Property TaskSelectedImage() As System.Drawing.Image
        Get
            If _TaskSelectedImage Is Nothing Then
                _TaskSelectedImage = Images.GetImageFromAssembly("taskSelected.png")
            End If

            Return _TaskSelectedImage
        End Get
    End Property

    Private ReadOnly Property TaskImageSelectedPastDue() As System.Drawing.Image
        Get
            If _TaskImageSelectedPastDue Is Nothing Then
                _TaskImageSelectedPastDue = Images.GetImageFromAssembly("taskSelectedPastDue.png")
            End If

            Return _TaskImageSelectedPastDue
        End Get
    End Property

    Private ReadOnly Property TaskImagePastDue() As System.Drawing.Image
        Get
            If _TaskImagePastDue Is Nothing Then
                _TaskImagePastDue = Images.GetImageFromAssembly("taskPastDue.png")
            End If

            Return _TaskImagePastDue
        End Get
    End Property

    Private ReadOnly Property TaskImage() As System.Drawing.Image
        Get
            If _TaskImage Is Nothing Then
                _TaskImage = Images.GetImageFromAssembly("task.png")
            End If

            Return _TaskImage
        End Get
    End Property

    ''' <summary>
    ''' Previews the chosen look and feel as soon as it is picked; cmdClose_Click restores the saved
    ''' index if it is not applied.
    ''' </summary>
    Private Sub cboLookAndFeel_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLookAndFeel.SelectedIndexChanged
        If _Loading Then Return
        OptionsManager.LookAndFeelChangedHandler(CType(cboLookAndFeel.SelectedIndex, eLookAndFeel))
    End Sub

    ''' <summary>
    ''' The line-out and gray options only matter when completed-task actions run, so they are
    ''' enabled only while that box is checked.
    ''' </summary>
    Private Sub chkPerformCompletedTaskActions_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPerformCompletedTaskActions.CheckedChanged
        If _Loading Then Return
        chkLineoutText.Enabled = chkPerformCompletedTaskActions.Checked
        chkSetFontColorGray.Enabled = chkPerformCompletedTaskActions.Checked
    End Sub

    ''' <summary>
    ''' Previews alternating row colors on the sample tree only; the setting is stored only when
    ''' Apply Style runs SetValue.
    ''' </summary>
    Private Sub chkAlternatingColors_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlternatingColors.CheckedChanged
        treeListTaskStyles.OptionsView.EnableAppearanceEvenRow = chkAlternatingColors.Checked
        treeListTaskStyles.OptionsView.EnableAppearanceOddRow = chkAlternatingColors.Checked
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Returns to the look and feel last loaded or saved, undoing any unsaved preview from the
        ' combo.
        OptionsManager.LookAndFeelChangedHandler(CType(_LookAndFeel, eLookAndFeel))
    End Sub

    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click
        SetValue()
    End Sub

    Private Sub chkDisplayTaskCount_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDisplayTaskCount.CheckedChanged
        ' Not guarded by _Loading, so it also runs when Load sets chkDisplayTaskCount and that
        ' changes its state.
        colorTaskCount.Enabled = chkDisplayTaskCount.Checked
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        SetValue()
        Me.Close()
    End Sub

    Private Sub treeOptions_AfterFocusNode(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs)
        ' A node Tag must be a Control (the panel to show); nodes without a Tag leave the current
        ' panel in place.
        If e.Node.Tag IsNot Nothing Then
            SetPanel(CType(e.Node.Tag, Control))
        End If
    End Sub

    Private Sub ApplicationOptions_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Gives the navigation bar focus every time the dialog is activated.
        NavBarControl1.Focus()
    End Sub

    Private Sub LoadLayout(ByVal layoutName As String)
        Dim sPath As String

        ' The list name maps back to "<name>.xml", e.g. item "Blue" loads Layouts\Blue.xml.
        sPath = IO.Path.Combine(([Global].appInfo.Path & "Layouts\"), layoutName & ".xml")
        treeListTaskStyles.Appearance.RestoreLayoutFromXml(sPath)

    End Sub

    Private Sub listStyles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listStyles.SelectedIndexChanged
        ' Previews the selected layout on the sample tree without storing it; only
        ' cmdApplyStyle_Click makes the choice take effect.
        LoadLayout(CStr(listStyles.SelectedItem))
    End Sub

    Private Sub cmdApplyStyle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApplyStyle.Click
        ' The flag lets SetValue write TASK_TREE_STYLE and USE_ALTERNATING_ROWS and push them to
        ' TaskMGR; it is cleared at once so OK and Apply skip them.
        _ApplyStyleChange = True
        GlobalVariables.TaskMGR.AppearanceStyle = CStr(listStyles.SelectedItem)
        SetValue()
        _ApplyStyleChange = False
    End Sub

    ''' <summary>
    ''' Finds the panel whose trimmed Tag equals the link item's trimmed Tag and shows it with a
    ''' "Group: Link" header. Only direct child PanelControls of the form are searched, the first
    ''' match wins, and a blank or missing tag does nothing.
    ''' </summary>
    Private Sub NavBarControl1_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NavBarControl1.LinkClicked
        Dim sTag As String
        Dim ctl As Control

        If e.Link.Item.Tag Is Nothing Then Return
        If e.Link.Item.Tag.ToString.Trim.Length = 0 Then Return

        sTag = e.Link.Item.Tag.ToString.Trim

        For Each ctl In Me.Controls
            If TypeOf ctl Is DevExpress.XtraEditors.PanelControl Then
                If Not ctl.Tag Is Nothing Then
                    If ctl.Tag.ToString.Trim.Length > 0 Then
                        If ctl.Tag.ToString.Trim = sTag Then

                            lblMainHeader.Text = e.Link.Group.Caption & ": " & e.Link.Caption
                            SetPanel(ctl)
                            Return
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub pnlPanel12_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

End Class
