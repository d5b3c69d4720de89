Imports Xunit

' frmCreateFileFromTemplate: a document made in a folder from a file template (NEWFILE), with the
' template file's content under the name and description typed.
Public Class FormsAMTests_CreateFileFromTemplate
    <Fact>
    Public Sub ADocumentIsMadeFromTheTemplate()
        Start()
        MainWindow()
        Dim strFolder As String = NewCabinet(Unique("Offers"))
        Dim strTemplate As String = "FT" & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpperInvariant
        Exec("INSERT INTO FILETEMPLATEMASTER (TEMPLATEID, TEMPLATENAME, OWNERID) VALUES (@T, 'Offer', 'UR0001')", "T", strTemplate)
        Exec("INSERT INTO FILETEMPLATEDETAILS (TEMPLATEID, FILENAME, DESCRIPTION, FILECONTENT) VALUES (@T, 'offer.txt', 'an offer', @C)", "T", strTemplate, "C", Text.Encoding.ASCII.GetBytes("Dear customer"))
        Using frm As New ZenriMex.frmCreateFileFromTemplate(strFolder, "")
            frm.Show()
            frm.lkupFileTemplate.EditValue = strTemplate
            frm.txtFileName.Text = "offer to Acme.txt"
            frm.txtDesc.Text = "for Acme"
            frm.btnSave.PerformClick()
        End Using
        Assert.Equal("for Acme|Dear customer", Scalar("SELECT FILEDESC || '|' || CAST(DOCUMENT AS VARCHAR(100)) FROM CONTAINER WHERE FOLDERID = @F AND FILENAME = 'offer to Acme.txt'", "F", strFolder))
    End Sub
End Class
