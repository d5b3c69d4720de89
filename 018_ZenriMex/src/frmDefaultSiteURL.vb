' Sets up a dialog that hosts a site URL control in site-list mode, using the shared connection
' string, and lets the user cancel it.
Imports DVCommon.ModMain

Public Class frmDefaultSiteURL
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub frmDefaultSiteURL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            DvSiteURL1.ConnectionString = connectionString
            DvSiteURL1.ControlUseAt = dvSiteURL.dvSiteURL.UseAt.FromSiteList
            DvSiteURL1.InitiateUserControl()
            LoadApplicationIcon(Me)
            ' Prefixes the designer caption with the client title, giving "client title -
            ' caption".
            Me.Text = strDVTitleClient + " - " + Me.Text
        Catch ex As Exception
            ' Load errors are logged on the client side and swallowed, so the form still opens.
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' On a modal form, setting DialogResult closes it and returns Cancel to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
