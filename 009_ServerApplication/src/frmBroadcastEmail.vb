' Sends one email to every user whose USERMASTER row has DELFLAG '1' and ACTIVE 1. The Send
' handler checks that an SMTP host, subject and body are all present, then gets the recipient list
' from GetUserEmailIDs. It passes that list with the shared SMTPSettings values to
' clsSendEmail.SendEmail. Exceptions are written to the server log and are shown on screen only
' when show_error is True.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DVCommon
Public Class frmBroadcastEmail
    Private Sub frmBroadcastEmail_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
    End Sub

    Private Function GetUserEmailIDs() As String
        ' Starts as a new DataSet so the Finally block has an object to dispose even if the query
        ' throws before ds is reassigned.
        Dim ds As DataSet = New DataSet
        Try
            Dim strMail = ""
            Dim i As Integer
            ds = objDB.cmdDataset("SELECT EMAIL FROM USERMASTER WHERE DELFLAG='1' AND ACTIVE = 1")
            If ds.Tables(0).Rows.Count > 0 Then
                ' Blank addresses are skipped, so rows "a@x", "" and "b@x" give "a@x,b@x," before
                ' the trailing comma is cut.
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    If Convert.ToString(ds.Tables(0).Rows(i)("EMAIL")) <> "" Then
                        strMail = strMail & ds.Tables(0).Rows(i)("EMAIL") & ","
                    End If
                Next
                If strMail <> "" Then strMail = strMail.Substring(0, strMail.Length - 1)
            End If
            Return strMail
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
            ' An exception also yields an empty string, so the caller cannot tell a failed query
            ' apart from having no recipients.
            Return ""
        Finally
            ds.Dispose()
        End Try
    End Function

    Private Sub cmdClose_Click(sender As System.Object, e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdSend_Click(sender As System.Object, e As System.EventArgs) Handles cmdSend.Click
        Try
            If SMTPSettings.SMTPHost = "" Then
                XtraMessageBox.Show(Me, Message("EA2"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If txtSubject.Text.Trim = "" Then
                txtSubject.Focus()
                XtraMessageBox.Show(Me, Message("EA10"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If txtMsg.Text.Trim = "" Then
                txtMsg.Focus()
                XtraMessageBox.Show(Me, Message("EA11"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim strUserEmail, strResult As String
            strUserEmail = GetUserEmailIDs()
            ' An empty list covers three cases: no matching rows, only blank addresses, or a query
            ' error.
            If strUserEmail = "" Then
                XtraMessageBox.Show(Me, Message("EA12"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' The whole comma-separated list goes out in a single call, with the body trimmed the
            ' same way as the subject.
            strResult = clsSendEmail.SendEmail(strUserEmail, "", "", SMTPSettings.SenderEmail, txtSubject.Text.Trim, _
                                               txtMsg.Text.Trim, Nothing, SMTPSettings.SMTPHost, SMTPSettings.PortNo, SMTPSettings.UserName, _
                                               SMTPSettings.Pwd, SMTPSettings.EnabledSSL, SMTPSettings.SenderName)

            ' An empty result string means success; any other text is shown to the user as the
            ' failure reason.
            If strResult = "" Then
                XtraMessageBox.Show(Me, Message("EA13"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()

            Else
                XtraMessageBox.Show(Message("EA20") & vbCrLf & strResult, strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
