Imports Server_Application
Imports ICSharpCode.SharpZipLib.Zip

' The certificate pages of the started console: the company CA imported from its zip on the
' Company Certificate page (its e-mail kept whole), then a user certificate issued from it with New
' Certificate and listed among the current certificates.
Public Class CertificatesPageTests
    Private Shared Sub OpenSsl(ByVal strDir As String, ByVal strArgs As String)
        Using p As Process = Process.Start(New ProcessStartInfo("openssl", strArgs) With {.WorkingDirectory = strDir, .UseShellExecute = False, .RedirectStandardError = True})
            p.StandardError.ReadToEnd()
            p.WaitForExit()
        End Using
    End Sub

    ' The windows the link and the button open: the file dialog picks the zip, the certificate
    ' dialog is given the user and its Create pressed.
    Private Shared Sub Answer(ByVal f As Form, ByVal strZip As String)
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim dlg As FileDialog = TryCast(f.GetType.GetField("owner", flags)?.GetValue(f), FileDialog)
        If dlg IsNot Nothing Then
            CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dlg), ComboBox).Text = strZip
            CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dlg), Button).PerformClick()
        ElseIf TypeOf f Is frmAddDigCert Then
            CType(f, frmAddDigCert).cmbUser.EditValue = "admin"
            CType(f, frmAddDigCert).btncreate.PerformClick()
        End If
    End Sub

    ' The company CA's zip made with openssl, the console started and the zip imported on the
    ' Company Certificate page, then the current certificates' page opened for the action; the CA
    ' is taken out of the machine's store again, where the import puts it.
    Private Shared Sub WithCompanyCA(ByVal action As Action(Of frmServer, String))
        Connect()
        Exec("DELETE FROM CERTIFICATES")
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "ServerApplication.Tests.CA", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(strDir)
        OpenSsl(strDir, "req -x509 -newkey rsa:2048 -nodes -keyout CoCA.key -out CoCA.crt -days 30 -subj /emailAddress=ca@example.com/CN=TestCA")
        OpenSsl(strDir, "pkcs12 -export -legacy -in CoCA.crt -inkey CoCA.key -out CoCA.pfx -passout pass:")
        Dim strZip As String = IO.Path.Combine(strDir, "CoCA.zip")
        Using zip As ZipFile = ZipFile.Create(strZip)
            zip.Password = "DVCHA0602" ' the password the import opens the company's zip with
            zip.BeginUpdate()
            For Each strFile As String In {"CoCA.crt", "CoCA.pfx", "CoCA.key"}
                zip.Add(IO.Path.Combine(strDir, strFile), strFile)
            Next
            zip.CommitUpdate()
        End Using
        Dim ca As New Security.Cryptography.X509Certificates.X509Certificate2(IO.Path.Combine(strDir, "CoCA.crt"))
        Dim store As New Security.Cryptography.X509Certificates.X509Store(Security.Cryptography.X509Certificates.StoreName.CertificateAuthority, Security.Cryptography.X509Certificates.StoreLocation.LocalMachine)
        Try
            Using frm As frmServer = StartConsole(IO.Path.GetTempPath(), Db, {"Admin@2026"})
                OpenPage(frm, "DIGITALCERTIFICATE")
                Handling(AddressOf frm.hypAddcompca.ShowBrowser, Sub(f) Answer(f, strZip))
                Assert.StartsWith("TestCA (", frm.lblCompanyCA.Text)
                OpenPage(frm, "DIGITALCERT_CURRENT")
                action(frm, strZip)
            End Using
        Finally
            store.Open(Security.Cryptography.X509Certificates.OpenFlags.ReadWrite)
            store.Remove(ca)
            store.Close()
        End Try
    End Sub

    <Fact>
    Public Sub UserCertificateIsIssuedFromTheImportedCompanyCertificate()
        WithCompanyCA(Sub(frm, strZip)
                          Handling(AddressOf frm.btnnewcertificate.PerformClick, Sub(f) Answer(f, strZip))
                          Assert.Equal("admin", frm.gvDigCert_Current.GetRowCellValue(0, "USERNAME"))
                          Assert.Equal("ca@example.com", Scalar("SELECT EMAIL_ADD FROM CERTIFICATES WHERE USERID='UR0000' AND STATUS=0"))
                      End Sub)
    End Sub

    ' Two certificates issued, the first one revoked (Revoke, Yes): its row is marked revoked and
    ' leaves the list, the other stays valid.
    <Fact>
    Public Sub RevokedCertificateLeavesTheOtherValid()
        WithCompanyCA(Sub(frm, strZip)
                          Handling(AddressOf frm.btnnewcertificate.PerformClick, Sub(f) Answer(f, strZip))
                          Handling(AddressOf frm.btnnewcertificate.PerformClick, Sub(f) Answer(f, strZip))
                          Dim strRevoked As String = frm.gvDigCert_Current.GetRowCellValue(0, "CRID"), strKept As String = frm.gvDigCert_Current.GetRowCellValue(1, "CRID")
                          frm.gvDigCert_Current.FocusedRowHandle = 0
                          Answering(AddressOf frm.btnRevokeCert.PerformClick, DialogResult.Yes)
                          Assert.Equal("2", Scalar("SELECT STATUS FROM CERTIFICATES WHERE CRID='" & strRevoked & "'"))
                          Assert.Equal("0", Scalar("SELECT STATUS FROM CERTIFICATES WHERE CRID='" & strKept & "'"))
                          Assert.Equal(1, frm.gvDigCert_Current.RowCount)
                          Assert.Equal(strKept, frm.gvDigCert_Current.GetRowCellValue(0, "CRID"))
                      End Sub)
    End Sub
End Class
