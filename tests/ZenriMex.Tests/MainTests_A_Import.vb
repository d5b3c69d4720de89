Imports Xunit

' frmMain's Import (J-018m-26): on the folder chosen in the tree, the import dialog files a file of
' the computer into it, and the grid lists it.
Public Class MainTests_A_Import

    <Fact>
    Public Sub ImportFilesAFileIntoTheChosenFolder()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Imports"))
            Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), Unique("receipt").Replace(" ", "_") & ".txt")
            IO.File.WriteAllText(strFile, "receipt of March")
            ShowFolder(frm, strCab)
            OnDialog("frmAddFileFolder") = Sub(f)
                                               Dim dlg As ZenriMex.frmAddFileFolder = CType(f, ZenriMex.frmAddFileFolder)
                                               dlg.AddFileFolder(New ArrayList From {strFile})
                                               dlg.arrImpFilesFolders.Add(strFile)
                                               dlg.cmdImport.PerformClick()
                                           End Sub
            frm.tbtnImport.PerformClick()
            Assert.Equal("receipt of March", Scalar("SELECT CAST(DOCUMENT AS VARCHAR(100)) FROM CONTAINER WHERE FOLDERID = @F AND FILENAME = @N", "F", strCab, "N", IO.Path.GetFileName(strFile)))
            Assert.Contains(IO.Path.GetFileName(strFile), GridNames(frm))
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
