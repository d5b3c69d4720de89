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

    ' The database not there at the first call (the client's DBName names none yet), then the
    ' right one: the next call opens a working connection.
    <Fact>
    Public Sub ConnectDatabase_AfterAFailedOpen_ConnectsAgain()
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Melranex\DVSB")
        objDB = Nothing
        key.SetValue("DBName", "NOSUCHDB")
        Assert.False(ConnectDatabase())
        key.SetValue("DBName", TestVault.Db)
        Assert.True(ConnectDatabase())
        Assert.True(objDB.blnConOpen)
    End Sub
End Class
