Imports System.IO
Imports Xunit

' frmAddFileFolder: files put in the import list, each named and checked before the import.
Public Class FormsAMTests_AddFileFolder
    <Fact>
    Public Sub TwoFilesAreListedAndAnEmptyNameIsRefused()
        Start()
        MainWindow()
        Dim strFolder As String = NewCabinet(Unique("Contracts"))
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, "alpha.txt"), "first")
        File.WriteAllText(Path.Combine(dir, "beta.txt"), "second")
        Using frm As New ZenriMex.frmAddFileFolder(strFolder, False)
            frm.Show()
            frm.AddFileFolder(New ArrayList From {Path.Combine(dir, "alpha.txt"), Path.Combine(dir, "beta.txt")})
            Assert.Equal({"alpha.txt", "beta.txt"}, frm.dsTree.Tables("SOURCE").Rows.Cast(Of DataRow).Select(Function(r) r("NAME").ToString).ToArray)
            frm.trvAdd.FocusedNode = frm.trvAdd.Nodes(1)
            frm.txtFilename.Focus()
            frm.txtFilename.Text = " "
            frm.txtDesc.Focus()
            Application.DoEvents()
            Assert.Equal("beta.txt", frm.txtFilename.Text)
        End Using
        Assert.Equal({DVCommon.ModMain.Message("A420")}, Messages.ToArray)
    End Sub
End Class
