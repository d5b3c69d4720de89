' Checks the selected burner and its disc, builds the burn-speed list, validates the backup inputs
' and checks free space, then writes backups of the documents, the search index and the Firebird
' database into strBackupSubDirectory. BackUpDocs, BackUpIndex and BackUpDB share the fields
' strBackupSubDirectory, filesize, splits and splitSize, so their caller must set these before
' calling them. BackUpDocs also renames the target folder when the running filesize passes
' splitSize. The docs, "Idx Data" and "Tab" folders are all found relative to strDocsLocation,
' which is also how backupsize measures them. The user-interface helpers log errors and optionally
' show them, while the three backup routines log and rethrow so their caller can stop.
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.IO
Imports Microsoft.Win32.TaskScheduler
Imports System.Security.Principal
Imports System.Management
Imports FirebirdSql.Data.FirebirdClient
Imports DevelopDotNet.Compression
Imports System.Data.SqlClient
Partial Public Class frmBackupRestore
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Backup Code"

    ''' <summary>
    ''' Reads the drive state through MCDBurner, reports it in lblMedia and sets the erase controls.
    ''' It returns True only on the two "Ready to write" paths; every other path, including any
    ''' exception, leaves the default False. Going by its messages, index 0 of rbtnDiskType is the
    ''' CD choice: a DiscIs above 4 is rejected as not a CD, and 4 or below is rejected as not a
    ''' DVD.
    ''' </summary>
    Private Function MediaCheck() As Boolean
        Try
            ' With no device listed, only the label changes, and the function returns False.
            If cmbBackupDevice.Properties.Items.Count = 0 Then
                lblMedia.Text = "Device not available"
                lblMedia.ForeColor = Color.Red
            End If
            If cmbBackupDevice.Properties.Items.Count <> 0 Then
                If MCDBurner.DeviceIsBurner Then

                    If MCDBurner.TestUnitReady Then
                        If Not MCDBurner.Writable Then
                            If rbtnDiskType.SelectedIndex = 0 Then
                                If MCDBurner.DiscIs > 4 Then
                                    lblMedia.Text = "Media is not CD"
                                    lblMedia.ForeColor = Color.Red
                                    MediaCheck = False
                                    Exit Function
                                End If
                            Else
                                If MCDBurner.DiscIs <= 4 Then
                                    lblMedia.Text = "Media is not DVD"
                                    lblMedia.ForeColor = Color.Red
                                    MediaCheck = False
                                    Exit Function
                                End If
                            End If
                            ' Media of the chosen type that is not writable still gets a speed
                            ' list, and erasing is offered only if the disc is erasable.
                            ' MediaCheck is not set on this path, so the result is False.
                            lblMedia.Text = "Media not writable"
                            lblMedia.ForeColor = Color.Red
                            SetBurnSpeed()
                            If MCDBurner.Erasable Then
                                cbxEraseDisk.Enabled = True
                            Else
                                cbxEraseDisk.Checked = False
                                cbxEraseDisk.Enabled = False
                                cmbEraseType.Enabled = False
                            End If

                        Else
                            If MCDBurner.Erasable Then
                                If rbtnDiskType.SelectedIndex = 0 Then
                                    If MCDBurner.DiscIs > 4 Then
                                        lblMedia.Text = "Media is not CD"
                                        lblMedia.ForeColor = Color.Red
                                        MediaCheck = False
                                        Exit Function
                                    End If
                                Else
                                    If MCDBurner.DiscIs <= 4 Then
                                        lblMedia.Text = "Media is not DVD"
                                        lblMedia.ForeColor = Color.Red
                                        MediaCheck = False
                                        Exit Function
                                    End If
                                End If
                                ' Writable and erasable media: the erase checkbox stays available.
                                lblMedia.Text = "Ready to write"
                                lblMedia.ForeColor = Color.Green
                                SetBurnSpeed()
                                cbxEraseDisk.Enabled = True
                                MediaCheck = True
                            Else
                                If rbtnDiskType.SelectedIndex = 0 Then
                                    If MCDBurner.DiscIs > 4 Then
                                        lblMedia.Text = "Media is not CD"
                                        lblMedia.ForeColor = Color.Red
                                        MediaCheck = False
                                        Exit Function
                                    End If
                                Else
                                    If MCDBurner.DiscIs <= 4 Then
                                        lblMedia.Text = "Media is not DVD"
                                        lblMedia.ForeColor = Color.Red
                                        MediaCheck = False
                                        Exit Function
                                    End If
                                End If
                                ' Writable but not erasable: the erase checkbox is unchecked and
                                ' both erase controls are disabled.
                                lblMedia.Text = "Ready to write"
                                lblMedia.ForeColor = Color.Green
                                SetBurnSpeed()
                                cbxEraseDisk.Checked = False
                                cbxEraseDisk.Enabled = False
                                cmbEraseType.Enabled = False
                                MediaCheck = True
                            End If
                        End If
                    Else
                        ' Emptying the speed list here lets SetBurnSpeed rebuild it for the next
                        ' disc, because SetBurnSpeed does nothing while the list has entries.
                        cmbSpeed.Properties.Items.Clear()
                        cmbSpeed.Text = ""
                        lblMedia.Text = "Media not inserted"
                        lblMedia.ForeColor = Color.Red
                        cbxEraseDisk.Enabled = True
                        MediaCheck = False
                    End If
                Else
                    ' A non-burner device gets the same reset, and erasing is disabled.
                    cmbSpeed.Properties.Items.Clear()
                    cmbSpeed.Text = ""
                    lblMedia.Text = "Device is not a burner"
                    lblMedia.ForeColor = Color.Red
                    cbxEraseDisk.Enabled = False
                    MediaCheck = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Builds the speed choices by stepping the device through each multiple of 176.46 up to its
    ''' maximum write speed and recording the speed it reports back. It runs only while the list is
    ''' empty, so once per disc until MediaCheck clears the list.
    ''' </summary>
    Private Sub SetBurnSpeed()
        Dim Speed As Short
        Dim tmpSpeed As String
        Dim OneX As Short
        Dim CurrSpeed As String = ""
        Try
            If cmbSpeed.Properties.Items.Count > 0 Then Exit Sub
            ' OneX is the divisor for the displayed multiplier: 8 when DiscIs is 4 or more,
            ' otherwise 1.
            Select Case MCDBurner.DiscIs()
                Case Is >= 4
                    OneX = 8
                Case Else
                    OneX = 1
            End Select
            cmbSpeed.Properties.Items.Clear()
            ' Example: a MaxWriteSpeed of 7058 gives Math.Round(39.998) = 40 steps, so the loop
            ' runs from 1 to 40.
            Dim maxSpeed As Double = Math.Round(MCDBurner.MaxWriteSpeed / 176.46)
            For SpeedX As Short = 1 To maxSpeed
                ' Each step requests equal read and write speeds, and the speed the device reports
                ' back may differ from the request. The last request made is the top step.
                MCDBurner.SetDeviceSpeed(Math.Round(SpeedX * 176.46), Math.Round(SpeedX * 176.46))
                Speed = MCDBurner.WriteSpeed
                ' Worked label: a reported 8470 gives Round(8470 / 176.46) = 48. With OneX 1 that
                ' is "48x (7200 KB/s)"; with OneX 8 it is Round(48 / 8) = 6, giving "6x (900
                ' KB/s)".
                tmpSpeed = Math.Round(Math.Round(Speed / 176.46) / OneX) & _
                "x (" & Math.Round(Math.Round(Speed / 176.46) / OneX) * 150 & _
                " KB/s)"
                ' A label is added only when it differs from the previous one, so consecutive
                ' steps the drive maps to the same speed appear once. Equal labels that are not
                ' adjacent would both be added.
                If CurrSpeed <> tmpSpeed Then
                    cmbSpeed.Properties.Items.Add(tmpSpeed)
                    CurrSpeed = tmpSpeed
                End If
            Next
            ' Selects the entry produced by the lowest step.
            cmbSpeed.SelectedIndex = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub BackUpDocs(ByVal dirName As String)

        Dim i As Short
        Try
            Dim dir As New DirectoryInfo(dirName)
            Directory.CreateDirectory(strBackupSubDirectory & "\" & dirName.Remove(0, strDocsLocation.LastIndexOfAny({"\"c, "/"c}) + 1))
            Dim dirInfo As DirectoryInfo() = dir.GetDirectories()

            Dim fileInfo As FileInfo() = dir.GetFiles()

            ' Index 0 is the folder backup, the case in which CheckData reads txtBackupLocation.
            ' It applies the full or incremental choice but neither adds to filesize nor splits.
            If rbtnBackupType.SelectedIndex = 0 Then
                For i = 0 To fileInfo.Length - 1

                    ' Skips a file that is gone by the time the loop reaches it.
                    If File.Exists(fileInfo(i).FullName) Then
                        ' A full backup, or an incremental one with no recorded last run, zips
                        ' every file. Otherwise only files created or written at or after
                        ' dtLastBackupRun are zipped.
                        If rbtnFullIncremental.SelectedIndex = 0 OrElse dtLastBackupRun = Nothing Then
                            Dim zip As New ZipArchive( _
                                strBackupSubDirectory & "\" & dirName.Remove(0, strDocsLocation.LastIndexOfAny({"\"c, "/"c}) + 1) & "\" & fileInfo(i).Name & ".zip", _
                            FileMode.Create)
                            zip.Add(fileInfo(i).FullName, False)
                            zip.Close()
                        ElseIf fileInfo(i).CreationTime >= dtLastBackupRun OrElse _
                                fileInfo(i).LastWriteTime >= dtLastBackupRun Then
                            Dim zip As New ZipArchive( _
                                strBackupSubDirectory & "\" & dirName.Remove(0, strDocsLocation.LastIndexOfAny({"\"c, "/"c}) + 1) & "\" & fileInfo(i).Name & ".zip", _
                            FileMode.Create)
                            zip.Add(fileInfo(i).FullName, False)
                            zip.Close()
                        End If
                    End If

                Next
            Else
                ' The media branch zips every file regardless of the incremental choice. It keeps
                ' a running total of zipped sizes in filesize to compare against splitSize.
                For i = 0 To fileInfo.Length - 1
                    If File.Exists(fileInfo(i).FullName) Then
                        Dim zip As New ZipArchive( _
                            strBackupSubDirectory & "\" & dirName.Remove(0, strDocsLocation.LastIndexOfAny({"\"c, "/"c}) + 1) & "\" & fileInfo(i).Name & ".zip", _
                        FileMode.Create)
                        zip.Add(fileInfo(i).FullName, False)
                        zip.Close()
                        filesize = filesize + FileLen(strBackupSubDirectory & "\" & dirName.Remove(0, strDocsLocation.LastIndexOfAny({"\"c, "/"c}) + 1) & "\" & fileInfo(i).Name & ".zip")
                        ' Once the total passes splitSize, a single zip that alone exceeds
                        ' splitSize cannot fit any folder. The backup is then aborted with the
                        ' A229 (CD) or A230 message, and the exception travels up through every
                        ' recursion level.
                        If filesize > splitSize Then
                            If FileLen(strBackupSubDirectory & "\" & dirName.Remove(0, strDocsLocation.LastIndexOfAny({"\"c, "/"c}) + 1) & "\" & fileInfo(i).Name & ".zip") > splitSize Then
                                If rbtnDiskType.SelectedIndex = 0 Then
                                    XtraMessageBox.Show(Message("A229"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Throw New Exception("File Size Exception")
                                Else
                                    XtraMessageBox.Show(Message("A230"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Throw New Exception("File Size Exception")
                                End If
                            Else
                                ' Otherwise the zip is deleted, the target moves to a numbered
                                ' folder, and i is decremented so the same file is retried there.
                                ' Example: splitSize 700, filesize 650 and a 100-byte zip give 750
                                ' > 700. The zip is deleted, splits goes from 1 to 2, "Bk" becomes
                                ' "Bk1", filesize resets to 0, and the retry leaves it at 100.
                                File.Delete(strBackupSubDirectory & "\" & dirName.Remove(0, strDocsLocation.LastIndexOfAny({"\"c, "/"c}) + 1) & "\" & fileInfo(i).Name & ".zip")
                                splits = splits + 1
                                ' The first split appends the number to the folder name, and later
                                ' splits replace the previous number. For example, "Bk" becomes
                                ' "Bk1" when splits reaches 2, "Bk2" at 3 and "Bk10" at 11.
                                If splits > 2 Then
                                    strBackupSubDirectory = strBackupSubDirectory.Substring(0, strBackupSubDirectory.Length - (splits - 2).ToString.Length) & splits - 1
                                Else
                                    strBackupSubDirectory = strBackupSubDirectory & splits - 1
                                End If
                                ' Because strBackupSubDirectory is a field, later files and the
                                ' recursive calls for subfolders write to the new numbered folder.
                                ' Files already zipped stay in the earlier folder.
                                Directory.CreateDirectory(strBackupSubDirectory & "\" & dirName.Remove(0, strDocsLocation.LastIndexOfAny({"\"c, "/"c}) + 1))
                                filesize = 0
                                i = i - 1

                            End If

                        End If
                    End If
                Next
            End If


            ' Subfolders are processed after this folder's files, so with splitting each subfolder
            ' continues in whichever numbered folder is current.
            For i = 0 To dirInfo.Length - 1
                If Directory.Exists(dirInfo(i).FullName) Then
                    BackUpDocs(dirInfo(i).FullName)
                End If
            Next
        Catch ex As Exception
            ' Each recursion level logs and rethrows, so a failure deep in the tree is logged once
            ' per level on its way up.
            WriteLog(ex.ToString)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Zips each top-level file of the "Idx Data" folder into strBackupSubDirectory\Idx Data while
    ''' indexing is stopped; subfolders of "Idx Data" are not read. Unlike BackUpDocs, it adds each
    ''' file's uncompressed length to filesize and never splits.
    ''' </summary>
    Private Sub BackUpIndex()
        Try
            ' start_indexing sits in the outer Finally, so indexing is restarted whether the copy
            ' succeeds, fails, or stop_indexing itself throws.
            stop_indexing()
            Try
                Dim dir As New DirectoryInfo(Path.GetDirectoryName(strDocsLocation) & "\Idx Data")
                Directory.CreateDirectory(strBackupSubDirectory & "\Idx Data")
                Dim fileInfo As FileInfo() = dir.GetFiles()
                Dim i As Short
                For i = 0 To fileInfo.Length - 1
                    Dim zip As New ZipArchive( _
                    strBackupSubDirectory & "\Idx Data\" & fileInfo(i).Name & ".zip", _
                    FileMode.Create)
                    zip.Add(fileInfo(i).FullName)
                    zip.Close()
                    filesize = filesize + fileInfo(i).Length
                Next
            Catch ex As Exception
                WriteLog(ex.ToString)
                Throw ex
            End Try
        Finally
            start_indexing()
        End Try

    End Sub

    ''' <summary>
    ''' Writes a Firebird backup named DVSB.gbk into strBackupSubDirectory. The length of
    ''' Tab\DVSB.fdb is passed as the backup file size.
    ''' </summary>
    Private Sub BackUpDB()
        Dim mcObj As Object
        Dim strDrv As String
        Dim Backup As New FirebirdSql.Data.Services.FbBackup
        Try
            Directory.CreateDirectory(strBackupSubDirectory)
            ' For a drive path, the first two characters select the LogicalDisk to inspect, such
            ' as "D:" from "D:\Backups". For a UNC path, mcObj stays unset.
            If Not txtBackupLocation.Text.StartsWith("\\") Then
                strDrv = txtBackupLocation.Text.Substring(0, 2)
                mcObj = New LogicalDisk(strDrv)
                mcObj.Get()
            End If
            Backup.ConnectionString = connectionString
            Backup.Verbose = True
            Backup.Options = FirebirdSql.Data.Services.FbBackupFlags.IgnoreLimbo
            ' The OrElse order matters: for a UNC path the right side, which reads mcObj, is never
            ' evaluated. A DriveType of 4 takes the same route as a UNC path.
            If (txtBackupLocation.Text.StartsWith("\\")) OrElse mcObj("DriveType").ToString = 4 Then
                ' For network targets the backup is written to the temp folder first and then
                ' copied. The expected size is the current DVSB.fdb length.
                Backup.BackupFiles.Add(New FirebirdSql.Data.Services.FbBackupFile(LocalPath(IO.Path.GetTempPath & "\DVSB.gbk"), (FileLen(IO.Path.GetDirectoryName(strDocsLocation) & "\Tab\DVSB.fdb"))))
                Backup.Execute()
                ' The copy overwrites any DVSB.gbk already in the target. Deleting the temp file
                ' is attempted and any failure is ignored, and this route exits without adding to
                ' filesize.
                File.Copy(IO.Path.GetTempPath & "DVSB.gbk", strBackupSubDirectory & "\DVSB.gbk", True)
                Application.DoEvents()
                Try
                    File.Delete(IO.Path.GetTempPath & "DVSB.gbk")
                Catch ex As Exception

                End Try
                Exit Sub
            End If
            ' Drive route: the backup is written straight into the backup folder, and the
            ' resulting .gbk length is added to filesize.
            Backup.BackupFiles.Add(New FirebirdSql.Data.Services.FbBackupFile(LocalPath(strBackupSubDirectory & "\DVSB.gbk"), (FileLen(IO.Path.GetDirectoryName(strDocsLocation) & "\Tab\DVSB.fdb"))))
            Backup.Execute()

            filesize = filesize + FileLen(strBackupSubDirectory & "\DVSB.gbk")
        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' In full mode the user picks a target folder, and paths on any drive in rmDrives are refused.
    ''' In the other mode the user picks an existing .dvf file, and both the location and the backup
    ''' name are taken from its folder.
    ''' </summary>
    Private Sub cmdBrowse_Click(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles cmdBrowse.Click

        Dim rmFDlg As New FolderBrowserDialog
        Dim rmBRestoreDlg As New OpenFileDialog

        Try
            If rbtnFullIncremental.SelectedIndex = 0 Then
                rmFDlg.ShowNewFolderButton = True
                rmFDlg.Description = "Select a location:"
                rmFDlg.ShowDialog()
                ' A cancelled dialog leaves SelectedPath empty; its zero length converts to False
                ' and the textbox is left unchanged.
                If rmFDlg.SelectedPath.Length Then
                    Dim i As Short
                    For i = 0 To rmDrives.Count - 1
                        ' A path beginning with a drive of rmDrives, such as "E:\", is
                        ' refused.
                        If rmFDlg.SelectedPath.StartsWith(rmDrives(i)) Then
                            XtraMessageBox.Show(Me, Message("BR1") & vbCrLf & Message("BR2"), strDVTitle)
                            Exit Sub
                        End If
                    Next
                    txtBackupLocation.Text = rmFDlg.SelectedPath
                    Exit Sub
                End If
            Else
                rmBRestoreDlg.Filter = "DV backup config file  (*.dvf) |*.dvf"
                rmBRestoreDlg.Title = "Select melranex backup configuration file"
                rmBRestoreDlg.Multiselect = False
                rmBRestoreDlg.CheckFileExists = True
                rmBRestoreDlg.CheckPathExists = True
                rmBRestoreDlg.ShowDialog(Me)
                If rmBRestoreDlg.FileName.Length Then
                    ' Example: "E:\Backups\Bk1\cfg.dvf" has the folder "E:\Backups\Bk1", giving
                    ' the name "Bk1" and the location "E:\Backups". CheckData later joins these
                    ' back as location\name.
                    txtLocalBackupFileName.Text = Path.GetDirectoryName(rmBRestoreDlg.FileName).Substring(Path.GetDirectoryName(rmBRestoreDlg.FileName).LastIndexOfAny({"\"c, "/"c}) + 1)
                    txtBackupLocation.Text = Path.GetDirectoryName(rmBRestoreDlg.FileName).Substring(0, Path.GetDirectoryName(rmBRestoreDlg.FileName).LastIndexOfAny({"\"c, "/"c}))
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the inputs on tab page 1 only, showing the first rule that fails. The result
    ''' starts as False and becomes True only at the end, so a failed rule, any other tab, or an
    ''' exception all return False.
    ''' </summary>
    Private Function CheckData() As Boolean
        Dim BLocation As String
        Try
            CheckData = False
            Select Case tcBackupRestore.SelectedTabPageIndex
                Case 1
                    If rbtnBackupType.SelectedIndex = 0 Then
                        If rbtnFullIncremental.SelectedIndex = 0 Then
                            If Trim(txtLocalBackupFileName.Text) = "" Then
                                XtraMessageBox.Show(Me, Message("BR3"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Function
                            End If
                        Else
                            If Trim(txtLocalBackupFileName.Text) = "" Then
                                XtraMessageBox.Show(Me, Message("BR34"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Function
                            End If
                        End If

                        If txtLocalBackupFileName.Text.IndexOfAny(restrictedChars) >= 0 Then
                            XtraMessageBox.Show(Me, "\/:*?<>|"" " & Message("BR11"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        End If

                        If Trim(txtBackupLocation.Text) = "" Then
                            XtraMessageBox.Show(Me, Message("BR4"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        End If

                        BLocation = txtBackupLocation.Text & "\" & txtLocalBackupFileName.Text
                        ' Only a full backup requires a new target folder; an incremental backup
                        ' accepts an existing location\name folder.
                        If rbtnFullIncremental.SelectedIndex = 0 Then
                            If Directory.Exists(BLocation) Then
                                XtraMessageBox.Show(Me, Message("BR5"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Function
                            End If
                        End If
                    Else
                        If Trim(txtMediaBackupFileName.Text) = "" Then
                            XtraMessageBox.Show(Me, Message("BR3"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        End If

                        If txtMediaBackupFileName.Text.IndexOfAny(restrictedChars) >= 0 Then
                            XtraMessageBox.Show(Me, "\/:*?<>|"" " & Message("BR11"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        End If

                        ' Media backups also need a listed device that reports ready.
                        If cmbBackupDevice.Properties.Items.Count = 0 Then
                            XtraMessageBox.Show(Me, Message("BR6"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        End If

                        If MCDBurner.TestUnitReady = False Then
                            XtraMessageBox.Show(Me, Message("BR7"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        End If
                        ' The device root is the first three characters of the combo text. For
                        ' example, text beginning "E:\" with the name "Bk" checks "E:\Bk".
                        BLocation = cmbBackupDevice.Text.Substring(0, 3).Trim & txtMediaBackupFileName.Text
                        If Directory.Exists(BLocation) Then
                            XtraMessageBox.Show(Me, Message("BR5"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        End If
                    End If
                Case Else
                    Exit Function
            End Select
            CheckData = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Returns whether there is room for backupsize() bytes. A folder backup checks only the target
    ''' drive, and a UNC target or an incremental backup passes without a check. Any other backup
    ''' looks for a staging drive: the temp drive first, then each other drive whose DriveType is 3.
    ''' TmpDir is set on the first drive that has room.
    ''' </summary>
    Public Function chkDriveSpace(ByVal LocalBackup As Boolean) As Boolean
        Dim disc As Object
        Dim strDrive As String
        Dim TDrv As String
        Dim disk As Object
        Dim DrvType As String
        Dim k As Integer
        Dim lcDrvDetails() As String
        Try
            If LocalBackup Then
                If txtBackupLocation.Text.StartsWith("\\") Then
                    Return True
                End If
                strDrive = txtBackupLocation.Text.Substring(0, 2)
                disc = New LogicalDisk(strDrive)
                disc.Get()
                If rbtnFullIncremental.SelectedIndex = 0 Then
                    ' FreeSpace is read late-bound and converted through ULong and String to Long
                    ' before the comparison.
                    If CLng(CULng(disc("FreeSpace")).ToString) > backupsize() Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return True
                End If
            End If
            TDrv = Path.GetTempPath.Substring(0, 2)
            lcDrvDetails = System.IO.Directory.GetLogicalDrives()
            disk = New LogicalDisk(TDrv)
            disk.Get()
            If CLng(CULng(disk("FreeSpace")).ToString) > backupsize() Then
                ' The Single returned by Rnd(), a value in [0, 1), is appended as text to the temp
                ' path. Nothing is created here.
                TmpDir = Path.GetTempPath & Rnd()
                Return True
            Else
                ' backupsize() is recalculated for every drive compared, so each comparison walks
                ' the three folders again.
                For k = 0 To lcDrvDetails.Length - 1
                    If lcDrvDetails(k).Substring(0, 2) <> TDrv Then
                        disk = New LogicalDisk(lcDrvDetails(k).Substring(0, 2))
                        disk.Get()
                        DrvType = disk("DriveType").ToString
                        If DrvType = 3 Then
                            If CLng(CULng(disk("FreeSpace")).ToString) > backupsize() Then
                                TmpDir = lcDrvDetails(k).Substring(0, 2) & "\" & Rnd()
                                Return True
                            End If
                        End If
                    End If
                Next
            End If
            ' Reached when no drive has room; an exception also yields False, because the
            ' function's default result is returned.
            Return False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Sums the sizes GetFolderSize reports for the docs folder and for the "Idx Data" and "Tab"
    ''' folders beside it, the same sources the backup routines read. A failure is logged and
    ''' rethrown, which chkDriveSpace turns into a False result.
    ''' </summary>
    Private Function backupsize() As Long
        Try
            Dim size As Long
            'Get doc folder size
            size = GetFolderSize(strDocsLocation)
            'Get index folder size
            size = size + GetFolderSize(Path.GetDirectoryName(strDocsLocation) & "\Idx Data")
            'Get table folder size
            size = size + GetFolderSize(System.IO.Path.GetDirectoryName(strDocsLocation) & "\Tab")
            backupsize = size
        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Function

#End Region


End Class
