Imports Xunit

' frmDefaultSiteURL (the main window's Site URLs button): the portal's addresses and the default one.
Public Class FormsAMTests_B_DefaultSiteURL
    <Fact>
    Public Sub AnAddressIsAddedOnceAndMadeTheDefault()
        Start()
        MainWindow()
        Dim strUrl As String = "https://" & Guid.NewGuid.ToString("N").Substring(0, 8) & ".example.org"
        ZenriMex.MainModule.objMain.tbtnDefaultSiteURL.PerformClick()
        Dim frm As ZenriMex.frmDefaultSiteURL = Application.OpenForms.OfType(Of ZenriMex.frmDefaultSiteURL).Single
        Try
            Dim txt As DevExpress.XtraEditors.TextEdit = Inside(Of DevExpress.XtraEditors.TextEdit)(frm.DvSiteURL1).Single
            txt.Text = strUrl
            ButtonOf(frm.DvSiteURL1, "Add").PerformClick()
            Assert.Equal("1", Scalar("SELECT COUNT(*) FROM SITEURL WHERE SITEURL = @U", "U", strUrl))
            txt.Text = strUrl & "/"
            ButtonOf(frm.DvSiteURL1, "Add").PerformClick()
            Assert.Single(Messages)
            Inside(Of DevExpress.XtraEditors.ListBoxControl)(frm.DvSiteURL1).Single.SelectedItem = strUrl
            ButtonOf(frm.DvSiteURL1, "Set Default").PerformClick()
            Assert.Equal(strUrl, Scalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME = 'WEBHOST'"))
        Finally
            frm.Close()
            frm.Dispose()
        End Try
    End Sub
End Class
