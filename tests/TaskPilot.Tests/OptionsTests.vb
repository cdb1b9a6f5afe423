''' <summary>
''' Options.Load reads back what the options dialog (ApplicationOptions.SetValue) and the backup
''' dialog (BackupRestore) write to the application settings, under the same keys; and
''' OptionsManager turns the stored or chosen style into the look-and-feel the windows take.
''' </summary>
<TestFixture()> _
Public Class OptionsTests

    ''' <summary>
    ''' Each key the tests write, with the value Options.Load gives when it was never written.
    ''' </summary>
    Private ReadOnly _Keys As Object(,) = { _
        {"PROCESS_REMINDERS", True}, _
        {"SHOW_FOLDER_TASK_COUNT", True}, _
        {"SHOW_FOLDER_TASK_COUNT_COLOR", System.Drawing.Color.Blue}, _
        {"SHOW_UNCOMPLETED_TASK_COUNT_ON_FOLDER", True}, _
        {"SHOW_ALL_CHILD_TASKS", False}, _
        {"SHOW_FOLDER_TASK_PARENTHESIS", True}, _
        {"SHOW_FOLDER_TASK_SHOW_PERCENTAGE_COMPLETE", False}, _
        {"SHOW_FOLDER_TASK_HIDE_EMPTY_FOLDERS", False}, _
        {"DATABASE_SHRINK_ON_CLOSE", False}, _
        {"CHECK_PARENT_TASK_WHEN_ALL_CHILDREN_TASKS_ARE_COMPLETED", False}, _
        {"CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED", False}, _
        {"DB_BACKUP_ENABLED", True}, _
        {"DB_BACKUP_FOLDER_PATH", ""}, _
        {"DB_BACKUP_COUNT", 1}, _
        {"DB_BACKUP_INTERVAL", 30}, _
        {"LOOK_AND_FEEL", 0}}
    Private _Saved As New Hashtable

    ''' <summary>
    ''' The settings live for the whole test run, so the values found are put back afterwards.
    ''' </summary>
    <SetUp()> _
    Public Sub RememberSettings()
        ' Options.Load opens the store the program reads ([Global].applicationSettings); asking
        ' Settings.Values first, before the program has opened it, would open a second one.
        Options.Load()
        For i As Integer = 0 To _Keys.GetUpperBound(0)
            _Saved(_Keys(i, 0)) = Settings.Values().DefaultItem(CStr(_Keys(i, 0)), _Keys(i, 1))
        Next
    End Sub

    <TearDown()> _
    Public Sub RestoreSettings()
        For Each key As String In _Saved.Keys
            Settings.Values().Item(key) = _Saved(key)
        Next
        Options.Load()
        OptionsManager.LookAndFeelChangedHandler(CType(CInt(_Saved("LOOK_AND_FEEL")), eLookAndFeel))
    End Sub

    <Test()> _
    Public Sub LoadReadsWhatTheDialogsWrite()
        With Settings.Values()
            ' As ApplicationOptions.SetValue writes them.
            .Item("PROCESS_REMINDERS") = False
            .Item("SHOW_FOLDER_TASK_COUNT") = False
            .Item("SHOW_FOLDER_TASK_COUNT_COLOR") = System.Drawing.Color.Red
            .Item("SHOW_UNCOMPLETED_TASK_COUNT_ON_FOLDER") = False
            .Item("SHOW_ALL_CHILD_TASKS") = True
            .Item("SHOW_FOLDER_TASK_PARENTHESIS") = False
            .Item("SHOW_FOLDER_TASK_SHOW_PERCENTAGE_COMPLETE") = True
            .Item("SHOW_FOLDER_TASK_HIDE_EMPTY_FOLDERS") = True
            .Item("DATABASE_SHRINK_ON_CLOSE") = True
            .Item("CHECK_PARENT_TASK_WHEN_ALL_CHILDREN_TASKS_ARE_COMPLETED") = True
            .Item("CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED") = True
            ' As BackupRestore writes them.
            .Item("DB_BACKUP_ENABLED") = False
            .Item("DB_BACKUP_FOLDER_PATH") = "backups"
            .Item("DB_BACKUP_COUNT") = 5
            .Item("DB_BACKUP_INTERVAL") = 60
        End With

        Options.Load()

        Assert.IsFalse(Options.SHOW_REMINDERS, "SHOW_REMINDERS")
        Assert.IsFalse(Options.SHOW_FOLDER_TASK_COUNT, "SHOW_FOLDER_TASK_COUNT")
        Assert.AreEqual(System.Drawing.Color.Red, Options.SHOW_FOLDER_TASK_COUNT_COLOR)
        Assert.IsFalse(Options.SHOW_UNCOMPLETED_TASK_COUNT, "SHOW_UNCOMPLETED_TASK_COUNT")
        Assert.IsTrue(Options.SHOW_ALL_CHILD_TASKS, "SHOW_ALL_CHILD_TASKS")
        Assert.IsFalse(Options.SHOW_FOLDER_TASK_PARENTHESIS, "SHOW_FOLDER_TASK_PARENTHESIS")
        Assert.IsTrue(Options.SHOW_FOLDER_TASK_SHOW_PERCENTAGE_COMPLETE, "SHOW_FOLDER_TASK_SHOW_PERCENTAGE_COMPLETE")
        Assert.IsTrue(Options.SHOW_FOLDER_TASK_HIDE_EMPTY_FOLDERS, "SHOW_FOLDER_TASK_HIDE_EMPTY_FOLDERS")
        Assert.IsTrue(Options.DATABASE_SHRINK_ON_CLOSE, "DATABASE_SHRINK_ON_CLOSE")
        Assert.IsTrue(Options.CHECK_PARENT_TASK_WHEN_ALL_CHILDREN_TASKS_ARE_COMPLETED, "CHECK_PARENT_TASK_WHEN_ALL_CHILDREN_TASKS_ARE_COMPLETED")
        Assert.IsTrue(Options.CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED, "CHECK_ALL_CHILD_TASKS_WHEN_PARENT_TASK_CHECKED")
        Assert.IsFalse(Options.DB_BACKUP_ENABLED, "DB_BACKUP_ENABLED")
        Assert.AreEqual("backups", Options.DB_BACKUP_FOLDER_PATH)
        Assert.AreEqual(5, Options.DB_BACKUP_COUNT)
        Assert.AreEqual(60, Options.DB_BACKUP_INTERVAL)
    End Sub

    <Test()> _
    Public Sub ChosenStyleIsAnnouncedWithItsLookAndFeel()
        Dim announced As QUAVELOR.TaskPilotPlugin.TaskLookAndFeel = Nothing
        Dim handler As OptionsManager.LookAndFeelChangedEventHandler = Sub(laf) announced = laf
        AddHandler OptionsManager.LookAndFeelChanged, handler
        Try
            OptionsManager.LookAndFeelChangedHandler(eLookAndFeel.Office2003)
        Finally
            RemoveHandler OptionsManager.LookAndFeelChanged, handler
        End Try

        Assert.IsNotNull(announced)
        Assert.AreSame(announced, OptionsManager.CurrentLookAndFeel)
        Assert.AreEqual(DevExpress.LookAndFeel.LookAndFeelStyle.Office2003, announced.LookandFeel)
        Assert.AreEqual("Office2003", announced.PaintStyleName)

        OptionsManager.LookAndFeelChangedHandler(eLookAndFeel.GlassOceans)
        Assert.AreEqual(DevExpress.LookAndFeel.LookAndFeelStyle.Skin, OptionsManager.CurrentLookAndFeel.LookandFeel)
        Assert.AreEqual("Glass Oceans", OptionsManager.CurrentLookAndFeel.SkinName)
    End Sub

End Class
