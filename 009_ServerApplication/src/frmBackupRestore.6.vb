' Restores a backup set from removable media, reacts to the burner control's write, verify and
' erase events, and keeps device lists, scheduled tasks and progress displays in step with the
' user's choices. MediaRestore reads the set's configuration file, then restores index, database
' and documents, asking for each further disk and rolling back to a safe point on failure. A burn
' ends in OnWriteDone, may pass through OnVerifyDone, and reaches AfterCheck, which asks for the
' next disk or finishes. Other threads put text and progress values in shared fields such as
' strLabelMessage and editvalue, then call Me.Invoke so the dlg methods apply them on the UI
' thread.
Imports System.Data.SqlClient
Imports System.IO
Imports System.ServiceProcess
Imports System.Reflection
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.Threading
Imports System.Runtime.InteropServices
Imports TaskScheduler
Partial Public Class frmBackupRestore
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Parameterless delegate types for calls marshalled to the UI thread with Me.Invoke; values
    ''' travel in form fields instead of arguments.
    ''' </summary>
    Public Delegate Sub DisplayDelegate()
    Private Delegate Sub UiCallback()
    ''' <summary>
    ''' Restores the set chosen in cmbBackupFolder from the drive chosen in cmbRestoreDevice. When
    ''' blnCreateSafePoint is set, a safe point is taken before anything is overwritten, put back by
    ''' RestoreSafePoint on error and removed by DeleteSafePoint on success. The Catch sets
    ''' blnErrorOccurred so that Finally skips the success messages.
    ''' </summary>
    Private Sub MediaRestore()
        ' The device text up to its first blank is taken as the drive root.
        strRestoreSubDirectory = cmbRestoreDevice.Text.Split(" "c)(0) & "\" & cmbBackupFolder.Text
        Dim blnErrorOccurred As Boolean = False
        Try
            Call RestoreOptimization_StopService()

            strLabelMessage = "Restoring data. This may take longer time depending on the size of documents repository."
            ' Me.Invoke runs the delegate on the UI thread and waits for it, so strLabelMessage
            ' must be set just before each call.
            Me.Invoke(UpdateStatusLabel)
            If blnCreateSafePoint = True Then
                Call CreateSafePoint()
            End If

            ' This Exit Sub still passes through Finally with blnErrorOccurred False, so the
            ' success branch there runs.
            If File.Exists(strRestoreSubDirectory & "\DVbackconf.dvf") = False Then
                XtraMessageBox.Show(Me, Message("BR28"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim reader As StreamReader
            reader = File.OpenText(strRestoreSubDirectory & "\DVbackconf.dvf")

            ' DVbackconf.dvf holds four lines in fixed order: computer name, disk count, database
            ' size, total document size. Only the disk count is used below; a non-numeric line
            ' throws into the Catch.
            Dim strLoadComputerName As String = reader.ReadLine
            Dim i_SplitsBurnOnDisk As Int16 = CInt(reader.ReadLine)
            Dim strDBSize As String = reader.ReadLine
            Dim l_TotalDocsSize As Long = reader.ReadLine

            reader.Close()

            ' Index data, then the database, then the documents; the first two are skipped when
            ' absent from the first disk.
            If Directory.Exists(strRestoreSubDirectory & "\Idx Data") = True Then
                Call RestoreIndex()
            End If

            If File.Exists(strRestoreSubDirectory & "\DVSB.gbk") = True Then
                RestoreDB()
            End If
            ' Disk 0 uses the bare folder name and disk i appends i, so E:\Set gives E:\Set,
            ' E:\Set1, E:\Set2. The suffix is added before the check and cut off afterwards so
            ' each pass starts from the bare name.
            Dim i As Byte
            For i = 0 To i_SplitsBurnOnDisk - 1
                If i > 0 Then
                    strRestoreSubDirectory = strRestoreSubDirectory & i
                End If
                If Directory.Exists(strRestoreSubDirectory) Then
                    If Directory.Exists(strRestoreSubDirectory & "\Docs") Then
                        RestoreDocs(strRestoreSubDirectory & "\Docs")
                    End If
                    If i > 0 Then
                        strRestoreSubDirectory = strRestoreSubDirectory.Substring(0, strRestoreSubDirectory.Length - i.ToString.Length)
                    End If
                Else
                    ' This disk's folder is not on the inserted media: the tray is ejected, the
                    ' prompt waits for OK, the tray is closed and the loop below spins, with no
                    ' sleep or time limit, until the drive reports ready.
                    picProcessImage.Visible = False
                    strLabelMessage = "Restore requires next disk in the backup set"
                    Me.Invoke(UpdateStatusLabel)
                    MCDBurner.EjectMedium()
                    XtraMessageBox.Show(Message("BR30"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    MCDBurner.LoadMedium()
                    While MCDBurner.TestUnitReady = False
                    End While
                    picProcessImage.Visible = True
                    strLabelMessage = "Restoring data. This may take longer time depending on the size of documents repository."
                    Me.Invoke(UpdateStatusLabel)
                    ' For a later disk the suffix is stripped and i stepped back, so Next returns
                    ' the loop to the same disk on the new media.
                    strRestoreSubDirectory = strRestoreSubDirectory.Substring(0, strRestoreSubDirectory.Length - i.ToString.Length)
                    i = i - 1
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' A thread abort, or a Firebird exception recognised by its message text, counts as a
            ' user abort; IOException gets its own warning, anything else only the status text.
            If TypeOf ex Is Threading.ThreadAbortException Or ex.Message = "Exception of type FirebirdSql.Data.Common.IscException was thrown." Then
                XtraMessageBox.Show(Message("BR15"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                strLabelMessage = "Restore aborted by user."
                Me.Invoke(UpdateStatusLabel)
            Else
                If TypeOf ex Is IOException Then
                    XtraMessageBox.Show(Message("BR16"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    strLabelMessage = "Restore failed due to errors."
                    Me.Invoke(UpdateStatusLabel)
                Else
                    strLabelMessage = "Restore failed due to errors."
                    Me.Invoke(UpdateStatusLabel)
                End If
            End If
            If blnCreateSafePoint = True Then
                Call RestoreSafePoint()
            End If
            Me.Invoke(OnBackupFailed)
            Me.Invoke(OnBackupFinished)
            ' Finally still runs after this Exit Sub; this flag makes it only restart the service.
            blnErrorOccurred = True
            Exit Sub
        Finally
            If blnErrorOccurred = False Then
                If blnCreateSafePoint = True Then
                    Call DeleteSafePoint()
                End If
                MCDBurner.EjectMedium()
                strLabelMessage = "Restore completed successfully."
                Me.Invoke(UpdateStatusLabel)
                Me.Invoke(OnBackupFailed)
                Me.Invoke(OnBackupFinished)
            End If
            ' Runs on every path, including early exits, so the service stopped at the start is
            ' started again.
            RestoreOptimization_StartService()
        End Try
    End Sub

    ''' <summary>
    ''' Selects the chosen drive in the burner control by list position and lists its backup sets.
    ''' When LoadRestoreMedia returns False or anything throws, including the directory scan it runs
    ''' outside its own Try, the folder list and media labels are cleared so no stale set can be
    ''' picked.
    ''' </summary>
    Private Sub cmbRestoreDevice_Closed(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles cmbRestoreDevice.Closed
        Try
            If cmbRestoreDevice.SelectedIndex = -1 Then
                Exit Sub
            End If
            MCDBurner.SelectDevice(cmbRestoreDevice.SelectedIndex)
            If LoadRestoreMedia() = False Then
                cmbBackupFolder.Properties.Items.Clear()
                lblMediaFileDescription.Text = ""
                lblMediaFileName.Text = ""
                lblMediaDateTime.Text = ""
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)

            ' Err is filled from the caught exception in a VB Catch; only this number shows BR14.
            If Err.Number = 57 AndAlso Err.Number = 57 Then
                XtraMessageBox.Show(Me, Message("BR14"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            cmbBackupFolder.Properties.Items.Clear()
            lblMediaFileDescription.Text = ""
            lblMediaFileName.Text = ""
            lblMediaDateTime.Text = ""
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when at least one top-level folder of the drive holds DVbackconf.dvf;
    ''' those names fill cmbBackupFolder, which stays disabled otherwise. GetDirectories runs before
    ''' the Try, so an unreadable drive throws to the caller. An empty result shows BR29.
    ''' </summary>
    Private Function LoadRestoreMedia() As Boolean
        Dim strMediaDrive As String = cmbRestoreDevice.Text.Split(" "c)(0)
        Dim dirInfo As New DirectoryInfo(strMediaDrive)
        Dim items As DirectoryInfo() = dirInfo.GetDirectories()
        Try
            LoadRestoreMedia = False
            cmbBackupFolder.Enabled = False
            cmbBackupFolder.Properties.Items.Clear()
            Dim item As DirectoryInfo
            For Each item In items
                If File.Exists(item.FullName & "\DVbackconf.dvf") Then
                    cmbBackupFolder.Properties.Items.Add(item.Name)
                End If
            Next
            If cmbBackupFolder.Properties.Items.Count = 0 Then
                XtraMessageBox.Show(Me, Message("BR29"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
            cmbBackupFolder.Enabled = True
            LoadRestoreMedia = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Shows the picture and text for manual (index 0) or scheduled (any other) backup; the
    ''' embedded images are looked up by name in this form type's namespace.
    ''' </summary>
    Private Sub rbtnBackup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtnBackup.SelectedIndexChanged
        Try
            If rbtnBackup.SelectedIndex = 0 Then
                picBackup.Image = Bitmap.FromStream(Assembly.GetExecutingAssembly.getmanifestresourcestream(Me.GetType, "manual_backup.png"))
                lblBackupDescription.Text = "Use the manual backup option to backup the Document Repository to any local or network drives, CD/DVD media or removable drives."
            Else
                picBackup.Image = Bitmap.FromStream(Assembly.GetExecutingAssembly.getmanifestresourcestream(Me.GetType, "schedule_backup.png"))
                lblBackupDescription.Text = "Use this option to schedule full or incremental backups that will run automatically on specific times."
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Handles the end of a burn. Failure reports a user abort by the control's ErrorString, ejects
    ''' the disc and stops the timer. Success fills the bar and either starts VerifyDisc, whose
    ''' OnVerifyDone later calls AfterCheck, or calls AfterCheck at once.
    ''' </summary>
    Private Sub MCDBurner_OnWriteDone1(ByVal sender As Object, ByVal e As AxMCDBXLib._IMCDBControlEvents_OnWriteDoneEvent) Handles MCDBurner.OnWriteDone
        Try
            If e.failed = True Then
                If MCDBurner.ErrorString = "Aborted by user." Then
                    lblMessage.Text = "Backup aborted by user."
                Else
                    lblMessage.Text = "Burning Failed."
                End If
                MCDBurner.EjectMedium()
                cmdCancel.Text = "&Close"
                picProcessImage.Visible = False
                ' A due time of -1 stops the System.Threading timer, so tmrProgress_Tick no longer
                ' fires.
                tmrProgress.Change(-1, 500)
            Else
                pBarProgress.EditValue = pBarProgress.Properties.Maximum
                lblMessage.Text = "Burning completed successfully."
                If cbxVerifyDisk.Checked = True Then
                    MCDBurner.VerifyDisc(True, False)
                    lblVerifyMessage.Text = "Verifying data..."
                Else
                    Call AfterCheck()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If TypeOf ex Is Threading.ThreadAbortException Then
                XtraMessageBox.Show(Me, Message("BR12"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                lblMessage.Text = "Backup aborted by user."
                cmdCancel.Text = "&Cancel"
                picProcessImage.Visible = False
            Else
                picProcessImage.Visible = False
            End If
            Exit Sub
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Runs after each finished disc. While SplitsBurnOnDisk is below splits, parts remain: the
    ''' disc is ejected and the next one requested. OK loads it and starts MediaBackup on a new
    ''' thread, erasing first when requested and the disc holds data; OnEraseDone then starts the
    ''' thread. Cancel must be confirmed with Yes, otherwise the prompt repeats. With no parts left,
    ''' TmpDir is deleted and the form finishes.
    ''' </summary>
    Private Sub AfterCheck()
        Try
            If SplitsBurnOnDisk < splits Then
                MCDBurner.EjectMedium()
                lblMessage.Text = "Backup requires next disk to continue"
                Dim result As DialogResult
                Dim result1 As DialogResult
                Do
                    result1 = XtraMessageBox.Show(Me, Message("BR31"), strDVTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    If result1 = Windows.Forms.DialogResult.OK Then
                        MCDBurner.LoadMedium()
                        ' DoEvents lets the form repaint after the prompt before the busy wait
                        ' below.
                        Application.DoEvents()
                        Do While Not MCDBurner.TestUnitReady
                        Loop
                        If cbxEraseDisk.Checked = True Then
                            ' A disc counts as blank when every block is free or it has no
                            ' sessions.
                            If MCDBurner.TotalBlocksOnDisc = MCDBurner.FreeBlocksOnDisc Or MCDBurner.SessionsOnDisc = 0 Then
                                thread = New Thread(AddressOf MediaBackup)
                                thread.Start()
                            Else
                                Call EraseMedia()
                            End If
                        Else
                            thread = New Thread(AddressOf MediaBackup)
                            thread.Start()
                        End If
                        Exit Sub
                    End If
                    result = XtraMessageBox.Show(Me, Message("BR27"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Loop Until result = Windows.Forms.DialogResult.Yes
                lblMessage.Text = "Backup aborted by user."
            Else
                If Directory.Exists(TmpDir) Then
                    Call DeleteFolder(TmpDir)
                End If
                cmdCancel.Text = "&Close"
                picProcessImage.Visible = False
                MCDBurner.EjectMedium()
                lblMessage.Text = "Burning completed successfully."
                tmrProgress.Change(-1, 500)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' A failed verify ejects the disc and stops the timer without AfterCheck, so no further disc
    ''' is requested; success continues in AfterCheck like an unverified burn.
    ''' </summary>
    Private Sub MCDBurner_OnVerifyDone(ByVal sender As Object, ByVal e As AxMCDBXLib._IMCDBControlEvents_OnVerifyDoneEvent) Handles MCDBurner.OnVerifyDone
        Try
            If e.failed = True Then
                picProcessImage.Visible = False

                lblVerifyMessage.Text = "Verification Failed."
                MCDBurner.EjectMedium()
                cmdCancel.Text = "&Close"
                tmrProgress.Change(-1, 500)
            Else
                pBarProgress.EditValue = pBarProgress.Properties.Maximum
                lblVerifyMessage.Text = "Verification completed successfully."
                Call AfterCheck()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub
    Private Sub MCDBurner_OnEraseDone1(ByVal sender As Object, ByVal e As AxMCDBXLib._IMCDBControlEvents_OnEraseDoneEvent) Handles MCDBurner.OnEraseDone
        Try
            ' Each part's size is the now free space minus 5242880 bytes (5 MiB): 200,000 blocks
            ' of 2048 bytes give 409,600,000 - 5,242,880 = 404,357,120. The L suffixes keep the
            ' arithmetic in Long.
            splitSize = (MCDBurner.FreeBlocksOnDisc * 2048L) - 5242880L
            thread = New Thread(AddressOf MediaBackup)
            thread.Start()
            cmdCancel.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If TypeOf ex Is Threading.ThreadAbortException Or ex.Message = "Exception of type FirebirdSql.Data.Common.IscException was thrown." Then
                XtraMessageBox.Show(Me, Message("BR12"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                lblMessage.Text = "Backup aborted by user."
                cmdCancel.Text = "&Cancel"
                picProcessImage.Visible = False
            Else
                picProcessImage.Visible = False
            End If
            Exit Sub
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Timer callback on a thread-pool thread, so UI work goes through Me.Invoke. In state 1
    ''' BlocksWritten goes to editvalue, and updates stop once the rounded percentage of Maximum
    ''' hits 100: with Maximum 1000, 994 gives 99.4, rounded 99, and updates; 995 gives 99.5, which
    ''' Math.Round's round-to-even makes 100, and does not.
    ''' </summary>
    Private Sub tmrProgress_Tick(ByVal state As Object)
        Try
            If MCDBurner.CtlState = 1 Then
                editvalue = MCDBurner.BlocksWritten
                If Math.Round(editvalue / pBarProgress.Properties.Maximum * 100) < 100 Then
                    Me.Invoke(_uiUpdateCallback)
                End If
            ElseIf MCDBurner.CtlState = 9 Then
                Me.Invoke(_uiUpdateCallback)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the scheduled full-backup task after confirmation and leaves only the selected
    ''' placeholder; if the Task Scheduler call throws, the list stays as it was.
    ''' </summary>
    Private Sub cmdDeleteFullBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteFullBackup.Click
        Try
            If XtraMessageBox.Show(Message("BR18"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
            Dim objScheduledTasks As New ScheduledTasks
            objScheduledTasks.DeleteTask("ZenriMex Full Backup")
            cmbFullBackupSchedule.Properties.Items.Clear()
            cmbFullBackupSchedule.Properties.Items.Add("<Not Created>")
            cmbFullBackupSchedule.SelectedIndex = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
            Exit Sub
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Same as the full-backup delete, for the incremental task.
    ''' </summary>
    Private Sub cmdDeleteIncrementalBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteIncrementalBackup.Click
        Try
            If XtraMessageBox.Show(Message("BR18"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
            Dim objScheduledTasks As New ScheduledTasks
            objScheduledTasks.DeleteTask("ZenriMex Incremental Backup")
            cmbIncrementalBackupSchedule.Properties.Items.Clear()
            cmbIncrementalBackupSchedule.Properties.Items.Add("<Not Created>")
            cmbIncrementalBackupSchedule.SelectedIndex = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
            Exit Sub
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Erase type is choosable only while erasing is on; for a disc labelled not writable, Next
    ''' follows the checkbox, so it proceeds only with an erase.
    ''' </summary>
    Private Sub cbxEraseDisk_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxEraseDisk.CheckStateChanged
        Try
            If cbxEraseDisk.Checked = True Then
                cmbEraseType.Enabled = True
                If lblMedia.Text = "Media not writable" Then
                    cmdNext.Enabled = True
                End If
            Else
                cmbEraseType.Enabled = False
                If lblMedia.Text = "Media not writable" Then
                    cmdNext.Enabled = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the device list: index 0 lists every burner, any other only names containing DVD,
    ''' ignoring case. blnMediaChanged stays True meanwhile so cmbBackupDevice_SelectedIndexChanged
    ''' ignores the index changes this causes.
    ''' </summary>
    Private Sub rbtnDiskType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnDiskType.SelectedIndexChanged
        Try
            Dim i As Int16
            Dim intFirst As Int16
            blnMediaChanged = True
            cmbBackupDevice.Properties.Items.Clear()
            cmbSpeed.Properties.Items.Clear()
            If rbtnDiskType.SelectedIndex = 0 Then
                For i = 0 To MCDBurner.DeviceCount - 1
                    ' The part after the first comma is shown; without a comma IndexOf gives -1
                    ' and the whole name shows.
                    cmbBackupDevice.Properties.Items.Add(MCDBurner.DeviceName(i).Substring(MCDBurner.DeviceName(i).IndexOf(",") + 1))
                Next
                If MCDBurner.DeviceCount > 0 Then
                    MCDBurner.SelectDevice(0)
                    cmbBackupDevice.SelectedIndex = 0
                End If
            Else
                intFirst = -1
                For i = 0 To MCDBurner.DeviceCount - 1
                    If InStr(MCDBurner.DeviceName(i), "DVD", CompareMethod.Text) > 0 Then
                        cmbBackupDevice.Properties.Items.Add(MCDBurner.DeviceName(i).Substring(MCDBurner.DeviceName(i).IndexOf(",") + 1))
                        If intFirst = -1 Then
                            intFirst = i
                        End If
                    End If
                Next
                If intFirst <> -1 Then
                    MCDBurner.SelectDevice(intFirst)
                    cmbBackupDevice.SelectedIndex = 0
                Else
                    MCDBurner.SelectDevice(intFirst)
                End If
            End If
            blnMediaChanged = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally

        End Try
    End Sub

    Private Sub cmbBackupDevice_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBackupDevice.SelectedIndexChanged
        Try
            cmbSpeed.Properties.Items.Clear()
            If cmbBackupDevice.SelectedIndex >= 0 And blnMediaChanged = False Then
                ' The entry's device is found as rbtnDiskType_SelectedIndexChanged filled the list:
                ' every device for CD, only the DVD devices for DVD.
                Dim intEntry As Int16 = -1
                ' With devices 0 CD-RW, 1 DVD-RW, 2 DVD-RW in DVD mode, entry 1 matches at i = 2:
                ' intEntry is -1, then 0, then 1.
                For i As Int16 = 0 To MCDBurner.DeviceCount - 1
                    If rbtnDiskType.SelectedIndex = 0 OrElse InStr(MCDBurner.DeviceName(i), "DVD", CompareMethod.Text) > 0 Then intEntry += 1
                    If intEntry = cmbBackupDevice.SelectedIndex Then
                        MCDBurner.SelectDevice(i)
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same state checks as tmrProgress_Tick, but run on the UI thread: state 1 shows BlocksWritten
    ''' below 100 percent, state 9 shows VerifyProgress against the same Maximum.
    ''' </summary>
    Private Sub DisplayProgress()
        Try

            If MCDBurner.CtlState = 1 Then
                _reservedCount = MCDBurner.BlocksWritten
                If Math.Round(_reservedCount / pBarProgress.Properties.Maximum * 100) < 100 Then
                    pBarProgress.EditValue = _reservedCount
                    pBarProgress.Update()
                End If
            ElseIf MCDBurner.CtlState = 9 Then
                pBarProgress.EditValue = MCDBurner.VerifyProgress
                pBarProgress.Update()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
            Exit Sub
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' The guard service is stopped before the indexer, and start_indexing brings them back in the
    ''' reverse order. A service in a pending state is left alone. Each wait polls every 100 ms for
    ''' at most 30 seconds, and Refresh is needed because ServiceController caches Status.
    ''' </summary>
    Private Sub stop_indexing()
        Try
            docsGuard.Refresh()
            If docsGuard.Status = ServiceControllerStatus.Running Then
                docsGuard.Stop()
                ' After 30 seconds the wait simply ends and the indexer is handled anyway; an
                ' exception skips every later step in this Try.
                Dim dtWaitUntil As Date = Now.AddSeconds(30)
                While docsGuard.Status <> ServiceControllerStatus.Stopped AndAlso Now < dtWaitUntil
                    Threading.Thread.Sleep(100)
                    docsGuard.Refresh()
                End While
            End If
            docsIndexer.Refresh()
            If docsIndexer.Status = ServiceControllerStatus.Running Then
                docsIndexer.Stop()
                Dim dtWaitUntil As Date = Now.AddSeconds(30)
                While docsIndexer.Status <> ServiceControllerStatus.Stopped AndAlso Now < dtWaitUntil
                    Threading.Thread.Sleep(100)
                    docsIndexer.Refresh()
                End While
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Starts the indexer before the guard, and only a service that is fully Stopped.
    ''' </summary>
    Private Sub start_indexing()
        Try
            docsIndexer.Refresh()
            If docsIndexer.Status = ServiceControllerStatus.Stopped Then
                docsIndexer.Start()
                Dim dtWaitUntil As Date = Now.AddSeconds(30)
                While docsIndexer.Status <> ServiceControllerStatus.Running AndAlso Now < dtWaitUntil
                    Threading.Thread.Sleep(100)
                    docsIndexer.Refresh()
                End While
            End If
            docsGuard.Refresh()
            If docsGuard.Status = ServiceControllerStatus.Stopped Then
                docsGuard.Start()
                Dim dtWaitUntil As Date = Now.AddSeconds(30)
                While docsGuard.Status <> ServiceControllerStatus.Running AndAlso Now < dtWaitUntil
                    Threading.Thread.Sleep(100)
                    docsGuard.Refresh()
                End While
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Takes no arguments, so a caller on another thread sets strLabelMessage before invoking it.
    ''' </summary>
    Private Sub dlgWriteLabel()
        Try
            lblMessage.Text = strLabelMessage
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    Private Sub dlgChangeButtonCaption()
        Try
            cmdCancel.Text = "&Close"
            cmdCancel.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    Private Sub dlgHidePicture()
        Try
            picProcessImage.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub

    Private Sub dlgInitializeProgressbar()
        Try
            pBarProgress.Visible = True
            ' Maximum comes from ImageSize, the scale BlocksWritten is compared against in
            ' tmrProgress_Tick and DisplayProgress.
            pBarProgress.Properties.Maximum = MCDBurner.ImageSize
            pBarProgress.EditValue = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally

        End Try
    End Sub

    Private Sub dlgUpdateProgressbar()
        Try
            ' Shows editvalue as last stored by tmrProgress_Tick, since this delegate has no
            ' parameters.
            pBarProgress.EditValue = editvalue
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub

End Class
