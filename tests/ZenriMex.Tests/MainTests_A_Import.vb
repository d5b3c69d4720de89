Imports Xunit

' frmMain's Import: on the folder chosen in the tree, the import dialog (Import to: the
' folder's names) files a file of the computer into it, and the grid lists it; Import New Version
' of the grid's document.
Public Class MainTests_A_Import

    <Fact>
    Public Sub ImportFilesAFileIntoTheChosenFolder()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCabName As String = Unique("Imports")
            Dim strCabId As String = NewCabinet(strCabName)
            Dim strCab As String = NewSubfolder(strCabId, "Receipts")
            Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), Unique("receipt").Replace(" ", "_") & ".txt")
            IO.File.WriteAllText(strFile, "receipt of March")
            ShowFolder(frm, strCabId & "\" & strCab)
            Dim strTo As String = Nothing, strShown As String = Nothing
            OnDialog("frmAddFileFolder") = Sub(f)
                                               Dim dlg As ZenriMex.frmAddFileFolder = CType(f, ZenriMex.frmAddFileFolder)
                                               strTo = dlg.cmdPath.Text
                                               ' the filing option chosen, whether both options and the preview lie fully in their panels
                                               Dim rcSource As Drawing.Rectangle = dlg.gcsource.RectangleToScreen(dlg.gcsource.ClientRectangle)
                                               strShown = dlg.rdgFiling.SelectedIndex & " " & rcSource.Contains(dlg.rdgFiling.RectangleToScreen(dlg.rdgFiling.GetItemRectangle(0))) &
                                                   " " & rcSource.Contains(dlg.rdgFiling.RectangleToScreen(dlg.rdgFiling.GetItemRectangle(1))) &
                                                   " " & dlg.pnlDocPrev.RectangleToScreen(dlg.pnlDocPrev.ClientRectangle).Contains(dlg.DvDocViewer1.RectangleToScreen(dlg.DvDocViewer1.ClientRectangle))
                                               dlg.AddFileFolder(New ArrayList From {strFile})
                                               dlg.arrImpFilesFolders.Add(strFile)
                                               dlg.cmdImport.PerformClick()
                                           End Sub
            frm.tbtnImport.PerformClick()
            ' Import to: the names of the cabinet and folder
            Assert.Equal(strCabName & "\Receipts", strTo)
            ' it opens filing into that folder, its two options and the preview seen whole
            Assert.Equal("0 True True True", strShown)
            Assert.Equal("receipt of March", Scalar("SELECT CAST(DOCUMENT AS VARCHAR(100)) FROM CONTAINER WHERE FOLDERID = @F AND FILENAME = @N", "F", strCab, "N", IO.Path.GetFileName(strFile)))
            Assert.Contains(IO.Path.GetFileName(strFile), GridNames(frm))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub ImportNewVersionMakesAFileOfTheComputerTheDocumentsNewVersion()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("NewVersion"))
            Dim strDoc As String = Unique("agenda") & ".txt"
            Dim strId As String = NewDocument(strCab, strDoc, "agenda one")
            Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".txt")
            IO.File.WriteAllText(strFile, "agenda two")
            ShowFolder(frm, strCab)
            SelectRows(frm, strDoc)
            MainTestsA.PickFile(strFile)
            OnDialog("frmAddVersionNotes") = Sub(f)
                                                 CType(f, ZenriMex.frmAddVersionNotes).txtVerNotes.Text = "second agenda"
                                                 f.DialogResult = DialogResult.OK
                                             End Sub
            frm.popmnuImportNewVersion.PerformClick()
            Assert.Equal("2|second agenda|agenda two", Scalar("SELECT VERSIONS || '|' || VERSIONNOTE || '|' || CAST(DOCUMENT AS VARCHAR(100)) FROM CONTAINER WHERE FILEID = @I", "I", strId))
            Assert.Equal("agenda one", Scalar("SELECT CAST(DOCUMENT AS VARCHAR(100)) FROM FILEVERSION WHERE FILEID = @I", "I", strId & "V0001"))
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
