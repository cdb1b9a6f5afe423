Imports System.Windows.Forms

''' <summary>
''' Searches (job 54) and the lists of categories, owners and statuses (job 55), on a database
''' made in the test and opened through DataManager, as the program opens one. The dialogs are
''' answered as a user would (DialogAnswers); results are read back from the database after it is
''' closed and opened again.
''' </summary>
<TestFixture(), Apartment(System.Threading.ApartmentState.STA)> _
Public Class SearchCategoryTests

    Private _DatabasePath As String
    Private _BackupEnabled As Boolean
    Private _Home, _Work, _Garden As Category
    Private _Report, _Plumber, _Paint, _Taxes, _ReadReport, _Fence As Task

#Region " Set up "

    ''' <summary>
    ''' A folder and the Master List with six tasks of different priorities, completion, creation
    ''' dates and categories; the categories Home, Work and Garden in the user's order.
    ''' </summary>
    <SetUp()> _
    Public Sub MakeDatabase()
        Dim today As Date = Date.Today
        Dim folder As New Project
        folder.Name = "Jobs"

        _DatabasePath = IO.Path.Combine(IO.Path.GetTempPath(), "SearchCategoryTests-" & Guid.NewGuid().ToString("N") & ".tpt")
        DB4.Instance.OpenNew(_DatabasePath)
        Dim dbSettings As New DatabaseSettings
        dbSettings.Title = "Search and category test database"
        dbSettings.Save()
        DB4.Instance.Save(folder)

        _Home = DatabaseFixture.StoredCategory("Home", position:=1)
        _Work = DatabaseFixture.StoredCategory("Work", position:=2)
        _Garden = DatabaseFixture.StoredCategory("Garden", position:=3)

        _Report = StoredTask("Write report", folder.UID, 3, Date.MinValue, today.AddDays(-20), _Home)
        _Plumber = StoredTask("Call plumber", Nothing, 3, today, today.AddDays(-1), Nothing)
        _Paint = StoredTask("Buy paint", folder.UID, 1, Date.MinValue, today.AddDays(-20), Nothing)
        _Taxes = StoredTask("File taxes", folder.UID, 4, today.AddDays(-5), today.AddDays(-10), _Home)
        _ReadReport = StoredTask("Read report", Nothing, 2, Date.MinValue, today, _Work)
        _Fence = StoredTask("Paint fence", Nothing, 2, Date.MinValue, today, _Garden)
        DB4.Instance.Close()

        _BackupEnabled = Options.DB_BACKUP_ENABLED
        Options.DB_BACKUP_ENABLED = False
        FilterManager.Instance.Clear()
        CategoryManager.Reset()
        DataManager.Instance.OpenDatabase(_DatabasePath)
    End Sub

    <TearDown()> _
    Public Sub RemoveDatabase()
        If DataManager.Instance.Opened Then DataManager.Instance.CloseDatabase()
        DB4.Instance.Close()
        CategoryManager.Reset()
        Options.DB_BACKUP_ENABLED = _BackupEnabled
        Try
            If IO.File.Exists(_DatabasePath) Then IO.File.Delete(_DatabasePath)
        Catch ex As IO.IOException
        End Try
    End Sub

    ''' <summary>
    ''' A stored task, filled as a loaded one; a completion date makes it checked.
    ''' </summary>
    Private Function StoredTask(ByVal name As String, ByVal folderUID As String, ByVal priority As Integer, ByVal completed As Date, ByVal created As Date, ByVal cat As Category) As Task
        Dim t As New Task
        t.LoadingExisting = True
        t.Name = name
        t.FolderUID = folderUID
        t.Priority = priority
        t.Completed = completed
        t.Checked = completed <> Date.MinValue
        t.Created = created
        If cat IsNot Nothing Then t.CategoryUID = cat.UID
        t.LoadingExisting = False
        DB4.Instance.Save(t)
        Return t
    End Function

    Private Shared Function Condition(ByVal field As eSearchField, ByVal equiv As eSearchEquiv, ByVal value As Object) As SearchParam
        Dim p As New SearchParam
        p.FieldName = field
        p.Equilizer = equiv
        p.Value = value
        Return p
    End Function

    Private Shared Function Search(ByVal searchType As eSearchByType, ByVal ParamArray conditions() As SearchParam) As SearchFolder
        Dim folder As New SearchFolder
        folder.SearchType = searchType
        folder.Params.AddRange(conditions)
        Return folder
    End Function

    Private Shared Function Names(ByVal tasks As IEnumerable) As String
        Dim list As New ArrayList
        For Each t As Task In tasks
            list.Add(t.Name)
        Next
        list.Sort()
        Return String.Join(", ", CType(list.ToArray(GetType(String)), String()))
    End Function

    ''' <summary>
    ''' Closes the database and opens the file again, so what follows is read from the file.
    ''' </summary>
    Private Sub Reopen()
        DataManager.Instance.CloseDatabase()
        DB4.Instance.Close()
        CategoryManager.Reset()
        DataManager.Instance.OpenDatabase(_DatabasePath)
    End Sub

    ''' <summary>
    ''' Clicks the button of a category row that carries this tag (edit, save, delete, up ...): the
    ''' row's handler of its editor's button click gets that button.
    ''' </summary>
    Private Shared Sub ClickRowButton(ByVal row As CatControl, ByVal tag As String)
        For Each b As DevExpress.XtraEditors.Controls.EditorButton In row.txtCategory.Properties.Buttons
            If tag.Equals(b.Tag) Then
                GetType(CatControl).GetMethod("txtCategory_ButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(row, New Object() {row.txtCategory, New DevExpress.XtraEditors.Controls.ButtonPressedEventArgs(b)})
                Return
            End If
        Next
        Assert.Fail("no button " & tag)
    End Sub

    Private Shared Function Row(ByVal dialog As CategoryDialog, ByVal title As String) As CatControl
        For Each c As CatControl In dialog.pnlContainer.Controls
            If c.Category.Title = title Then Return c
        Next
        Return Nothing
    End Function

#End Region

    ''' <summary>
    ''' Job 54: a search lists exactly the tasks that meet all its conditions (AND) or any one
    ''' (OR): priority, completion, subject, created and completed dates, category.
    ''' </summary>
    <Test()> _
    Public Sub Job54_SearchConditionsMatchExactly()
        Dim today As Date = Date.Today

        Assert.AreEqual("Write report", Names(DB4.Instance.GetAllSearchTasks(Search(eSearchByType.AND, _
            Condition(eSearchField.Priority, eSearchEquiv.[is], 3), _
            Condition(eSearchField.Completed, eSearchEquiv.[is], 0)))))

        Assert.AreEqual("Buy paint, Read report, Write report", Names(DB4.Instance.GetAllSearchTasks(Search(eSearchByType.OR, _
            Condition(eSearchField.Subject, eSearchEquiv.Contains, "REPORT"), _
            Condition(eSearchField.Created_Date, eSearchEquiv.[is], today.AddDays(-20))))))

        Assert.AreEqual("Call plumber", Names(DB4.Instance.GetAllSearchTasks(Search(eSearchByType.AND, _
            Condition(eSearchField.Category, eSearchEquiv.DoesNotContain, _Home.UID), _
            Condition(eSearchField.Completed_Date, eSearchEquiv.IsAfter, today.AddDays(-2))))))

        Assert.AreEqual("File taxes", Names(DB4.Instance.GetAllSearchTasks(Search(eSearchByType.AND, _
            Condition(eSearchField.Completed, eSearchEquiv.[is], 1), _
            Condition(eSearchField.Category, eSearchEquiv.Contains, _Home.UID)))))
    End Sub

    ''' <summary>
    ''' Job 54: Search... opens the search dialog; the search made there is kept as a folder of the
    ''' system tree, which lists its tasks; Edit Search changes it and Delete Search removes it.
    ''' </summary>
    <Test()> _
    Public Sub Job54_SearchIsKeptEditedAndDeleted()
        Dim systemFolders As New SystemTree
        Dim list As New TaskTreeList
        Try
            Using answers As New DialogAnswers
                answers.Add(Of SearchDialog)(Sub(d)
                                                 d.txtName.Text = "Reports"
                                                 CType(d.pnlContainer.Controls(0), SearchItem).txtValue.Text = "report"
                                                 d.cmdOK.PerformClick()
                                             End Sub)
                SearchManager.Instance.Search()
                Assert.AreEqual(0, answers.Errors.Count, "answering the dialog failed")
            End Using

            Dim found As SearchFolder = TryCast(ProjectManager.Instance.CurrentProject, SearchFolder)
            Assert.IsNotNull(found, "the new search is not the current folder")
            Assert.AreEqual("Reports", found.Name)
            list.LoadFolder(found)
            Assert.AreEqual("Read report, Write report", Names(list.Tasks))

            Using answers As New DialogAnswers
                answers.Add(Of SearchDialog)(Sub(d)
                                                 CType(d.pnlContainer.Controls(0), SearchItem).txtValue.Text = "paint"
                                                 d.cmdOK.PerformClick()
                                             End Sub)
                SearchManager.Instance.EditSearch(found)
                Assert.AreEqual(0, answers.Errors.Count, "answering the dialog failed")
            End Using
            list.LoadFolder(found)
            Assert.AreEqual("Buy paint, Paint fence", Names(list.Tasks))

            Reopen()
            Dim kept As ArrayList = DB4.Instance.GetSearchFolders()
            Assert.AreEqual(1, kept.Count)
            Assert.AreEqual("Buy paint, Paint fence", Names(DB4.Instance.GetAllSearchTasks(CType(kept(0), SearchFolder))))

            systemFolders.DeleteSearch(CType(kept(0), SearchFolder))
            Assert.AreEqual(0, DB4.Instance.GetSearchFolders().Count)
        Finally
            list.Dispose()
            systemFolders.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Job 54: a Category condition starts with an empty value box, and OK asks for a value; the
    ''' search made once a category is picked lists that category's tasks.
    ''' </summary>
    <Test()> _
    Public Sub Job54_CategoryConditionWantsACategory()
        Dim shown As String = Nothing
        Using answers As New DialogAnswers
            answers.Add(Of SearchDialog)(Sub(d)
                                             d.txtName.Text = "Home jobs"
                                             Dim row As SearchItem = CType(d.pnlContainer.Controls(0), SearchItem)
                                             row.cboField.SelectedIndex = row.cboField.Properties.Items.IndexOf("Category")
                                             shown = row.cboCategory.Text
                                             d.cmdOK.PerformClick()
                                         End Sub)
            answers.AddOK()
            answers.Add(Of SearchDialog)(Sub(d)
                                             Dim row As SearchItem = CType(d.pnlContainer.Controls(0), SearchItem)
                                             row.cboCategory.SelectedIndex = row.cboCategory.FindStringExact("Home")
                                             d.cmdOK.PerformClick()
                                         End Sub)
            SearchManager.Instance.Search()
            Assert.AreEqual(0, answers.Errors.Count, "answering the dialog failed")
            Assert.AreEqual("", shown)
            Assert.AreEqual(0, answers.Pending, "OK asked for no value")
        End Using
        Assert.AreEqual("File taxes, Write report", Names(DB4.Instance.GetAllSearchTasks(CType(DB4.Instance.GetSearchFolders()(0), SearchFolder))))
    End Sub

    ''' <summary>
    ''' Job 55: in the category list a new item is added with Enter, one is renamed, one deleted
    ''' and one moved up in the user's order; OK stores all of it, clears the deleted category from
    ''' its task in the file, and tells the lists (CategoriesUpdated).
    ''' </summary>
    <Test()> _
    Public Sub Job55_AddRenameDeleteAndReorderCategories()
        Dim updated As New ArrayList
        Dim iconShown As Boolean = True
        Dim listener As CategoryManager.CategoriesUpdatedEventHandler = Sub(catType As eCategoryType) updated.Add(catType)
        AddHandler CategoryManager.CategoriesUpdated, listener
        Try
            Using answers As New DialogAnswers
                answers.Add(Of CategoryDialog)(Sub(d)
                                                   d.txtAdd.Focus()
                                                   d.txtAdd.Text = "Errands"
                                                   GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(d.txtAdd, New Object() {New KeyPressEventArgs(ChrW(13))})
                                                   Dim home As CatControl = Row(d, "Home")
                                                   home.IconButtonVisible = False
                                                   iconShown = home.txtCategory.Properties.Buttons(0).Visible
                                                   home.IconButtonVisible = True
                                                   ClickRowButton(home, "edit")
                                                   home.txtCategory.Text = "House"
                                                   ClickRowButton(home, "save")
                                                   ClickRowButton(Row(d, "Garden"), "delete")
                                                   d.optUser.Checked = True
                                                   Application.DoEvents()
                                                   ClickRowButton(Row(d, "Work"), "up")
                                                   d.cmdOK.PerformClick()
                                               End Sub)
                CategoryManager.EditCategories(GlobalVariables.DBSettings.GetCats(eCategoryType.Category), Nothing)
                Assert.AreEqual(0, answers.Errors.Count, "answering the dialog failed")
                Assert.AreEqual(0, answers.Pending)
            End Using
        Finally
            RemoveHandler CategoryManager.CategoriesUpdated, listener
        End Try
        Assert.IsFalse(iconShown, "IconButtonVisible False left the icon button shown")
        Assert.AreEqual(1, updated.Count)
        Assert.AreEqual(eCategoryType.Category, updated(0))
        ' The sort mode is stored with the list's definition.
        Dim userOrder As Boolean = False
        For Each def As CategoryListDef In DB4.Instance.GetItems(GetType(CategoryListDef))
            If def.SortType = eCategoryListSortType.User Then userOrder = True
        Next
        Assert.IsTrue(userOrder, "the user's order was not stored")

        Reopen()
        Dim titles As New ArrayList
        For Each c As Category In CategoryManager.GetCats(eCategoryType.Category).GetSortedList()
            titles.Add(c.Title)
        Next
        Assert.AreEqual("Errands, Work, House", String.Join(", ", CType(titles.ToArray(GetType(String)), String())))
        Assert.IsNull(DB4.Instance.GetTask(_Fence.UID).CategoryUID, "the deleted category stayed on its task")
        Assert.AreEqual(_Work.UID, DB4.Instance.GetTask(_ReadReport.UID).CategoryUID)
    End Sub

End Class
