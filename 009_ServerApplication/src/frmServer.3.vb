' Shows the state of the background services in a DevExpress grid and lets the operator start,
' stop, restart or change the logon of each one. It also loads and saves the backup settings on
' the server form. TableService builds one row per service and ServiceControll binds that table to
' gcServices and formats the grid. CustomRowCellEdit attaches clickable picture editors to the
' four action columns. defaultSettingBackup fills the backup panel from registry values and from
' the Windows Task Scheduler, and it sets blnBkSets, which spnBackupSet_EditValueChanged checks
' before it writes the backup-set count back to the registry.
Imports DVUserSetting.clsDefaults
Imports Microsoft.Win32.TaskScheduler
Imports Microsoft.Win32
Imports DVWFApprovals
Imports DevExpress.XtraEditors.Repository
Imports DVCommon
Imports DBOperation

Partial Public Class frmServer
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Bound to the DataTable from TableService, so the grid columns are the ones that function
    ''' creates.
    ''' </summary>
    Friend WithEvents gcServices As DevExpress.XtraGrid.GridControl

    ''' <summary>
    ''' The four editor fields below are replaced each time gvServices_CustomRowCellEdit runs for an
    ''' action cell, so each one refers to the editor it created most recently.
    ''' </summary>
    Public WithEvents btnStart As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Public WithEvents btnStop As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Public WithEvents btnRestart As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Public WithEvents btnChangeLogon As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents ImageService As DevExpress.Utils.ImageCollection
    Friend WithEvents pnlOwn As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtBackupLoc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnIncreCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancelMain As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents brnIncBackup As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnFullbackup As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblFullbackup As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtBackupSchLoc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents pnlUser As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblIncrBackup As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblMainBackup As DevExpress.XtraEditors.LabelControl
    Friend WithEvents spnBackupSet As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents spSplitCount As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents spSchBackUp As DevExpress.XtraEditors.SpinEdit

    ''' <summary>
    ''' Progress windows created and closed by visibility. A call that passes False closes the
    ''' window that an earlier call passing True opened.
    ''' </summary>
    Dim frmBackupImage, frmRestore As frmBackuRestoreProcessingImage
    ''' <summary>
    ''' Set to True by defaultSettingBackup. spnBackupSet_EditValueChanged saves to the registry
    ''' only once this flag is True.
    ''' </summary>
    Dim blnBkSets As Boolean


