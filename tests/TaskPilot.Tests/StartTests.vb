''' <summary>
''' MainForm's start path on a database made in the test: the window made as Sub Main makes it,
''' the last used database reopened once the message loop runs, and the close that saves the
''' settings and the recent-files list and closes the database. The window needs a display (run
''' under xvfb-run, as README says).
''' </summary>
<TestFixture(), Apartment(System.Threading.ApartmentState.STA)> _
Public Class StartTests

    Private _DatabasePath As String

    ''' <summary>
    ''' A new database file with a title of its own, closed again, named as the last one used, as a
    ''' previous run leaves it.
    ''' </summary>
    <SetUp()> _
    Public Sub MakeDatabase()
        _DatabasePath = IO.Path.Combine(IO.Path.GetTempPath(), "StartTests-" & Guid.NewGuid().ToString("N") & ".tpt")
        Global.TaskPilot.DB4.Instance.OpenNew(_DatabasePath)
        Dim dbSettings As New Global.TaskPilot.DatabaseSettings
        dbSettings.Title = "Start test database"
        dbSettings.Save()
        Global.TaskPilot.DB4.Instance.Close()

        Dim appSettings As Global.TaskPilot.AppSettings = Global.TaskPilot.Settings.Values()
        appSettings("LAST_USED_DATABASE_PATH") = _DatabasePath
        appSettings("LAST_USED_DATABASE_NAME") = IO.Path.GetFileNameWithoutExtension(_DatabasePath)
        appSettings("OPEN_LAST_DATABASE_ON_STARTUP") = True
    End Sub

    <TearDown()> _
    Public Sub RemoveDatabase()
        Global.TaskPilot.DB4.Instance.Close()
        Try
            If IO.File.Exists(_DatabasePath) Then IO.File.Delete(_DatabasePath)
        Catch ex As IO.IOException
        End Try
    End Sub

    <Test()> _
    Public Sub StartReopensTheLastDatabaseAndCloseSavesIt()
        Dim mainWindow As New Global.TaskPilot.MainForm
        Try
            mainWindow.Show()
            WaitUntilOpened()

            Assert.IsTrue(Global.TaskPilot.DataManager.Instance.Opened, "the last used database was not opened")
            Assert.AreEqual(_DatabasePath, Global.TaskPilot.DB4.Instance.FileName)
            Assert.IsFalse(Global.TaskPilot.DB4.Instance.Closed)
            StringAssert.Contains("Start test database", mainWindow.Text)
        Finally
            mainWindow.Close()
        End Try

        ' Closing the window closed the database and kept it as the last one used and first of the
        ' recent files, for the next start.
        Assert.IsFalse(Global.TaskPilot.DataManager.Instance.Opened)
        Assert.IsTrue(Global.TaskPilot.DB4.Instance.Closed)
        Dim appSettings As Global.TaskPilot.AppSettings = Global.TaskPilot.Settings.Values()
        Assert.AreEqual(_DatabasePath, CStr(appSettings("LAST_USED_DATABASE_PATH")))
        Dim recent As ArrayList = CType(appSettings("MRU"), ArrayList)
        Assert.IsNotNull(recent)
        Assert.AreEqual(_DatabasePath, CStr(recent(0)))
        mainWindow.Dispose()
    End Sub

    ''' <summary>
    ''' Once the window is up, the task list moves into its Tree View tab on the window's thread,
    ''' so its controls are laid out and painted, and the tabs fill the place between the quick-add
    ''' box and the detail tabs. Under Mono the move's timer can tick on a pool thread while the list
    ''' makes its children's windows (about half of the starts); here the tick comes then.
    ''' </summary>
    <Test()> _
    Public Sub TheTaskListIsMadeOnTheWindowsThreadAndFillsItsPlace()
        Global.TaskPilot.GlobalVariables.CommandLineDatabase = _DatabasePath
        Dim mainWindow As New Global.TaskPilot.MainForm
        Dim list As Global.TaskPilot.TaskTreeList = mainWindow.WorkArea1.taskTreeList1
        Dim tick As System.Reflection.MethodInfo = GetType(Global.TaskPilot.TaskTreeList).GetMethod("TabChange_TEMP_Elapsed", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
        ' The timer's tick on a pool thread, once the list has its window and makes its children's.
        AddHandler list.splitterDetails.HandleCreated, Sub(sender As Object, e As EventArgs)
                                                           Dim timerThread As New System.Threading.Thread(Sub() tick.Invoke(list, New Object() {Nothing, Nothing}))
                                                           timerThread.Start()
                                                           timerThread.Join(5000)
                                                       End Sub
        Try
            mainWindow.Show()
            WaitUntilOpened()
            Assert.AreSame(list.tabTreeView, list.pnlTree.Parent, "the list is not in its tab")
            Assert.IsFalse(list.tabMain.InvokeRequired, "the tabs were made on another thread")
            Assert.IsFalse(list.treeList1.InvokeRequired, "the list was made on another thread")
            Assert.AreEqual(New System.Drawing.Rectangle(list.pnlQuickAdd.Left, list.pnlQuickAdd.Bottom, list.pnlQuickAdd.Width, list.splitterDetails.Top - list.pnlQuickAdd.Bottom), list.tabMain.Bounds, "the tabs' place")
            Assert.AreEqual(list.tabTreeView.ClientSize, list.pnlTree.Size, "the list's size")
        Finally
            mainWindow.Close()
            mainWindow.Dispose()
            Global.TaskPilot.GlobalVariables.CommandLineDatabase = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The main window comes back at the place and size it was closed at: LoadPosition runs after
    ''' the window's own scaling, which would otherwise enlarge it on every start.
    ''' </summary>
    <Test()> _
    Public Sub TheWindowComesBackAtTheSizeItWasClosedAt()
        Dim mainWindow As New Global.TaskPilot.MainForm
        mainWindow.Show()
        WaitUntilOpened()
        mainWindow.WindowState = System.Windows.Forms.FormWindowState.Normal
        mainWindow.Bounds = New System.Drawing.Rectangle(20, 10, 900, 600)
        Pump()
        Dim closedAt As System.Drawing.Rectangle = mainWindow.Bounds
        mainWindow.Close()
        mainWindow.Dispose()

        mainWindow = New Global.TaskPilot.MainForm
        Try
            mainWindow.Show()
            WaitUntilOpened()
            Assert.AreEqual(closedAt, mainWindow.Bounds)
        Finally
            mainWindow.Close()
            mainWindow.Dispose()
        End Try
    End Sub

    Private Shared Sub WaitUntilOpened()
        ' The database opens from tmrDBFinisher, after the window is up.
        Dim giveUp As DateTime = DateTime.Now.AddSeconds(30)
        While Not Global.TaskPilot.DataManager.Instance.Opened AndAlso DateTime.Now < giveUp
            Pump()
        End While
        Pump()
    End Sub

    Private Shared Sub Pump()
        For i As Integer = 1 To 10
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(20)
        Next
    End Sub

End Class
