Imports Xunit

' frmMain's New Folder (J-018m-17): on a cabinet chosen in the tree, the new-folder dialog makes the
' folder under it, and the tree and the grid show it.
Public Class MainTests_A_Create

    <Fact>
    Public Sub NewFolderMakesAFolderInTheChosenCabinet()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Create"))
            ShowFolder(frm, strCab)
            OnDialog("frmNewfolder") = Sub(f)
                                           Dim dlg As ZenriMex.frmNewfolder = CType(f, ZenriMex.frmNewfolder)
                                           dlg.txtName.Text = "Quotes"
                                           dlg.txtDesc.Text = "price quotes"
                                           dlg.cmdSave.PerformClick()
                                       End Sub
            frm.tbtnNewFolder.PerformClick()
            Dim strId As String = Scalar("SELECT FOLDERID FROM FOLDERSTRUCTURE WHERE FOLDERHEADER = @F AND FOLDERNAME = 'Quotes'", "F", strCab)
            Assert.NotEqual("", strId)
            Assert.Equal("price quotes", Scalar("SELECT FOLDERDESC FROM FOLDERSTRUCTURE WHERE FOLDERID = @I", "I", strId))
            Assert.Contains("Quotes", GridNames(frm))
            Assert.NotNull(frm.trvExplorer.FindNodeByFieldValue("PATH", strCab & "\" & strId.Trim))
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