#Region "services"
    ''' <summary>
    ''' Binds the grid and then sets up its columns. Each column key here must exactly match a
    ''' column name created in TableService, including "Logon As*", or the Columns.Item lookup fails
    ''' and the catch block logs the error.
    ''' </summary>
    Public Sub ServiceControll()
        Try
            gcServices.DataSource = TableService()
            ' ShowMenu is set on whichever editor instances the fields hold at this moment,
            ' because CustomRowCellEdit creates new ones later.
            btnChangeLogon.ShowMenu = False
            btnStart.ShowMenu = False
            btnStop.ShowMenu = False
            btnRestart.ShowMenu = False
            ' The text columns are read-only, and the four image columns stay editable so their
            ' picture editors can raise Click.
            gvServices.Columns.Item("Name").OptionsColumn.AllowEdit = False
            gvServices.Columns.Item("Status").OptionsColumn.AllowEdit = False
            gvServices.Columns.Item("Logon As*").OptionsColumn.AllowEdit = False

            gvServices.Columns.Item("Change").OptionsColumn.AllowEdit = True
            gvServices.Columns.Item("Start").OptionsColumn.AllowEdit = True
            gvServices.Columns.Item("Stopped").OptionsColumn.AllowEdit = True
            gvServices.Columns.Item("Restart").OptionsColumn.AllowEdit = True

            ' Tag stays in the table as a hidden per-row identifier (SERVER, OCR, MISC, ALERT, SQL
            ' or EMAIL).
            gvServices.Columns.Item("Tag").OptionsColumn.AllowEdit = False
            gvServices.Columns.Item("Tag").Visible = False

            gvServices.Columns.Item("Name").Caption = My.Resources.frmServer_gvServices_ColName_Cap
            gvServices.Columns.Item("Status").Width = 75
            gvServices.Columns.Item("Status").Caption = My.Resources.Grid_Cap_Status

            gvServices.Columns.Item("Logon As*").BestFit()
            gvServices.Columns.Item("Logon As*").Caption = My.Resources.Grid_Cap_LogonAs

            gvServices.Columns.Item("Change").Width = 10
            gvServices.Columns.Item("Change").OptionsColumn.ShowCaption = False

            gvServices.Columns.Item("Start").Width = 10
            gvServices.Columns.Item("Start").OptionsColumn.ShowCaption = False

            gvServices.Columns.Item("Stopped").Width = 10
            gvServices.Columns.Item("Stopped").OptionsColumn.ShowCaption = False

            gvServices.Columns.Item("Restart").Width = 10
            gvServices.Columns.Item("Restart").OptionsColumn.ShowCaption = False

            ' Name gets what is left after a fixed allowance. For example, a grid 800 pixels wide
            ' gives Name 550, while the four action columns are 10 each and Status is 75.
            gvServices.Columns.Item("Name").Width = gcServices.Width - 250

        Catch ex As Exception
            Call WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs when the Change picture in a row is clicked. The focused row's display name picks the
    ''' Windows service name and the status key to pass to frmSrvChangeLogon, which is shown as a
    ''' modal dialog and then disposed.
    ''' </summary>
    Private Sub btnChangeLogon_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim name As String = gvServices.GetFocusedRowCellValue("Name").ToString

            ' A name that matches none of the cases opens no dialog, but the refresh steps after
            ' the Select still run.
            Select Case name
                Case "Melranex Server"
                    Dim frm As New frmSrvChangeLogon("MelranexFileServer", "fileserver")
                    frm.ShowDialog()
                    frm.Dispose()
                Case "OCR Service"
                    Dim frm As New frmSrvChangeLogon("MelranexOCRSB", "ocrservice")
                    frm.ShowDialog()
                    frm.Dispose()
                Case "Melranex Jobs"
                    Dim frm As New frmSrvChangeLogon("MelranexJobs", "miscservice")
                    frm.ShowDialog()
                    frm.Dispose()
                Case "MS SQL Server(Melranex)"
                    Dim frm As New frmSrvChangeLogon("MSSQL$MELRANEX", "sqlservices")
                    frm.ShowDialog()
                    frm.Dispose()
                Case "Melranex Alerts"
                    Dim frm As New frmSrvChangeLogon("MelranexAlerts", "alertservices")
                    frm.ShowDialog()
                    frm.Dispose()
                Case "Melranex Email Capture"
                    Dim frm As New frmSrvChangeLogon("MelranexEmailCapture", "emailcap")
                    frm.ShowDialog()
                    frm.Dispose()
            End Select
            ' Redraws the icons and status once the dialog has closed, so a logon change made
            ' there shows up in the form.
            RefreshIcon()
            service_status()

            ' objDB is replaced with a new clsSQLDBOperation on the same connectionString after
            ' every click, whichever row was focused.
            objDB = New clsSQLDBOperation(connectionString)
        Catch ex As Exception
            Call WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Builds the table behind gcServices. There is one row per service, in the order server, OCR,
    ''' jobs, alerts, then SQL and email capture when their flags allow. That gives four to six
    ''' rows. If anything throws, the error is logged and the function returns Nothing, so the grid
    ''' gets no data source.
    ''' </summary>
    Public Function TableService() As DataTable
        Try
            Dim blnCheck As Boolean
            Dim strLogin As String
            Dim dt As New DataTable
            ' Dim column(7) declares eight elements, indexes 0 to 7, one for each column added
            ' below.
            Dim column(7) As System.Data.DataColumn
            column(0) = New System.Data.DataColumn("Name", System.Type.GetType("System.String"))
            column(1) = New System.Data.DataColumn("Status", System.Type.GetType("System.String"))
            column(2) = New System.Data.DataColumn("Logon As*", System.Type.GetType("System.String"))

            ' The four action columns are typed Object so they can hold the images taken from
            ' ImageService.
            column(3) = New System.Data.DataColumn("Change", System.Type.GetType("System.Object"))
            column(4) = New System.Data.DataColumn("Start", System.Type.GetType("System.Object"))
            column(5) = New System.Data.DataColumn("Stopped", System.Type.GetType("System.Object"))
            column(6) = New System.Data.DataColumn("Restart", System.Type.GetType("System.Object"))
            column(7) = New System.Data.DataColumn("Tag", System.Type.GetType("System.String"))

            dt.Columns.AddRange(column)

            ' Each block follows the same pattern. chkServices gives the running state for a
            ' status key, and getServiceLogon reads the account for the Windows service name. A
            ' running service gets images 10, 7 and 8 in Start, Stopped and Restart, a stopped one
            ' gets 6, 12 and 14, and Change is always image 13.
            blnCheck = chkServices("fileserver")
            strLogin = getServiceLogon("MelranexFileServer")
            Dim row As DataRow
            ' For a Boolean, the ElseIf False branch covers every case the If misses, so exactly
            ' one row is added per service.
            If blnCheck = True Then
                row = dt.NewRow()
                row("Name") = "Melranex Server"
                row("Status") = My.Resources.ServiceStatus_Running
                row("Logon As*") = strLogin
                row("Start") = ImageService.Images(10)
                row("Stopped") = ImageService.Images(7)
                row("Restart") = ImageService.Images(8)
                row("Change") = ImageService.Images(13)
                row("Tag") = "SERVER"
                dt.Rows.Add(row)

            ElseIf blnCheck = False Then
                row = dt.NewRow()
                row("Name") = "Melranex Server"
                row("Status") = My.Resources.ServiceStatus_Stopped
                row("Logon As*") = strLogin
                row("Start") = ImageService.Images(6)
                row("Stopped") = ImageService.Images(12)
                row("Restart") = ImageService.Images(14)
                row("Change") = ImageService.Images(13)
                row("Tag") = "SERVER"
                dt.Rows.Add(row)
            End If

            blnCheck = chkServices("ocrservice")
            strLogin = getServiceLogon("MelranexOCRSB")
            If blnCheck = True Then
                row = dt.NewRow()
                row("Name") = "OCR Service"
                row("Status") = My.Resources.ServiceStatus_Running
                row("Logon As*") = strLogin
                row("Start") = ImageService.Images(10)
                row("Stopped") = ImageService.Images(7)
                row("Restart") = ImageService.Images(8)
                row("Change") = ImageService.Images(13)
                row("Tag") = "OCR"
                dt.Rows.Add(row)

            ElseIf blnCheck = False Then
                row = dt.NewRow()
                row("Name") = "OCR Service"
                row("Status") = My.Resources.ServiceStatus_Stopped
                row("Logon As*") = strLogin
                row("Start") = ImageService.Images(6)
                row("Stopped") = ImageService.Images(12)
                row("Restart") = ImageService.Images(14)
                row("Change") = ImageService.Images(13)
                row("Tag") = "OCR"
                dt.Rows.Add(row)
            End If

            blnCheck = chkServices("miscservice")
            strLogin = getServiceLogon("MelranexJobs")

            If blnCheck = True Then
                row = dt.NewRow()
                row("Name") = "Melranex Jobs"
                row("Status") = My.Resources.ServiceStatus_Running
                row("Logon As*") = strLogin
                row("Start") = ImageService.Images(10)
                row("Stopped") = ImageService.Images(7)
                row("Restart") = ImageService.Images(8)
                row("Change") = ImageService.Images(13)
                row("Tag") = "MISC"
                dt.Rows.Add(row)

            ElseIf blnCheck = False Then
                row = dt.NewRow()
                row("Name") = "Melranex Jobs"
                row("Status") = My.Resources.ServiceStatus_Stopped
                row("Logon As*") = strLogin
                row("Start") = ImageService.Images(6)
                row("Stopped") = ImageService.Images(12)
                row("Restart") = ImageService.Images(14)
                row("Change") = ImageService.Images(13)
                row("Tag") = "MISC"
                dt.Rows.Add(row)
            End If


            'Check for Alerts
            blnCheck = chkServices("alertservices")
            strLogin = getServiceLogon("MelranexAlerts")

            If blnCheck = True Then
                row = dt.NewRow()
                row("Name") = "Melranex Alerts"
                row("Status") = My.Resources.ServiceStatus_Running
                row("Logon As*") = strLogin
                row("Start") = ImageService.Images(10)
                row("Stopped") = ImageService.Images(7)
                row("Restart") = ImageService.Images(8)
                row("Change") = ImageService.Images(13)
                row("Tag") = "ALERT"
                dt.Rows.Add(row)

            ElseIf blnCheck = False Then
                row = dt.NewRow()
                row("Name") = "Melranex Alerts"
                row("Status") = My.Resources.ServiceStatus_Stopped
                row("Logon As*") = strLogin
                row("Start") = ImageService.Images(6)
                row("Stopped") = ImageService.Images(12)
                row("Restart") = ImageService.Images(14)
                row("Change") = ImageService.Images(13)
                row("Tag") = "ALERT"
                dt.Rows.Add(row)
            End If

            ' The SQL Server row is added only when blnSQLhandleByUS is set. defaultSettingBackup
            ' uses the same flag to choose which backup panel to show.
            If blnSQLhandleByUS Then
                blnCheck = chkServices("sqlservices")
                strLogin = getServiceLogon("MSSQL$MELRANEX")
                If blnCheck = True Then
                    row = dt.NewRow()
                    row("Name") = "MS SQL Server(Melranex)"
                    row("Status") = My.Resources.ServiceStatus_Running
                    row("Logon As*") = strLogin
                    row("Start") = ImageService.Images(10)
                    row("Stopped") = ImageService.Images(7)
                    row("Restart") = ImageService.Images(8)
                    row("Change") = ImageService.Images(13)
                    row("Tag") = "SQL"
                    dt.Rows.Add(row)

                ElseIf blnCheck = False Then
                    row = dt.NewRow()
                    row("Name") = "MS SQL Server(Melranex)"
                    row("Status") = My.Resources.ServiceStatus_Stopped
                    row("Logon As*") = strLogin
                    row("Start") = ImageService.Images(6)
                    row("Stopped") = ImageService.Images(12)
                    row("Restart") = ImageService.Images(14)
                    row("Change") = ImageService.Images(13)
                    row("Tag") = "SQL"
                    dt.Rows.Add(row)
                End If
            End If

            ' The email capture row is added only when ShowEmailCapture is True.
            If ShowEmailCapture = True Then


                blnCheck = chkServices("EMAILCAP")
                strLogin = getServiceLogon("MelranexEmailCapture")


                If blnCheck = True Then
                    row = dt.NewRow()
                    row("Name") = "Melranex Email Capture"
                    row("Status") = My.Resources.ServiceStatus_Running
                    row("Logon As*") = strLogin
                    row("Start") = ImageService.Images(10)
                    row("Stopped") = ImageService.Images(7)
                    row("Restart") = ImageService.Images(8)
                    row("Change") = ImageService.Images(13)
                    row("Tag") = "EMAIL"
                    dt.Rows.Add(row)

                ElseIf blnCheck = False Then
                    row = dt.NewRow()
                    row("Name") = "Melranex Email Capture"
                    row("Status") = My.Resources.ServiceStatus_Stopped
                    row("Logon As*") = strLogin
                    row("Start") = ImageService.Images(6)
                    row("Stopped") = ImageService.Images(12)
                    row("Restart") = ImageService.Images(14)
                    row("Change") = ImageService.Images(13)
                    row("Tag") = "EMAIL"
                    dt.Rows.Add(row)
                End If
            End If

            Return dt
        Catch ex As Exception
            Call WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Function
    ''' <summary>
    ''' Counts USERMASTER rows whose LOGIN column is '1'. It returns 0 when objDB's connection is
    ''' not open, and 0 after logging if the query throws.
    ''' </summary>
    Public Function userLoggedInCount() As Integer
        Try
            If objDB.sqlcon.State = ConnectionState.Open Then
                Return CInt(objDB.cmdExecuteScalar("SELECT COUNT(USERID) FROM USERMASTER WHERE LOGIN='1'", False))
            Else
                Return 0
            End If

        Catch ex As Exception
            Call WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
            Return 0
        End Try
    End Function

