' Backs up and restores a repository made of a documents folder tree, an "Idx Data" index folder
' and a "Tab" Firebird database folder. Progress is reported by setting strLabelMessage and
' calling Me.Invoke, which runs the form's delegates on the form's thread. A backup writes a full
' or incremental subfolder under the chosen location and records it in the DVbackconf.dvf text
' file, which the restore screen later reads to list the entries. A restore first moves the live
' folders aside as a safe point. It then extracts the documents of the selected entry and of each
' entry listed before it, followed by the index archives and database backup of the selected entry
' only. On failure, the backup removes what it wrote and puts back the previous config file, and
' the restore moves the safe-point folders back.
Imports System.ServiceProcess
Imports System.Threading
Imports System.IO
Imports System.Configuration
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System.Security.Principal
Imports System.Management
Imports DevelopDotNet.Compression
Imports System.Data.SqlClient
Imports FirebirdSql.Data.FirebirdClient
Imports FirebirdSql.Data.Services
Imports DevExpress.XtraEditors
Imports System.Net.Sockets.Socket
Partial Public Class frmBackupRestore
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Private Variables"

#End Region

#Region "Functions"
    ''' <summary>
    ''' Returns the total byte size of the files under FolderPath, recursing into subfolders. The
    ''' running total and the top-level path live in Static variables that all nested calls share.
    ''' The first call, made when _lastFolderPath is empty, resets the total and remembers its own
    ''' path. Nested calls only add to the total and return the default 0. Only the call whose path
    ''' matches the remembered one returns the sum, and it clears the path so the next top-level
    ''' call starts again.
    ''' </summary>
    Private Function GetFolderSize(ByVal FolderPath) As Long

        Static _lastFolderPath As String
        Static _folderSizeTotal As Long
        Dim i As Int16

        Try

            If _lastFolderPath = "" Then
                _folderSizeTotal = 0
                _lastFolderPath = FolderPath
            End If
            Dim CInfo As IO.DirectoryInfo
            Dim subDirs() As IO.DirectoryInfo
            Dim f() As IO.FileInfo

            ' THE DIRECTORY OBJECT
            CInfo = New IO.DirectoryInfo(FolderPath)

            ' GET ALL SUBFOLDERS IN THE CURRENT DIRECTORY
            subDirs = CInfo.GetDirectories

            ' GET ALL FILES IN THE CURRENT DIRECTORY
            f = CInfo.GetFiles
            'GET THE TOTAL SIZE
            For i = 0 To f.Length - 1
                _folderSizeTotal = _folderSizeTotal + f(i).Length
            Next

            ' LOOP THROUGH SUBFOLDERS AND RUN THIS OBJECT
            For i = 0 To subDirs.Length - 1
                ' The nested call's return value is dropped; its files are counted through the
                ' shared _folderSizeTotal.
                GetFolderSize(subDirs(i).FullName)
            Next
            ' Example: for a folder holding 100 bytes and a subfolder holding 50, the nested call
            ' adds 50 and returns 0, and this outer call returns 150.
            If FolderPath = _lastFolderPath Then
                _lastFolderPath = ""
                Return _folderSizeTotal
            End If

        Catch ex As Exception

            ' The error is logged and, when Show_Error is set, shown; the failing call then
            ' returns the default 0.
            WriteLog(ex.ToString)

            If Show_Error = True Then

                MessageBox.Show(ex.ToString)

            End If
        End Try
    End Function
    ''' <summary>
    ''' Lets the user pick a *.dvf config file and fills the restore screen from it. Cancelling
    ''' leaves FileName empty, so the method returns before the form is changed.
    ''' </summary>
    Private Sub cmdRestorePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRestorePath.Click
        Dim ofdSelectDir As New FolderBrowserDialog

        Dim ofd As New OpenFileDialog
        Try
            ofd.Filter = "DV backup config file  (*.dvf) |*.dvf"
            ofd.Title = "Select docsvault backup configuration file"
            ofd.Multiselect = False
            ofd.CheckFileExists = True
            ofd.CheckPathExists = True
            ofd.ShowDialog(Me)

            If ofd.FileName.Length = 0 Then
                Return
            End If

            Dim i As Int16
            For i = 0 To rmDrives.Count - 1
                If ofd.FileName.StartsWith(rmDrives.Item(i)) Then
                    ' A restore config on a drive listed in rmDrives is refused. The check
                    ' compares the start of the path with the drive, such as "E:\".
                    XtraMessageBox.Show(Me, Message("BR1") & vbCrLf & Message("BR9"), strDVTitle)
                    Exit Sub
                End If
            Next

            ' The folder holding the config file is the backup set folder; LocalRestore joins each
            ' entry name to it.
            txtRestorePath.Text = Path.GetDirectoryName(ofd.FileName)
            cmbBackupIncrements.Properties.Items.Clear()
            Dim sr As StreamReader = System.IO.File.OpenText(ofd.FileName)
            ' The first line of the config is the backup name, as Writeconfig writes it.
            lblLocFileName.Text = "     File Name: " & sr.ReadLine()
            Dim myLine As String = sr.ReadLine()
            ' Writeconfig writes dates as "MM/dd/yyyy hh:mm tt", so the AM/PM marker contains an M
            ' and such a line is shown as it stands. A line without an M is read by fixed
            ' positions: month at 0-1, day at 3-4, year at 6-9, hour at 11-12 and minute at 14-15,
            ' as in "MM/dd/yyyy HH:mm".
            If InStr(myLine, "M", CompareMethod.Text) = 0 Then
                Dim myDate As Date = New Date(myLine.Substring((6), (4)), (myLine.Substring((0), (2))), (myLine.Substring((3), (2))), (myLine.Substring((11), (2))), (myLine.Substring((14), (2))), (0))
                Dim mydateformat As Date = myDate
                ' The parsed date is formatted by the current culture, and the last three
                ' characters of that text are then cut off.
                myLine = mydateformat.ToString()
                myLine = myLine.Substring(0, myLine.Length - 3)
            End If
            lblLocDateTime.Text = " Backup Date: " & myLine
            ' Read the backup increments until the end of the file is reached.
            Do
                ' Trace for a config written by a full backup and one incremental backup: name,
                ' date, version, full folder, size, incremental folder, size. After the first two
                ' reads, the loop takes the version and continues without skipping a line. It then
                ' adds each folder name and discards the size line that follows it.
                Dim Line As String = sr.ReadLine()
                If Not Line Is Nothing Then
                    ' A line of exactly three characters is taken as the database version; any
                    ' other line is taken as a backup folder name.
                    If Line.Length = 3 Then
                        blnVerConfig = True
                        strRestoreDBVer = Line
                        Continue Do
                    Else
                        cmbBackupIncrements.Properties.Items.Add(Line)
                    End If
                End If
                ' Discards the size line after each folder name; at the end of the file this read
                ' also returns Nothing.
                sr.ReadLine()
                If Line Is Nothing Then Exit Do
            Loop
            sr.Close()

        Catch ex As Exception

            WriteLog(ex.ToString)

            If Show_Error = True Then

                MessageBox.Show(ex.ToString)

            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs a full or incremental backup. A full backup creates the backup set folder and names a
    ''' "Full dd-MMM-yyyy HH.mm" subfolder. An incremental backup keeps a copy of the existing
    ''' config as DVbackconf1.dvf, names an "Inc" subfolder, and takes the previous entry's time
    ''' from the config. The database, index and document folders are then backed up where they
    ''' exist, and Writeconfig records the new entry.
    ''' </summary>
    Private Sub LocalBackup()

        Dim line, previousline As String
        Dim sr As StreamReader
        Try
            ' UpdateStatusLabel shows the text held in strLabelMessage, so the text is set before
            ' each Invoke.
            strLabelMessage = "Backing up data. This may take longer time depending on the size of documents repository."
            Me.Invoke(UpdateStatusLabel)
            If rbtnFullIncremental.SelectedIndex = 0 Then
                Directory.CreateDirectory(txtBackupLocation.Text & "\" & strBackupFileName)
                strBackupSubDirectory = txtBackupLocation.Text & "\" & strBackupFileName & "\" & ("Full" & " " & Format(Now, "dd-MMM-yyyy HH.mm")).Trim

            Else

                ' This copy is the rollback point: the Catch moves it back over DVbackconf.dvf if
                ' the backup fails, and the Finally deletes it. File.Copy without overwrite throws
                ' if a DVbackconf1.dvf is still present.
                System.IO.File.Copy(txtBackupLocation.Text & "\" & strBackupFileName & "\DVbackconf.dvf", txtBackupLocation.Text & "\" & strBackupFileName & "\DVbackconf1.dvf")
                strBackupSubDirectory = txtBackupLocation.Text & "\" & strBackupFileName & "\" & ("Inc" & " " & Format(Now, "dd-MMM-yyyy HH.mm")).Trim

                previousline = ""

                sr = System.IO.File.OpenText(txtBackupLocation.Text & "\" & strBackupFileName & "\DVbackconf.dvf")

                ' When the loop ends, line holds the last folder name in the config. Each pass
                ' keeps the previous read, and each non-version line is followed by a skipped
                ' line. Example: name, date (skipped), version, "Full ...", size (skipped), end of
                ' file, so line is "Full ...".
                Do
                    line = previousline
                    previousline = sr.ReadLine()

                    If previousline Is Nothing Then Exit Do
                    If previousline.Length = 3 Then
                        blnVerConfig = True
                    Else
                        sr.ReadLine()
                    End If
                Loop Until previousline = Nothing
                sr.Close()

                ' Example: "Full dd-MMM-yyyy HH.mm" becomes "dd-MMM-yyyy HH:mm": the text after
                ' the first space is kept and its dots are turned back into colons, giving the
                ' previous backup's time.
                line = line.Substring(line.IndexOf(" ") + 1)
                dtLastBackupRun = Replace(line, ".", ":")

            End If

            ''''check whether the tab directory exists or not
            If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Tab") Then

                ' Tab and Idx Data are looked for in the parent folder of strDocsLocation, while
                ' the documents are taken from strDocsLocation itself.
                BackUpDB()

            End If


            ''''check whether the idx directory exists or not

            If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Idx Data") Then

                BackUpIndex()

            End If

            ''' back up docs

            If System.IO.Directory.Exists(strDocsLocation) Then

                BackUpDocs(strDocsLocation)

            End If
            ''' end of back up docs

            Writeconfig()

            strLabelMessage = "Backup completed successfully."
            Me.Invoke(UpdateStatusLabel)


        Catch ex As Exception

            WriteLog(ex.ToString)

            ' Err.Description holds the message of the exception caught here; a path-too-long
            ' error gets its own warning.
            If Err.Description.StartsWith("The specified path, file name, or both are too long.") = True Then
                XtraMessageBox.Show(Message("GN14"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.Invoke(UpdateStatusLabel)
            End If

            ' A thread abort, or a Firebird error with exactly this message, is reported as a user
            ' abort; anything else is reported as a failure.
            If TypeOf ex Is System.Threading.ThreadAbortException Or ex.Message = "Exception of type FirebirdSql.Data.Common.IscException was thrown." Then
                XtraMessageBox.Show(Message("BR12"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                strLabelMessage = "Backup aborted by user."
                Me.Invoke(UpdateStatusLabel)
            Else
                strLabelMessage = "Backup failed due to errors."
                Me.Invoke(UpdateStatusLabel)
            End If

            ' Cleanup after a failed full backup removes the whole backup set folder.
            If rbtnFullIncremental.SelectedIndex = 0 Then
                If System.IO.Directory.Exists(txtBackupLocation.Text & "\" & strBackupFileName) Then
                    DeleteFolder(txtBackupLocation.Text & "\" & strBackupFileName)
                End If

            Else

                ' Cleanup after a failed incremental backup removes only the new subfolder and
                ' swaps the saved copy back in as DVbackconf.dvf. Read-only attributes are cleared
                ' first, because the config is kept read-only, and set again afterwards.
                If System.IO.Directory.Exists(strBackupSubDirectory) Then DeleteFolder(strBackupSubDirectory)

                Try
                    System.IO.File.SetAttributes(txtBackupLocation.Text & "\" & strBackupFileName & "\DVbackconf.dvf", FileAttributes.Normal)
                    System.IO.File.SetAttributes(txtBackupLocation.Text & "\" & strBackupFileName & "\DVbackconf1.dvf", FileAttributes.Normal)
                Catch ex1 As Exception
                End Try
                System.IO.File.Delete(txtBackupLocation.Text & "\" & strBackupFileName & "\DVbackconf.dvf")

                System.IO.File.Move(txtBackupLocation.Text & "\" & strBackupFileName & "\DVbackconf1.dvf", txtBackupLocation.Text & "\" & strBackupFileName & "\DVbackconf.dvf")

                Try
                    System.IO.File.SetAttributes(txtBackupLocation.Text & "\" & strBackupFileName & "\DVbackconf.dvf", FileAttributes.ReadOnly)
                Catch ex2 As Exception

                End Try

            End If

            If Show_Error = True Then

                MessageBox.Show(ex.ToString)

            End If

        Finally

            ' Both delegates are invoked on every outcome, success included.
            Me.Invoke(OnBackupFailed)
            Me.Invoke(OnBackupFinished)

            ' The rollback copy is deleted whenever it is still there; after a rollback it has
            ' already been moved back into place.
            If System.IO.File.Exists(txtBackupLocation.Text & "\" & strBackupFileName & "\DVbackconf1.dvf") Then
                Try
                    System.IO.File.SetAttributes(txtBackupLocation.Text & "\" & strBackupFileName & "\DVbackconf1.dvf", FileAttributes.Normal)
                Catch ex3 As Exception
                End Try
                System.IO.File.Delete(txtBackupLocation.Text & "\" & strBackupFileName & "\DVbackconf1.dvf")

            End If


        End Try

    End Sub
    ''' <summary>
    ''' Records the current backup in DVbackconf.dvf. When no config exists beside
    ''' strBackupSubDirectory, a new one is created. For backup type 0 it holds the name, date,
    ''' database version, subfolder name and size. Otherwise it is written in the subfolder itself
    ''' with the name, split count, date, size and version. When a config already exists, only the
    ''' subfolder name and size are appended.
    ''' </summary>
    Private Sub Writeconfig()

        Try
            Dim sw As StreamWriter
            ' The config sits in the backup set folder, which is the parent of the subfolder.
            If System.IO.File.Exists(Path.GetDirectoryName(strBackupSubDirectory) & "\DVbackconf.dvf") = False Then
                If rbtnBackupType.SelectedIndex = 0 Then
                    sw = System.IO.File.CreateText(Path.GetDirectoryName(strBackupSubDirectory) & "\DVbackconf.dvf")

                    sw.WriteLine(strBackupFileName)
                    sw.WriteLine(Format(dtBackupDate, "MM/dd/yyyy hh:mm tt"))
                    sw.WriteLine(strDBVersion)
                    ' Only the last path segment is written, such as "Full dd-MMM-yyyy HH.mm",
                    ' because readers join it back to the set folder.
                    sw.WriteLine(strBackupSubDirectory.Substring(strBackupSubDirectory.LastIndexOf("\") + 1))
                    sw.WriteLine(backupsize())
                    sw.Close()

                    Try
                        System.IO.File.SetAttributes(Path.GetDirectoryName(strBackupSubDirectory) & "\DVbackconf.dvf", FileAttributes.ReadOnly)
                    Catch ex2 As Exception

                    End Try
                Else

                    ' This drops the number the last split folder took (splits - 1). With splits 12,
                    ' the last two characters ("11") are removed before the config path is built.
                    If splits > 1 Then strBackupSubDirectory = strBackupSubDirectory.Substring(0, strBackupSubDirectory.Length - (splits - 1).ToString.Length)
                    sw = System.IO.File.CreateText(strBackupSubDirectory & "\DVbackconf.dvf")
                    sw.WriteLine(strBackupFileName)
                    sw.WriteLine(splits)
                    sw.WriteLine(Format(dtBackupDate, "MM/dd/yyyy hh:mm tt"))
                    sw.WriteLine(backupsize())
                    sw.WriteLine(strDBVersion)
                    sw.Close()
                    Try
                        System.IO.File.SetAttributes(strBackupSubDirectory & "\DVbackconf.dvf", FileAttributes.ReadOnly)
                    Catch ex2 As Exception

                    End Try

                End If

            Else
                ' Clears the read-only attribute so AppendText can open the file; errors from
                ' attribute changes are ignored.
                Try
                    System.IO.File.SetAttributes(Path.GetDirectoryName(strBackupSubDirectory) & "\DVbackconf.dvf", FileAttributes.Normal)
                Catch ex2 As Exception

                End Try
                sw = System.IO.File.AppendText(Path.GetDirectoryName(strBackupSubDirectory) & "\DVbackconf.dvf")
                sw.WriteLine(strBackupSubDirectory.Substring(strBackupSubDirectory.LastIndexOf("\") + 1))
                sw.WriteLine(backupsize())
                sw.Close()

                Try

                    System.IO.File.SetAttributes(Path.GetDirectoryName(strBackupSubDirectory) & "\DVbackconf.dvf", FileAttributes.ReadOnly)
                Catch ex2 As Exception

                End Try
            End If

        Catch ex As Exception

            WriteLog(ex.ToString)
            ' The exception is rethrown so the Catch in LocalBackup runs its cleanup.
            Throw ex

        End Try


    End Sub

    ''' <summary>
    ''' Restores the entry chosen in cmbBackupIncrements, moving the live folders aside first when
    ''' safe points are on. Documents are extracted from the chosen entry down to index 0, the first
    ''' entry in the config. For example, with index 2 selected, entries 2, 1 and 0 are applied in
    ''' that order. The index and database come only from the chosen entry.
    ''' </summary>
    Private Sub LocalRestore()

        Dim i As Int16
        Dim blnSuccess As Boolean
        Try
            strLabelMessage = "Restoring data. This may take longer time depending on the size of documents repository."
            Me.Invoke(UpdateStatusLabel)
            If blnCreateSafePoint = True Then CreateSafePoint()

            For i = cmbBackupIncrements.SelectedIndex To 0 Step -1

                ' strRestoreSubDirectory must be set before RestoreDocs runs, because RestoreDocs
                ' strips its length from each path to get the relative target folder.
                strRestoreSubDirectory = txtRestorePath.Text & "\" & cmbBackupIncrements.Properties.Items(i)

                RestoreDocs(strRestoreSubDirectory & "\Docs")

            Next
            ' Set back to the chosen entry, since the loop left it on entry 0; RestoreIndex and
            ' RestoreDB read from it.
            strRestoreSubDirectory = txtRestorePath.Text & "\" & cmbBackupIncrements.Properties.Items(cmbBackupIncrements.SelectedIndex)
            RestoreIndex()
            RestoreDB()

        Catch ex As Exception

            WriteLog(ex.ToString)

            ' Aborts are classified as in LocalBackup; an IOException gets its own message.
            If TypeOf ex Is System.Threading.ThreadAbortException Or ex.Message = "Exception of type FirebirdSql.Data.Common.IscException was thrown." Then
                XtraMessageBox.Show(Message("BR15"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                strLabelMessage = "Restore aborted by user."
                Me.Invoke(UpdateStatusLabel)
            ElseIf TypeOf ex Is System.IO.IOException Then
                XtraMessageBox.Show(Message("BR16"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                strLabelMessage = "Restore failed due to errors."
                Me.Invoke(UpdateStatusLabel)
            Else
                strLabelMessage = "Restore failed due to errors."
                Me.Invoke(UpdateStatusLabel)
            End If

            ' On failure, the safe-point folders replace whatever the restore had written.
            If blnCreateSafePoint = True Then
                RestoreSafePoint()
            End If
            Me.Invoke(OnBackupFailed)
            Me.Invoke(OnBackupFinished)
            ' blnSuccess is set only in this Catch, so the Finally block below runs its completion
            ' report only when no exception reached here.
            blnSuccess = True

        Finally

            If blnSuccess = False Then

                If blnCreateSafePoint = True Then
                    DeleteSafePoint()
                End If
                strLabelMessage = "Restore completed successfully."
                Me.Invoke(UpdateStatusLabel)
                Me.Invoke(OnBackupFailed)
                Me.Invoke(OnBackupFinished)

            End If

            ' Runs after every restore attempt, whichever branch was taken.
            RestoreOptimization_StartService()
        End Try

    End Sub
    ''' <summary>
    ''' Moves the Docs, Idx Data and Tab folders in the parent of strDocsLocation to the same names
    ''' with "1" appended. RestoreSafePoint moves them back, and LocalRestore calls DeleteSafePoint
    ''' when no exception reached its Catch.
    ''' </summary>
    Private Sub CreateSafePoint()
        Try

            If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Docs") Then
                Rename(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Docs", System.IO.Path.GetDirectoryName(strDocsLocation) & "\Docs1")
            End If
            If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Idx Data") Then
                Rename(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Idx Data", System.IO.Path.GetDirectoryName(strDocsLocation) & "\Idx Data1")
            End If
            If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Tab") Then
                System.IO.Directory.Move(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Tab", System.IO.Path.GetDirectoryName(strDocsLocation) & "\Tab1")
            End If

        Catch ex As Exception

            WriteLog(ex.ToString)
            ' A failure here stops the restore before any data is extracted.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Extracts each file in dirName as a zip archive into the matching folder under the parent of
    ''' strDocsLocation, then recurses into the subfolders. The target is dirName without the
    ''' strRestoreSubDirectory prefix. For example, with "R:\Set\Inc A" as the prefix and dirName
    ''' "R:\Set\Inc A\Docs\Sub", the relative part "\Docs\Sub" is placed under that parent.
    ''' </summary>
    Private Sub RestoreDocs(ByVal dirName As String)

        Try
            Dim dir As DirectoryInfo = New DirectoryInfo(dirName)
            ' The folder is created before any extraction, so folders that hold no archives are
            ' restored as well.
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(strDocsLocation) & "\" & dirName.Remove(0, strRestoreSubDirectory.Length))

            Dim dirsInDir As DirectoryInfo() = dir.GetDirectories()

            Dim filesInDir As FileInfo() = dir.GetFiles()
            Dim j As Int16
            For j = 0 To filesInDir.Length - 1
                Dim zaDocs As ZipArchive
                Try

                    zaDocs = New ZipArchive(filesInDir(j).FullName, FileMode.Open, FileAccess.Read)
                    zaDocs.ExtractTo(Path.GetDirectoryName(strDocsLocation) & "\" & dirName.Remove(0, strRestoreSubDirectory.Length))
                    zaDocs.Close()

                Catch ex As Exception

                    ' An archive that cannot be read stops the restore, as a thread abort does:
                    ' the Catch below logs it, and the restore reports its failure.
                    Throw ex

                End Try
            Next

            For j = 0 To dirsInDir.Length - 1
                RestoreDocs(dirsInDir(j).FullName)
            Next
        Catch ex As Exception

            WriteLog(ex.ToString)
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Extracts the archives directly inside the entry's Idx Data folder into the live Idx Data
    ''' folder; subfolders are not visited.
    ''' </summary>
    Private Sub RestoreIndex()
        Try

            Dim dir As DirectoryInfo = New DirectoryInfo(strRestoreSubDirectory & "\Idx Data")
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Idx Data")

            Dim filesInDir As FileInfo() = dir.GetFiles()

            Dim j As Int16

            For j = 0 To filesInDir.Length - 1

                Dim zaDocs As ZipArchive
                Try
                    zaDocs = New ZipArchive(filesInDir(j).FullName, FileMode.Open, FileAccess.Read)
                    zaDocs.ExtractTo(Path.GetDirectoryName(strDocsLocation) & "\Idx Data")
                    zaDocs.Close()

                Catch ex As Exception

                    ' As for the documents, an archive that cannot be read stops the restore.
                    Throw ex

                End Try
            Next
        Catch ex As Exception

            WriteLog(ex.ToString)
            Throw ex

        End Try

    End Sub
    ''' <summary>
    ''' Restores the Firebird database from the entry's DVSB.gbk through the Firebird services API
    ''' into a newly created Tab folder. The Replace and Create options overwrite an existing
    ''' database or create a missing one.
    ''' </summary>
    Private Sub RestoreDB()

        Try

            Dim pcName As Object
            Dim drive As String

            System.IO.Directory.CreateDirectory(Path.GetDirectoryName(strDocsLocation) & "\Tab")
            Dim fbr = New FbRestore()

            fbr.Options =
            FbRestoreFlags.Replace Or
            FbRestoreFlags.Create

            ' The page size is the backup's: some of the database's UTF-8 keys (a 500-character
            ' site address) are too long for the indexes of 8 KB pages.

            If strRestoreSubDirectory.StartsWith("\\") = False Then

                ' Takes the drive letter and colon, such as "D:", and queries it through
                ' LogicalDisk; pcName is late-bound, so DriveType is read by name.
                drive = strRestoreSubDirectory.Substring(0, 2)

                pcName = New LogicalDisk(drive)

                pcName.Get()

            End If

            ' For a UNC path, or a drive whose DriveType is 4, the backup file is first copied to
            ' the temp folder and restored from that copy; otherwise it is restored in place.
            ' OrElse keeps pcName from being read for UNC paths, where it is never set.
            If strRestoreSubDirectory.StartsWith("\\") = True OrElse CDbl(pcName("DriveType").ToString()) = 4 Then

                File.Copy(strRestoreSubDirectory & "\DVSB.gbk", Path.GetTempPath() & "\DVSB.gbk", True)
                ' The backup file is passed together with its size as returned by FileLen.
                fbr.BackupFiles.Add(New FbBackupFile(LocalPath(Path.GetTempPath() & "\DVSB.gbk"), FileLen(Path.GetTempPath() & "\DVSB.gbk")))
            Else
                fbr.BackupFiles.Add(New FbBackupFile(LocalPath(strRestoreSubDirectory & "\DVSB.gbk"), FileLen(strRestoreSubDirectory & "\DVSB.gbk")))
            End If

            fbr.Verbose = True
            fbr.ConnectionString = connectionString
            fbr.Execute()
            Try
                Application.DoEvents()
                ' Deletes the temp copy, after DoEvents lets pending window messages run. After an
                ' in-place restore there is no copy, and any error here is ignored.
                File.Delete(Path.GetTempPath() & "\DVSB.gbk")

            Catch ex As Exception
            End Try

        Catch ex As Exception

            WriteLog(ex.ToString)
            ' RestoreOptimization_StopService runs before the error is passed up to LocalRestore.
            RestoreOptimization_StopService()
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Undoes CreateSafePoint. A restored folder is deleted only when its "1" counterpart exists,
    ''' so no folder is removed without a copy to replace it. Each "1" folder is then moved back to
    ''' its original name.
    ''' </summary>
    Public Sub RestoreSafePoint()

        Try

            If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Docs") And System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Docs1") Then
                DeleteFolder(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Docs")
            End If

            If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Idx Data") And System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Idx Data1") Then
                DeleteFolder(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Idx Data")
            End If

            If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Tab") And System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Tab1") Then
                DeleteFolder(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Tab")
            End If
            If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Docs1") Then
                Rename(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Docs1", System.IO.Path.GetDirectoryName(strDocsLocation) & "\Docs")
            End If
            If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Idx Data1") Then
                Rename(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Idx Data1", System.IO.Path.GetDirectoryName(strDocsLocation) & "\Idx Data")
            End If
            If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Tab1") Then
                System.IO.Directory.Move(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Tab1", System.IO.Path.GetDirectoryName(strDocsLocation) & "\Tab")
            End If

        Catch ex As Exception

            WriteLog(ex.ToString)
            ' Errors are logged and shown on lblMessage instead of being passed up.
            If TypeOf ex Is Threading.ThreadAbortException Then
                XtraMessageBox.Show(Me, Message("BR12"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                lblMessage.Text = "Restore aborted by user."
            Else
                lblMessage.Text = "Restore failed due to errors."
            End If

        End Try

    End Sub


#End Region

End Class
