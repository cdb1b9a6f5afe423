' Copies a list of application tasks into Outlook as new Outlook task items through late-bound COM
' automation, then reports how many were saved. It first attaches to a running Outlook instance
' and starts one only if attaching fails. Each task's fields are mapped onto the new item before
' it is saved, and a failure on one task skips just that task. A count of the saved items picks
' one of three summary messages, and any other failure shows a connection warning.
Option Explicit On 

Imports System.Collections
Imports Microsoft.VisualBasic

Public Class OutlookExporter
    ''' <summary>
    ''' Items are read as Task objects, so any element of another type raises an error that falls to
    ''' the outer Catch and stops the export.
    ''' </summary>
    Public Shared Sub ExportToOutlook(ByVal items As ArrayList)
        ' Declared with no type, so it is an Object and its Outlook members are bound at run time.
        Dim OutlookApp
        Dim Found As Integer

        Try
            Try
                ' GetObject attaches to an Outlook that is already running and throws if none is,
                ' which falls through to CreateObject to start a new instance.
                OutlookApp = GetObject("Outlook.Application")
            Catch ex As Exception
                OutlookApp = CreateObject("Outlook.Application")
            End Try

            If OutlookApp Is Nothing Then
                Helper.ShowMessageBox("Unable to connect to Outlook.", "TaskPilot Notice", MessageBoxIcon.Warning, MessageBoxButtons.OK, False, False, False, Nothing, False)
                Exit Sub
            End If

            For Each item As Task In items
                Try
                    Dim tempObj
                    Dim item2
                    ' The value 3 asks the Outlook object model for a task item.
                    tempObj = OutlookApp.CreateItem(3)
                    item2 = tempObj

                    item2.Subject = item.Name

                    ' Due date and reminder are copied only when their holders are set, so Outlook
                    ' keeps its own defaults for tasks that have none.
                    If item.DueDateHolder IsNot Nothing Then
                        item2.DueDate = item.DueDate
                    End If

                    If item.ReminderHolder IsNot Nothing Then
                        item2.ReminderTime = item.Reminder
                    End If

                    item2.PercentComplete = item.Percent
                    item2.Body = item.Description
                    item2.Categories = item.Category
                    ' Only a CheckedState of 2 marks the Outlook task complete, and every other
                    ' state leaves it open.
                    item2.Complete = (item.CheckedState = 2)

                    If item.CompletedDateHolder IsNot Nothing Then
                        item2.DateCompleted = item.CompletedDateHolder
                    End If


                    Dim Percent As Integer = item.Percent * 100

                    If item.Importance IsNot Nothing Then
                        ' Letter and digit grades map onto Outlook importance, with A or 1 giving
                        ' the highest value, 2, and C or 3 the lowest, 0. Any other value leaves
                        ' Outlook's default importance.
                        Select Case item.Importance
                            Case "A", "1"
                                item2.Importance = 2
                            Case "B", "2"
                                item2.Importance = 1
                            Case "C", "3"
                                item2.Importance = 0
                        End Select
                    End If


                    ' Found rises only after Save returns, so a task whose copy throws is silently
                    ' left out of the count.
                    item2.Save()
                    Found += 1

                    item2 = Nothing
                Catch ex As Exception

                End Try
            Next

            OutlookApp = Nothing

            ' With three saved tasks the plural message reads "3 Tasks have been Exported to
            ' Outlook."; with none, the failure message is shown.
            If Found = 1 Then
                Helper.ShowMessageBox(CStr(Found) & " Task has been Exported to Outlook.", [Global].appInfo.Title, MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
            ElseIf Found > 1 Then
                Helper.ShowMessageBox(CStr(Found) & " Tasks have been Exported to Outlook.", [Global].appInfo.Title, MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
            Else
                Helper.ShowMessageBox("Unable to Export any Tasks to Outlook.", [Global].appInfo.Title, MessageBoxIcon.Information, MessageBoxButtons.OK, False, False, False, Nothing, False)
            End If

        Catch ex As Exception
            ' OutlookApp is still Nothing only when starting Outlook also failed, so the message
            ' shows the exception text only when a connection had been made.
            If OutlookApp Is Nothing Then
                Helper.ShowMessageBox("Unable to connect to Outlook.", "TaskPilot Notice", MessageBoxIcon.Warning, MessageBoxButtons.OK, False, False, False, Nothing, False)
            Else
                Helper.ShowMessageBox("Unable to connect to Outlook. Error message: " & ex.Message, "TaskPilot Notice", MessageBoxIcon.Warning, MessageBoxButtons.OK, False, False, False, Nothing, False)
            End If
        End Try
    End Sub
End Class
