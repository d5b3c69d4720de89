Imports System.IO

Partial Public Class WordAddInTests
    ' The ribbon's Save with a document open: the import dialog's destination is picked
    ' in the vault and the document lands there with its bytes.
    <Fact>
    Public Sub Save_PutsTheOpenDocumentIntoThePickedFolder()
        Dim file As String = Path.Combine(Work, "Meeting notes.docx")
        IO.File.WriteAllText(file, "Notes of the meeting")
        app.Documents.Open(file)
        session.Pick = "Word08 Files\Letters"
        Press("btnSave")
        Dim document As Object = DVCommon.ModMain.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM CONTAINER WHERE FOLDERID = 'FDW8000002' AND FILENAME = 'Meeting notes.docx'")
        Assert.Equal(IO.File.ReadAllBytes(file), CType(document, Byte()))
    End Sub

    ' The vault's document checked out through the ribbon opens in Word;
    ' changed there and checked in as a new version, the vault keeps the old content as version 1
    ' and holds the new one.
    <Fact>
    Public Sub CheckIn_StoresTheChangedDocumentAsANewVersion()
        session.Pick = "Word08 Files\Letters\Contract.docx"
        Press("btnCheckout")
        Dim doc As Microsoft.Office.Interop.Word.Document = app.ActiveDocument
        Assert.Equal("Contract.docx", doc.Name)
        IO.File.WriteAllText(doc.FullName, "Contract 2024, revised")
        doc.Save()
        Press("btnCheckin")
        Assert.Equal(0, app.Documents.Count)
        Dim row As DataRow = DVCommon.ModMain.objDB.cmdDataTable("SELECT VERSIONS, CHECKOUTFLG, DOCUMENT FROM CONTAINER WHERE FILEID = 'FLW8000001'").Rows(0)
        Assert.Equal(2, CInt(row("VERSIONS")))
        Assert.False(CBool(row("CHECKOUTFLG")))
        Assert.Equal("Contract 2024, revised", Text.Encoding.UTF8.GetString(CType(row("DOCUMENT"), Byte())))
        Dim old As Object = DVCommon.ModMain.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM FILEVERSION WHERE FILEID = 'FLW8000001V0001'")
        Assert.Equal("Contract 2024", Text.Encoding.UTF8.GetString(CType(old, Byte())))
    End Sub

    ' View with the vault's document picked opens it read-only in Word.
    <Fact>
    Public Sub View_OpensTheVaultDocumentReadOnly()
        session.Pick = "Word08 Files\Letters\Contract.docx"
        Press("btnView")
        Dim doc As Microsoft.Office.Interop.Word.Document = app.ActiveDocument
        Assert.Equal("Contract.docx", doc.Name)
        Assert.Equal("Contract 2024", IO.File.ReadAllText(doc.FullName))
        Assert.True(doc.ReadOnly)
    End Sub
End Class
