Imports Microsoft.Win32
Imports Xunit

' frmEmailTemplate_Client (the e-mail window of a template, as Quick mail and the templates menu open it with
' the selected documents): the template's recipient and the subject with the document's index value, the
' document attached, sent through the mail server of the server settings; a wrong address is refused.
Public Class FormsAMTests_B_EmailTemplateClient
    <Fact>
    Public Sub ADocumentIsMailedWithTheTemplatesSubjectAndRecipient()
        Start()
        MainWindow()
        Dim s As String = Guid.NewGuid.ToString("N").Substring(0, 7).ToUpperInvariant
        Dim strIndex As String = Unique("Client No")
        Dim strProp As String = ZenriMex.MainModule.objDB.storeProcedureScalar("SAVEPROPERTY", New ArrayList From {"PROPERTYID", "PROPERTYNAME", "PROPERTYDESC", "DATATYPE"},
                                                                              New ArrayList From {"", strIndex, "", "Text"}, Nothing, Nothing, Nothing, Nothing).ToString
        Dim strCab As String = NewCabinet(Unique("Mail"))
        Dim strFile As String = "FLM" & s
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILEDELETEFLAG, FILESIZE, VERSIONS, DOCUMENT) VALUES (@ID, 'brief.txt', @FD, 'UR0001', 'N', 5, 1, @DOC)",
             "ID", strFile, "FD", strCab, "DOC", Text.Encoding.UTF8.GetBytes("hello"))
        Exec("INSERT INTO FILEPROPERTIES (FILEID, PROPERTYID, PROPERTYVALUE) VALUES (@ID, @P, 'C-42')", "ID", strFile, "P", strProp)
        ' An id of the templates' own kind (EM and eight digits), as the template dialog numbers them.
        Dim strTemplate As String = "EM9" & New Random().Next(0, 9999999).ToString("0000000")
        Exec("INSERT INTO ET_EMAILTEMPLATE_MASTER (ID, NAME, ""TO"", SUBJECT, MESSAGE, VISIBILITY) VALUES (@ID, @N, 'boss@example.org', @SUB, '<p>See attached.</p>', 0)",
             "ID", strTemplate, "N", Unique("Brief"), "SUB", "Brief for <<" & strIndex & ">>")

        Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Melranex\DVSB\Server")
        Dim names() As String = {"SMTPHOST", "SMTPPORTNO", "SMTPSENDEREMAIL"}
        Dim old() As Object = names.Select(Function(n) key.GetValue(n)).ToArray
        Using smtp As New SmtpListener
            Try
                key.SetValue("SMTPHOST", "127.0.0.1")
                key.SetValue("SMTPPORTNO", CStr(smtp.Port))
                key.SetValue("SMTPSENDEREMAIL", "dms@example.org")
                Using frm As New ZenriMex.frmEmailTemplate_Client(strTemplate, strFile)
                    frm.Show()
                    Assert.Equal("Brief for C-42", frm.txtSub.Text)
                    frm.TknTo.EditValue = "boss@example.org, not-an-address"
                    frm.btnSend.PerformClick()
                    Assert.Single(Messages)
                    Assert.StartsWith(DVCommon.ModMain.Message("A294"), Messages(0))
                    Assert.Empty(smtp.Mails)
                    frm.TknTo.EditValue = "boss@example.org"
                    frm.btnSend.PerformClick()
                    Assert.Equal(DialogResult.OK, frm.DialogResult)
                End Using
            Finally
                For i As Integer = 0 To names.Length - 1
                    If old(i) Is Nothing Then key.DeleteValue(names(i), False) Else key.SetValue(names(i), old(i))
                Next
                key.Close()
            End Try
            Dim mail As SmtpListener.Mail = Nothing
            Assert.True(smtp.Mails.TryDequeue(mail))
            Assert.Equal({"boss@example.org"}, mail.Recipients.ToArray)
            Assert.Contains("Subject: Brief for C-42", mail.Text)
            Assert.Contains("brief.txt", mail.Text)
        End Using
        Assert.Equal("1", Scalar("SELECT COUNT(*) FROM AUDITEVENT WHERE FILEID = @ID AND REMARKS = 'E-mailed to boss@example.org'", "ID", strFile))
    End Sub
End Class
