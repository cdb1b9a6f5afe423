Imports QUAVELOR.TaskPilotPlugin

Partial Public Class TaskTreeList

#Region " Links tab "

    ' The links tab's grid is no loaded plug-in: it has no data service of its own and hands each
    ' link it makes, edits or removes to the list, which keeps it in the open database under the
    ' focused task (LoadDetails gave the grid the task's UID as parent).

    Private Sub tPLinksGrid1_LinkCreated(ByVal link As ILink) Handles tPLinksGrid1.LinkCreated
        DB4.Instance.Save(link)
    End Sub

    Private Sub tPLinksGrid1_LinkUpdated(ByVal link As ILink) Handles tPLinksGrid1.LinkUpdated
        DB4.Instance.Save(link)
    End Sub

    Private Sub tPLinksGrid1_LinkDeleted(ByVal link As ILink) Handles tPLinksGrid1.LinkDeleted
        DB4.Instance.Delete(link)
    End Sub

#End Region

End Class
