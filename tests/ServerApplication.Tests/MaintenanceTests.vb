Imports Server_Application
Imports FirebirdSql.Data.FirebirdClient

' Maintenance: the database repair of the repair window, through the local server's services API.
Public Class MaintenanceTests
    <Fact>
    Public Sub RepairKeepsACopyAndLeavesTheDatabaseOpenable()
        Connect()
        Dim strDocs As String = IO.Path.Combine(IO.Path.GetTempPath(), "ServerApplication.Tests.Repair", Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        Dim strDb As String = IO.Path.Combine(strDocs, "Tab", "DVSB.fdb")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(strDb))
        Dim cs As New FbConnectionStringBuilder With {.DataSource = "localhost", .Database = strDb, .UserID = "SYSDBA", .Password = Pwd}
        FbConnection.CreateDatabase(cs.ToString)
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Melranex\DVSB\Server")
        Dim oldDocs As Object = key.GetValue("DocsLocation")
        key.SetValue("DocsLocation", strDocs)
        DVCommon.connectionString = "Data Source=localhost;Initial Catalog=" & strDb & ";User ID=SYSDBA;Password=" & Pwd
        Try
            Using frm As New frmDBCorruptForm
                Answering(Sub() Invoke(frm, "btnRepair_Click", Nothing, EventArgs.Empty), DialogResult.OK)
            End Using
        Finally
            If oldDocs IsNot Nothing Then key.SetValue("DocsLocation", oldDocs)
            FbConnection.ClearAllPools()
        End Try
        Assert.True(IO.File.Exists(IO.Path.Combine(strDocs, "Tab", "DVSB_Backup.fdb")))
        Assert.False(IO.File.Exists(IO.Path.Combine(strDocs, "Tab", "DVSB.gbk")))
        Using con As New FbConnection(cs.ToString)
            con.Open()
        End Using
    End Sub
End Class
