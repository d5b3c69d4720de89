Imports System.IO
Imports System.Net
Imports System.Net.Mail
Imports System.Text.RegularExpressions

''' <summary>
''' Sends one mail through the SMTP server the caller names (the server manager's broadcast, the
''' workflow reminders and the workflow e-mail service pass the stored SMTPSettings).
''' </summary>
Public Class clsSendEmail

    ''' <summary>
    ''' Sends a mail to the addresses in strTo (and strCC, strBCC), each list separated by commas or
    ''' semicolons. arrAttachments holds the paths of files to attach, or Nothing. A body holding
    ''' HTML tags goes as HTML. Returns "" when the server took the mail, else the error text.
    ''' </summary>
    Public Shared Function SendEmail(ByVal strTo As String, ByVal strCC As String, ByVal strBCC As String,
                                     ByVal strFrom As String, ByVal strSubject As String, ByVal strBody As String,
                                     ByVal arrAttachments As IEnumerable,
                                     ByVal strSMTPHost As String, ByVal intPort As Integer,
                                     ByVal strUserName As String, ByVal strPassword As String,
                                     ByVal blnEnableSSL As Boolean, ByVal strSenderName As String) As String
        Try
            If String.IsNullOrEmpty(strSMTPHost) Then Return "No SMTP server is set."
            Using mail As New MailMessage()
                If String.IsNullOrEmpty(strSenderName) Then
                    mail.From = New MailAddress(strFrom)
                Else
                    mail.From = New MailAddress(strFrom, strSenderName)
                End If
                AddAddresses(mail.To, strTo)
                AddAddresses(mail.CC, strCC)
                AddAddresses(mail.Bcc, strBCC)
                If mail.To.Count = 0 AndAlso mail.CC.Count = 0 AndAlso mail.Bcc.Count = 0 Then Return "No recipient."
                mail.Subject = If(strSubject, "").Replace(vbCr, " ").Replace(vbLf, " ")
                mail.Body = If(strBody, "")
                mail.IsBodyHtml = Regex.IsMatch(mail.Body, "<\s*/?\s*[a-zA-Z][^>]*>")
                If arrAttachments IsNot Nothing Then
                    For Each strFile As Object In arrAttachments
                        If strFile IsNot Nothing AndAlso File.Exists(strFile.ToString) Then mail.Attachments.Add(New Attachment(strFile.ToString))
                    Next
                End If
                Using client As New SmtpClient(strSMTPHost, If(intPort > 0, intPort, 25))
                    client.EnableSsl = blnEnableSSL
                    client.DeliveryMethod = SmtpDeliveryMethod.Network
                    If Not String.IsNullOrEmpty(strUserName) Then
                        client.UseDefaultCredentials = False
                        client.Credentials = New NetworkCredential(strUserName, strPassword)
                    End If
                    client.Send(mail)
                End Using
            End Using
            Return ""
        Catch ex As Exception
            Dim strError As String = ex.Message
            If ex.InnerException IsNot Nothing Then strError &= " " & ex.InnerException.Message
            Return strError
        End Try
    End Function

    Private Shared Sub AddAddresses(ByVal list As MailAddressCollection, ByVal strAddresses As String)
        If String.IsNullOrEmpty(strAddresses) Then Exit Sub
        For Each strAddress As String In strAddresses.Split(New Char() {","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
            If strAddress.Trim <> "" Then list.Add(strAddress.Trim)
        Next
    End Sub

End Class
