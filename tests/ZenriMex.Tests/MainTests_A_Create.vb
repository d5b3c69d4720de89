Imports Xunit

' frmMain's New Folder: on a cabinet chosen in the tree, the new-folder dialog makes the
' folder under it, and the tree and the grid show it (a first click on its node chooses it); New File
' from a template; the file templates kept.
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
            ' the first click on the new folder's node chooses it: the tree and the grid's tab are the folder's
            Dim nodNew As DevExpress.XtraTreeList.Nodes.TreeListNode = FolderNode(frm, strCab & "\" & strId.Trim)
            nodNew.EnsureVisible()
            Application.DoEvents()
            Xdo(MoveTo(frm.trvExplorer, nodNew.Bounds) & " click 1")
            WaitUntil(Function() CStr(frm.trvExplorer.FocusedNode("PATH")) = strCab & "\" & strId.Trim)
            Assert.Equal(strCab & "\" & strId.Trim, CStr(frm.trvExplorer.FocusedNode("PATH")))
            Assert.Equal(strCab & "\" & strId.Trim, CStr(frm.tcmain.SelectedTabPage.Tag))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub NewFileFromATemplateMakesTheDocumentInTheChosenCabinet()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("FromTemplate"))
            Dim strTemplate As String = "FT" & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpperInvariant
            Exec("INSERT INTO FILETEMPLATEMASTER (TEMPLATEID, TEMPLATENAME, OWNERID) VALUES (@T, 'Letter', 'UR0001')", "T", strTemplate)
            Exec("INSERT INTO FILETEMPLATEDETAILS (TEMPLATEID, FILENAME, DESCRIPTION, FILECONTENT) VALUES (@T, 'letter.txt', 'a letter', @C)", "T", strTemplate, "C", Text.Encoding.ASCII.GetBytes("Dear Sir"))
            ShowFolder(frm, strCab)
            OnDialog("frmCreateFileFromTemplate") = Sub(f)
                                                        Dim dlg As ZenriMex.frmCreateFileFromTemplate = CType(f, ZenriMex.frmCreateFileFromTemplate)
                                                        dlg.lkupFileTemplate.EditValue = strTemplate
                                                        dlg.txtFileName.Text = "letter to Bolt.txt"
                                                        dlg.txtDesc.Text = "for Bolt"
                                                        dlg.btnSave.PerformClick()
                                                    End Sub
            frm.popupNewFile.PerformClick()
            Assert.Equal("for Bolt|Dear Sir", Scalar("SELECT FILEDESC || '|' || CAST(DOCUMENT AS VARCHAR(100)) FROM CONTAINER WHERE FOLDERID = @F AND FILENAME = 'letter to Bolt.txt'", "F", strCab))
            Assert.Contains("letter to Bolt.txt", GridNames(frm))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub FileTemplatesOfTheNewMenuListsTheTemplatesAndDeletesOne()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Dim dlg As ZenriMex.frmFolderPropertyTemplate = Nothing
        Try
            Dim strTemplate As String = "FT" & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpperInvariant
            Dim strName As String = Unique("Memo form")
            Exec("INSERT INTO FILETEMPLATEMASTER (TEMPLATEID, TEMPLATENAME, OWNERID) VALUES (@T, @N, 'UR0001')", "T", strTemplate, "N", strName)
            Exec("INSERT INTO FILETEMPLATEDETAILS (TEMPLATEID, FILENAME, DESCRIPTION, FILECONTENT) VALUES (@T, 'memo.txt', 'a memo', @C)", "T", strTemplate, "C", Text.Encoding.ASCII.GetBytes("Memo"))
            frm.popupFileTemplate.PerformClick()
            dlg = Application.OpenForms.OfType(Of ZenriMex.frmFolderPropertyTemplate).Single
            WaitUntil(Function() dlg.Visible)
            Dim view = dlg.grvFileTemplate
            Dim intRow As Integer = view.LocateByValue("TEMPLATEID", strTemplate)
            Assert.True(intRow >= 0)
            Assert.Equal(strName, CStr(view.GetRowCellValue(intRow, "TEMPLATENAME")))
            view.ClearSelection()
            view.FocusedRowHandle = intRow
            view.SelectRow(intRow)
            Answers.Enqueue(DialogResult.Yes)
            dlg.cmdDeleteFileTemlate.PerformClick()
            Assert.Equal("0", Scalar("SELECT COUNT(*) FROM FILETEMPLATEMASTER WHERE TEMPLATEID = @T", "T", strTemplate))
            Assert.True(view.LocateByValue("TEMPLATEID", strTemplate) < 0)
        Finally
            If dlg IsNot Nothing Then dlg.Dispose()
            CloseMain(frm)
        End Try
    End Sub
End Class
