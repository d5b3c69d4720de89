Imports Xunit

' frmCreateShare as the Versions tab's Create Link opens it (NEW, the version's id, the portal's
' address, its name): a password that is not confirmed the same is refused (A55) and nothing is
' stored; confirmed, Share stores the link's token with the password and expiry date (SHARELINK),
' the token being the one of the address shown.
Public Class FormsAMTests_A_CreateShare
    <Fact>
    Public Sub ShareStoresTheLinkOnlyWithAConfirmedPassword()
        Start()
        MainWindow()
        Dim strCab As String = NewCabinet(Unique("Shared"))
        Dim strId As String = "FL" & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpperInvariant
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILEDELETEFLAG) VALUES (@I, 'price list.pdf', @F, 'UR0001', 'N')", "I", strId, "F", strCab)
        Using frm As New ZenriMex.frmCreateShare("NEW", strId, "http://portal.local/dv", "", "price list.pdf")
            frm.Show()
            Assert.StartsWith("http://portal.local/dv/SharedLink.aspx?TokenID=", frm.txtLink.Text)
            Dim strToken As String = frm.txtLink.Text.Substring(frm.txtLink.Text.IndexOf("=") + 1)
            frm.chkPwd.Checked = True
            frm.txtPwd.Text = "open sesame"
            frm.txtConfPwd.Text = "open sesam"
            frm.chkExpiry.Checked = True
            frm.dtExpire.DateTime = Date.Today.AddDays(7)
            frm.btnShare.PerformClick()
            Assert.Equal({ZenriMex.MainModule.Message("A55")}, Messages)
            Assert.Equal("0", Scalar("SELECT COUNT(*) FROM SHARELINK WHERE FFID = @I", "I", strId))

            frm.txtConfPwd.Text = "open sesame"
            frm.btnShare.PerformClick()
            Assert.Equal(strToken & "|UR0001|1|open sesame|" & Date.Today.AddDays(7).ToString("yyyy-MM-dd"),
                         Scalar("SELECT TRIM(TOKENID) || '|' || USERID || '|' || SETPWD || '|' || PWD || '|' || CAST(CAST(EXPIREDT AS DATE) AS VARCHAR(10)) FROM SHARELINK WHERE FFID = @I", "I", strId))
        End Using
    End Sub
End Class
