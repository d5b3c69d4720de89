Imports System.ServiceProcess
Imports System.IO
Imports Microsoft.Win32

Public Class frmDBCorruptForm

    Private Sub frmDBCorruptForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitle

            lblMsg.Text = "The server manager could not connect to the database. This usually happens if there is a database file corruption due to factors like power failure or abrupt termination of the database file while it is still being written to." + vbCrLf + vbCrLf + vbCrLf + _
            "Click on 'Restore from backup' button to restore your data from an earlier backup."
        Catch excep As Exception
            WriteLog(excep.ToString)
            If Show_Error Then MsgBox(excep.ToString)
        End Try
    End Sub

    Private Sub btnRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestore.Click
        Try
            Me.Visible = False
            Dim objRestore As New frmBackupRestore(False)
            objRestore.ShowDialog()
            objRestore.Dispose()
            Me.Close()
        Catch exp As Exception
            WriteLog(exp.ToString)
            If Show_Error Then MessageBox.Show(exp.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnRepair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRepair.Click

        Dim dbFilePath As String
        Dim oWaitForm As DevExpress.Utils.WaitDialogForm
        Try

            dbFilePath = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", False).GetValue("DocsLocation")
            dbFilePath = dbFilePath & "Tab\"
            oWaitForm = New DevExpress.Utils.WaitDialogForm("", "Please wait..", New Size(150, 60))

            WaitCursor()
            'stopping the DV Service
            Stop_Service(False)

            ' The repair runs through the local Firebird server's services API, as SYSDBA; the
            ' server must answer before anything is changed.
            Dim fbServices As New FirebirdSql.Data.FirebirdClient.FbConnectionStringBuilder With {
                .DataSource = "localhost", .Database = LocalPath(dbFilePath & "DVSB.fdb"), .UserID = "SYSDBA", .Password = dbPwd}
            Dim serverInfo As New FirebirdSql.Data.Services.FbServerProperties(fbServices.ToString)
            serverInfo.GetServerVersion()

            ' The copy is taken before the repair rewrites DVSB.fdb in place, and any earlier
            ' DVSB_Backup.fdb is overwritten.
            File.Copy(dbFilePath & "DVSB.fdb", dbFilePath & "DVSB_Backup.fdb", True)

            'Repair the Database

            'Sweep the database
            ' Each step waits for the one before: sweep, mend, back up to DVSB.gbk, then replace
            ' DVSB.fdb from that file. Backup and restore only wait for the server's task when they
            ' read its output (Verbose); without it the restore could read a half-written DVSB.gbk
            ' and the database be opened while the restore still holds it shut down.
            Dim validation As New FirebirdSql.Data.Services.FbValidation With {.ConnectionString = fbServices.ToString,
                .Options = FirebirdSql.Data.Services.FbValidationFlags.SweepDatabase}
            validation.Execute()
            'Validate the database for errors
            validation.Options = FirebirdSql.Data.Services.FbValidationFlags.MendDatabase Or FirebirdSql.Data.Services.FbValidationFlags.Full Or FirebirdSql.Data.Services.FbValidationFlags.IgnoreChecksum
            validation.Execute()
            'Backup and Restore the Database
            Dim backup As New FirebirdSql.Data.Services.FbBackup With {.ConnectionString = fbServices.ToString,
                .Verbose = True, .Options = FirebirdSql.Data.Services.FbBackupFlags.IgnoreChecksums Or FirebirdSql.Data.Services.FbBackupFlags.NoGarbageCollect Or FirebirdSql.Data.Services.FbBackupFlags.IgnoreLimbo}
            backup.BackupFiles.Add(New FirebirdSql.Data.Services.FbBackupFile(LocalPath(dbFilePath & "DVSB.gbk")))
            backup.Execute()
            Dim restore As New FirebirdSql.Data.Services.FbRestore With {.ConnectionString = fbServices.ToString,
                .Verbose = True, .Options = FirebirdSql.Data.Services.FbRestoreFlags.Replace}
            restore.BackupFiles.Add(New FirebirdSql.Data.Services.FbBackupFile(LocalPath(dbFilePath & "DVSB.gbk")))
            restore.Execute()
            'checking if the database is open
            objDB = New DBOperation.clsDBOperation(connectionString)
            oWaitForm.Close()
            DefaultCursorSB()
            If (objDB.blnConOpen = False) Then
                Dim strMessage As String = objDB.firebirdException.Message
                ' Twenty-seven is the length of the literal. Only this error shows GN13; other
                ' connection failures close the dialog with no message.
                If strMessage.Substring(0, 27) = "I/O error for file ReadFile" Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("GN13"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                objDB.closeConnection()
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("GN12"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch excep As Exception
            WriteLog(excep.ToString)
            If Show_Error Then MsgBox(excep.ToString)
            oWaitForm.Close()
            DefaultCursorSB()
            DevExpress.XtraEditors.XtraMessageBox.Show(Message("GN13"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' The intermediate .gbk is removed whether the repair succeeded or failed.
            ' DVSB_Backup.fdb is kept.
            If (File.Exists(dbFilePath & "DVSB.gbk") = True) Then
                File.Delete(dbFilePath & "DVSB.gbk")
            End If

            ' The service is started only if it is Stopped, and the click returns only once it is
            ' Running.
            Try
                docsGuard.Refresh()
                If (docsGuard.Status = ServiceControllerStatus.Stopped) Then
                    docsGuard.Start()

                    While (docsGuard.Status <> ServiceControllerStatus.Running)
                        System.Threading.Thread.Sleep(100)
                        docsGuard.Refresh()
                    End While
                End If
            Catch ex As Exception
                ' A file server that can't be reached is logged; the repair itself is done.
                WriteLog(ex.ToString)
            End Try

        End Try
        Me.Close()

    End Sub

    'Wraps a command line argument in quotes so that it is passed as a single argument
    Private Shared Function QuoteArg(ByVal value As String) As String
        If value Is Nothing Then value = ""
        ' A run of backslashes before a quote is doubled and the quote escaped, so the Windows
        ' argument parser reads it literally: a\"b becomes a\\\"b.
        Dim escaped As String = System.Text.RegularExpressions.Regex.Replace(value, "(\\*)""", "$1$1\""")
        ' Trailing backslashes are doubled so they do not escape the closing quote added below:
        ' C:\db\ becomes "C:\db\\".
        escaped = System.Text.RegularExpressions.Regex.Replace(escaped, "(\\+)$", "$1$1")
        Return """" & escaped & """"
    End Function

End Class
