Imports System.IO
Imports Xunit

' frmAddFileFolder: a file imported into a folder (its content stored with it).
Public Class FormsAMTests_ImportFile
    <Fact>
    Public Sub AFileIsImportedIntoTheFolder()
        Start()
        MainWindow()
        Dim strFolder As String = NewCabinet(Unique("Invoices"))
        Dim strFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".txt")
        File.WriteAllText(strFile, "first invoice")
        Using frm As New ZenriMex.frmAddFileFolder("\" & strFolder, False)
            frm.Show()
            frm.AddFileFolder(New ArrayList From {strFile})
            frm.arrImpFilesFolders.Add(strFile)
            frm.cmdImport_Click(frm.cmdImport, EventArgs.Empty)
        End Using
        Dim strId As String = Scalar("SELECT TRIM(FILEID) FROM CONTAINER WHERE FOLDERID = @F AND FILENAME = @N", "F", strFolder, "N", Path.GetFileName(strFile))
        Assert.StartsWith("FL", strId)
        Assert.Equal("first invoice", Text.Encoding.ASCII.GetString(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM CONTAINER WHERE FILEID = @I", New ArrayList From {"I"}, New ArrayList From {strId}, True)))
    End Sub
End Class
