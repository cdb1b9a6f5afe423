''' <summary>
''' Keeps shared, lazily loaded caches of the built-in category, owner and status lists, each built
''' by filtering DB4.Instance.GetCategories() by type, plus a Hashtable of list definitions that
''' hold each list's sort order. GetCats hands out the cached lists and GetCatListDef returns one
''' definition object per key, loading it from DB4 or creating and saving an Alpha default.
''' EditCategories shows a CategoryDialog over a collection. On OK it commits the items' temporary
''' fields, deletes marked items through DeleteCategory, stores the chosen sort order and raises the
''' shared events. On cancel it drops new items and resets temporary state. Reset empties only the
''' three item caches, so list definitions stay cached.
''' </summary>
Public Class CategoryManager

#Region "Member Variables"

    ''' <summary>
    ''' Raised by DeleteCategory after tasks are cleared; only the UID is passed because the item
    ''' has already been deleted from DB4.
    ''' </summary>
    Public Shared Event CategoryDeleted(ByVal categoryUID As String, ByVal catType As eCategoryType)

    Public Shared Event CategoryAdded(ByVal catItem As Category, ByVal catType As eCategoryType)
    Public Shared Event CategoryUpdated(ByVal catItem As Category, ByVal catType As eCategoryType)
    Public Shared Event CategoriesUpdated(ByVal catType As eCategoryType)
    ''' <summary>
    ''' A Nothing value in any of these three fields means the list has not been loaded yet; the
    ''' property getters fill them on first access.
    ''' </summary>
    Private Shared _Categories As CategoryCollection
    Private Shared _Owners As CategoryCollection
    Private Shared _Statuses As CategoryCollection
    ''' <summary>
    ''' Maps a list key to its CategoryListDef; it is created by the first GetCatListDef call and is
    ''' never cleared by Reset.
    ''' </summary>
    Private Shared _CatDefs As Collections.Hashtable

    ' built in list constants
    Private Const KEY_CATEGORIES As String = "2556DFD3-E549-46d2-A13D-CDF5A8FBD1CD"
    ''' <summary>
    ''' These fixed keys name the built-in lists in GetCatListDef; UserDefined lists use the
    ''' caller's key instead.
    ''' </summary>
    Private Const KEY_OWNERS As String = "8BD37BA8-3858-41c4-B5E3-084A685EDF56"
    Private Const KEY_STATUSES As String = "FA18FA55-8FA0-48e1-BDDD-A4BEABCF7655"

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Clearing the three caches makes the next access to Statuses, Owners or Categories reload
    ''' from DB4.
    ''' </summary>
    Public Shared Sub Reset()
        _Statuses = Nothing
        _Owners = Nothing
        _Categories = Nothing
    End Sub

#End Region

