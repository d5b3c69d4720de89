Imports Server_Application
Imports FirebirdSql.Data.FirebirdClient
Imports FirebirdSql.Data.Services

' The backup wizard of the started console on its data folder as the server setup leaves it: the
' database in Tab as DVSB.fdb (here the test database copied there, as the start copies it), the
' documents in Docs. A full local backup from the Backup page and an incremental one of a document
' added since; then, the database lost, the restore of the repair window's wizard brings back the
' database and the documents of both. A backup to CD (the burner's blank disc: the DiscBurner folder
' of the user's documents) restored from the disc, then a local restore; an automatic backup
' scheduled. The wizard's options are clicked where they are drawn.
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
        Environment.SetEnvironmentVariable("TASKSCHEDULER_FOLDER", IO.Path.Combine(strRoot, "Tasks"))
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

    ''' <summary>A click on an option of the group where it is drawn (its circle).</summary>
    Private Shared Sub Choose(ByVal group As DevExpress.XtraEditors.RadioGroup, ByVal intItem As Integer)
        Dim r As Rectangle = group.GetItemRectangle(intItem)
        ClickAt(group, New Point(r.X + 8, r.Y + r.Height \ 2))
    End Sub

    ' The wizard's steps run (options clicked, Next pressed), and once its work is done (it offers
    ' Close) the wizard closed; its last message. The windows it opens are answered as a user
    ' would: a file dialog given strFile, the folder browser the user's own folder, the task
    ' account's login the administrator, any other window its first button.
    Private Shared Function RunWizard(ByVal f As Form, ByVal steps As Action(Of frmBackupRestore), Optional ByVal strFile As String = Nothing) As String
        Dim wizard As frmBackupRestore = TryCast(f, frmBackupRestore)
        Dim dialog As Object = f.GetType.GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)?.GetValue(f)
        If TypeOf dialog Is FileDialog Then
            Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dialog), ComboBox).Text = strFile
            CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dialog), Button).PerformClick()
        ElseIf TypeOf dialog Is FolderBrowserDialog Then
            Dim tree As TreeView = f.Controls.OfType(Of TreeView).Single
            Dim node As TreeNode = tree.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "Personal")
            ClickAt(tree, New Point(node.Bounds.X + 5, node.Bounds.Y + node.Bounds.Height \ 2))
            CType(f.AcceptButton, Button).PerformClick()
        ElseIf TypeOf f Is frmUserInformation Then
            CType(f, frmUserInformation).txtUserName.Text = "admin"
            CType(f, frmUserInformation).txtPassword.Text = "Admin@2026"
            CType(f, frmUserInformation).btnOK.PerformClick()
        ElseIf wizard Is Nothing Then
            CType(f.AcceptButton, Button).PerformClick()
        End If
        If wizard Is Nothing Then Return Nothing
        steps(wizard)
        Dim worker As Threading.Thread = CType(GetType(frmBackupRestore).GetField("thread", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(wizard), Threading.Thread)
        While worker IsNot Nothing AndAlso (worker.IsAlive OrElse wizard.cmdCancel.Text <> "&Close")
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        Application.DoEvents()
        Dim strMessage As String = wizard.lblMessage.Text
        wizard.cmdCancel.PerformClick()
        Return strMessage
    End Function

    ' The database file and the documents lost; the connections to the database ended.
    Private Sub LoseDatabase()
        Sql("INSERT INTO SETTING (SR_NO) VALUES (99)")
        IO.Directory.Delete(IO.Path.Combine(strData, "Docs", "FD001"), True)
        DVCommon.objDB.closeConnection()
        FbConnection.ClearAllPools()
        IO.File.Delete(strDb)
    End Sub

    ' The repair window's restore wizard run with its steps; its last message.
    Private Shared Function Restore(ByVal steps As Action(Of frmBackupRestore)) As String
        Dim strMessage As String = Nothing
        Using frm As New frmDBCorruptForm
            frm.Show()
            Handling(AddressOf frm.btnRestore.PerformClick, Sub(f) strMessage = If(RunWizard(f, steps), strMessage))
        End Using
        Return strMessage
    End Function

    <Fact>
    Public Sub FullAndIncrementalBackupsAreRestoredAfterTheDatabaseIsLost()
        Dim strMessage As String = Nothing
        Dim strSet As String = IO.Path.Combine(strRoot, "Backups", "Test Backup")
        Using frm As frmServer = StartConsole(strData, strDb, {"Admin@2026"})
            OpenPage(frm, "BR")
            Handling(AddressOf frm.btnFullbackup.PerformClick,
                     Sub(f) strMessage = If(RunWizard(f, Sub(w)
                                                             w.cmdNext.PerformClick()
                                                             w.txtBackupLocation.Text = IO.Path.Combine(strRoot, "Backups")
                                                             w.txtLocalBackupFileName.Text = "Test Backup"
                                                             w.cmdNext.PerformClick()
                                                         End Sub), strMessage))
            Assert.Equal("Backup completed successfully.", strMessage)
            ' a document added since; Incremental, the full backup's configuration file picked
            IO.File.WriteAllText(IO.Path.Combine(strData, "Docs", "FD001", "b.txt"), "added later")
            Handling(AddressOf frm.brnIncBackup.PerformClick,
                     Sub(f) strMessage = If(RunWizard(f, Sub(w)
                                                             w.cmdNext.PerformClick()
                                                             Choose(w.rbtnFullIncremental, 1)
                                                             w.cmdBrowse.PerformClick()
                                                             w.cmdNext.PerformClick()
                                                         End Sub, IO.Path.Combine(strSet, "DVbackconf.dvf")), strMessage))
        End Using
        Assert.Equal("Backup completed successfully.", strMessage)
        Assert.Single(IO.Directory.GetFiles(strSet, "DVSB.gbk", IO.SearchOption.AllDirectories).Where(Function(s) s.Contains("Full ")))
        Assert.Single(IO.Directory.GetFiles(strSet, "a.txt.zip", IO.SearchOption.AllDirectories).Where(Function(s) s.Contains("Full ")))
        Assert.Single(IO.Directory.GetFiles(strSet, "b.txt.zip", IO.SearchOption.AllDirectories).Where(Function(s) s.Contains("Inc ")))

        LoseDatabase()
        strMessage = Restore(Sub(w)
                                 w.cmbBackupIncrements.SelectedIndex = 1
                                 w.cmdNext.PerformClick()
                             End Sub)
        Assert.Equal("Restore completed successfully.", strMessage)
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM SETTING WHERE SR_NO = 99")))
        Assert.Equal("first version", IO.File.ReadAllText(IO.Path.Combine(strData, "Docs", "FD001", "a.txt")))
        Assert.Equal("added later", IO.File.ReadAllText(IO.Path.Combine(strData, "Docs", "FD001", "b.txt")))
    End Sub

    ' A full backup to the Backups folder as "Test Backup".
    Private Sub FullBackup()
        Using frm As frmServer = StartConsole(strData, strDb, {"Admin@2026"})
            OpenPage(frm, "BR")
            Handling(AddressOf frm.btnFullbackup.PerformClick,
                     Sub(f) RunWizard(f, Sub(w)
                                             w.cmdNext.PerformClick()
                                             w.txtBackupLocation.Text = IO.Path.Combine(strRoot, "Backups")
                                             w.txtLocalBackupFileName.Text = "Test Backup"
                                             w.cmdNext.PerformClick()
                                         End Sub))
        End Using
    End Sub

    ' A document's or the index's archive in the backup damaged since: the restore says it failed.
    <Theory>
    <InlineData("Docs")>
    <InlineData("Idx Data")>
    Public Sub RestoreOfADamagedArchiveFails(ByVal strFolder As String)
        IO.File.WriteAllText(IO.Path.Combine(strData, "Idx Data", "segments"), "index")
        FullBackup()
        Dim strSep As String = IO.Path.DirectorySeparatorChar
        IO.File.WriteAllText(IO.Directory.GetFiles(IO.Path.Combine(strRoot, "Backups"), "*.zip", IO.SearchOption.AllDirectories).Single(Function(s) s.Contains(strSep & strFolder & strSep)), "damaged")
        LoseDatabase()
        Assert.Equal("Restore failed due to errors.", Restore(Sub(w)
                                                                   w.cmbBackupIncrements.SelectedIndex = 0
                                                                   w.cmdNext.PerformClick()
                                                               End Sub))
    End Sub

    ' The backup's configuration file gone after its entry was picked: its space can't be checked,
    ' so the restore doesn't start.
    <Fact>
    Public Sub RestoreDoesNotStartWhenItsSpaceCannotBeChecked()
        FullBackup()
        LoseDatabase()
        Restore(Sub(w)
                    w.cmbBackupIncrements.SelectedIndex = 0
                    IO.File.Delete(IO.Path.Combine(strRoot, "Backups", "Test Backup", "DVbackconf.dvf"))
                    w.cmdNext.PerformClick()
                End Sub)
        Assert.False(IO.File.Exists(strDb))
    End Sub

    ' An incremental backup run again in the same minute goes into the folder of the first one,
    ' whose index zip and database backup are there already: it completes all the same, also when
    ' the set is named as on a network share (its UNC form, which names the same folder here).
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub IncrementalBackupRunAgainIntoItsFolderCompletes(ByVal blnNetwork As Boolean)
        IO.File.WriteAllText(IO.Path.Combine(strData, "Idx Data", "segments"), "index")
        Dim lstMessages As New List(Of String)
        Using frm As frmServer = StartConsole(strData, strDb, {"Admin@2026"})
            OpenPage(frm, "BR")
            Handling(AddressOf frm.btnFullbackup.PerformClick,
                     Sub(f) RunWizard(f, Sub(w)
                                             w.cmdNext.PerformClick()
                                             w.txtBackupLocation.Text = IO.Path.Combine(strRoot, "Backups")
                                             w.txtLocalBackupFileName.Text = "Test Backup"
                                             w.cmdNext.PerformClick()
                                         End Sub))
            ' both runs within one minute, so that both name the same folder
            While Now.Second > 30
                Threading.Thread.Sleep(1000)
            End While
            For i As Integer = 1 To 2
                Handling(AddressOf frm.brnIncBackup.PerformClick,
                         Sub(f)
                             Dim strMessage As String = RunWizard(f, Sub(w)
                                                                         w.cmdNext.PerformClick()
                                                                         Choose(w.rbtnFullIncremental, 1)
                                                                         w.cmdBrowse.PerformClick()
                                                                         If blnNetwork Then w.txtBackupLocation.Text = "\" & w.txtBackupLocation.Text.Replace("/", "\")
                                                                         w.cmdNext.PerformClick()
                                                                     End Sub, IO.Path.Combine(strRoot, "Backups", "Test Backup", "DVbackconf.dvf"))
                             If strMessage IsNot Nothing Then lstMessages.Add(strMessage)
                         End Sub)
            Next
        End Using
        Assert.Equal({"Backup completed successfully.", "Backup completed successfully."}, lstMessages.ToArray())
    End Sub

    <Fact>
    Public Sub BackupToCdIsRestoredFromTheDisc()
        Dim strDisc As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "DiscBurner")
        IO.Directory.CreateDirectory(strDisc)
        Try
            Using frm As frmServer = StartConsole(strData, strDb, {"Admin@2026"})
                OpenPage(frm, "BR")
                ' a full backup to the local folder too, for the local restore after the disc's
                Handling(AddressOf frm.btnFullbackup.PerformClick,
                         Sub(f) RunWizard(f, Sub(w)
                                                 w.cmdNext.PerformClick()
                                                 w.txtBackupLocation.Text = IO.Path.Combine(strRoot, "Backups")
                                                 w.txtLocalBackupFileName.Text = "Test Backup"
                                                 w.cmdNext.PerformClick()
                                             End Sub))
                Handling(AddressOf frm.btnFullbackup.PerformClick,
                         Sub(f) RunWizard(f, Sub(w)
                                                 w.cmdNext.PerformClick()
                                                 Choose(w.rbtnBackupType, 1)
                                                 w.cmdNext.PerformClick()
                                             End Sub))
            End Using
            ' (the stand-in's burn is done at once, so its end may come before the wizard's "Burning ..." line)
            For Each strFile As String In {"DVbackconf.dvf", "DVSB.gbk", "a.txt.zip"}
                Assert.Single(IO.Directory.GetFiles(IO.Path.Combine(strDisc, "session1"), strFile, IO.SearchOption.AllDirectories))
            Next

            LoseDatabase()
            Dim strMessage As String = Restore(Sub(w)
                                                   Choose(w.rbtnRestoreType, 1)
                                                   ' the drive picked from its list, then the backup folder found on the disc
                                                   w.cmbRestoreDevice.ShowPopup()
                                                   w.cmbRestoreDevice.SelectedIndex = 0
                                                   w.cmbRestoreDevice.ClosePopup()
                                                   w.cmbBackupFolder.SelectedIndex = 0
                                                   w.cmdNext.PerformClick()
                                               End Sub)
            Assert.Equal("Restore completed successfully.", strMessage)
            Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM SETTING WHERE SR_NO = 99")))
            Assert.Equal("first version", IO.File.ReadAllText(IO.Path.Combine(strData, "Docs", "FD001", "a.txt")))
            ' the disc held the empty index folder too: the restore came back whole, so a local restore follows
            Assert.Equal({"Docs", "Idx Data", "Tab"}, IO.Directory.GetDirectories(strData).Select(AddressOf IO.Path.GetFileName).OrderBy(Function(s) s))

            LoseDatabase()
            strMessage = Restore(Sub(w)
                                     w.cmbBackupIncrements.SelectedIndex = 0
                                     w.cmdNext.PerformClick()
                                 End Sub)
            Assert.Equal("Restore completed successfully.", strMessage)
            Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM SETTING WHERE SR_NO = 99")))
            Assert.Equal("first version", IO.File.ReadAllText(IO.Path.Combine(strData, "Docs", "FD001", "a.txt")))
        Finally
            IO.Directory.Delete(strDisc, True)
        End Try
    End Sub

    <Fact>
    Public Sub AutomaticFullBackupIsScheduled()
        Using frm As frmServer = StartConsole(strData, strDb, {"Admin@2026"})
            OpenPage(frm, "BR")
            ' Set Automatic Backup, Next; the location browsed for; Schedule (the task's account, then its schedule), Finish
            Handling(AddressOf frm.btnFullbackup.PerformClick,
                     Sub(f) RunWizard(f, Sub(w)
                                             Choose(w.rbtnBackup, 1)
                                             w.cmdNext.PerformClick()
                                             w.cmdBackupLocationSchFull.PerformClick()
                                             w.cmdScheduleFullBackup.PerformClick()
                                         End Sub))
            Dim task As TaskScheduler.Task = New TaskScheduler.ScheduledTasks().OpenTask("ZenriMex Full Backup")
            Assert.Equal("\F", task.Parameters)
            Assert.Equal(task.Triggers(0).ToString, frm.lblMainBackup.Text)
        End Using
        Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.Personal),
                     Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("schBackupLocation"))
    End Sub
End Class
