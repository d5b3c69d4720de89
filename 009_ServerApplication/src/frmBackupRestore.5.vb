' Provides the backup and restore form's work: it checks disk space before a restore, clears
' safe-point folder copies, creates or edits scheduled full and incremental backup tasks, saves
' settings to the registry, and burns backups to optical media. A media backup runs from
' MediaBackup into BurnMedia. BurnMedia calls PrepareBackUp, which gathers the data only once, and
' then either burns the data or asks for another disc and calls itself again, or hands off to
' EraseMedia. Status text is passed through the shared strLabelMessage field and shown by invoking
' UpdateStatusLabel, so the field must be set before each Invoke. The two schedule handlers and
' SaveBackupSetting all run checkScheduleData before they act on the schedule fields.
Option Explicit On 

Imports DevExpress.XtraEditors
Imports System.Management
Imports System.Threading
Imports FirebirdSql.Data.FirebirdClient
Imports System.IO
Imports TaskScheduler

Partial Public Class frmBackupRestore
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Windows Form Designer generated code "

#End Region

#Region " Global Variables "
#End Region

#Region " Private Functions "

    ''' <summary>
    ''' Deletes the suffixed copies Docs1, Idx Data1 and Tab1 that sit beside the live folders in
    ''' the parent of strDocsLocation. For example, "D:\Data\Docs" gives the parent "D:\Data". It
    ''' deletes them only when all three live folders exist, so a copy is never removed while the
    ''' live set is incomplete.
    ''' </summary>
    Public Sub DeleteSafePoint()
        Try
            If (Directory.Exists(Path.GetDirectoryName(strDocsLocation) & "\Docs")) And (Directory.Exists(Path.GetDirectoryName(strDocsLocation) & "\Idx Data")) And (Directory.Exists(Path.GetDirectoryName(strDocsLocation) & "\Tab")) Then
                If Directory.Exists(Path.GetDirectoryName(strDocsLocation) & "\Docs1") Then
                    DeleteFolder(Path.GetDirectoryName(strDocsLocation) & "\Docs1")
                End If
                If Directory.Exists(Path.GetDirectoryName(strDocsLocation) & "\Idx Data1") Then
                    DeleteFolder(Path.GetDirectoryName(strDocsLocation) & "\Idx Data1")
                End If
                If Directory.Exists(Path.GetDirectoryName(strDocsLocation) & "\Tab1") Then
                    DeleteFolder(Path.GetDirectoryName(strDocsLocation) & "\Tab1")
                End If
            End If
        Catch Ex As Exception
            WriteLog(Ex.ToString)
            ' A thread abort is reported as a user-cancelled restore. Any other error only sets
            ' the failure label.
            If TypeOf Ex Is Threading.ThreadAbortException Then
                XtraMessageBox.Show(Me, Message("BR12"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                lblMessage.Text = "Restore aborted by user."
            Else
                lblMessage.Text = "Restore failed due to errors."
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when the archive drive already has more free space than the backup needs, and
    ''' allows a safe-point copy. Returns 1 when there is only enough once the current archive
    ''' folder's space is counted, so no safe point is made. Returns 2 when even that is too little,
    ''' or when the backup's configuration or the disk cannot be read.
    ''' </summary>
    Public Function restoreCheck(ByVal LocalRestore As Boolean) As Int16
        Try
            ' The first two characters of the documents path are taken as the drive, e.g. "D:"
            ' from "D:\Data\Docs". The drive's free space is compared against the size the backup
            ' recorded.
            Dim backupDrive As String = strDocsLocation.Substring(0, 2)
            Dim conf As StreamReader
            Dim freeSpaceOnMedia As Long
            If LocalRestore Then
                conf = File.OpenText(txtRestorePath.Text & "\DVbackconf.dvf")
                ' In the local backup's config file, the size line comes after the increment's
                ' pairs of lines. SelectedIndex 0 skips 3 lines and reads the 4th, and
                ' SelectedIndex 1 skips 5 lines and reads the 6th. One more line is skipped when
                ' blnVerConfig is set.
                If blnVerConfig Then conf.ReadLine()
                For XX As Int16 = 1 To ((cmbBackupIncrements.SelectedIndex + 1) * 2) + 1
                    conf.ReadLine()
                Next
                freeSpaceOnMedia = CLng(conf.ReadLine())
                conf.Close()
            Else
                ' The device entry up to its first blank is taken as the drive root, and
                ' the backup folder name is appended to it.
                Dim RestoreLocation As String = cmbRestoreDevice.Text.Split(" "c)(0) & cmbBackupFolder.Text & "\"
                conf = File.OpenText(RestoreLocation & "\DVbackconf.dvf")
                ' In a device backup's config file, the 4th line holds the required size and the
                ' 5th holds the database version, which is kept in strRestoreDBVer.
                conf.ReadLine()
                conf.ReadLine()
                conf.ReadLine()
                freeSpaceOnMedia = CLng(conf.ReadLine())
                strRestoreDBVer = conf.ReadLine()
                conf.Close()
            End If
            ' The drive's free space is read through a management object for the logical disk. Get
            ' loads its properties before FreeSpace is read.
            Dim disk As Object = New LogicalDisk(backupDrive)
            disk.Get()
            If CLng(CULng(disk("FreeSpace")).ToString) > freeSpaceOnMedia Then
                blnCreateSafePoint = True
                Return 0
            Else
                ' For example, with 10 GB free, a 3 GB archive folder and a 12 GB backup: 10 is
                ' not above 12, but 10 + 3 = 13 is, so the result is 1 and no safe point is set.
                If CLng(CULng(disk("FreeSpace")).ToString) + GetFolderSize(Path.GetDirectoryName(strDocsLocation)) > freeSpaceOnMedia Then
                    blnCreateSafePoint = False
                    Return 1
                Else
                    Return 2
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
            ' Any read or parse failure, such as a missing config file or a non-numeric size line,
            ' falls here and is treated as too little space.
            Return 2
        End Try
    End Function

    Private Sub cmdBackupLocationSchFull_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackupLocationSchFull.Click
        ' Lets the user choose a folder for scheduled full backups and puts it in
        ' txtSchBackupLocation.
        Dim bfd As New System.Windows.Forms.FolderBrowserDialog
        Dim i As Int16
        Try
            bfd.ShowNewFolderButton = True
            bfd.Description = "Select a location:"
            bfd.ShowDialog()
            ' A cancelled dialog leaves SelectedPath empty, so the text box keeps its old value.
            If bfd.SelectedPath.Length = 0 Then
                Exit Sub
            End If
            For i = 0 To rmDrives.Count - 1
                ' A path beginning with a drive of rmDrives, such as "E:\", is refused:
                ' scheduled backups cannot target those drives.
                If bfd.SelectedPath.StartsWith(rmDrives.Item(i)) Then
                    XtraMessageBox.Show(Me, Message("BR1") + vbCrLf + Message("BR2"), strDVTitle)
                    Exit Sub
                End If
            Next
            txtSchBackupLocation.Text = bfd.SelectedPath
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdBackupLocationSchIncremental_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Creates the scheduled full-backup task if it does not exist yet, or edits the schedule of
    ''' the existing one. It then lists the task's triggers in cmbFullBackupSchedule.
    ''' </summary>
    Private Sub cmdScheduleFullBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdScheduleFullBackup.Click
        Dim ts As New TaskScheduler.ScheduledTasks
        Dim st As TaskScheduler.Task
        Try
            If checkScheduleData() = False Then
                Exit Sub
            End If
            ts = New TaskScheduler.ScheduledTasks()
            ' OpenTask returns Nothing when no task has this name, and that case leads to creating
            ' a new one.
            st = ts.OpenTask("ZenriMex Full Backup")
            If st Is Nothing Then
                XtraMessageBox.Show(Message("BR17"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' The task runs under the account the user types into frmUserInformation.
                ' Cancelling that dialog stops here and creates no task.
                Dim frmUserInfo As New frmUserInformation
                If frmUserInfo.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    st = ts.CreateTask("ZenriMex Full Backup")
                    st.ApplicationName = Application.StartupPath & "\dvScheduleBackup.exe"
                    st.WorkingDirectory = Application.StartupPath
                    ' The "\F" argument passed to the scheduled-backup executable in the startup
                    ' folder marks this as the full backup. The incremental handler passes "\I".
                    st.Parameters = "\F"
                    st.SetAccountInformation(frmUserInfo.txtUserName.Text, frmUserInfo.txtPassword.Text)
                    ' Save is called only when the schedule property sheet returns True. After
                    ' saving, the first trigger is shown and the button changes to "Edit".
                    If st.DisplayPropertySheet(TaskScheduler.Task.PropPages.Schedule) Then
                        st.Save()
                        cmbFullBackupSchedule.Properties.Items.Clear()
                        cmbFullBackupSchedule.Properties.Items.Add(st.Triggers(0).ToString)
                        cmbFullBackupSchedule.SelectedIndex = 0
                        cmdScheduleFullBackup.Text = "Edit"
                    End If
                Else
                    Exit Sub
                End If
            Else
                If st.DisplayPropertySheet(TaskScheduler.Task.PropPages.Schedule) Then
                    st.Save()
                    cmbFullBackupSchedule.Properties.Items.Clear()
                    For i As Int16 = 0 To st.Triggers.Count - 1
                        cmbFullBackupSchedule.Properties.Items.Add(st.Triggers(i).ToString)
                    Next
                    ' When the user has removed every trigger, the combo shows "<Not Scheduled>".
                    ' SaveBackupSetting detects this text through its characters "Not" at index 1.
                    If cmbFullBackupSchedule.Properties.Items.Count <> 0 Then
                        cmbFullBackupSchedule.SelectedIndex = 0
                    Else
                        cmbFullBackupSchedule.Properties.Items.Add("<Not Scheduled>")
                        cmbFullBackupSchedule.SelectedIndex = 0
                        cmdScheduleFullBackup.Text = "Schedule"
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Does the same as the full-backup handler for the incremental task: it has its own task name,
    ''' passes the "\I" argument and fills cmbIncrementalBackupSchedule.
    ''' </summary>
    Private Sub cmdScheduleIncrementalBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdScheduleIncrementalBackup.Click
        Dim ts As New TaskScheduler.ScheduledTasks
        Dim st As TaskScheduler.Task
        Try
            If checkScheduleData() = False Then
                Exit Sub
            End If
            ts = New TaskScheduler.ScheduledTasks()
            st = ts.OpenTask("ZenriMex Incremental Backup")
            If st Is Nothing Then
                XtraMessageBox.Show(Message("BR17"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Dim frmUserInfo As New frmUserInformation
                If frmUserInfo.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' The new task gets the account from the dialog and the same executable and
                    ' working directory as the full-backup task.
                    st = ts.CreateTask("ZenriMex Incremental Backup")
                    st.ApplicationName = Application.StartupPath & "\dvScheduleBackup.exe"
                    st.WorkingDirectory = Application.StartupPath
                    st.Parameters = "\I"
                    st.SetAccountInformation(frmUserInfo.txtUserName.Text, frmUserInfo.txtPassword.Text)
                    If st.DisplayPropertySheet(TaskScheduler.Task.PropPages.Schedule) Then
                        st.Save()
                        cmbIncrementalBackupSchedule.Properties.Items.Clear()
                        cmbIncrementalBackupSchedule.Properties.Items.Add(st.Triggers(0).ToString)
                        cmbIncrementalBackupSchedule.SelectedIndex = 0
                        cmdScheduleIncrementalBackup.Text = "Edit"
                    End If
                Else
                    Exit Sub
                End If
            Else
                ' The existing task's schedule sheet is reopened. Only a confirmed sheet saves the
                ' task and refreshes the trigger list.
                If st.DisplayPropertySheet(TaskScheduler.Task.PropPages.Schedule) Then
                    st.Save()
                    cmbIncrementalBackupSchedule.Properties.Items.Clear()
                    For i As Int16 = 0 To st.Triggers.Count - 1
                        cmbIncrementalBackupSchedule.Properties.Items.Add(st.Triggers(i).ToString)
                    Next
                    If cmbIncrementalBackupSchedule.Properties.Items.Count <> 0 Then
                        cmbIncrementalBackupSchedule.SelectedIndex = 0
                    Else
                        cmbIncrementalBackupSchedule.Properties.Items.Add("<Not Scheduled>")
                        cmbIncrementalBackupSchedule.SelectedIndex = 0
                        cmdScheduleIncrementalBackup.Text = "Schedule"
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the backup and restore paths and the scheduled file name and location from the
    ''' server's registry key into shared fields.
    ''' </summary>
    Public Sub GetBackupSettings()
        Do
            Try
                BackupLocation = CStr(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", False).GetValue("BackupLocation"))
                RestoreLocation = CStr(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", False).GetValue("RestoreLocation"))
                schBackupFileName = CStr(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", False).GetValue("schBackupFileName"))
                schBackupLocation = CStr(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", False).GetValue("schBackupLocation"))

                ' VB compares a string with Nothing as equal to an empty string, so a missing or
                ' empty value in any of these three fields counts as absent. RestoreLocation is
                ' not checked.
                If BackupLocation = Nothing Or schBackupFileName = Nothing Or schBackupLocation = Nothing Then
                    ' The exception only sends control to the Catch below, where defaults are
                    ' written before the loop reads the values again.
                    Throw New System.Exception
                End If
                Exit Do

            Catch Ex As Exception
                ' A missing registry key also ends up here, because GetValue is called on the
                ' Nothing returned by OpenSubKey. The loop ends only once the three values read
                ' back non-empty.
                ApplicationDefaultSettings(Modules.backup)
                Exit Try
            End Try
        Loop

    End Sub

    ''' <summary>
    ''' Checks the schedule fields in order: file name present, file name free of restricted
    ''' characters, then location present. It shows the message for the first field that fails.
    ''' </summary>
    Public Function checkScheduleData() As Boolean
        Try
            If txtSchBackupFileName.Text.Trim() = "" Then
                XtraMessageBox.Show(Me, Message("BR3"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Exit Function leaves the Boolean at its default of False. An exception in the
                ' Catch below also returns False.
                Exit Function
            ElseIf txtSchBackupFileName.Text.IndexOfAny(restrictedChars) >= 0 Then
                XtraMessageBox.Show(Me, "\/:*?<>|"" " & Message("BR11"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            ElseIf txtSchBackupLocation.Text.Trim() = "" Then
                XtraMessageBox.Show(Me, Message("BR4"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            Else
                Return True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Saves the fields of the currently selected tab to the registry and returns False only when
    ''' schedule validation fails. Tabs other than 2 and 4 save nothing and return True.
    ''' </summary>
    Public Function SaveBackupSetting() As Boolean
        Do
            Try
                Select Case tcBackupRestore.SelectedTabPageIndex
                    'Saving Schedule Backup File Name
                    Case 2
                        ' "<Not Scheduled>".Substring(1, 3) is "Not". So the schedule fields are
                        ' validated and saved only when at least one of the two backups has a real
                        ' trigger.
                        If cmbFullBackupSchedule.Text.Substring(1, 3) <> "Not" Or cmbIncrementalBackupSchedule.Text.Substring(1, 3) <> "Not" Then
                            If checkScheduleData() Then
                                Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("schBackupFileName", txtSchBackupFileName.Text)
                                Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("schBackupLocation", txtSchBackupLocation.Text)
                            Else
                                Return False
                            End If
                        End If
                    Case 4
                        ' When the backup type is anything but index 1, blnBackup decides what is
                        ' saved. A backup saves both its folder and folder\filename as the restore
                        ' path, and a restore saves only the chosen restore path.
                        If rbtnBackupType.SelectedIndex <> 1 Then
                            If blnBackup Then
                                'save backup settings in registry
                                Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("BackupLocation", txtBackupLocation.Text)
                                Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("RestoreLocation", txtBackupLocation.Text & "\" & txtLocalBackupFileName.Text)
                            Else
                                'save restore settings in registry
                                Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("RestoreLocation", txtRestorePath.Text)
                            End If
                        End If
                End Select

                Return True

            Catch Ex As Exception
                ' On any error, default settings are written and the Do loop runs the save again.
                ApplicationDefaultSettings(Modules.backup)
                Exit Try
            End Try
        Loop
    End Function

    ''' <summary>
    ''' Entry point of a media backup. It points the temporary sub-folder at the backup file name
    ''' and runs the burn, turning any failure into status messages and UI notifications.
    ''' </summary>
    Private Sub MediaBackup()
        Try
            strBackupSubDirectory = TmpDir & "\Melranex Temp Folder\" & strBackupFileName
            BurnMedia()
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' A Firebird IscException message is treated like a thread abort, as a backup the user
            ' cancelled.
            If TypeOf ex Is Threading.ThreadAbortException Or (ex.Message = "Exception of type FirebirdSql.Data.Common.IscException was thrown.") Then
                XtraMessageBox.Show(Message("BR12"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                strLabelMessage = "Backup aborted by user."
                Me.Invoke(UpdateStatusLabel)
                Me.Invoke(OnBackupFailed)
            Else
                ' The text "File Size Exception" is matched by message text to report that the
                ' backup is larger than the media.
                If ex.Message = "File Size Exception" Then
                    Me.Invoke(OnBackupFailed)
                    strLabelMessage = "Backup failed due to file size greater than the total storage capacity of the media."
                    Me.Invoke(UpdateStatusLabel)
                Else
                    Me.Invoke(OnBackupFailed)
                End If
            End If

            ' Deleting the temporary folder and calling OnBackupFinished happen only inside this
            ' Catch, that is, after a failure.
            If Directory.Exists(TmpDir) Then DeleteFolder(TmpDir)
            Me.Invoke(OnBackupFinished)
        End Try
    End Sub

    Private Sub BurnMedia()
        Try
            cmdCancel.Text = "&Cancel"

            ' When erasing is requested and the disc is neither blank (free blocks equal total
            ' blocks) nor session-free, erasing is started and this call ends without burning.
            If cbxEraseDisk.Checked Then
                If (Not (MCDBurner.TotalBlocksOnDisc() = MCDBurner.FreeBlocksOnDisc())) And (Not (MCDBurner.SessionsOnDisc() = 0)) Then
                    EraseMedia()
                    Exit Sub
                Else
                    ' Free space is blocks × 2048 bytes minus 5 MB of headroom. For example,
                    ' 100,000 free blocks give 204,800,000 − 5,242,880 = 199,557,120 bytes.
                    splitSize = (MCDBurner.FreeBlocksOnDisc() * 2048L) - (5 * 1024 * 1024)
                End If
            End If

            ' PrepareBackUp does its work only on the first call, so recursive calls for another
            ' disc reuse the data already prepared.
            PrepareBackUp()

            Application.DoEvents()
            Do
                MCDBurner.ClearAll()

                ' On a writable disc that already has sessions, session 0 is imported into the
                ' root. A nonzero import result ends the loop. A zero result shows a message and
                ' repeats the import after ClearAll.
                If (MCDBurner.SessionsOnDisc > 0) And (MCDBurner.Writable) Then
                    Dim importResult As Integer = CInt(MCDBurner.ImportSession(0, "\"))
                    strLabelMessage = "Importing previous sessions..."
                    Me.Invoke(UpdateStatusLabel)
                    If importResult <> 0 Then
                        Exit Do
                    End If
                    XtraMessageBox.Show(Me, Message("BR10"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Exit Do
                End If
            Loop

            picProcessImage.Image = System.Drawing.Image.FromStream(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Me.GetType, "MediaBackup.gif"))

            Dim strBurnerLabel As String = CStr(IIf(txtMediaBackupFileName.Text.EndsWith("\"), txtMediaBackupFileName.Text.Substring(0, txtMediaBackupFileName.Text.Length - 1), txtMediaBackupFileName.Text))
            MCDBurner.JolietFS = True
            MCDBurner.BurnProof = True
            MCDBurner.FinalizeDisc = cbxFinalizeDisk.Checked
            ' The free capacity is converted from 2048-byte blocks to bytes so it can be compared
            ' with the folder size from GetFolderSize.
            Dim freeBlocks As Long = MCDBurner.FreeBlocksOnDisc() * 2048L

            strLabelMessage = "Adding files to compilation..."
            Me.Invoke(UpdateStatusLabel)

            MCDBurner.SetDeviceSpeed(CInt(Val(cmbSpeed.Text)), CInt(Val(cmbSpeed.Text)))

            ' SplitsBurnOnDisk is a String used as a number. At "0" the backup is not split and
            ' names stay as they are. At "1" the suffix "1" is appended to both name and folder, once:
            ' a call again for the same disc (another disc put in) finds it there already.
            ' Later values take the place of the suffix after the typed name, e.g. "Backup1" with
            ' "2" becomes "Backup2" and "Backup9" with "10" becomes "Backup10".
            If CDbl(SplitsBurnOnDisk) > 0 Then
                If CDbl(SplitsBurnOnDisk) > 1 Then
                    strBackupFileName = txtMediaBackupFileName.Text & SplitsBurnOnDisk
                    strBackupSubDirectory = TmpDir & "\Melranex Temp Folder\" & strBackupFileName
                ElseIf strBackupFileName = txtMediaBackupFileName.Text Then
                    strBackupFileName = strBackupFileName & SplitsBurnOnDisk
                    strBackupSubDirectory = strBackupSubDirectory & SplitsBurnOnDisk
                End If
            End If

            Dim size As Long = GetFolderSize(strBackupSubDirectory)

            ' The whole backup folder is burned only when it fits in the remaining space.
            ' Otherwise the user is asked for another disc.
            If freeBlocks >= size Then
                MCDBurner.CreateDir("\", strBackupFileName)
                ' Copies the temporary backup folder recursively under a same-named folder at the
                ' disc root.
                MCDBurner.InsertDir("\" & strBackupFileName, strBackupSubDirectory, "*.*", True, False)
                ' The String counter is converted to a number, increased and stored back, e.g. "1"
                ' becomes "2". The next disc therefore gets the next name suffix.
                SplitsBurnOnDisk += 1
                MCDBurner.Prepare()
                Me.Invoke(OnBurnStarting)
                Dim burnResult As Boolean = MCDBurner.Burn()
                strLabelMessage = "Burning backup to media at " & cmbSpeed.Text & "..."
                Me.Invoke(UpdateStatusLabel)
            Else
                Do
                    strLabelMessage = ""
                    Me.Invoke(UpdateStatusLabel)

                    MCDBurner.EjectMedium()

                    ' After ejecting, OK loads the new medium and waits in a busy loop until the
                    ' drive reports ready. The whole burn is then retried on the new disc.
                    If XtraMessageBox.Show(Me, Message("BR23"), strDVTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                        MCDBurner.LoadMedium()
                        Application.DoEvents()
                        Do
                        Loop Until MCDBurner.TestUnitReady

                        If cbxEraseDisk.Checked Then
                            ' A blank or session-free disc is burned straight away. Otherwise,
                            ' with erasing requested, it is erased first.
                            If MCDBurner.TotalBlocksOnDisc() = MCDBurner.FreeBlocksOnDisc Or (MCDBurner.SessionsOnDisc() = 0) Then
                                BurnMedia()
                                Exit Sub
                            Else
                                EraseMedia()
                                Exit Sub
                            End If
                        Else
                            BurnMedia()
                            Exit Sub
                        End If

                    End If
                    ' Cancelling the disc prompt asks whether to try again. Yes repeats the eject
                    ' and prompt. No reports the abort and closes the form.
                    If XtraMessageBox.Show(Me, Message("BR27"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        Continue Do
                    Else
                        strLabelMessage = "Backup aborted by user."
                        Me.Invoke(UpdateStatusLabel)
                        Me.Close()
                        Exit Sub
                    End If
                Loop While True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' Stops the progress timer by setting its due time to Infinite before the error is
            ' passed back to MediaBackup.
            If Not tmrProgress Is Nothing Then tmrProgress.Change(Timeout.Infinite, 500)
            Throw ex
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Erases the current disc when the drive allows it. It keeps ejecting and warning until it
    ''' gets an erasable disc or a disc with no free blocks.
    ''' </summary>
    Private Sub EraseMedia()
        Try
            Do
                If MCDBurner.Erasable() Then
                    ' Cancel is disabled before an erase starts.
                    cmdCancel.Enabled = False
                    If Not (MCDBurner.FreeBlocksOnDisc() = MCDBurner.TotalBlocksOnDisc()) Then
                        ' Erase type index 0 passes True to EraseDisc and index 1 passes False. A
                        ' disc that is already blank is not erased.
                        If cmbEraseType.SelectedIndex = 0 Then
                            MCDBurner.EraseDisc(True)
                        End If
                        If cmbEraseType.SelectedIndex = 1 Then
                            MCDBurner.EraseDisc(False)
                        End If
                        strLabelMessage = "Erasing medium..."
                        Me.Invoke(UpdateStatusLabel)
                    End If
                    Exit Sub
                Else
                    ' A non-erasable disc with zero free blocks ends the method without erasing.
                    ' Any other non-erasable disc is ejected, a warning is shown, and the loop
                    ' checks the next disc.
                    If MCDBurner.FreeBlocksOnDisc() = 0 Then
                        Exit Sub
                    Else
                        MCDBurner.EjectMedium()
                        XtraMessageBox.Show(Me, Message("BR12"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            Loop While True
        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Gathers everything the backup needs into the temporary folder: database, index, documents
    ''' and configuration, in that order. It then starts the progress timer.
    ''' </summary>
    Private Function PrepareBackUp() As Boolean
        Try
            ' _reservedFlag makes preparation run once per backup. Repeated BurnMedia calls for
            ' further discs return here at once.
            If _reservedFlag = True Then
                Return True
            End If

            'Backup DB
            strLabelMessage = "Preparing data for backup..."
            Me.Invoke(UpdateStatusLabel)

            BackUpDB()
            'Backup index
            BackUpIndex()

            'Backup Docs
            BackUpDocs(strDocsLocation)

            'Backup configuration data
            Writeconfig()

            ' The flag is set only after all four steps succeed. If a step throws, the next call
            ' runs the preparation again.
            _reservedFlag = True

            ' The progress timer fires tmrProgress_Tick at once and then every 500 ms until
            ' BurnMedia's error path stops it.
            tmrProgress = New Threading.Timer(AddressOf tmrProgress_Tick, Nothing, 0, 500)
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Function

#End Region

End Class
