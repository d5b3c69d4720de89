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

    <Fact>
    Public Sub ANameGivenWithoutItsExtensionIsRefusedWhenASiblingHasIt()
        Start()
        MainWindow()
        Dim strFolder As String = NewCabinet(Unique("Contracts"))
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, "alpha.pdf"), "first")
        File.WriteAllText(Path.Combine(dir, "beta.pdf"), "second")
        Using frm As New ZenriMex.frmAddFileFolder(strFolder, False)
            frm.Show()
            frm.AddFileFolder(New ArrayList From {Path.Combine(dir, "alpha.pdf"), Path.Combine(dir, "beta.pdf")})
            frm.trvAdd.FocusedNode = frm.trvAdd.Nodes(0)
            frm.txtFilename.Focus()
            frm.txtFilename.Text = "beta"
            frm.txtDesc.Focus()
            Application.DoEvents()
            Assert.Equal({"alpha.pdf", "beta.pdf"}, frm.dsTree.Tables("SOURCE").Rows.Cast(Of DataRow).Select(Function(r) r("NAME").ToString).ToArray)
            Assert.Equal("alpha.pdf", frm.trvAdd.Nodes(0)("NAME").ToString)
        End Using
        Assert.Equal({DVCommon.ModMain.Message("Imp1")}, Messages.ToArray)
    End Sub

    <Fact>
    Public Sub RemovingAFolderKeepsAFileWhosePathStartsWithTheFoldersPath()
        Start()
        MainWindow()
        Dim strFolder As String = NewCabinet(Unique("Contracts"))
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(dir, "Invoices"))
        File.WriteAllText(Path.Combine(dir, "Invoices.pdf"), "list")
        Using frm As New ZenriMex.frmAddFileFolder(strFolder, False)
            frm.Show()
            frm.AddFileFolder(New ArrayList From {Path.Combine(dir, "Invoices"), Path.Combine(dir, "Invoices.pdf")})
            frm.trvAdd.FocusedNode = frm.trvAdd.FindNodeByFieldValue("PATH", Path.Combine(dir, "Invoices"))
            frm.btnRemove.PerformClick()
            Assert.Equal({"Invoices.pdf"}, frm.dsTree.Tables("SOURCE").Rows.Cast(Of DataRow).Select(Function(r) r("NAME").ToString).ToArray)
            Assert.Equal(1, frm.trvAdd.Nodes.Count)
            Assert.Equal("1 " & ZenriMex.My.Resources.Files & " && 0 " & ZenriMex.My.Resources.Folders, frm.lblCount.Text)
        End Using
    End Sub
End Class
