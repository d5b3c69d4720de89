Imports Server_Application

' The certificate pages: a user certificate issued from the company CA (openssl) and listed among
' the current certificates, through the dialog and frmServer's loader.
Public Class CertificatesPageTests
    <Fact>
    Public Sub IssuedUserCertificateIsListedAsCurrent()
        Connect()
        Exec("DELETE FROM CERTIFICATES")
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "ServerApplication.Tests.CA", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(strDir)
        Using p As Process = Process.Start(New ProcessStartInfo("openssl", "req -x509 -newkey rsa:2048 -nodes -keyout CoCA.key -out CoCA.crt -days 30 -subj /CN=TestCA") With {.WorkingDirectory = strDir, .UseShellExecute = False, .RedirectStandardError = True})
            p.StandardError.ReadToEnd()
            p.WaitForExit()
        End Using
        DVCommon.objDB.storeProcedureNonQuery("ADDCERTIFICATE", New ArrayList From {"UID", "CRTNO", "CRTFILE", "EXPIRY", "COMMONNAME", "STATUS", "DOTKEY"},
            New ArrayList From {"UR0000", "1", IO.File.ReadAllBytes(IO.Path.Combine(strDir, "CoCA.crt")), Today.AddDays(30), "TestCA", 0, IO.File.ReadAllBytes(IO.Path.Combine(strDir, "CoCA.key"))})
        Using dlg As New frmAddDigCert
            dlg.cmbUser.EditValue = "admin"
            dlg.btncreate_Click(Nothing, EventArgs.Empty)
            Assert.True(dlg.blnCertSaved)
        End Using
        Using frm As New frmServer
            Invoke(frm, "displaydigi_cert_current")
            Assert.Equal("admin", frm.gvDigCert_Current.GetRowCellValue(0, "USERNAME"))
        End Using
    End Sub
End Class
