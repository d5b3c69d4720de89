Imports Server_Application
Imports FirebirdSql.Data.FirebirdClient

' The backup wizard: a full local backup of the database (Firebird services API), the index and the
' documents, and the restore of that backup over later changes.
Public Class BackupRestoreTests
    Private ReadOnly strRoot As String = IO.Path.Combine(IO.Path.GetTempPath(), "ServerApplication.Tests.Backup", Guid.NewGuid().ToString("N"))
    Private ReadOnly strData As String = IO.Path.Combine(strRoot, "Data") & IO.Path.DirectorySeparatorChar
    Private ReadOnly cs As FbConnectionStringBuilder

    Public Sub New()
        IO.Directory.CreateDirectory(IO.Path.Combine(strData, "Tab"))
        IO.Directory.CreateDirectory(IO.Path.Combine(strData, "Idx Data"))
        IO.Directory.CreateDirectory(IO.Path.Combine(strData, "Docs", "FD001"))
        IO.File.WriteAllText(IO.Path.Combine(strData, "Docs", "FD001", "a.txt"), "first version")
        cs = New FbConnectionStringBuilder With {.DataSource = "localhost", .Database = IO.Path.Combine(strData, "Tab", "DVSB.fdb"), .UserID = "SYSDBA", .Password = Pwd}
        FbConnection.CreateDatabase(cs.ToString)
        Sql("CREATE TABLE T (X INTEGER)")
        DVCommon.strDocsLocation = strData & "Docs"
        DVCommon.connectionString = "Data Source=localhost;Initial Catalog=" & cs.Database & ";User ID=SYSDBA;Password=" & Pwd
        DVCommon.strSoftVersion = "3.5"
        DVCommon.strDBVersion = "3.5"
    End Sub

    Private Function Sql(ByVal strSql As String) As Object
        Using con As New FbConnection(cs.ToString)
            con.Open()
            Using cmd As New FbCommand(strSql, con)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ' Shows the wizard, runs an action (answering its questions) and waits for the wizard's worker.
    Private Shared Sub RunWizard(ByVal frm As frmBackupRestore, ByVal action As Action, ParamArray answers() As DialogResult)
        Answering(Sub()
                      action()
                      Dim worker As Threading.Thread = CType(GetType(frmBackupRestore).GetField("thread", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(frm), Threading.Thread)
                      While worker IsNot Nothing AndAlso worker.IsAlive
                          Application.DoEvents()
                          Threading.Thread.Sleep(50)
                      End While
                  End Sub, answers)
    End Sub

    <Fact>
    Public Sub FullBackupIsRestoredOverLaterChanges()
        Using frm As New frmBackupRestore(True)
            frm.Show()
            frm.txtBackupLocation.Text = IO.Path.Combine(strRoot, "Backups")
            frm.txtLocalBackupFileName.Text = "Test Backup"
            Invoke(frm, "cmdNext_Click", Nothing, EventArgs.Empty)
            RunWizard(frm, Sub() Invoke(frm, "cmdNext_Click", Nothing, EventArgs.Empty), DialogResult.OK)
            Assert.Equal("Backup completed successfully.", frm.lblMessage.Text)
        End Using
        Dim strSet As String = IO.Path.Combine(strRoot, "Backups", "Test Backup")
        Assert.Single(IO.Directory.GetFiles(strSet, "DVSB.gbk", IO.SearchOption.AllDirectories))
        Assert.Single(IO.Directory.GetFiles(strSet, "a.txt.zip", IO.SearchOption.AllDirectories))

        Sql("INSERT INTO T (X) VALUES (1)")
        IO.File.Delete(IO.Path.Combine(strData, "Docs", "FD001", "a.txt"))
        FbConnection.ClearAllPools()
        Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Melranex\DVSB\Server").SetValue("RestoreLocation", strSet)
        Using frm As New frmBackupRestore(False)
            frm.Show()
            frm.cmbBackupIncrements.SelectedIndex = 0
            RunWizard(frm, Sub() Invoke(frm, "cmdNext_Click", Nothing, EventArgs.Empty), DialogResult.OK, DialogResult.Yes, DialogResult.OK)
        End Using
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM T")))
        Assert.Equal("first version", IO.File.ReadAllText(IO.Path.Combine(strData, "Docs", "FD001", "a.txt")))
    End Sub
End Class
