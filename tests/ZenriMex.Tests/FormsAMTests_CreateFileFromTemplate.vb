Imports Xunit

' Templates > New File on a folder chosen in the tree (a cabinet's sub-folder): frmCreateFileFromTemplate
' makes a document in that folder from a file template (NEWFILE), with the template file's content under
' the name and description typed.
Public Class FormsAMTests_CreateFileFromTemplate
    <Fact>
    Public Sub ADocumentIsMadeFromTheTemplateInTheFolderChosenInTheTree()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Offers"))
            Dim strFolder As String = NewSubfolder(strCab, "2026")
            Dim strTemplate As String = "FT" & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpperInvariant
            Exec("INSERT INTO FILETEMPLATEMASTER (TEMPLATEID, TEMPLATENAME, OWNERID) VALUES (@T, 'Offer', 'UR0001')", "T", strTemplate)
            Exec("INSERT INTO FILETEMPLATEDETAILS (TEMPLATEID, FILENAME, DESCRIPTION, FILECONTENT) VALUES (@T, 'offer.txt', 'an offer', @C)", "T", strTemplate, "C", Text.Encoding.ASCII.GetBytes("Dear customer"))
            ShowFolder(frm, strCab & "\" & strFolder)
            OnDialog("frmCreateFileFromTemplate") = Sub(f)
                                                        Dim dlg As ZenriMex.frmCreateFileFromTemplate = CType(f, ZenriMex.frmCreateFileFromTemplate)
                                                        dlg.lkupFileTemplate.EditValue = strTemplate
                                                        dlg.txtFileName.Text = "offer to Acme.txt"
                                                        dlg.txtDesc.Text = "for Acme"
                                                        dlg.btnSave.PerformClick()
                                                        If dlg.Visible Then dlg.Close()
                                                    End Sub
            frm.popupNewFile.PerformClick()
            Assert.Equal("for Acme|Dear customer", Scalar("SELECT FILEDESC || '|' || CAST(DOCUMENT AS VARCHAR(100)) FROM CONTAINER WHERE FOLDERID = @F AND FILENAME = 'offer to Acme.txt'", "F", strFolder))
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
