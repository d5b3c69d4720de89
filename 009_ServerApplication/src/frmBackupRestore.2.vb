' Runs the backup and restore wizard, with pages held in one tab control: job choice (0), backup
' options (1), schedules (2), restore (3) and progress (4). Next and Back move between pages by
' index and check the input. Backups and restores then run on one worker thread, held in the
' shared field thread. A disc burner component lists the drives, reports whether the media is busy
' and can abort a burn. FormClosing uses that thread field and the burner state to block or stop a
' running job. A media-check timer enables Next only while usable media is present.
Imports System.IO

Partial Public Class frmBackupRestore
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Frm Close"

    ''' <summary>
    ''' Closing is only controlled when a worker thread has been created; without one the form
    ''' closes and the temp folder is left alone. The checks run in order: busy media blocks the
    ''' close outright, a running thread is aborted, and a pending media operation on a media backup
    ''' is aborted.
    ''' </summary>
    Private Sub frmBackupRestore_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Not thread Is Nothing Then
                ' While the burner reports MediaBusy, the close is refused and nothing is aborted,
                ' so a disc write is never cut off halfway.
                If MCDBurner.CtlState() = MediaAVailability.MediaBusy Then
                    e.Cancel = True
                    Exit Sub
                ElseIf thread.ThreadState = Threading.ThreadState.Running Then
                    ' Aborting the thread does not close the form; the close is cancelled, so the
                    ' user has to press Cancel or close again once the thread has stopped.
                    thread.Abort()
                    cmdCancel.Enabled = False
                    e.Cancel = True
                    Exit Sub
                ElseIf MCDBurner.CtlState() <> MediaAVailability.None And rbtnBackupType.SelectedIndex = 1 Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("BR12"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    If blnBackup Then
                        lblMessage.Text = "Aborting backup..."
                    Else
                        lblMessage.Text = "Aborting restore..."
                    End If
                    cmdCancel.Enabled = False
                    ' DoEvents lets the "Aborting" text and the disabled Cancel button paint
                    ' before the blocking wait below.
                    Application.DoEvents()
                    MCDBurner.AbortOperation()
                    ' A due time of -1 (Timeout.Infinite) stops the progress timer from firing
                    ' again while the 500 ms period is kept.
                    tmrProgress.Change(-1, 500)
                    ' Busy-waits on the UI thread until the burner reports None, so the form stays
                    ' unresponsive until the abort finishes.
                    Do Until MCDBurner.CtlState() = MediaAVailability.None
                    Loop
                    If blnBackup Then
                        lblMessage.Text = "Backup aborted by user."
                    Else
                        lblMessage.Text = "Restore aborted by user."
                    End If
                    cmdCancel.Enabled = True
                    e.Cancel = True
                End If
                ' Reached after the third branch and after a thread that has stopped, so the temp
                ' folder is deleted even when the close was cancelled above.
                If IO.Directory.Exists(TmpDir) Then DeleteFolder(TmpDir)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

#Region "Frm Load"

    ''' <summary>
    ''' Fills both device lists from the burner, then sets the form up either for backup or for
    ''' restore according to blnBackup. In restore mode it reads the backup description file found
    ''' at RestoreLocation.
    ''' </summary>
    Private Sub frmBackupRestore_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            GetBackupSettings()
            For i As Int16 = 0 To MCDBurner.DeviceCount - 1
                ' The text after the first comma of the device name is used. When there is no
                ' comma, IndexOf returns -1 and +1 makes it 0, so the whole name is shown.
                cmbBackupDevice.Properties.Items.Add(MCDBurner.DeviceName(i).Substring(MCDBurner.DeviceName(i).IndexOf(",") + 1))
                cmbRestoreDevice.Properties.Items.Add(MCDBurner.DeviceName(i).Substring(MCDBurner.DeviceName(i).IndexOf(",") + 1))
                ' The drive that text begins with (up to its first blank) is kept per device, in the same order
                ' as the combo items, so a combo index also indexes rmDrives.
                rmDrives.Add(MCDBurner.DeviceName(i).Substring(MCDBurner.DeviceName(i).IndexOf(",") + 1).Split(" "c)(0))
            Next

            ' In backup mode the wizard opens on page 0, so Back has nothing to return to. The
            ' erase controls stay disabled here and are turned on elsewhere.
            If blnBackup Then

                Me.Text = strDVTitle & " - Backup Wizard"
                lblBackupDescription.Text = "Use the manual backup option to backup the Document Repository to any local or network drives, CD/DVD media or removable drives."
                cmdBack.Enabled = False
                cbxEraseDisk.Enabled = False
                cmbEraseType.Enabled = False

                MCDBurner.AuthorizationName = "Sample Vendor LLC"
                MCDBurner.AuthorizationKey = "YOUR_AUTHORIZATION_KEY"
                ' The first device is selected only when at least one exists. With no devices the
                ' combo stays at -1, and the media timer then keeps Next disabled.
                If MCDBurner.DeviceCount > 0 Then
                    MCDBurner.SelectDevice(0)
                    cmbBackupDevice.SelectedIndex = 0
                End If

            Else
                Me.Text = "Restore Wizard"
                lblRestoreDescription.Text = "Locate the file named ""DVbackconf.dvf"" from a previous full backup folder. Select incremental backups, if any, to restore the repository to that time."
                cmdBack.Visible = False
                cmdNext.Text = "&Start"
                ' Restore skips straight to the restore page, so Back is hidden and Next becomes
                ' Start.
                tcBackupRestore.SelectedTabPageIndex = 3
                txtRestorePath.Text = RestoreLocation
                ' The description file holds, in order, the backup file name, the backup date, and
                ' then pairs of lines for each increment. A three-character version line can
                ' appear among them.
                If IO.File.Exists(txtRestorePath.Text & "\DVbackconf.dvf") Then
                    'Code added for manual restore
                    Dim objReader As StreamReader = IO.File.OpenText(txtRestorePath.Text & "\DVbackconf.dvf")
                    lblLocFileName.Text = "     File Name: " & objReader.ReadLine
                    Dim sDate As String
                    Dim dtDate As New Date
                    sDate = objReader.ReadLine
                    ' A date containing "M" (case-insensitive, so with AM or PM) is shown as
                    ' written. Any other date is read by fixed positions in the layout
                    ' MM?DD?YYYY?HH?mm: month at 0, day at 3, year at 6, hour at 11 and minute at
                    ' 14, each two characters except the four-character year.
                    If InStr(sDate, "M", CompareMethod.Text) = 0 Then
                        ' Each substring is implicitly converted to Integer for the Date
                        ' constructor. A line shorter than 16 characters throws here, and the
                        ' whole Load is then logged as an error.
                        dtDate = New Date(sDate.Substring(6, 4), sDate.Substring(0, 2), sDate.Substring(3, 2), sDate.Substring(11, 2), sDate.Substring(14, 2), 0)
                        sDate = dtDate.ToString
                        ' The date is reformatted in the current culture, and its last three
                        ' characters are removed before it is shown.
                        sDate = sDate.Substring(0, sDate.Length - 3)
                    End If

                    lblLocDateTime.Text = " Backup Date: " & sDate
                    Dim sDBInc As String
                    ' Each pass reads one entry line. A three-character line is taken as the
                    ' database version and restarts the loop at once. Any other line is added to
                    ' the increments list and the line after it is read and thrown away. A Nothing
                    ' read at end of file ends the loop.
                    Do
                        sDBInc = objReader.ReadLine
                        If Not sDBInc Is Nothing Then
                            If sDBInc.Length = 3 Then
                                blnVerConfig = True
                                strRestoreDBVer = sDBInc
                                Continue Do
                            Else
                                cmbBackupIncrements.Properties.Items.Add(sDBInc)
                            End If
                        End If
                        objReader.ReadLine()
                        If sDBInc Is Nothing Then Exit Do
                    Loop
                    objReader.Close()
                End If
                'Code added ends
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

#Region "Tab Controls Click Events"

    ''' <summary>
    ''' Acts on the page currently shown and moves the wizard forward. The last three pages may
    ''' start a worker thread, then switch to progress page 4 and lock the navigation buttons.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Try
            Select Case tcBackupRestore.SelectedTabPageIndex
                Case 0 ' Backup/Restore Job selection page index
                    ' Index 0 is the manual backup. Default names use a "dd-MMM-yyyy HH.mm"
                    ' timestamp, with dots instead of colons so the name is valid for a file or
                    ' folder.
                    If rbtnBackup.SelectedIndex = 0 Then
                        If txtLocalBackupFileName.Text.Length = 0 Then
                            txtLocalBackupFileName.Text = ("Docsvault Backup " & Format(Now, "dd-MMM-yyyy HH.mm")).Trim
                            ' dtBackupDate is set only when the local name was empty; the media
                            ' path sets it again just before its thread starts.
                            dtBackupDate = Now
                        End If
                        If txtMediaBackupFileName.Text.Length = 0 Then
                            txtMediaBackupFileName.Text = ("Docsvault Backup " & Format(Now, "dd-MMM-yyyy HH.mm")).Trim
                        End If
                        lblManualBackupDescription.Text = "Use this option to take a full backup of the repository. If you have taken a full backup in the past, you may want to take an incremental backup to conserve space."
                        If txtBackupLocation.Text.Length = 0 Then txtBackupLocation.Text = BackupLocation
                        tcBackupRestore.SelectedTabPageIndex = 1
                        ' For media backups Next becomes Start, and the media timer then decides
                        ' whether it is enabled.
                        If rbtnBackupType.SelectedIndex = 1 Then
                            cmdNext.Text = "&Start"
                            tmrMediaCheck.Enabled = True
                        End If

                    Else
                        ' The scheduled option loads the full and incremental backup tasks by name
                        ' from the task scheduler. Each trigger is listed in its combo, and the
                        ' button reads Edit when triggers exist and Schedule when there are none.
                        Dim objsched As New TaskScheduler.ScheduledTasks
                        Dim objTask As TaskScheduler.Task
                        Dim i As Int16
                        Dim i1 As Int16
                        txtSchBackupFileName.Text = schBackupFileName
                        If txtSchBackupFileName.Text.Length = 0 Then txtSchBackupFileName.Text = schBackupFileName
                        objTask = objsched.OpenTask("ZenriMex Full Backup")
                        If Not objTask Is Nothing Then
                            txtSchBackupLocation.Text = schBackupLocation
                            For i = 0 To objTask.Triggers.Count - 1
                                cmbFullBackupSchedule.Properties.Items.Add(objTask.Triggers(i).ToString)
                            Next
                            If cmbFullBackupSchedule.Properties.Items.Count <> 0 Then
                                cmbFullBackupSchedule.SelectedIndex = 0
                                cmdScheduleFullBackup.Text = "Edit"
                            Else
                                cmbFullBackupSchedule.Properties.Items.Add("<Not Scheduled>")
                                cmbFullBackupSchedule.SelectedIndex = 0
                                cmdScheduleFullBackup.Text = "Schedule"
                            End If
                            objTask.Close()
                            objTask = Nothing
                        Else
                            cmbFullBackupSchedule.Properties.Items.Add("<Not Created>")
                            cmbFullBackupSchedule.SelectedIndex = 0
                        End If

                        objTask = objsched.OpenTask("ZenriMex Incremental Backup")
                        If Not objTask Is Nothing Then
                            For i1 = 0 To objTask.Triggers.Count - 1
                                cmbIncrementalBackupSchedule.Properties.Items.Add(objTask.Triggers(i1).ToString)
                            Next
                            If cmbIncrementalBackupSchedule.Properties.Items.Count <> 0 Then
                                cmbIncrementalBackupSchedule.SelectedIndex = 0
                                cmdScheduleIncrementalBackup.Text = "Edit"
                            Else
                                cmbIncrementalBackupSchedule.Properties.Items.Add("<Not Scheduled>")
                                cmbIncrementalBackupSchedule.SelectedIndex = 0
                                cmdScheduleIncrementalBackup.Text = "Schedule"
                            End If
                            objTask.Close()
                            objTask = Nothing
                        Else
                            cmbIncrementalBackupSchedule.Properties.Items.Add("<Not Created>")
                            cmbIncrementalBackupSchedule.SelectedIndex = 0
                        End If
                        ' The schedule page is the end of this path: Next is hidden, Back takes
                        ' its place and Cancel becomes Finish.
                        tcBackupRestore.SelectedTabPageIndex = 2
                        cmdNext.Visible = False
                        cmdBack.Left = cmdNext.Left
                        cmdCancel.Text = "&Finish"
                    End If
                Case 1 ' Backup selection page index
                    If CheckData() = False Then
                        Exit Sub
                    Else
                        ' blnTimerStop makes any tick already queued exit at once, so Next is not
                        ' re-enabled while the backup starts.
                        tmrMediaCheck.Stop()
                        tmrMediaCheck.Enabled = False
                        blnTimerStop = True
                        If rbtnBackupType.SelectedIndex = 0 Then
                            If chkDriveSpace(True) = True Then
                                strBackupFileName = txtLocalBackupFileName.Text
                                tcBackupRestore.SelectedTabPageIndex = 4
                                ' The DoEvents calls let the progress page and its animation
                                ' appear before the worker thread takes over.
                                Application.DoEvents()
                                picProcessImage.Image = Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType(), "LocalBackup.gif"))
                                Application.DoEvents()
                                thread = New Threading.Thread(AddressOf LocalBackup)
                                thread.Start()
                            Else
                                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("BR13"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Else
                            ' The media path checks drive space with False, while the local path
                            ' above uses True.
                            If chkDriveSpace(False) = False Then
                                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("BR22"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            End If
                            Application.DoEvents()
                            If cbxEraseDisk.Checked = False Then
                                ' Usable disc space is the free blocks times 2048 bytes per block,
                                ' less a 5 MiB margin. For example, 100,000 free blocks give
                                ' 204,800,000 − 5,242,880 = 199,557,120 bytes. The Int64 cast
                                ' keeps the product from overflowing for discs with 1,048,576
                                ' blocks or more.
                                If backupsize() > (CType(MCDBurner.FreeBlocksOnDisc(), Int64) * 2048 - 5 * 1024 * 1024) Then
                                    ' An oversized backup is refused only on a disc that has used
                                    ' blocks and existing sessions. On a blank disc it goes ahead,
                                    ' and splitSize below carries the per-disc capacity.
                                    If MCDBurner.TotalBlocksOnDisc() <> MCDBurner.FreeBlocksOnDisc() And MCDBurner.SessionsOnDisc() <> 0 Then
                                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("BR23"), strDVTitle)
                                        Exit Sub
                                    End If
                                End If
                                ' splitSize is only set when the disc is not being erased; with
                                ' erase checked it keeps its earlier value.
                                splitSize = CType(MCDBurner.FreeBlocksOnDisc(), Int64) * 2048 - 5 * 1024 * 1024
                            End If
                            strBackupFileName = txtMediaBackupFileName.Text
                            tcBackupRestore.SelectedTabPageIndex = 4
                            picProcessImage.Image = Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType(), "hourglass.gif"))
                            Application.DoEvents()
                            dtBackupDate = Now
                            thread = New Threading.Thread(AddressOf MediaBackup)
                            thread.Start()
                        End If
                    End If
                Case 2 'Scheduler
                Case 3 'Restore
                    ' Both restore types check the selection, then run restoreCheck, where a
                    ' result of 2 is refused with BR25. Two confirmations follow, then the
                    ' database version check and a final confirmation, before the thread starts.
                    If rbtnRestoreType.SelectedIndex = 0 Then ' Local Restore
                        If cmbBackupIncrements.SelectedIndex = -1 Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(Message("BR33"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        If txtRestorePath.Text.Trim = "" Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("BR24"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        If restoreCheck(True) = 2 Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("BR25"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        If DevExpress.XtraEditors.XtraMessageBox.Show(Message("BR32"), strDVTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.Cancel Then Exit Sub

                        'Version check of DB
                        If strRestoreDBVer Is Nothing OrElse strRestoreDBVer = "" Then
                            If DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("BR35"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
                        Else
                            If (strRestoreDBVer = "3.0" OrElse strRestoreDBVer = "3.1") And strSoftVersion = "3.5" Then
                                CType(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True), Microsoft.Win32.RegistryKey).SetValue("FirstRunDB", "True")
                                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("BR36"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                If strRestoreDBVer <> strSoftVersion Then
                                    If DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("BR35"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
                                End If
                            End If
                        End If
                        'End code Version Check of DB

                        If DevExpress.XtraEditors.XtraMessageBox.Show(Message("SR1"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
                        picProcessImage.Image = Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType(), "LocalRestore.gif"))
                        tcBackupRestore.SelectedTabPageIndex = 4
                        ' The local restore stops the service before its worker thread starts.
                        RestoreOptimization_StopService()
                        thread = New Threading.Thread(AddressOf LocalRestore)
                        thread.Start()
                    Else
                        If cmbRestoreDevice.SelectedIndex = -1 Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("BR26"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        If cmbBackupFolder.SelectedIndex = -1 Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("BR24"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        If restoreCheck(False) = 2 Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("BR25"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        If DevExpress.XtraEditors.XtraMessageBox.Show(Message("BR32"), strDVTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.Cancel Then Exit Sub

                        'Version check of DB
                        If strRestoreDBVer Is Nothing OrElse strRestoreDBVer = "" Then
                            If DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("BR35"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
                        Else
                            If (strRestoreDBVer = "3.0" OrElse strRestoreDBVer = "3.1") And strSoftVersion = "3.5" Then
                                CType(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True), Microsoft.Win32.RegistryKey).SetValue("FirstRunDB", "True")
                                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("BR36"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                If strRestoreDBVer <> strSoftVersion Then
                                    If DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("BR35"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
                                End If
                            End If
                        End If
                        'End code Version Check of DB

                        If DevExpress.XtraEditors.XtraMessageBox.Show(Message("SR1"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
                        picProcessImage.Image = Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(Me.GetType(), "MediaRestore.gif"))
                        tcBackupRestore.SelectedTabPageIndex = 4
                        thread = New Threading.Thread(AddressOf MediaRestore)
                        thread.Start()
                    End If
            End Select
            ' Back is enabled after any page change, but on the progress page both navigation
            ' buttons are disabled, so a running job cannot be started again or left from the
            ' wizard.
            cmdBack.Enabled = True
            If tcBackupRestore.SelectedTabPageIndex = 4 Then
                cmdBack.Enabled = False
                cmdNext.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only the options page and the schedule page have a way back, and both return to page 0. Back
    ''' is then disabled because page 0 is the first page.
    ''' </summary>
    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        Try
            Select Case tcBackupRestore.SelectedTabPageIndex
                Case 1 ' Backup selection page index
                    cmdNext.Text = "&Next"
                    tcBackupRestore.SelectedTabPageIndex = 0
                    ' Leaving the options page stops the media timer and re-enables Next, which
                    ' the timer may have disabled.
                    tmrMediaCheck.Enabled = False
                    cmdNext.Enabled = True
                Case 2 'Scheduler
                    cmdCancel.Text = "&Cancel"
                    tcBackupRestore.SelectedTabPageIndex = 0
                    ' Back returns to its fixed position of 272, undoing the move to Next's place
                    ' made when the schedule page was opened.
                    cmdBack.Left = 272
                    cmdNext.Visible = True

            End Select
            cmdBack.Enabled = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub


#End Region

#Region "Backup Type / Restore type"

    ''' <summary>
    ''' Both types label Next as Start. For a local backup Next is enabled at once and the media
    ''' timer stops. For a media backup, enabling Next is left to the timer.
    ''' </summary>
    Private Sub rbtnBackupType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnBackupType.SelectedIndexChanged
        Try
            If rbtnBackupType.SelectedIndex = 0 Then
                pnlLocalBackup.Visible = True
                pnlMediaBackup.Visible = False
                cmdNext.Text = "&Start"
                cmdNext.Enabled = True
                tmrMediaCheck.Enabled = False
            Else
                pnlMediaBackup.Visible = True
                pnlLocalBackup.Visible = False
                cmdNext.Text = "&Start"
                tmrMediaCheck.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ' If the value for the backup option is changed 
    Private Sub rbtnFullIncremental_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnFullIncremental.SelectedIndexChanged
        Try
            If rbtnFullIncremental.SelectedIndex = 0 Then
                ' The full backup name is built from the short date, with "/" replaced by "-", and
                ' the time, with ":" replaced by ".", so it contains no path separators or colons.
                txtLocalBackupFileName.Text = ("Docsvault Backup " & Replace(FormatDateTime(Today, DateFormat.ShortDate), "/", "-") & " " & Replace(Format(Now, "hh:mm tt"), ":", ".")).Trim
                lblLocalBackupName.Enabled = True
                txtLocalBackupFileName.Enabled = True
                lblManualBackupDescription.Text = "Use this option to take a full backup of the repository. If you have taken a full backup in the past, you may want to take an incremental backup to conserve space."
            Else
                ' An incremental backup adds to an existing full backup, so its name is cleared
                ' and cannot be edited.
                txtLocalBackupFileName.Text = String.Empty
                lblLocalBackupName.Enabled = False
                txtLocalBackupFileName.Enabled = False
                lblManualBackupDescription.Text = "Locate the file named ""DVbackconf.dvf"" from a previous full backup folder. This process will backup all the files and information that has changed since the last backup for the selected job."
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub rbtnRestoreType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnRestoreType.SelectedIndexChanged
        Try
            If rbtnRestoreType.SelectedIndex = 0 Then ' Local Restore option selected
                pnlMediaRestore.Visible = False
                ' Each panel is hidden first and DoEvents lets that repaint before the other panel
                ' is raised and shown.
                Application.DoEvents()
                pnlLocalRestore.BringToFront()
                pnlLocalRestore.Visible = True
            Else ' Media Restore option selected
                pnlLocalRestore.Visible = False
                Application.DoEvents()
                pnlMediaRestore.BringToFront()
                pnlMediaRestore.Visible = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

#Region "Cancel"

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            ' The form closes only when SaveBackupSetting returns True. The close then passes
            ' through FormClosing, which can still cancel it while a job runs.
            If SaveBackupSetting() Then Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

#Region "MediaCacheCheck"

    ''' <summary>
    ''' Runs while the media backup options page is shown and enables Next only for media that can
    ''' be used.
    ''' </summary>
    Private Sub tmrMediaCheck_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMediaCheck.Tick
        Try
            If blnTimerStop Then Exit Sub
            If MediaCheck() Then
                cmdNext.Enabled = True
            Else
                If MCDBurner.DeviceCount > 0 Then
                    ' Media that is ready but not writable is still accepted when erase is
                    ' checked, because the disc will be erased before the write. The match relies
                    ' on the exact label text.
                    If MCDBurner.TestUnitReady() And lblMedia.Text = "Media not writable" And cbxEraseDisk.Checked = True Then
                        cmdNext.Enabled = True
                    Else
                        cmdNext.Enabled = False
                    End If
                Else
                    cmdNext.Enabled = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

End Class
