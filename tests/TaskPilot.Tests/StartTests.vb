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
            ' The database opens from tmrDBFinisher, after the window is up.
            Dim giveUp As DateTime = DateTime.Now.AddSeconds(30)
            While Not Global.TaskPilot.DataManager.Instance.Opened AndAlso DateTime.Now < giveUp
                System.Windows.Forms.Application.DoEvents()
                System.Threading.Thread.Sleep(20)
            End While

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

End Class
