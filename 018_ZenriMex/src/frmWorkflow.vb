' Shows a workflow-history control and a workflow client control for the current user, both
' configured from shared connection and user settings. The client control is filled only after all
' of its properties are assigned.
Imports DVCommon.ModMain

Public Class frmWorkflow
    Private Sub frmWorkflow_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ctrShowHistory.UserID = strUserId
            ctrShowHistory.ConnectionString = connectionString
            ctrShowHistory.ControlUseAt = dvWFHistory.dvWFHistory.UseAt.Melranex
            ctrShowHistory.ControlHistoryFor = dvWFHistory.dvWFHistory.HistoryFor.Users
            ' An empty file ID leaves the history unfiltered by file, listing it per user as
            ' ControlHistoryFor specifies.
            ctrShowHistory.FileID = ""


            CtlWFClient.ControlUseAt = dvWorkflow.mainmodule.UseAt.Melranex
            CtlWFClient.ConnectionString = connectionString
            CtlWFClient.UserID = strUserId
            CtlWFClient.HtmlFileLocation = WFHtmlFileLocation
            ' Called last, once the connection, user and HTML location are set.
            CtlWFClient.FillWorkFlow()

            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - " & Me.Text
        Catch ex As Exception
            WriteLogError(DVCommon.ModMain.LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