#Region "Private Methods"

    Private Shared ReadOnly Property Statuses() As CategoryCollection
        Get
            ' Every category type is read, and only Status entries are kept; CatType is set after
            ' the loop, so the collection is tagged even when it is empty.
            If _Statuses Is Nothing Then
                Dim cats As CategoryCollection
                Dim cat As Category

                cats = DB4.Instance.GetCategories()
                _Statuses = New CategoryCollection
                For Each cat In cats
                    If cat.CatType = eCategoryType.Status Then
                        _Statuses.Add(cat)
                    End If
                Next
                _Statuses.CatType = eCategoryType.Status
            End If
            Return _Statuses
        End Get
    End Property

    Private Shared ReadOnly Property Owners() As CategoryCollection
        Get
            ' Same lazy pattern as Statuses, but only Owner entries are kept.
            If _Owners Is Nothing Then
                Dim cats As CategoryCollection
                Dim cat As Category

                cats = DB4.Instance.GetCategories()
                _Owners = New CategoryCollection
                For Each cat In cats
                    If cat.CatType = eCategoryType.Owner Then
                        _Owners.Add(cat)
                    End If
                Next
                _Owners.CatType = eCategoryType.Owner

            End If
            Return _Owners
        End Get
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' For example, with an empty cache, catType Owner selects KEY_OWNERS, and DB4 is asked for
    ''' that definition. If none is stored, an Alpha definition is created, saved and cached, and
    ''' later calls return that same object, so a SortType change made through it is seen by every
    ''' caller.
    ''' </summary>
    Public Shared Function GetCatListDef(ByVal catType As eCategoryType, Optional ByVal UserListKey As String = Nothing) As CategoryListDef
        Dim key As String
        If _CatDefs Is Nothing Then
            _CatDefs = New Collections.Hashtable
        End If
        ' A UserDefined list has no fixed key, so the caller's UserListKey identifies it.
        If catType = eCategoryType.UserDefined Then
            key = UserListKey
        Else
            Select Case catType
                Case eCategoryType.Category
                    key = KEY_CATEGORIES
                Case eCategoryType.Owner
                    key = KEY_OWNERS
                Case eCategoryType.Status
                    key = KEY_STATUSES
            End Select
        End If

        ' DB4 is only consulted the first time a key is requested; after that the cached object is
        ' returned.
        If _CatDefs.ContainsKey(key) = False Then
            Dim CatDef As CategoryListDef
            CatDef = DB4.Instance.GetCategoryListDef(key)
            ' A missing definition is replaced by an Alpha-sorted default and saved at once, so
            ' the next session finds it in DB4.
            If CatDef Is Nothing Then
                CatDef = New CategoryListDef
                CatDef.Key = key
                CatDef.SortType = eCategoryListSortType.Alpha
                DB4.Instance.Save(CatDef, True)
            End If
            _CatDefs.Add(key, CatDef)
        End If
        Return _CatDefs.Item(key)
    End Function

    ''' <summary>
    ''' Only Category, Owner and Status are matched; any other type falls out of the Select, and the
    ''' function returns Nothing.
    ''' </summary>
    Public Shared Function GetCats(ByVal catType As eCategoryType) As CategoryCollection
        Select Case catType
            Case eCategoryType.Category
                Return Categories
            Case eCategoryType.Owner
                Return Owners
            Case eCategoryType.Status
                Return Statuses
        End Select
    End Function

    Private Shared ReadOnly Property Categories() As CategoryCollection
        Get
            'Added to prevent crash if a user category sneaks into 
            'the built in categories database... This (I feel) is a systematic error
            'and it needs to be fixed at the source...  Until such a time, these
            'lines of code should fo the trick.

            Dim cats As CategoryCollection
            Dim cat As Category

            ' Unlike Statuses and Owners, this loader tolerates a Nothing result and catches any
            ' exception. The type filter keeps out entries of other types.
            If _Categories Is Nothing Then
                Try
                    cats = DB4.Instance.GetCategories()
                    _Categories = New CategoryCollection
                    If Not cats Is Nothing Then
                        For Each cat In cats
                            If cat.CatType = eCategoryType.Category Then
                                _Categories.Add(cat)
                            End If
                        Next
                    End If
                    _Categories.CatType = eCategoryType.Category
                Catch ex As Exception
                    _Categories = New CategoryCollection
                    _Categories.CatType = eCategoryType.Category
                End Try
            End If
            Return _Categories
        End Get
    End Property

#End Region

