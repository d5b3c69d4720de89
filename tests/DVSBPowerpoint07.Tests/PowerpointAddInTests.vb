Imports System.IO

Partial Public Class PowerpointAddInTests
    ' The ribbon's Save with a presentation open: the import dialog's destination is
    ' picked in the vault and the presentation lands there with its bytes.
    <Fact>
    Public Sub Save_PutsTheOpenPresentationIntoThePickedFolder()
        Dim file As String = Path.Combine(Work, "Product launch.pptx")
        IO.File.WriteAllText(file, "Launch slides")
        app.Presentations.Open(file)
        session.Pick = "Powerpoint07 Files\Decks"
        Press("btnSave")
        Dim document As Object = DVCommon.ModMain.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM CONTAINER WHERE FOLDERID = 'FDP7000002' AND FILENAME = 'Product launch.pptx'")
        Assert.Equal(IO.File.ReadAllBytes(file), CType(document, Byte()))
    End Sub

    ' The vault's presentation checked out through the ribbon opens in
    ' PowerPoint; changed there and checked in as a new version, the vault keeps the old content as
    ' version 1 and holds the new one.
    <Fact>
    Public Sub CheckIn_StoresTheChangedPresentationAsANewVersion()
        session.Pick = "Powerpoint07 Files\Decks\Roadmap.pptx"
        Press("btnCheckout")
        Dim deck As Microsoft.Office.Interop.PowerPoint.Presentation = app.ActivePresentation
        Assert.Equal("Roadmap.pptx", deck.Name)
        IO.File.WriteAllText(deck.FullName, "Roadmap 2024, revised")
        deck.Save()
        Press("btnCheckin")
        Assert.Equal(0, app.Presentations.Count)
        Dim row As DataRow = DVCommon.ModMain.objDB.cmdDataTable("SELECT VERSIONS, CHECKOUTFLG, DOCUMENT FROM CONTAINER WHERE FILEID = 'FLP7000001'").Rows(0)
        Assert.Equal(2, CInt(row("VERSIONS")))
        Assert.False(CBool(row("CHECKOUTFLG")))
        Assert.Equal("Roadmap 2024, revised", Text.Encoding.UTF8.GetString(CType(row("DOCUMENT"), Byte())))
        Dim old As Object = DVCommon.ModMain.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM FILEVERSION WHERE FILEID = 'FLP7000001V0001'")
        Assert.Equal("Roadmap 2024", Text.Encoding.UTF8.GetString(CType(old, Byte())))
    End Sub

    ' View with the vault's presentation picked opens a read-only copy of it in PowerPoint.
    <Fact>
    Public Sub View_OpensTheVaultPresentationReadOnly()
        session.Pick = "Powerpoint07 Files\Decks\Roadmap.pptx"
        Press("btnView")
        Dim deck As Microsoft.Office.Interop.PowerPoint.Presentation = app.ActivePresentation
        Assert.Equal("Roadmap.pptx", deck.Name)
        Assert.Equal("Roadmap 2024", IO.File.ReadAllText(deck.FullName))
        Assert.True(IO.File.GetAttributes(deck.FullName).HasFlag(FileAttributes.ReadOnly))
    End Sub
End Class