#End Region


#Region "custom control events"
    ''' <summary>
    ''' The grid raises this for the cells it draws. Each time, a new RepositoryItemPictureEdit is
    ''' created for the Start, Stopped, Restart or Change column, assigned to that cell, and given
    ''' the matching click handler. The public field is overwritten with that newest editor.
    ''' </summary>
    Private Sub gvServices_CustomRowCellEdit(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvServices.CustomRowCellEdit
        Try
            If e.Column.FieldName = "Start" Then
                btnStart = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
                e.RepositoryItem = btnStart
                AddHandler btnStart.Click, AddressOf btnStart_Click
            ElseIf e.Column.FieldName = "Stopped" Then
                btnStop = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
                e.RepositoryItem = btnStop
                AddHandler btnStop.Click, AddressOf btnStop_Click

            ElseIf e.Column.FieldName = "Restart" Then
                btnRestart = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
                e.RepositoryItem = btnRestart
                AddHandler btnRestart.Click, AddressOf btnRestart_Click

            ElseIf e.Column.FieldName = "Change" Then
                btnChangeLogon = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
                e.RepositoryItem = btnChangeLogon
                AddHandler btnChangeLogon.Click, AddressOf btnChangeLogon_Click
            End If

        Catch ex As Exception
            Call WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Stops every service through StopAllServices. Any exception is logged and shown only when
    ''' Show_Error is True, as in the other handlers here.
    ''' </summary>
    Private Sub btnStopAll_Click(sender As Object, e As EventArgs) Handles btnStopAll.Click
        Try
            StopAllServices()
        Catch ex As Exception
            Call WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Starts every service through StartAllServices and handles errors the same way.
    ''' </summary>
    Private Sub btnStartAll_Click(sender As Object, e As EventArgs) Handles btnStartAll.Click
        Try
            StartAllServices()
        Catch ex As Exception
            Call WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Restarts every service through RestartAllServices and handles errors the same way.
    ''' </summary>
    Private Sub btnRestartAll_click(sender As Object, e As EventArgs) Handles btnRestartAll.Click
        Try
            RestartAllServices()
        Catch ex As Exception
            Call WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides a progress window and locks or unlocks this form around a backup or restore.
    ''' When blnStartStop is True the window opens and Enabled becomes False, and when it is False
    ''' the window is closed and disposed and Enabled becomes True. Any type other than BACKUP or
    ''' RESTORE does nothing.
    ''' </summary>
    Public Sub visibility(type As String, blnStartStop As Boolean, collationStat As Boolean)
        Try

            ' The type is upper-cased with Cl_En before the match, so "backup" and "Backup" both
            ' select the BACKUP case.
            Select Case type.ToUpper(Cl_En)
                Case "BACKUP"

                    If blnStartStop = True Then

                        frmBackupImage = New frmBackuRestoreProcessingImage("BACKUP")
                        frmBackupImage.Show()
                        Enabled = False
                    Else
                        frmBackupImage.Close()
                        frmBackupImage.Dispose()
                        Enabled = True
                    End If

                Case "RESTORE"

                    If blnStartStop = True Then
                        ' When collationStat is True no restore window is created or closed, but
                        ' the form is still disabled and re-enabled. The True and False calls must
                        ' pass the same collationStat.
                        If collationStat = False Then

                            frmRestore = New frmBackuRestoreProcessingImage("RESTORE")
                            frmRestore.Show()
                        End If

                        Enabled = False

                    Else

                        If collationStat = False Then
                            frmRestore.Close()
                            frmRestore.Dispose()
                        End If
                        Enabled = True
                    End If
            End Select

        Catch ex As Exception
            Call WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Returns True when the Task Scheduler has the scheduled incremental backup task, the full
    ''' backup task, or both. It returns False when neither exists, and also when an exception is
    ''' caught, since a Boolean function that returns nothing gives False.
    ''' </summary>
    Private Function chkBackupWarning() As Boolean
        Try

            Using scheduler As New TaskService

            Dim tskInc As Task = Nothing
            tskInc = scheduler.GetTask("ZenriMex Incremental Backup")
            Dim tskFul As Task = Nothing
            tskFul = scheduler.GetTask("ZenriMex Full Backup")

            ' And is used here without short-circuiting. With both operands being simple Is
            ' Nothing tests, the result is the same as AndAlso.
            If tskInc Is Nothing And tskFul Is Nothing Then
                Return False
            Else
                Return True

            End If
            End Using
        Catch ex As Exception
            Call WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Fills the backup panel. The spin editors get their values from the server registry key, the
    ''' location boxes get backup paths, and the scheduled full and incremental backup tasks decide
    ''' which labels and which schedule or cancel buttons are visible.
    ''' </summary>
    Private Sub defaultSettingBackup()
        Dim destination1 As String
        Dim destination2 As String
        ' The key is opened read-only and stays open until the outer End Using, so every GetValue
        ' below reads through it, including those inside the Try.
        Using serverKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server")
        destination1 = CStr(serverKey.GetValue("Full_backuplocation"))
        'option to set schedule backup location
        destination2 = CStr(serverKey.GetValue("schBackupLocation"))
        Try
            ' Setting this before the spin values are loaded lets spnBackupSet_EditValueChanged
            ' write to the registry from this point on.
            blnBkSets = True
            ' Each value load is wrapped in LockEvents and UnLockEvents on that editor's
            ' properties.
            spnBackupSet.Properties.LockEvents()
            spnBackupSet.EditValue = serverKey.GetValue("bkSets")
            spnBackupSet.Properties.UnLockEvents()
            spSplitCount.Properties.LockEvents()
            spSplitCount.EditValue = serverKey.GetValue("SPLITBACKUP")
            spSplitCount.Properties.UnLockEvents()
            spSchBackUp.Properties.LockEvents()
            spSchBackUp.EditValue = serverKey.GetValue("SPLITSCHBACKUP")
            spSchBackUp.Properties.UnLockEvents()
            ' This visibility is decided again straight away by blnSQLhandleByUS below.
            pnlOwn.Visible = True

            If blnSQLhandleByUS = True Then
                pnlOwn.Visible = True
                pnlUser.Visible = False
            Else
                pnlOwn.Visible = False
                pnlUser.Visible = True
                ' When the SQL instance is not handled here, only pnlUser is shown, and Exit Try
                ' skips the location boxes and the task checks entirely.
                Exit Try
            End If
            ' In VB, a String compared with = Nothing is True for both Nothing and "", so an empty
            ' registry value falls back to BackupLocation.
            If destination1 = Nothing Then
                txtBackupLoc.Text = CStr(serverKey.GetValue("BackupLocation"))
            Else
                ' Keeps the folder part, including the trailing backslash. For example,
                ' "D:\Backups\full.bak" gives "D:\Backups\". A value with no backslash has
                ' LastIndexOf -1, so Substring(0, 0) gives an empty box.
                txtBackupLoc.Text = destination1.Substring(0, destination1.LastIndexOf("\") + 1)
            End If
            'option to set schedule backup location
            If destination2 = Nothing Then
                txtBackupSchLoc.Text = CStr(serverKey.GetValue("BackupLocation"))
            Else
                txtBackupSchLoc.Text = destination2
            End If
            ' One TaskService connection is used for both task lookups and is released at End
            ' Using.
            Using scheduler As New TaskService

            Dim tskIncFul As Task = Nothing
            tskIncFul = scheduler.GetTask("ZenriMex Full Backup")
            If Not tskIncFul Is Nothing Then

                ' Every trigger is written to the same label, so the label ends up showing the
                ' last trigger of the full backup task.
                For i As Int16 = 0 To tskIncFul.Definition.Triggers.Count - 1
                    lblMainBackup.Text = tskIncFul.Definition.Triggers(i).ToString
                    lblMainBackup.ToolTip = tskIncFul.Definition.Triggers(i).ToString
                Next
                tskIncFul = Nothing
                lblMainBackup.Visible = True
                lblMainBackup.Enabled = True
                btnCancelMain.Visible = True
                btnFullbackup.Visible = False
            Else
                lblMainBackup.Visible = False
                btnCancelMain.Visible = False
                lblFullbackup.Enabled = True
                btnFullbackup.Visible = True
                lblMainBackup.ToolTip = ""

            End If

            Dim tskIncr As Task = Nothing
            tskIncr = scheduler.GetTask("ZenriMex Incremental Backup")
            ' Visibility of the incremental backup controls follows the same rule as the full
            ' backup controls: when the task exists, its label and cancel button are shown and the
            ' schedule button is hidden.
            If Not tskIncr Is Nothing Then
                For i As Int16 = 0 To tskIncr.Definition.Triggers.Count - 1
                    lblIncrBackup.Visible = True
                    btnIncreCancel.Visible = True
                    lblIncrBackup.Text = tskIncr.Definition.Triggers(0).ToString
                    brnIncBackup.Visible = False
                    lblIncrBackup.ToolTip = tskIncr.Definition.Triggers(0).ToString
                Next
                tskIncr = Nothing
            Else
                lblIncrBackup.Visible = False
                btnIncreCancel.Visible = False
                brnIncBackup.Visible = True
                lblIncrBackup.ToolTip = ""
            End If
            End Using
        Catch ex As Exception
            Call WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
        End Using
    End Sub

    ''' <summary>
    ''' Saves the backup-set count under the server registry key as a string each time the value
    ''' changes. CreateSubKey opens the key, or creates it when it is missing, with write access.
    ''' Nothing is saved until defaultSettingBackup has set blnBkSets.
    ''' </summary>
    Private Sub spnBackupSet_EditValueChanged(sender As Object, e As EventArgs) Handles spnBackupSet.EditValueChanged
        Try
            If blnBkSets = True Then
                Registry.LocalMachine.CreateSubKey("Software\Melranex\DVSB\Server").SetValue("bkSets", CType(spnBackupSet.EditValue, Object).ToString)
            End If


        Catch ex As Exception
            Call WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

End Class
