' Lets the user write a set of selected entries to an optical disc through the MCDBurner control
' and shows disc, space, speed and progress state while doing so. Load totals the byte size of the
' entries, fills the device list and checks the media, and a form timer keeps re-checking until
' Burn is pressed. Burn confirms temp space (which sets TmpDir) and starts a worker thread. The
' worker either exports the entries into a staging folder or inserts them directly, then prepares
' and starts the write. Progress is polled by a threading timer, UI changes are marshalled through
' the delegate fields, and the write and verify events finish the run.
Imports System.IO
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraEditors
Imports DVCommon.ModMain
Imports DVCommon.SharedMMF

Public Class frmBurnToCD

#Region "Declaration"
    ''' <summary>
    ''' Rows are read by column name: PATH always, SIZE in the non-LC mode, TAG and NAME in the LC
    ''' mode.
    ''' </summary>
    Dim dtTable As DataTable
    Dim thread As Thread
    ''' <summary>
    ''' Total bytes of all selected entries, set once in Load and used for the space bar, the
    ''' temp-space check and the verify progress maximum.
    ''' </summary>
    Dim SelectedSize As Long
    ''' <summary>
    ''' Result of the last diskCheck; Burn refuses to start while this is False.
    ''' </summary>
    Dim FreeSizeAvailable As Boolean
    ''' <summary>
    ''' Chooses between the two modes: True inserts paths from the table straight onto the disc,
    ''' False exports to a staging folder first.
    ''' </summary>
    Dim blnLCFileFolder As Boolean
    ''' <summary>
    ''' Compared with MCDBurner.CtlState.
    ''' </summary>
    Const CS_IDLE As Integer = 0
    Const CS_WRITING As Integer = 1
    Const CS_VERIFYING As Integer = 9
    Dim CancelProcess As Boolean = True
    ''' <summary>
    ''' Paths handed to the export in the non-LC mode, one slot per table row.
    ''' </summary>
    Dim arrPath() As String
    ''' <summary>
    ''' Created only after a successful Burn call; the write and verify handlers stop it with
    ''' Change(-1, 500).
    ''' </summary>
    Dim tmrProgress As System.Threading.Timer
    ''' <summary>
    ''' Written by the worker thread just before invoking wl, which copies it to lblMessage on the
    ''' UI thread.
    ''' </summary>
    Dim strLabelMessage As String
    ''' <summary>
    ''' Value shown by the progress bar, set by tmrProgress_Tick before it invokes up.
    ''' </summary>
    Dim editvalue As Integer
    ''' <summary>
    ''' Staging root chosen by chkDriveSpace; the export target, the inserted folder and the folder
    ''' deleted on close all hang under it.
    ''' </summary>
    Dim TmpDir As String
    ''' <summary>
    ''' Set once Burn starts so that any media-check tick already queued returns at once.
    ''' </summary>
    Dim blnTimerStop As Boolean
#End Region

#Region "Form Events"
    ''' <summary>
    ''' The table is kept by reference, so the form works on the caller's rows.
    ''' </summary>
    Public Sub New(ByVal Table As DataTable, ByVal IsLCFileFolder As Boolean)

        MyBase.New()
        dtTable = Table
        ' Only the default view is sorted; the loops elsewhere read dtTable.Rows.
        If IsLCFileFolder = False Then
            dtTable.DefaultView.Sort = "SIZE"
        End If
        blnLCFileFolder = IsLCFileFolder
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Closing is refused while work is running: the user is asked to confirm, a live worker is
    ''' told to cancel, and a busy control is aborted. The staging folder is removed only once the
    ''' close gets past these checks.
    ''' </summary>
    Private Sub frmBurnToCD_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If thread Is Nothing = False Then
                ' This prompt is asked only while the button still reads Cancel; once a run ends
                ' with the Close caption, closing goes straight through.
                If thread Is Nothing = False And cmdCancel.Text = My.Resources.ButtonCaptionCancel Then
                    Dim dlgResult As DialogResult = XtraMessageBox.Show(Me, Message("A175"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                    If dlgResult = Windows.Forms.DialogResult.No Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
                ' A live worker cannot be stopped here, so the close is refused and
                ' blnBurningCancel is raised for the worker to see after the export returns.
                If thread.IsAlive Then
                    blnBurningCancel = True
                    e.Cancel = True
                    Exit Sub
                End If
                ' After the worker has handed off, the control itself may still be writing or
                ' verifying, so it is aborted and the form stays open showing the cancelled state.
                If MCDBurner.CtlState <> CS_IDLE Then
                    Dim dlgResult As DialogResult = XtraMessageBox.Show(Me, Message("A142"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                    If dlgResult = DialogResult.Yes Then
                        lblMessage.Text = My.Resources.Burn_msg_Cancelling
                        Application.DoEvents()
                        ' A due time of -1 disables the threading timer, so no more progress ticks
                        ' run during the abort.
                        tmrProgress.Change(-1, 500)
                        MCDBurner.AbortOperation()
                        ' Waits on the UI thread with no timeout until the control reports CS_IDLE.
                        Do Until MCDBurner.CtlState = CS_IDLE
                        Loop
                        e.Cancel = True
                    Else
                        e.Cancel = True
                        Exit Sub
                    End If
                    lblMessage.Text = My.Resources.Burn_msg_cancelled
                    cmdCancel.Text = My.Resources.ButtonCaptionClose
                End If
            End If
            ' This is also reached after an abort, so the staging folder is cleared even though
            ' the form stays open.
            If Directory.Exists(TmpDir & "\Melranex\Burn") Then DeleteFolder(TmpDir & "\Melranex\Burn")
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Loading sets up the device list and saved options, totals the selected bytes for the chosen
    ''' mode, then does one media and space check. When SHOWCDFORM is FALSE and the disc has room,
    ''' Load starts the burn by itself.
    ''' </summary>
    Private Sub frmBurnToCD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - " & Text
            cmdBurn.Enabled = False
            picCDBurning.Visible = False
            lblExceedSize.Visible = False
            MCDBurner.AuthorizationName = "Sample Licensee, Inc"
            MCDBurner.AuthorizationKey = "YOUR_AUTHORIZATION_KEY"
            Dim i As Int16
            For i = 0 To MCDBurner.DeviceCount - 1
                ' Only the text after the first comma of each device name is listed; for example,
                ' "A,B" shows as "B".
                cmbDevices.Properties.Items.Add(MCDBurner.DeviceName(i).Substring(MCDBurner.DeviceName(i).IndexOf(",") + 1))
            Next
            If MCDBurner.DeviceCount > 0 Then
                ' A saved device of "-1" means none has been chosen, so the first device is used.
                If strDVVariables.BURNINGDEVICE = "-1" Then
                    MCDBurner.SelectDevice(0)
                    cmbDevices.SelectedIndex = 0
                Else
                    MCDBurner.SelectDevice(CInt(strDVVariables.BURNINGDEVICE))
                    cmbDevices.SelectedIndex = CInt(strDVVariables.BURNINGDEVICE)
                    ' If the saved index selected nothing in the list, the first device is used
                    ' and the saved value is reset to "-1".
                    If cmbDevices.SelectedIndex = -1 Then
                        MCDBurner.SelectDevice(0)
                        strDVVariables.BURNINGDEVICE = "-1"
                    End If
                End If
            End If
            If strDVVariables.VERIFYDATA.ToUpper(Cl_En) = "TRUE" Then
                cbxVerifyDisk.Checked = True
            Else
                cbxVerifyDisk.Checked = False
            End If
            ' The array gets one slot per row in both modes, but only the non-LC branch fills it.
            ReDim arrPath(dtTable.Rows.Count - 1)
            For i = 0 To dtTable.Rows.Count - 1
                If blnLCFileFolder Then
                    ' A TAG of "b" marks a folder, whose size is read from disk by walking it; any
                    ' other row counts as a single file.
                    If dtTable.Rows(i)("TAG") = "b" Then
                        SelectedSize += GetFolderSize(dtTable.Rows(i)("PATH"))
                    Else
                        SelectedSize += FileLen(dtTable.Rows(i)("PATH"))
                    End If
                Else
                    ' In the non-LC mode, a last path segment starting with "FD" or "DR" is
                    ' treated as a folder id. Its first 10 characters go to FolderSize, which sums
                    ' sizes from the database. For example, "...\FD12345678abc" passes
                    ' "FD12345678".
                    If dtTable.Rows(i)("PATH").Substring(dtTable.Rows(i)("PATH").LastIndexOf("\") + 1, 2) = "FD" Or dtTable.Rows(i)("PATH").Substring(dtTable.Rows(i)("PATH").LastIndexOf("\") + 1, 2) = "DR" Then
                        ' totalSize is the accumulator FolderSize writes to, so it is cleared
                        ' before each folder and after its value is added.
                        totalSize = 0
                        FolderSize(dtTable.Rows(i)("PATH").Substring(dtTable.Rows(i)("PATH").LastIndexOf("\") + 1, 10))
                        SelectedSize += totalSize
                        totalSize = 0
                    Else
                        SelectedSize += dtTable.Rows(i)("SIZE")
                    End If
                    arrPath(i) = dtTable.Rows(i)("PATH")
                End If
                ' Resetting this per row makes the next FolderSize call count its own root folder
                ' once.
                blnFirstFolder = True
            Next
            ' diskCheck needs writable media, so it runs only when MediaCheck succeeds; otherwise
            ' the space bars are collapsed.
            Dim blnVal As Boolean = MediaCheck()
            If blnVal Then
                Dim blnDiskCheck As Boolean = diskCheck()
                If blnDiskCheck Then
                    FreeSizeAvailable = True
                End If
            Else
                lblUsedSpace.Width = 0
                lblSelectedSpace.Width = 0
                lblExceedSize.Width = 0
            End If
            ' The Enabled test relies on MediaCheck, which enables Burn only for writable media.
            If strDVVariables.SHOWCDFORM.ToUpper(Cl_En) = "FALSE" And cmdBurn.Enabled = True Then
                If FreeSizeAvailable Then
                    cmdBurn.PerformClick()
                Else
                    XtraMessageBox.Show(Message("A61"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    tmrMediaCheck.Start()
                End If
            Else
                tmrMediaCheck.Start()
            End If
            CancelProcess = True
            blnBurningCancel = False
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        Finally
            ' objDB.sqlcmd is disposed even when Load fails.
            objDB.sqlcmd.Dispose()
        End Try

    End Sub
#End Region

#Region "Function"
    Dim blnFirstFolder As Boolean = True
    Dim totalSize As Long = 0
    ''' <summary>
    ''' Adds the database-reported FILESIZE of a folder and all of its descendants into totalSize
    ''' and returns no value. The root is added only when blnFirstFolder is True. Each subfolder
    ''' returned by GET_SUBFOLDERS is then added and recursed into, and since the flag is already
    ''' False, recursive calls add only their children. For example, root 10 with child 5 and
    ''' grandchild 2 gives 17.
    ''' </summary>
    Public Function FolderSize(ByVal folderId As String)
        Try
            dsFile = New DataSet
            Dim ParamName As ArrayList = New ArrayList()
            Dim ParamValue As ArrayList = New ArrayList()
            Dim dtTable As DataTable
            ParamName.Add("FID")
            ParamValue.Add(folderId)
            dsFile = objDB.storeProcedureDataset("GET_SUBFOLDERS", ParamName, ParamValue, "FOLDERS", Nothing, Nothing, Nothing)
            If blnFirstFolder Then
                ' Single quotes are doubled so the id stays inside the T-SQL string literal.
                dtTable = objDB.cmdDataTable("SELECT * FROM DBO.[GET_FOLDERSIZE_FILECOUNT] ('" + Replace(folderId, "'", "''") + "')")
                blnFirstFolder = False
                totalSize += dtTable.Rows(0)("FILESIZE")
            End If
            If dsFile.Tables("FOLDERS").Rows.Count > 0 Then
                For Each dr As DataRow In dsFile.Tables("FOLDERS").Rows
                    dtTable = objDB.cmdDataTable("SELECT * FROM DBO.[GET_FOLDERSIZE_FILECOUNT] ('" & Replace(dr("FOLDERID").ToString(), "'", "''") & "')")
                    totalSize += dtTable.Rows(0)("FILESIZE")
                    FolderSize(dr("FOLDERID"))
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString())
        End Try
    End Function
    ''' <summary>
    ''' Runs on the worker thread started by cmdBurn_Click. Every form change therefore goes through
    ''' Me.Invoke with a delegate, after the field it reads has been set. A failed export, a failed
    ''' session import or a failed Burn call ends the run with a message. On success, completion is
    ''' reported later by the control's OnWriteDone event.
    ''' </summary>
    Private Sub StartCdburning()
        Try
            SetThreadSkin()
            If blnLCFileFolder = False Then
                Me.Invoke(sp)
                strLabelMessage = My.Resources.Burn_msg_PrepareWrite
                Me.Invoke(wl)
                ' blnShowProgresbar and strDupMsg are set before the export, which runs with them
                ' in place.
                blnShowProgresbar = False
                strDupMsg = "Yes All"
                ' A cancel during export ends the worker here with the Close caption and nothing
                ' written. Burning is an export: the files are checked for the export right.
                If clsFile.Export(clsFile.ExportFrom.CDBurning, True, arrPath, TmpDir + "\Melranex\Burn\Melranex", True) = False Then
                    If blnBurningCancel Then
                        Me.Invoke(hp)
                        strLabelMessage = My.Resources.Burn_msg_cancelled
                        Me.Invoke(wl)
                        strButtonCaption = My.Resources.ButtonCaptionClose
                        Me.Invoke(cbc)
                        Exit Sub
                    Else
                        Me.Invoke(hp)
                        strLabelMessage = My.Resources.Burn_msg_BurningFail
                        Me.Invoke(wl)
                        strButtonCaption = My.Resources.ButtonCaptionClose
                        Me.Invoke(cbc)
                        Exit Sub
                    End If
                End If
                Me.Invoke(hp)
            End If
            ' On a writable disc that already holds sessions, session 0 is imported at the root,
            ' so the new write is laid out together with the imported session.
            If MCDBurner.SessionsOnDisc > 0 And MCDBurner.Writable Then
                strLabelMessage = My.Resources.Burn_msg_Importing
                Me.Invoke(wl)
                ' A return of 0 is treated as a failed import: the A176 message is shown and the
                ' run ends with the Close caption.
                If MCDBurner.ImportSession(0, "\") = 0 Then
                    Me.Invoke(sif)
                    strButtonCaption = My.Resources.ButtonCaptionClose
                    Me.Invoke(cbc)
                    Exit Sub
                End If
            End If
            MCDBurner.FinalizeDisc = cbxFinalizeDisk.Checked
            If blnLCFileFolder Then
                Dim AsyncFileOperation As Int16
                ' Folder rows get a root directory named after NAME, and the PATH folder's
                ' contents are inserted into it; file rows go straight into the root.
                For AsyncFileOperation = 0 To dtTable.Rows.Count - 1
                    If dtTable.Rows(AsyncFileOperation)("TAG") = "b" Then
                        MCDBurner.CreateDir("\", dtTable.Rows(AsyncFileOperation)("NAME"))
                        MCDBurner.InsertDir("\" & dtTable.Rows(AsyncFileOperation)("NAME"), dtTable.Rows(AsyncFileOperation)("PATH"), "*.*", 1, 0)
                    Else
                        MCDBurner.InsertFile("\", dtTable.Rows(AsyncFileOperation)("PATH"))
                    End If
                Next
            Else
                ' The staging folder the export wrote to becomes the root of the disc image.
                MCDBurner.InsertDir("\", TmpDir + "\Melranex\Burn\Melranex", "*.*", 1, 0)
            End If
            ' Prepare runs before ip so that ImageSize, read as the progress maximum, reflects the
            ' inserted content.
            MCDBurner.Prepare()
            Me.Invoke(ip)
            If MCDBurner.Burn Then
                ' Polls progress every 500 ms on a thread-pool thread; the write and verify events
                ' stop it.
                tmrProgress = New System.Threading.Timer(AddressOf tmrProgress_Tick, Nothing, 0, 500)
                strLabelMessage = My.Resources.Burn_msg_BurningAt & " " & cmbSpeed.Text & " ..."
                Me.Invoke(wl)
            Else
                strLabelMessage = My.Resources.Burn_msg_BurningFail & " " & MCDBurner.ErrorString
                Me.Invoke(wl)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            ' An aborted worker closes the form instead of showing an error.
            If TypeOf ex Is Threading.ThreadAbortException Then
                Me.Close()
                Exit Sub
            End If
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    Private Sub cmbDevices_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDevices.SelectedIndexChanged
        Try
            If cmbDevices.SelectedIndex > -1 Then
                ' Clearing the speed list makes the next SetCDSpeed call rebuild it for the new
                ' device, because SetCDSpeed returns early while the list has items.
                MCDBurner.SelectDevice(cmbDevices.SelectedIndex)
                cmbSpeed.Properties.Items.Clear()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Starts a burn only if the last space check passed and chkDriveSpace finds a staging drive.
    ''' It hides the size display, locks every option and stops media polling before starting the
    ''' worker thread.
    ''' </summary>
    Private Sub cmdBurn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBurn.Click
        Try
            If FreeSizeAvailable Then
                ' chkDriveSpace also sets TmpDir, which the worker needs, so it must run before
                ' the thread starts.
                If chkDriveSpace() = False Then
                    XtraMessageBox.Show(Me, Message("A177"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                lblUsed.Visible = False
                lblSelected.Visible = False
                lblSize.Visible = False
                gbDiskSize.Visible = False
                cmdBurn.Enabled = False
                blnTimerStop = True
                tmrMediaCheck.Stop()
                tmrMediaCheck.Enabled = False
                lblMedia.Text = ""
                cmbDevices.Properties.ReadOnly = True
                cmbSpeed.Properties.ReadOnly = True
                cbxFinalizeDisk.Properties.ReadOnly = True
                cbxVerifyDisk.Properties.ReadOnly = True
                ' Once thread is set, diskCheck stops updating and returns False.
                thread = New Thread(AddressOf StartCdburning)
                thread.Start()
            Else
                XtraMessageBox.Show(Message("A167"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' The close itself, and any cancel or abort, is handled in frmBurnToCD_FormClosing.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Fills the speed list by stepping the device through each speed level, reading back the speed
    ''' it accepts and listing each distinct result. It then selects the saved CD or DVD speed, or
    ''' the nearest listed one. Nothing happens without devices or when the list is already filled.
    ''' </summary>
    Private Sub SetCDSpeed()
        Try
            If cmbDevices.Properties.Items.Count < 1 Then Exit Sub
            If cmbSpeed.Properties.Items.Count > 0 Then Exit Sub
            Dim intMaxSpeed, intSpeedStep, intMin, intMax As Int16
            Dim strNew, strWasNew As String
            Dim blnAdd As Boolean = True
            Dim DiskStatus, DivSpeed As Int16
            DiskStatus = MCDBurner.DiscIs
            ' With a DiscIs value of 4 or more, shown speeds are divided by 8.
            If DiskStatus >= 4 Then : DivSpeed = 8 : Else : DivSpeed = 1 : End If
            cmbSpeed.Properties.Items.Clear()
            ' For example, a MaxWriteSpeed of 1411.68 gives 1411.68 / 176.46 = 8 steps.
            intMaxSpeed = CInt(MCDBurner.MaxWriteSpeed / 176.46)
            For intSpeedStep = 1 To CInt(intMaxSpeed)
                ' After the loop, the device is left at the last step's speed.
                MCDBurner.SetDeviceSpeed(CInt(intSpeedStep * 176.46), CInt(intSpeedStep * 176.46))
                intMax = MCDBurner.WriteSpeed
                ' For example, a read-back of 1411.68 with DivSpeed 1 gives "8x (1200 KB/s)". A
                ' read-back of 11293.44 with DivSpeed 8 gives 64 / 8 = "8x (1200 KB/s)".
                strNew = Math.Round(Math.Round(intMax / 176.46) / DivSpeed) & "x (" & Math.Round(Math.Round(intMax / 176.46) / DivSpeed) * 150 & " KB/s)"
                ' Only repeats of the previous entry are skipped, so equal labels that are not
                ' adjacent can both appear.
                If strWasNew <> strNew Then cmbSpeed.Properties.Items.Add(strNew) : strWasNew = strNew
            Next
            ' And binds tighter than Or here, so this reads as (CD range with no saved CD speed)
            ' or (DVD range with no saved DVD speed).
            If MCDBurner.DiscIs < 5 And strDVVariables.CDWRITESPEED = "" Or MCDBurner.DiscIs > 4 And strDVVariables.DVDWRITESPEED = "" Then
                cmbSpeed.SelectedIndex = 0
                Exit Sub
            End If
            Dim iRecSpeed As Int16
            If MCDBurner.DiscIs < 5 Then
                iRecSpeed = CInt(Val(strDVVariables.CDWRITESPEED))
            Else
                iRecSpeed = CInt(Val(strDVVariables.DVDWRITESPEED))
            End If
            blnAdd = True

            ' Val reads the leading number of an entry, so "8x (1200 KB/s)" gives 8. A saved speed
            ' below the first entry selects index 0.
            If Val(cmbSpeed.Properties.Items.Item(0)) <= iRecSpeed Then
                Dim i, j, Max, Min As Int16
                For i = 0 To cmbSpeed.Properties.Items.Count - 1
                    If i <> 0 Then
                        Min = CInt(Val(cmbSpeed.Properties.Items(i - 1)))
                        Max = CInt(Val(cmbSpeed.Properties.Items(i)))
                        ' The pair of neighbours around the saved speed decides, and ties go to
                        ' the lower one. For example, list 4, 8, 16 with a saved speed of 10:
                        ' 16-10=6 is at least 10-8=2, so 8 is chosen.
                        If Max >= iRecSpeed And Min <= iRecSpeed Then
                            If Max - iRecSpeed >= iRecSpeed - Min Then
                                cmbSpeed.SelectedIndex = i - 1
                            Else
                                cmbSpeed.SelectedIndex = i
                            End If
                            Exit Sub
                        End If
                    End If
                Next
            Else
                cmbSpeed.SelectedIndex = 0
                Exit Sub
            End If
            ' Reached when the saved speed is above every entry, so the fastest entry is chosen.
            cmbSpeed.SelectedIndex = cmbSpeed.Properties.Items.Count - 1
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Polls the drive while the form waits for Burn and keeps FreeSizeAvailable current. With no
    ''' usable media, the bars and captions are reset to their text without figures.
    ''' </summary>
    Private Sub tmrMediaCheck_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMediaCheck.Tick
        Try
            If blnTimerStop Then Exit Sub
            Dim blnVal As Boolean = MediaCheck()
            If blnVal Then
                Dim blnDiskCheck As Boolean = diskCheck()
                If blnDiskCheck Then
                    FreeSizeAvailable = True
                Else
                    FreeSizeAvailable = False
                End If
            Else
                lblUsedSpace.Width = 0
                lblUsed.Text = My.Resources.Burn_media_used
                lblSelected.Text = My.Resources.Burn_media_selected
                lblSelectedSpace.Width = 0
                lblExceedSize.Visible = False
                lblSize.Text = My.Resources.Burn_media_totalsize
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only for a burner device with ready, writable media. It also enables or
    ''' disables Burn and shows a coloured status. With no devices, it shows msg5 and returns the
    ''' default False.
    ''' </summary>
    Private Function MediaCheck() As Boolean
        Try
            If cmbDevices.Properties.Items.Count = 0 Then
                lblMedia.Text = My.Resources.Burn_msg5
                lblMedia.ForeColor = Color.Red
            End If
            If cmbDevices.Properties.Items.Count <> 0 Then
                If MCDBurner.DeviceIsBurner Then
                    If MCDBurner.TestUnitReady() Then
                        If MCDBurner.Writable = False Then
                            ' Clearing the speed list here makes SetCDSpeed rebuild it when usable
                            ' media returns.
                            cmbSpeed.Properties.Items.Clear()
                            cmbSpeed.Text = ""
                            cmdBurn.Enabled = False
                            lblMedia.Text = My.Resources.Burn_msg2
                            lblMedia.ForeColor = Color.Red
                            Return False
                        Else
                            cmdBurn.Enabled = True
                            lblMedia.Text = My.Resources.Burn_msg3
                            lblMedia.ForeColor = Color.Green
                            SetCDSpeed()
                            Return True
                        End If
                    Else
                        cmbSpeed.Properties.Items.Clear()
                        cmbSpeed.Text = ""
                        cmdBurn.Enabled = False
                        lblMedia.Text = My.Resources.Burn_msg1
                        lblMedia.ForeColor = Color.Red
                        Return False
                    End If
                Else
                    cmbSpeed.Properties.Items.Clear()
                    cmbSpeed.Text = ""
                    cmdBurn.Enabled = False
                    lblMedia.Text = My.Resources.Burn_msg4
                    lblMedia.ForeColor = Color.Red
                    Return False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Function
    ''' <summary>
    ''' Draws the used and selected space as parts of a 400-pixel bar and returns whether the
    ''' selection fits. Disc blocks are counted as 2048 bytes. Once the worker thread exists,
    ''' nothing is drawn and the default False is returned.
    ''' </summary>
    Private Function diskCheck() As Boolean
        Try
            If thread Is Nothing Then
                If MCDBurner.Writable = True Then
                    If MCDBurner.Writable Then
                        ' For example, 358400 blocks * 2 / 1024 shows 700 MB.
                        lblSize.Text = My.Resources.Burn_media_totalsize & " " & CInt(MCDBurner.TotalBlocksOnDisc * 2 / 1024).ToString & " MB"
                        If MCDBurner.Writable Then
                            ' For example, with 358400 total and 179200 free blocks, the used bar
                            ' is 0.5 * 400 = 200 pixels.
                            lblUsedSpace.Width = ((MCDBurner.TotalBlocksOnDisc - MCDBurner.FreeBlocksOnDisc) / MCDBurner.TotalBlocksOnDisc) * 400
                            If MCDBurner.Writable Then
                                lblUsed.Text = My.Resources.Burn_media_used & " " & CInt((MCDBurner.TotalBlocksOnDisc - MCDBurner.FreeBlocksOnDisc) * 2 / 1024).ToString & " MB"
                                ' A full used bar means the disc has no room at all.
                                If lblUsedSpace.Width = 400 Then
                                    lblExceedSize.Visible = True
                                    lblSelectedSpace.Width = 0
                                    Return False
                                End If
                                ' For example, 104857600 selected bytes / 2048 = 51200 blocks.
                                ' That draws 51200 / 358400 * 400 ≈ 57 pixels and shows 100 MB.
                                Dim ReqSize As Integer = Math.Ceiling(SelectedSize / 2048)
                                If MCDBurner.Writable Then
                                    lblSelectedSpace.Width = (ReqSize / MCDBurner.TotalBlocksOnDisc) * 400
                                    lblSelected.Left = lblUsed.Left + lblUsed.Width + 6
                                    lblSelected.Text = My.Resources.Burn_media_selected & " " & Math.Round(ReqSize * 2 / 1024, 2).ToString & " MB"
                                    ' When the selection does not fit, the selected bar is clipped
                                    ' to the pixels left after the used bar.
                                    If ReqSize > MCDBurner.FreeBlocksOnDisc OrElse lblUsedSpace.Width + lblSelectedSpace.Width > 400 Then
                                        lblSelectedSpace.Width = 400 - lblUsedSpace.Width
                                        lblExceedSize.Visible = True
                                        Return False
                                    Else
                                        ' A selection too small to round to a pixel still gets one
                                        ' pixel so it stays visible.
                                        If lblSelectedSpace.Width = 0 Then
                                            lblSelectedSpace.Width = 1
                                        End If
                                        lblSelectedSpace.Left = lblUsedSpace.Left + lblUsedSpace.Width
                                        lblExceedSize.Visible = False
                                        Return True
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Function
    ''' <summary>
    ''' Fills the whole clip area with a single blue, since both gradient ends are the same colour.
    ''' The brush is disposed on each paint.
    ''' </summary>
    Private Sub lblUsedSpace_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            Dim LG As Drawing2D.LinearGradientBrush
            LG = New Drawing2D.LinearGradientBrush(e.ClipRectangle, Color.Blue, Color.Blue, Drawing2D.LinearGradientMode.Horizontal)
            e.Graphics.FillRectangle(LG, e.ClipRectangle)
            LG.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Fills the selected-space bar with a yellow-to-azure diagonal gradient.
    ''' </summary>
    Private Sub lblSelectedSpace_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            Dim LG As Drawing2D.LinearGradientBrush
            LG = New Drawing2D.LinearGradientBrush(e.ClipRectangle, Color.Yellow, Color.Azure, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(LG, e.ClipRectangle)
            LG.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Fills the exceed marker with a red-to-azure diagonal gradient.
    ''' </summary>
    Private Sub lblExceedSize_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            Dim LG As Drawing2D.LinearGradientBrush
            LG = New Drawing2D.LinearGradientBrush(e.ClipRectangle, Color.Red, Color.Azure, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(LG, e.ClipRectangle)
            LG.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Deletes a folder depth-first: subfolders first, then files, then the folder itself.
    ''' Attributes are reset to Normal first, so read-only items can be deleted. An exception is
    ''' logged and stops the delete at that level only.
    ''' </summary>
    Private Sub DeleteFolder(ByVal dirName As String)
        Try
            Dim dir As New DirectoryInfo(dirName)
            Dim subdir As DirectoryInfo() = dir.GetDirectories()
            Dim i As Int16
            For i = 0 To subdir.Length - 1
                DeleteFolder(subdir(i).FullName)
            Next

            Dim files As FileInfo() = dir.GetFiles()
            For i = 0 To files.Length - 1
                files(i).Attributes = FileAttributes.Normal
                File.Delete(files(i).FullName)
            Next
            dir.Attributes = FileAttributes.Normal
            Directory.Delete(dirName)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Converts the three strings to numbers and returns whichever bound is nearer to value, with
    ''' "x" appended; ties go to Min. For example, value 10, Max 16 and Min 8 give 6 &gt; 2 as
    ''' false, so "8x".
    ''' </summary>
    Private Function Near(ByVal value As String, ByVal Max As String, ByVal Min As String) As String
        Try
            Dim i, j, k As Int16
            i = Max.Substring(0, Max.Length)
            j = Min.Substring(0, Min.Length)
            k = value.Substring(0, value.Length)
            If i - k > k - j Then
                Return i & "x"
            Else
                Return j & "x"
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Function
    ''' <summary>
    ''' Path marks the outermost GetFolderSize call, and totSize is its running total.
    ''' </summary>
    Dim Path As String
    Dim totSize As Long
    ''' <summary>
    ''' Sums the lengths of all files under a folder by recursion. Only the outermost call, whose
    ''' path is stored in Path, resets and returns totSize; nested calls return the default 0, which
    ''' callers ignore. For example, files of 100 and 200 bytes plus a subfolder holding 50 give
    ''' 350.
    ''' </summary>
    Private Function GetFolderSize(ByVal FolderPath As Object) As Long
        Try
            If Path = "" Then
                totSize = 0
                Path = CStr(FolderPath)
            End If
            Dim Dir As New DirectoryInfo(FolderPath)
            Dim Dirs As DirectoryInfo() = Dir.GetDirectories()
            Dim files As FileInfo() = Dir.GetFiles()
            Dim file As FileInfo
            For Each file In files
                totSize += file.Length
            Next
            Dim i As DirectoryInfo
            For Each i In Dirs
                GetFolderSize(i.FullName)
            Next
            ' Clearing Path at the end lets the next outermost call start from zero.
            If FolderPath = Path Then
                Path = ""
                Return totSize
            End If
        Catch ex As Exception
            ' On failure, the outermost call still clears Path and returns 0. A failing subfolder
            ' only loses its own part of the total.
            If FolderPath = Path Then Path = ""
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Function
    ''' <summary>
    ''' Reports the end of a write. On success it hides the animation, ejects the disc, stops media
    ''' polling and switches the button to Close, without any verify step.
    ''' </summary>
    Private Sub AxMCDBControl1_OnWriteDone(ByVal sender As Object, ByVal e As AxMCDBXLib._IMCDBControlEvents_OnWriteDoneEvent)
        Try
            If e.failed = True Then
                lblMessage.Text = My.Resources.Burn_msg_BurningFail & " " & MCDBurner.ErrorString()
            Else
                picCDBurning.Visible = False
                lblMessage.Text = My.Resources.Burn_msg_FileBurnt
                MCDBurner.EjectMedium()
                tmrMediaCheck.Stop()
                cmdBurn.Enabled = False
                lblMedia.Text = ""
                cmdCancel.Text = My.Resources.ButtonCaptionClose
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Runs on a thread-pool thread, so the bar is updated through Invoke(up). While writing it
    ''' shows BlocksWritten, and while verifying it shows VerifyProgress. In other control states it
    ''' does nothing.
    ''' </summary>
    Private Sub tmrProgress_Tick(ByVal state As Object)
        Try
            If MCDBurner.CtlState = CS_WRITING Then
                editvalue = MCDBurner.BlocksWritten
                ' The write value is passed on only while the rounded ratio of blocks written to
                ' the bar maximum is below 100.
                If Math.Round(editvalue / pBarProgress.Properties.Maximum) < 100 Then
                    editvalue = MCDBurner.BlocksWritten
                    Me.Invoke(up)
                End If
            ElseIf MCDBurner.CtlState = CS_VERIFYING Then
                editvalue = MCDBurner.VerifyProgress()
                Me.Invoke(up)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Raised by the control when the write ends. On success with Verify checked, verification
    ''' starts and the polling timer keeps running to show its progress. Otherwise the timer is
    ''' stopped, and on success the disc is ejected.
    ''' </summary>
    Private Sub MCDBurner_OnWriteDone(ByVal sender As Object, ByVal e As AxMCDBXLib._IMCDBControlEvents_OnWriteDoneEvent) Handles MCDBurner.OnWriteDone
        Try
            If e.failed = True Then
                lblMessage.Text = My.Resources.Burn_msg_BurningFail & " " & MCDBurner.ErrorString()
                tmrProgress.Change(-1, 500)
            Else
                picCDBurning.Visible = False
                pBarProgress.EditValue = pBarProgress.Properties.Maximum
                lblMessage.Text = My.Resources.Burn_msg_BurningSuccess
                If cbxVerifyDisk.Checked = True Then
                    pBarProgress.EditValue = 0
                    ' The verify maximum is the selected bytes counted as 2048-byte blocks,
                    ' rounded up.
                    pBarProgress.Properties.Maximum = Math.Ceiling(SelectedSize / 2048)
                    MCDBurner.VerifyDisc(True, False)
                    lblVerifyMessage.Text = My.Resources.Burn_msg_verifying
                Else
                    tmrProgress.Change(-1, 500)
                    MCDBurner.EjectMedium()
                    cmdBurn.Enabled = False
                    lblMedia.Text = ""
                    cmdCancel.Text = My.Resources.ButtonCaptionClose
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Ends a verify run: the bar is filled, polling stops on either result, and the disc is
    ''' ejected with the button reading Close.
    ''' </summary>
    Private Sub MCDBurner_OnVerifyDone(ByVal sender As Object, ByVal e As AxMCDBXLib._IMCDBControlEvents_OnVerifyDoneEvent) Handles MCDBurner.OnVerifyDone
        Try
            pBarProgress.EditValue = pBarProgress.Properties.Maximum
            If e.failed = True Then
                lblVerifyMessage.Text = My.Resources.Burn_msg_verifyFail
                tmrProgress.Change(-1, 500)
            Else
                lblVerifyMessage.Text = My.Resources.Burn_msg_verifySuccess
            End If
            tmrProgress.Change(-1, 500)
            MCDBurner.EjectMedium()
            lblMedia.Text = ""
            cmdCancel.Text = My.Resources.ButtonCaptionClose

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Resets the progress bar to the range 0 through VerifyDataSize and moves it back to 0.
    ''' </summary>
    Private Sub tmrBurning_Tick()
        Try
            Dim BlocksMax As Integer = MCDBurner.VerifyDataSize
            pBarProgress.Properties.Minimum = 0
            pBarProgress.Position = 0
            pBarProgress.Properties.Maximum = BlocksMax
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try

    End Sub


#End Region

#Region "Delegates"
    ''' <summary>
    ''' Each delegate wraps one UI change for Me.Invoke from the worker or the threading timer.
    ''' Invoke waits for the UI thread, so a field set just before it is read before the caller
    ''' writes it again.
    ''' </summary>
    Private Delegate Sub dlg()
    Private sp As New dlg(AddressOf dlgShowPicture)
    Private hp As New dlg(AddressOf dlgHidePicture)
    Private wl As New dlg(AddressOf dlgWriteLabel)
    Private ip As New dlg(AddressOf dlgInitializeProgressbar)
    Private up As New dlg(AddressOf dlgUpdateProgressbar)
    Private strButtonCaption As String
    Private cbc As New dlg(AddressOf dlgChangeButtonCaption)
    Private sif As New dlg(AddressOf dlgShowImportFailed)
    ''' <summary>
    ''' Shows the A176 message after a failed session import.
    ''' </summary>
    Private Sub dlgShowImportFailed()
        Try
            XtraMessageBox.Show(Me, Message("A176"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    Private Sub dlgShowPicture()
        Try
            picCDBurning.Visible = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    Private Sub dlgHidePicture()
        Try
            picCDBurning.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    Private Sub dlgWriteLabel()
        Try
            lblMessage.Text = strLabelMessage
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Sets the bar maximum from ImageSize, so the control must already have been prepared.
    ''' </summary>
    Private Sub dlgInitializeProgressbar()
        Try
            pBarProgress.Visible = True
            pBarProgress.Properties.Maximum = MCDBurner.ImageSize
            pBarProgress.EditValue = 0
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    Private Sub dlgUpdateProgressbar()
        Try
            pBarProgress.EditValue = editvalue
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    Private Sub dlgChangeButtonCaption()
        Try
            cmdCancel.Text = strButtonCaption
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

#End Region

#Region "Checks"


    ''' <summary>
    ''' Finds a drive whose free bytes exceed SelectedSize for staging and stores it in TmpDir. The
    ''' temp path's drive is tried first, then every other drive through WMI. Returns False when
    ''' none fits, and also when an exception is logged.
    ''' </summary>
    Public Function chkDriveSpace() As Boolean
        Try
            Dim strRoot As String
            ' The first two characters give the temp drive, for example "C:".
            strRoot = System.IO.Path.GetTempPath().Substring(0, 2)
            Dim allDrives() As String = Directory.GetLogicalDrives()

            Dim disk As Object
            ' The temp path's drive is asked through DriveInfo: WMI (win32_logicaldisk), which only
            ' Windows has, made every burn stop here for want of temp space.
            If New DriveInfo(System.IO.Path.GetTempPath()).TotalFreeSpace > SelectedSize Then
                ' TmpDir becomes the full temp path here, but only a drive such as "D:" in the
                ' loop below; both have "\Melranex\Burn" appended later.
                TmpDir = System.IO.Path.GetTempPath
                Return True ' "True , Well you have the freespace required."
            Else
                Dim j As Int32
                Dim dt As String
                For j = 0 To allDrives.Length - 1
                    If allDrives(j).Substring(0, 2) <> strRoot Then
                        disk = New Management.ManagementObject("win32_logicaldisk.deviceid='" & allDrives(j).Substring(0, 2) & "'")
                        disk.Get()
                        dt = disk("DriveType").ToString()
                        ' Only drives whose WMI DriveType reads 3 are considered.
                        If dt = 3 Then
                            If CLng(CULng(disk("FreeSpace")).ToString) > SelectedSize Then
                                TmpDir = allDrives(j).Substring(0, 2)
                                Return True ' "True , Well you have the freespace required."
                            End If
                        End If
                    End If
                Next
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Function
#End Region

End Class
