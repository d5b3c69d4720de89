' Runs the server console window: it restarts single services from the services grid, answers the
' tray-icon menu, and loads each settings tab's data only when that tab is selected. Closing the
' window hides it to the tray instead of ending the process. The tray menu's Exit item and the
' Exit button are the way to quit, and they end the process with End. Shared module state steers
' the flow: blnSilent decides whether the first activation stays hidden, strConnectMode decides
' whether the log-off layout applies, and objDB and connectionString carry the database access
' used by the data-loading routines.
Imports System.Configuration.Install
Imports DBOperation
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Data
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports DVUser.DVUserModule
Imports DevExpress.Utils.Menu
Imports DVCommon
Imports System.Management
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors.Controls
Imports Microsoft.Win32




Partial Public Class frmServer
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents gvServices As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblusercount As Label
    Friend WithEvents btnExit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gvLicense As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblATNote As DevExpress.XtraEditors.LabelControl
    Friend WithEvents trvleft As DevExpress.XtraTreeList.TreeList
    Friend WithEvents btnLogout As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlDistributor As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkAssignProfile As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cmdDeactlivateKey As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDeleteEForm As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEditEForm As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAddEForm As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdEForms As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvEForms As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents CtlWFserver As dvWorkflow.ctlWorkflow
    Friend WithEvents AdConfigUserControl1 As DVUser.ADConfigUserControl
    Friend WithEvents DvUserDefaults1 As dvUserDefaults.dvUserDefaults
    Friend WithEvents DvLoginAttempts1 As DVUser.dvLoginAttempts
    Friend WithEvents DvUserLog As DVUser.DVUserLog
    Friend WithEvents CtlArc As dvArchieveDeletePolicy.ctlArchive
    Friend WithEvents dvpNotifyIcon As NotifyIcon
    Public WithEvents chk As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit

    ''' <summary>
    ''' Guards closing. Activation and the tray Open item reset it to False, and it is set to True
    ''' on exit and after the first hide. frmServiceGuard_Closing reads it together with the runtime
    ''' shutdown flag.
    ''' </summary>
    Dim blnExit As Boolean
    ''' <summary>
    ''' Restarts the service in the focused grid row after the user confirms. It then rebuilds the
    ''' database object, refreshes the tray icon and status grid, and switches the tabs to match the
    ''' new service state.
    ''' </summary>
    Private Sub btnRestart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim Service_Tag As String
            ' A stopped service is left alone: the method returns before any prompt, so nothing is
            ' refreshed either. A missing Status or Tag value makes ToString throw, and the catch
            ' below handles it.
            If gvServices.GetFocusedRowCellValue("Status").ToString = My.Resources.ServiceStatus_Stopped Then Exit Sub
            Service_Tag = gvServices.GetFocusedRowCellValue("Tag").ToString

            ' Each row Tag maps to one Service value, which is stopped (with False as the second
            ' argument) and then started. SQL uses prompt SR1 and every other tag uses SR12.
            ' Answering No returns before the refresh. A tag not listed here restarts nothing but
            ' still runs the refresh steps below.
            Select Case Service_Tag
                Case "SERVER"
                    If XtraMessageBox.Show(Message("SR12"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        WaitCursor()
                        Stop_Service(Service.FileServer, False)
                        Start_Service(Service.FileServer)
                    Else
                        Exit Sub
                    End If
                Case "OCR"
                    If XtraMessageBox.Show(Message("SR12"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        WaitCursor()
                        Stop_Service(Service.OCRService, False)
                        Start_Service(Service.OCRService)
                    Else
                        Exit Sub
                    End If
                Case "MISC"
                    If XtraMessageBox.Show(Message("SR12"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        WaitCursor()
                        Stop_Service(Service.Misc_Service, False)
                        Start_Service(Service.Misc_Service)
                    Else
                        Exit Sub
                    End If
                Case "ALERT"
                    If XtraMessageBox.Show(Message("SR12"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        WaitCursor()
                        Stop_Service(Service.DocsAlert, False)
                        Start_Service(Service.DocsAlert)
                    Else
                        Exit Sub
                    End If
                Case "SQL"
                    If XtraMessageBox.Show(Message("SR1"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                        WaitCursor()

                        Stop_Service(Service.SQL_Server, False)
                        Start_Service(Service.SQL_Server)
                    Else
                        Exit Sub
                    End If
                Case "EMAIL"
                    If XtraMessageBox.Show(Message("SR12"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        WaitCursor()
                        Stop_Service(Service.EmailCapture, False)
                        Start_Service(Service.EmailCapture)
                    Else
                        Exit Sub
                    End If
            End Select
            ' A new operation object is built from connectionString after the restart, so later
            ' queries in this form go through it rather than the one made before the restart.
            objDB = New clsSQLDBOperation(connectionString)

            RefreshIcon()
            DefaultCursorSB()

            ' Logged off, the tabs are switched as for a stopped server, whatever the state
            ' of the services.
            If strConnectMode = connMode.ServerLogOff Then
                showtab_change(False, "SERVER")
            Else
                ' Or, not OrElse, so both service checks always run. If either one reports False,
                ' the tabs get the stopped-server layout; if both are True, the tabs follow the
                ' focused row's Tag.
                If chkServices("sqlservices") = False Or chkServices("fileserver") = False Then
                    showtab_change(False, "SERVER")
                Else
                    showtab_change(True, gvServices.GetFocusedRowCellValue("Tag").ToString)
                End If
            End If
            ' The status grid and the logged-in user count are reread after the tab switch, so
            ' they show the state after the restart.
            service_status()
            lblusercount.Text = userLoggedInCount()
        Catch ex As Exception
            ' Every handler in this form follows this pattern: the exception is logged, and the
            ' full text is shown only when Show_Error is True.
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Runs each time the window is activated. It resets blnExit so that a later close hides the
    ''' window again, and it applies the logged-off layout when needed.
    ''' </summary>
    Private Sub frmServer_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            blnExit = False
            ' blnSilent is a one-shot request: the activation that sees it True keeps the window
            ' hidden and clears it. Every later activation shows the window.
            If blnSilent = True Then
                Me.Visible = False
                blnSilent = False
            Else
                Me.Visible = True
            End If
            ' When logged off, the tray icon shows the log-off text, the tabs get the stopped-SQL
            ' layout, Logout is disabled and Exit is enabled. Nodes(1) needs the tree to hold at
            ' least two root nodes.
            If strConnectMode = connMode.ServerLogOff Then
                dvpNotifyIcon.Visible = True
                dvpNotifyIcon.Text = My.Resources.DVSB_LogOff

                showtab_change(False, "SQL")
                trvleft.Nodes(1).ExpandAll()
                btnLogout.Enabled = False
                btnExit.Enabled = True
            Else
                btnLogout.Enabled = True
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Tray Open: a hidden or minimized window gets its icon refreshed and is restored in normal
    ''' size at the screen centre. A window that is already shown is only brought to the front.
    ''' optimizeMemory runs in both cases.
    ''' </summary>
    Private Sub popOpen_ItemClick_1(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popOpen.ItemClick
        Try

            If Me.Visible = False Or Me.WindowState = FormWindowState.Minimized Then
                ' Cleared here so the next close, after reopening from the tray, hides the window
                ' again.
                blnExit = False
                Call RefreshIcon()
                Me.Visible = True
                Me.WindowState = FormWindowState.Normal
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                Me.Activate()
            End If

            optimizeMemory()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The tray Start, Stop and Restart items each hand off to one all-services routine. Any error
    ''' from them is logged like in the other handlers.
    ''' </summary>
    Private Sub popStartSer_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popStartSer.ItemClick
        Try

            StartAllServices()

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub popStopSer_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popStopSer.ItemClick
        Try

            StopAllServices()

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub popRestartSer_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popRestartSer.ItemClick
        Try

            RestartAllServices()

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the tray Exit item and the Exit button. The tray icon is disposed first, so it is
    ''' gone from the notification area before the process ends.
    ''' </summary>
    Private Sub popExit_ItemClick(ByVal sender As System.Object, ByVal e As EventArgs) Handles popExit.ItemClick, btnExit.Click

        Try
            dvpNotifyIcon.Icon = Nothing
            dvpNotifyIcon.Dispose()
            blnExit = True
            ' The current skin name is saved under LocalMachine before End. OpenSubKey returns
            ' Nothing when the key is missing, and the call also needs write access. Either
            ' failure throws, the catch logs it, and End is then not reached, so the process keeps
            ' running.
            Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("skin", strskinname)
            End
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The window actually closes only when blnExit is True and the runtime is shutting down. A
    ''' normal click on the close box cancels the close (HasShutdownStarted is False), hides the
    ''' window and leaves the tray icon showing.
    ''' </summary>
    Private Sub frmServiceGuard_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            If blnExit = False OrElse Environment.HasShutdownStarted = False Then
                Me.Visible = False
                ' The tray icon is turned on only if it is not already visible, so a repeated hide
                ' does not reset its icon or text.
                If dvpNotifyIcon.Visible = False Then
                    dvpNotifyIcon.Visible = True
                    Call RefreshIcon()
                    dvpNotifyIcon.Text = My.Resources.DVSB_LogOff
                End If
                e.Cancel = True
                optimizeMemory()
                blnExit = True
                ' mmf is disposed on the hide path when it exists, so it is not held while the
                ' window sits in the tray.
                If Not mmf Is Nothing Then mmf.Dispose()

            Else
                ' On a real close, the tray icon is hidden and its icon cleared so it does not
                ' stay in the notification area.
                dvpNotifyIcon.Visible = False
                dvpNotifyIcon.Icon = Nothing
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses by the Tag of the newly selected page. Each branch loads only that page's data, so
    ''' the data is reread every time the page is selected. Tags with empty branches, and tags not
    ''' listed, do nothing.
    ''' </summary>
    Private Sub tcServer_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tcServer.SelectedPageChanged
        Try

            Select Case e.Page.Tag

                Case "SERVICE"
                    service_status()
                    lblusercount.Text = userLoggedInCount()
                    RefreshIcon()

                Case "REPOSITORY"
                    Repository()
                    DefaultSetting()

                Case "USER"
                    ' The user-control module is told it runs on the server before any user data
                    ' is loaded. The AD, external user and concurrent user tabs set the same value
                    ' for the same reason.
                    _controlUseAt = DVUser.DVUserModule.UseAt.Server
                    CheckService()

                    Load_Users(UserType.NormalUser)

                Case "PROFILE"
                    CheckService()
                    FillProfile()
                    FillProperties()

                Case "LICENCE"
                    Call Keys_Display()
                    ' Deactivate is enabled only when the license grid holds at least one row
                    ' after loading.
                    Licensekey("S")
                    If gvLicense.RowCount > 0 Then
                        cmdDeactlivateKey.Enabled = True
                    Else
                        cmdDeactlivateKey.Enabled = False
                    End If

                Case "OTHER"
                    Call CheckService()
                    getVersionDelInfo()
                    Call ExportfileNamewithVer()
                    Call GetMSOfficeIntegrationSettings()

                Case "WF"
                    Call GetServerWFdata(False)

                Case "ADVANCEDIMPORT"
                    Call GetServerWFdata(True)

                Case "OCR"
                    Call Display_OCR()
                Case "BR"

                    Call defaultSettingBackup()

                Case "RESTORE"

                    Call defaultSettingRestore()

                Case "ABOUT"
                    pnlDistributor.Visible = False
                    ' Reads LNCULTURE from LocalMachine: the distributor panel is shown only for
                    ' tr-TR and stays hidden for de-DE and any other value. A missing key or value
                    ' throws, and the catch handles it.
                    Select Case Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("LNCULTURE").ToString
                        Case "tr-TR"
                            pnlDistributor.Visible = True
                        Case "de-DE"
                    End Select

                Case "EMAILALERT"

                Case "AUDITTRAIL"

                    lblATNote.Text = Message("AT1")
                    Call filluser()
                Case "GROUPS"
                    CheckService()

                    Call Load_Groups()

                Case "AD"
                    _controlUseAt = DVUser.DVUserModule.UseAt.Server
                    AdConfigUserControl1.ConnectionString = connectionString
                    AdConfigUserControl1.Load_ADSettings()
                Case "HP"
                Case "FS"
                    Call Load_Fulltext()
                    Call FTSDefaultSetting()

                Case "RT"
                Case "CF"
                Case "FY"
                Case "EX"
                    Call FillDataExport()

                Case "REPORTS"
                    Call FillReportUser()
                    Call FillProfile(chkAssignProfile)
                    Call FillGroupListing()
                Case "EXTERNALUSER"
                    _controlUseAt = DVUser.DVUserModule.UseAt.Server
                    Call FillExternalUser()
                Case "EMAILCAPTURE"
                    getEmailCapture()
                Case "AUTOEMAILSETUP"

                    getAutoEmailSetup()
                Case "PROXYSETTING"
                    DisplayProxySetting()

                Case "EMAILLOGTAB"
                    getEmailLog()

                Case "WORKFLOW"
                    CtlWFserver.FillWorkFlow()

                Case "ARCHIVEDELETE"
                    CtlArc.FillArchive()
                Case "CONCURRENT"
                    _controlUseAt = DVUser.DVUserModule.UseAt.Server
                    Call Load_Users(UserType.ConcurrentUser)
                Case "DIGITALCERTIFICATE"
                    displaydigicert()

                Case "DIGITALCERT_CURRENT"

                    Call displaydigi_cert_current()


                Case "DIGITALCERT_EXPIRED"

                    Call displaydigi_cert_expired()

                Case "USERLOG"

                    ' The user log page only gets its tab index, connection string and use-at
                    ' setting here. No load call is made from this branch.
                    DvUserLog.TabIndex = 1

                    DvUserLog.ConnectionString = connectionString
                    DvUserLog.ControlUseAt = DVUser.DVUserModule.UseAt.Server

                Case "EFORMS"
                    getEFormList()

                Case "USERDEFAULTS"
                    ' The user-defaults control is set up only on the first visit during the
                    ' form's lifetime. Later visits keep what it already shows, because
                    ' blnShowUserDefaults is never reset in this form.
                    If blnShowUserDefaults = False Then
                        DvUserDefaults1.ConnectionString = connectionString
                        DvUserDefaults1.ControlUseAt = UseAt.Server
                        DvUserDefaults1.InitiateUserDefault()
                        blnShowUserDefaults = True
                    End If

                Case "LOGINSETTINGS"
                    DvLoginAttempts1.ConnectionString = connectionString
                    DvLoginAttempts1.ControlUseAt = DVUser.DVUserModule.UseAt.Server
                    Call DvLoginAttempts1.getLoginSettings()

            End Select
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private blnShowUserDefaults As Boolean
    ''' <summary>
    ''' Fills the e-form grid from stored procedure EFORM_GETEFORMLIST with MODE set to 2. Column
    ''' names and values travel in two parallel lists that are matched by position. Add is always
    ''' enabled, while Edit and Delete are enabled only when rows come back.
    ''' </summary>
    Private Sub getEFormList()

        Try
            Dim eFormdt As New DataTable
            Dim eFormsqlparam As New ArrayList
            Dim eFormvalueparam As New ArrayList

            eFormsqlparam.Add("MODE")
            eFormvalueparam.Add(2)
            eFormdt = objDB.storeProcedureDataTable("EFORM_GETEFORMLIST", eFormsqlparam, eFormvalueparam, Nothing)
            If eFormdt.Rows.Count = 0 Then
                btnAddEForm.Enabled = True
                btnEditEForm.Enabled = False
                btnDeleteEForm.Enabled = False
            Else
                btnAddEForm.Enabled = True
                btnEditEForm.Enabled = True
                btnDeleteEForm.Enabled = True
            End If
            gdEForms.DataSource = eFormdt
            ' The columns are rebuilt from the returned table, and then each one is looked up by
            ' name. If the procedure does not return one of these names, the lookup gives Nothing
            ' and the next use throws into the catch.
            gvEForms.PopulateColumns()

            gvEForms.Columns("FORMID").Visible = False

            gvEForms.Columns("FORMNAME").Caption = My.Resources.EFormName
            gvEForms.Columns("FORMDESC").Caption = My.Resources.EFormDesc
            gvEForms.Columns("CREATEDDATE").Caption = My.Resources.EFromCreatedDate
            gvEForms.Columns("MODIFIEDDATE").Caption = My.Resources.EFormModifiedDate
            gvEForms.Columns("VERSIONNO").Caption = My.Resources.EFormVersion
            gvEForms.Columns("PUBLISHMODE").Caption = My.Resources.EFormActive


            ' These widths are relative proportions; the view may stretch them to fill the grid.
            gvEForms.Columns("FORMNAME").Width = 65
            gvEForms.Columns("FORMDESC").Width = 90
            gvEForms.Columns("CREATEDDATE").Width = 40
            gvEForms.Columns("MODIFIEDDATE").Width = 40
            gvEForms.Columns("VERSIONNO").Width = 25
            gvEForms.Columns("PUBLISHMODE").Width = 30

            gvEForms.Columns("FORMNAME").OptionsColumn.AllowEdit = False
            gvEForms.Columns("FORMDESC").OptionsColumn.AllowEdit = False
            gvEForms.Columns("CREATEDDATE").OptionsColumn.AllowEdit = False
            gvEForms.Columns("MODIFIEDDATE").OptionsColumn.AllowEdit = False
            gvEForms.Columns("VERSIONNO").OptionsColumn.AllowEdit = False


            ' Every visible column is read-only, so the grid only displays data and changes go
            ' through the add, edit and delete buttons.
            gvEForms.Columns("PUBLISHMODE").OptionsColumn.AllowEdit = False
            ' The shared chk editor shows PUBLISHMODE as a check box in its user-defined style.
            chk.CheckStyle = CheckStyles.UserDefined
            gvEForms.Columns("PUBLISHMODE").ColumnEdit = chk
            ' Focuses the last row: with 3 rows the handle is 2.
            gvEForms.FocusedRowHandle = eFormdt.Rows.Count - 1

            gvEForms.Columns("VERSIONNO").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
