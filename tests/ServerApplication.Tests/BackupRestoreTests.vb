Imports Server_Application
Imports FirebirdSql.Data.FirebirdClient
Imports FirebirdSql.Data.Services

' The backup wizard of the started console on its data folder as the server setup leaves it: the
' database in Tab as DVSB.fdb (here the test database copied there, as the start copies it), the
' documents in Docs. A full local backup from the Backup page; then, the database lost, the restore
' of the repair window's wizard brings back the database and the documents of the backup.
Public Class BackupRestoreTests
    Private ReadOnly strRoot As String = IO.Path.Combine(IO.Path.GetTempPath(), "ServerApplication.Tests.Backup", Guid.NewGuid().ToString("N"))
    Private ReadOnly strData As String = IO.Path.Combine(strRoot, "Data") & IO.Path.DirectorySeparatorChar
    Private ReadOnly strDb As String = IO.Path.Combine(strData, "Tab", "DVSB.fdb")
    Private ReadOnly cs As New FbConnectionStringBuilder With {.DataSource = "localhost", .UserID = "SYSDBA", .Password = Pwd}

    Public Sub New()
        IO.Directory.CreateDirectory(IO.Path.Combine(strData, "Tab"))
        IO.Directory.CreateDirectory(IO.Path.Combine(strData, "Idx Data"))
        IO.Directory.CreateDirectory(IO.Path.Combine(strData, "Docs", "FD001"))
        IO.File.WriteAllText(IO.Path.Combine(strData, "Docs", "FD001", "a.txt"), "first version")
        Dim strGbk As String = IO.Path.Combine(strRoot, "copy.gbk")
        cs.Database = Db
        Dim backup As New FbBackup With {.ConnectionString = cs.ToString, .Verbose = True}
        backup.BackupFiles.Add(New FbBackupFile(strGbk))
        backup.Execute()
        Dim restore As New FbRestore With {.ConnectionString = New FbConnectionStringBuilder With {.DataSource = "localhost", .Database = strDb, .UserID = "DVSBSA", .Password = Pwd}.ToString, .Verbose = True}
        restore.BackupFiles.Add(New FbBackupFile(strGbk))
        restore.Execute()
        cs.Database = strDb
    End Sub

    Private Function Sql(ByVal strSql As String) As Object
        Using con As New FbConnection(cs.ToString)
            con.Open()
            Using cmd As New FbCommand(strSql, con)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ' The wizard filled in (setup), started with Next (pressed twice for a backup), its questions
    ' answered with their first button, and closed once its worker is done; its last message.
    Private Shared Function RunWizard(ByVal f As Form, ByVal intNext As Integer, ByVal setup As Action(Of frmBackupRestore)) As String
        Dim wizard As frmBackupRestore = TryCast(f, frmBackupRestore)
        If wizard Is Nothing Then
            CType(f.AcceptButton, Button).PerformClick()
            Return Nothing
        End If
        setup(wizard)
        For i As Integer = 1 To intNext
            wizard.cmdNext.PerformClick()
        Next
        Dim worker As Threading.Thread = CType(GetType(frmBackupRestore).GetField("thread", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(wizard), Threading.Thread)
        While worker IsNot Nothing AndAlso worker.IsAlive
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        Application.DoEvents()
        Dim strMessage As String = wizard.lblMessage.Text
        wizard.cmdCancel.PerformClick()
        Return strMessage
    End Function

    <Fact>
    Public Sub FullBackupIsRestoredAfterTheDatabaseIsLost()
        Dim strMessage As String = Nothing
        Using frm As frmServer = StartConsole(strData, strDb, {"Admin@2026"})
            OpenPage(frm, "BR")
            Handling(AddressOf frm.btnFullbackup.PerformClick,
                     Sub(f) strMessage = If(RunWizard(f, 2, Sub(w)
                                                                w.txtBackupLocation.Text = IO.Path.Combine(strRoot, "Backups")
                                                                w.txtLocalBackupFileName.Text = "Test Backup"
                                                            End Sub), strMessage))
        End Using
        Assert.Equal("Backup completed successfully.", strMessage)
        Dim strSet As String = IO.Path.Combine(strRoot, "Backups", "Test Backup")
        Assert.Single(IO.Directory.GetFiles(strSet, "DVSB.gbk", IO.SearchOption.AllDirectories))
        Assert.Single(IO.Directory.GetFiles(strSet, "a.txt.zip", IO.SearchOption.AllDirectories))

        Sql("INSERT INTO SETTING (SR_NO) VALUES (99)")
        IO.File.Delete(IO.Path.Combine(strData, "Docs", "FD001", "a.txt"))
        DVCommon.objDB.closeConnection()
        FbConnection.ClearAllPools()
        IO.File.Delete(strDb)
        Using frm As New frmDBCorruptForm
            frm.Show()
            Handling(AddressOf frm.btnRestore.PerformClick, Sub(f) strMessage = If(RunWizard(f, 1, Sub(w) w.cmbBackupIncrements.SelectedIndex = 0), strMessage))
        End Using
        Assert.Equal("Restore completed successfully.", strMessage)
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM SETTING WHERE SR_NO = 99")))
        Assert.Equal("first version", IO.File.ReadAllText(IO.Path.Combine(strData, "Docs", "FD001", "a.txt")))
    End Sub
End Class