#Region "Dialogs"
    Public Shared Sub EditCategories(ByVal cats As CategoryCollection, ByVal parentForm As Form)
        Dim dlg As New CategoryDialog
        Dim deletedCats As ArrayList

        Application.DoEvents()
        ' The dialog is given the list together with the sort type stored in its definition; the
        ' item edits it makes stay in temporary fields until OK is handled below.
        dlg.LoadCategories(cats, GetCatListDef(cats.CatType, cats.UserDefinedKey).SortType)
        Dim saveChanges As Boolean = False
        Dim sortOrder As eCategoryListSortType
        ' The sort order is read before the dialog is closed and disposed; on any result other
        ' than OK, nothing is committed.
        If dlg.ShowDialog(parentForm) = DialogResult.OK Then
            saveChanges = True
            sortOrder = dlg.SortOrder
        End If
        ' Any error from closing or disposing the dialog is swallowed, so the commit or rollback
        ' below still runs.
        Try
            dlg.Close()
            dlg.Dispose()
        Catch ex As Exception
            ' do nothing
        End Try
        Application.DoEvents()

        ' build a list of categories to be deleted
        deletedCats = New ArrayList
        If saveChanges Then

            ' save any changed categories
            For Each catItem As Category In cats
                ' For an existing item that was edited, the temporary title, image and position
                ' are copied into the real fields. The event is raised before Changed is cleared
                ' and the item is saved.
                If catItem.Changed AndAlso catItem.IsNew = False Then
                    catItem.Title = catItem.NewTitle
                    catItem.DefaultImage = catItem.TempImage
                    catItem.Position = catItem.TempPosition
                    RaiseEvent CategoryUpdated(catItem, cats.CatType)
                    catItem.Changed = False
                    db4.instance.save(catItem)
                End If
            Next

            ' save any new categories
            For Each catItem As Category In cats
                ' This loop runs after the update loop. Because it clears IsNew, an item committed
                ' here is not treated again as a changed item. An item that was added and then
                ' marked deleted is skipped here.
                If catItem.IsNew Then
                    If catItem.Deleted = False Then
                        catItem.Title = catItem.NewTitle
                        catItem.DefaultImage = catItem.TempImage
                        catItem.Position = catItem.TempPosition
                        RaiseEvent CategoryAdded(catItem, cats.CatType)
                        catItem.IsNew = False
                        db4.instance.save(catItem)
                    End If
                End If
            Next

            ' build a list of the categories to be deleted
            For Each catItem As Category In cats
                ' Each marked item is removed from DB4 here. Its clean-up in tasks and in the
                ' settings list is done afterwards from deletedCats.
                If catItem.Deleted Then
                    deletedCats.Add(catItem)
                    db4.instance.Delete(catItem)
                End If
            Next

            ' remove the categories to be deleted from everything
            For x As Integer = deletedCats.Count - 1 To 0 Step -1
                DeleteCategory(CType(deletedCats(x), Category), cats)
            Next

            ' save the list definition
            Dim catListDef As CategoryListDef
            ' This returns the same cached definition object, so setting SortType here also
            ' updates every other holder of it before it is saved.
            catListDef = GetCatListDef(cats.CatType, cats.UserDefinedKey)
            If catListDef IsNot Nothing Then
                catListDef.SortType = sortOrder
                DB4.Instance.Save(catListDef, True)
            End If

            ' Raised once, after all the per-item Updated, Added and Deleted events.
            RaiseEvent CategoriesUpdated(cats.CatType)
        Else
            ' On cancel, new items are gathered for removal, and every item loses its temporary
            ' image and deleted mark.
            For Each catItem As Category In cats
                If catItem.IsNew Then
                    deletedCats.Add(catItem)
                End If
                catItem.TempImage = Nothing
                catItem.Deleted = False
            Next

            ' remove the categories to be deleted from everything
            For x As Integer = deletedCats.Count - 1 To 0 Step -1
                ' Items that were only added in the dialog are taken out of the collection, so it
                ' returns to the set it held before the dialog opened.
                cats.Remove(CType(deletedCats(x), Category))
            Next

            For Each catItem As Category In cats
                ' Only existing items still need Changed cleared, because new ones were removed
                ' above.
                If catItem.Changed Then
                    If catItem.IsNew = False Then
                        catItem.Changed = False
                        catItem.TempImage = Nothing
                    End If
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Clears the value from every task in the active workspace only and stores each changed task,
    ''' removes it from the settings list and announces the deletion. A UserDefined list gets only
    ''' the event.
    ''' </summary>
    Private Shared Sub DeleteCategory(ByVal catItem As Category, ByVal categories As CategoryCollection)

        ' remove deleted category from everything
        Select Case categories.CatType
            Case eCategoryType.Category

                ' clear from all the tasks
                For Each task As Task In WSManager.Instance.ActiveWorkspace.Tasks
                    ' The Nothing check comes before Equals, because calling Equals on a task with
                    ' no category would fail.
                    If task.CategoryUID IsNot Nothing Then
                        If task.CategoryUID.Equals(catItem.UID) Then
                            ' Each matching task is saved as soon as it is cleared, so there is
                            ' one save per affected task.
                            task.CategoryUID = Nothing : task.Save()
                        End If
                    End If
                Next
                ' remove from the specified list definition of categories
                GlobalVariables.DBSettings.GetCats(eCategoryType.Category).Remove(catItem)

            ' Same clearing pattern, applied to the task's Owner field.
            Case eCategoryType.Owner

                ' clear from all the tasks
                For Each task As Task In WSManager.Instance.ActiveWorkspace.Tasks
                    If task.Owner IsNot Nothing Then
                        If task.Owner.Equals(catItem.UID) Then
                            task.Owner = Nothing : task.Save()
                        End If
                    End If
                Next
                ' remove from the specified list definition of categories
                GlobalVariables.DBSettings.GetCats(eCategoryType.Owner).Remove(catItem)

            ' Same clearing pattern, applied to the task's Status field.
            Case eCategoryType.Status

                ' clear from all the tasks
                For Each task As Task In WSManager.Instance.ActiveWorkspace.Tasks
                    If task.Status IsNot Nothing Then
                        If task.Status.Equals(catItem.UID) Then
                            task.Status = Nothing : task.Save()
                        End If
                    End If
                Next
                ' remove from the specified list definition of categories
                GlobalVariables.DBSettings.GetCats(eCategoryType.Status).Remove(catItem)

        End Select


        RaiseEvent CategoryDeleted(catItem.UID, categories.CatType)
    End Sub

#End Region

End Class
