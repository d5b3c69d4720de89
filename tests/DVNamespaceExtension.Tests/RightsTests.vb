Imports DVNamespaceExtension

' The rights Module1 asks the database for (procedure FILEFOLDERRIGHT, by the item's id): a Save
' dialog may put a new file only into a folder whose security gives the user NEWFILE.
Public Class RightsTests
    Implements IClassFixture(Of TestVault)

    <Fact>
    Public Sub NewFileRightComesFromTheFoldersSecurity()
        Assert.True(ConnectDatabase())
        Assert.True(FileFolderRight("FDT3000003", RIGHT.NEWFILE))
        Assert.False(FileFolderRight("FDT3000004", RIGHT.NEWFILE))
        Assert.True(FileFolderRight("FDT3000004", RIGHT.PREVIEW))
    End Sub
End Class
