Imports Xunit

' frmMain's exports: the grid's document written into a folder of the computer, and the
' grid's list exported as CSV, into a temporary folder picked in the folder dialog.
Public Class MainTests_A_Export

    Private Shared Function NewDir() As String
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "MainTestsA", Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(strDir)
        Return strDir
    End Function

    <Fact>
    Public Sub ExportToFolderWritesTheDocumentIntoThePickedFolder()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Export"))
            Dim strDoc As String = Unique("minutes") & ".txt"
            NewDocument(strCab, strDoc, "minutes of the meeting")
            ShowFolder(frm, strCab)
            SelectRows(frm, strDoc)
            Dim strDir As String = NewDir()
            PickFolder(strDir)
            frm.popFolder.PerformClick()
            Dim strFile As String = IO.Directory.GetFiles(strDir, "*", IO.SearchOption.AllDirectories).Single
            Assert.Equal(strDoc, IO.Path.GetFileName(strFile))
            Assert.Equal("minutes of the meeting", IO.File.ReadAllText(strFile))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub ExportListAsCsvWritesTheGridsRows()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = Unique("List")
            Dim strCabId As String = NewCabinet(strCab)
            Dim strDocs As String() = {Unique("first") & ".txt", Unique("second") & ".txt"}
            For Each strDoc As String In strDocs
                NewDocument(strCabId, strDoc, "text")
            Next
            ShowFolder(frm, strCabId)
            Dim strDir As String = NewDir()
            PickFolder(strDir)
            frm.btnCSV.PerformClick()
            Dim strFile As String = IO.Path.Combine(strDir, strCab & ".csv")
            Assert.True(IO.File.Exists(strFile))
            Dim strText As String = IO.File.ReadAllText(strFile)
            For Each strDoc As String In strDocs
                Assert.Contains(strDoc, strText)
            Next
        Finally
            CloseMain(frm)
        End Try
    End Sub
End Class
