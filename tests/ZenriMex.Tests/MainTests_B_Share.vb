Imports System.Windows.Forms
Imports Xunit

' The main window's public share links of a document of the grid: Create Public Share Link
' (J-018m-43) stores the link the dialog gives; the external link's Copy (J-018m-44) stores a
' default link and puts its address on the clipboard.
Public Class MainTests_B_Share
    Private Shared Function WithWebHost(ByVal act As Action) As Boolean
        Dim strOld As String = Scalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME = 'WEBHOST'")
        Exec("UPDATE SERVERSETTINGS SET TAGVAL = 'http://portal.test' WHERE TAGNAME = 'WEBHOST'")
        Try
            act()
        Finally
            Exec("UPDATE SERVERSETTINGS SET TAGVAL = @V WHERE TAGNAME = 'WEBHOST'", "V", strOld)
        End Try
        Return True
    End Function

    <Fact>
    Public Sub CreatePublicShareLinkStoresTheLinkOfTheDocument()
        Using w As New MainBWindow("Share")
            Dim strId As String = w.AddDocument(Unique("Offer") & ".pdf", IO.File.ReadAllBytes(NewPdf("offer")))
            w.ShowCabinet(1)
            w.SelectDocument(strId)
            OnDialog("frmPublicShareLink") =
                Sub(f)
                    Dim frm As ZenriMex.frmPublicShareLink = CType(f, ZenriMex.frmPublicShareLink)
                    frm.txtRecipients.Text = "client@example.com"
                    frm.chkSendEmail.Checked = False
                    frm.chkRequirePassword.Checked = True
                    frm.txtPassword.Text = "open#1"
                    frm.cmdOK.PerformClick()
                End Sub
            WithWebHost(Sub() w.Frm.mnuSharePubliclink.PerformClick())

            Dim dt As DataTable = ZenriMex.MainModule.objDB.cmdDataTable("SELECT * FROM PUBLICSHARELINK WHERE DOCUMENTID = '" & strId & "'")
            Assert.Equal(1, dt.Rows.Count)
            Assert.Equal("client@example.com", CStr(dt.Rows(0)("RECIPIENTS")).Trim)
            Assert.Equal("UR0001", CStr(dt.Rows(0)("USERID")).Trim)
            Assert.Equal("open#1", DVCommon.ModMain.DecryptString(CStr(dt.Rows(0)("PASSWORD"))))
        End Using
    End Sub

    <Fact>
    Public Sub CopyExternalLinkStoresADefaultLinkAndCopiesItsAddress()
        Using w As New MainBWindow("Share copy")
            Dim strName As String = Unique("Brochure") & ".pdf"
            Dim strId As String = w.AddDocument(strName, IO.File.ReadAllBytes(NewPdf("brochure")))
            w.ShowCabinet(1)
            w.SelectDocument(strId)
            WithWebHost(Sub() w.Frm.submnuCopyExternalLink.PerformClick())

            Dim dt As DataTable = ZenriMex.MainModule.objDB.cmdDataTable("SELECT * FROM PUBLICSHARELINK WHERE DOCUMENTID = '" & strId & "'")
            Assert.Equal(1, dt.Rows.Count)
            Assert.EndsWith(strName, CStr(dt.Rows(0)("SUBJECT")))
            Assert.Equal(Now.Date.AddDays(30), CDate(dt.Rows(0)("EXPIRYDATE")).Date)
            Assert.Equal("http://portal.test/sharedlink.aspx?tokenid=" & CStr(dt.Rows(0)("TOKENID")).Trim, Clipboard.GetText())
        End Using
    End Sub
End Class
