' Shows a connection message dialog with a hyperlink that opens a web page and an OK button that
' closes it. Each handler catches its exceptions, and the load and link handlers log them.
Imports DVCommon.ModMain
Public Class frmMsgForm
    Private Sub frmMsgForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            MainModule.LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient
            ' The label text comes from the shared message lookup, so wording changes belong
            ' there.
            Me.lblConnMsg.Text = MainModule.Message("A285")
        Catch ex As Exception
            WriteLog(ex.ToString())
        End Try
    End Sub

    Private Sub hleConnection_OpenLink(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hleConnection.OpenLink
        Try
            ' Starting a URL opens the default browser.
            Process.Start("http://www.vendor.example/redir/sb/connection.TS.redir.htm")
        Catch ex As Exception
            WriteLog(ex.ToString())
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' On a form shown with ShowDialog, setting DialogResult closes it and returns OK to
            ' the caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
        End Try
    End Sub
End Class
