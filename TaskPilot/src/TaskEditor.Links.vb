Imports QUAVELOR.TaskPilotPlugin

Partial Public Class TaskEditor

#Region " Links tab "

    ' The links tab's grid is no loaded plug-in: it has no data service of its own and hands each
    ' link it makes, edits or removes to the editor, which keeps it in the open database under the
    ' task being edited (LoadTask gave the grid the task's UID as parent).

    ''' <summary>
    ''' The editor only opens on an open database, so the grid's commands are live.
    ''' </summary>
    Private Sub TaskEditor_LinksLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tPLinksGrid1.DatabaseOpened()
    End Sub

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
