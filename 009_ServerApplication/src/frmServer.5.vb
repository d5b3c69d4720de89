' Fills the email-related grids on the server form: automatic email jobs, the sent-email log,
' external users and email capture rules. getAutoEmailSetup reads job rows from a stored
' procedure, then looks up each job in Windows Task Scheduler and rewrites its RUNAT cell as
' readable text built from the task's triggers. getEmailLog loads the shared dtEmailLog table into
' the log grid; the purge button deletes older log rows and then calls getEmailLog again, and the
' export buttons hand that grid to GridExport. Email capture add, edit and delete open
' frmEmailCapture or call a stored procedure, then reload through getEmailCapture. Each handler
' writes exceptions to the server log and shows them only when Show_Error is True.
Imports System.Data.SqlClient
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports System.Xml
Imports System
Imports Microsoft.Win32.TaskScheduler
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports System.ServiceProcess
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports System.Drawing
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DVCommon

Partial Public Class frmServer
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents btnExditExtUser As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdExtUser As DevExpress.XtraGrid.GridControl
    Friend WithEvents btnEditRule As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDeleteRule As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdEmailSetupConfig As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAutoEmailConfig As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdEmailLog As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvEmailLog As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnPurgeEmail As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents dtPurgeEmail As DevExpress.XtraEditors.DateEdit
    Friend WithEvents meError As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents txtAttachments As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblExtUserCntAns As DevExpress.XtraEditors.LabelControl
    Friend WithEvents meBody As DevExpress.XtraRichEdit.RichEditControl

#Region "EMAIL Alert"
    ''' <summary>
    ''' Replaced on every getEmailLog call; the log grid binds to this table directly, so it holds
    ''' whatever the last GETEMAILLOG call returned.
    ''' </summary>
    Public dtEmailLog As DataTable
#End Region
#Region "EMAIL Alert Functions"

    ''' <summary>
    ''' Edit and delete stay enabled only while the procedure returns at least one job. Any
    ''' exception, including a missing column name or a task with no triggers, lands in the single
    ''' Catch, so the grid is left unbound for that call.
    ''' </summary>
    Private Sub getAutoEmailSetup()
        Dim _currentTask As Task
        ' Starts at the Date default and is set only for daily, weekly and monthly triggers; being
        ' declared outside the loop, it keeps its value from one row to the next.
        Dim _tempTime As Date
        Try
            Dim dtAutoEmail As DataTable = New DataTable

            Dim fields As ArrayList = New ArrayList
            Dim values As ArrayList = New ArrayList

            fields.Add("MODE")
            values.Add(0)
            fields.Add("JOBID")
            values.Add(DBNull.Value)
            ' Called with MODE 0 and a null JOBID. The code after this reads JOBNAME and writes
            ' RUNAT, and the grid setup expects JOBID, ISENABLE, LASTRUNDATE and USERNAME columns
            ' by name.
            dtAutoEmail = objDB.storeProcedureDataTable("GET_EMAILCONFIGURATION", fields, values, Nothing)
            If dtAutoEmail.Rows.Count = 0 Then
                btnEditRule.Enabled = False
                btnDeleteRule.Enabled = False
            Else
                btnEditRule.Enabled = True
                btnDeleteRule.Enabled = True
            End If
            ' The Using block disposes the Task Scheduler connection once every row has been
            ' processed, before the grid is rebound.
            Using _taskService As New TaskService()
            For index As Integer = 0 To dtAutoEmail.Rows.Count - 1

                ' The scheduler task name is the resource prefix followed by JOBNAME. When no task
                ' comes back, the row's RUNAT is left as the procedure returned it.
                _currentTask = _taskService.GetTask(My.Resources.DVEmailJOb & dtAutoEmail.Rows(index)("JOBNAME").ToString)
                If Not _currentTask Is Nothing Then

                    'get the current trigger 
                    Dim _triggercount As Integer = _currentTask.Definition.Triggers.Count

                    ' The trigger kind is taken from the first trigger, while the time is read
                    ' from the last one (Count - 1); with a single trigger both are the same
                    ' trigger.
                    If _currentTask.Definition.Triggers.Item(0).TriggerType = TaskTriggerType.Daily Then
                        Dim dailyTrigger As DailyTrigger = _currentTask.Definition.Triggers.Item(_currentTask.Definition.Triggers.Count - 1)
                        ' Only hour and minute are used; the fixed date parts serve as filler, and
                        ' seconds are dropped.
                        _tempTime = New Date(1111, 11, 11, dailyTrigger.StartBoundary.Hour, dailyTrigger.StartBoundary.Minute, 0)
                    ElseIf _currentTask.Definition.Triggers.Item(0).TriggerType = TaskTriggerType.Weekly Then
                        Dim weeklyTrigger As WeeklyTrigger = _currentTask.Definition.Triggers.Item(_currentTask.Definition.Triggers.Count - 1)
                        _tempTime = New Date(1111, 11, 11, weeklyTrigger.StartBoundary.Hour, weeklyTrigger.StartBoundary.Minute, 0)
                    ElseIf _currentTask.Definition.Triggers.Item(0).TriggerType = TaskTriggerType.Monthly Then
                        Dim monthlyTrigger As MonthlyTrigger = _currentTask.Definition.Triggers.Item(_currentTask.Definition.Triggers.Count - 1)
                        _tempTime = New Date(1111, 11, 11, monthlyTrigger.StartBoundary.Hour, monthlyTrigger.StartBoundary.Minute, 0)
                    End If

                    ' Converts 24-hour time to 12-hour text. Traces: 13:05 gives "01:05 PM", 12:30
                    ' gives "12:30 PM", 0:07 gives "12:07 AM", and 9:00 gives "09:00 AM". The hour
                    ' is zero-padded everywhere except the 12 and midnight branches, where it is
                    ' already two digits.
                    If _tempTime.Hour > 11 Then
                        If _tempTime.Hour = 12 Then
                            dtAutoEmail.Rows(index)("RUNAT") = _tempTime.Hour & ":" & String.Format("{0:0#}", _tempTime.Minute) & " " & My.Resources.frmServer_PM
                        Else
                            dtAutoEmail.Rows(index)("RUNAT") = String.Format("{0:0#}", _tempTime.Hour - 12) & ":" & String.Format("{0:0#}", _tempTime.Minute) & " " & My.Resources.frmServer_PM
                        End If
                    Else
                        If _tempTime.Hour = 0 Then
                            dtAutoEmail.Rows(index)("RUNAT") = _tempTime.Hour + 12 & ":" & String.Format("{0:0#}", _tempTime.Minute) & " " & My.Resources.frmServer_AM
                        Else
                            dtAutoEmail.Rows(index)("RUNAT") = String.Format("{0:0#}", _tempTime.Hour) & ":" & String.Format("{0:0#}", _tempTime.Minute) & " " & My.Resources.frmServer_AM
                        End If
                    End If

                    ' Appends the repeat rule after the time. For weekly triggers it uses the
                    ' DaysOfWeek enum's text, which names each selected day. For monthly triggers
                    ' only the first entry of DaysOfMonth is shown, so a task running on several
                    ' days lists just one.
                    If _currentTask.Definition.Triggers.Item(0).TriggerType = TaskTriggerType.Daily Then
                        dtAutoEmail.Rows(index)("RUNAT") &= " " & My.Resources.frmServer_everyday
                    ElseIf _currentTask.Definition.Triggers.Item(0).TriggerType = TaskTriggerType.Weekly Then
                        Dim weeklyTrigger As WeeklyTrigger = _currentTask.Definition.Triggers.Item(0)
                        dtAutoEmail.Rows(index)("RUNAT") &= " " & My.Resources.frmServer_every & " " & weeklyTrigger.DaysOfWeek.ToString & " " & My.Resources.frmserver_ofeveryweek
                    ElseIf _currentTask.Definition.Triggers.Item(0).TriggerType = TaskTriggerType.Monthly Then
                        Dim monthlyTrigger As MonthlyTrigger = _currentTask.Definition.Triggers.Item(0)
                        dtAutoEmail.Rows(index)("RUNAT") &= " " & My.Resources.frmServer_onDay & " " & monthlyTrigger.DaysOfMonth(0) & " " & My.Resources.frmServer_ofeverymonth
                    End If

                    _currentTask = Nothing
                End If
            Next
            End Using
            ' Clearing the source and columns before rebinding makes the grid build fresh columns
            ' from the new table, so the by-name lookups below find columns that match its schema.
            gdEmailSetupConfig.DataSource = Nothing
            gvAutoEmailConfig.Columns.Clear()
            gdEmailSetupConfig.DataSource = dtAutoEmail
            ' JOBID and ISENABLE are hidden. ISENABLE is not locked below, while the four visible
            ' columns are made read-only.
            gvAutoEmailConfig.Columns("JOBID").Visible = False
            gvAutoEmailConfig.Columns("ISENABLE").Visible = False
            gvAutoEmailConfig.Columns("JOBNAME").Caption = My.Resources.frmAutoEmail_JobName
            gvAutoEmailConfig.Columns("RUNAT").Caption = My.Resources.frmAutoEmail_RunAt
            gvAutoEmailConfig.Columns("LASTRUNDATE").Caption = My.Resources.frmAutoEmail_LastRunDate
            gvAutoEmailConfig.Columns("USERNAME").Caption = My.Resources.frmAutoEmail_Owner
            gvAutoEmailConfig.Columns("JOBNAME").Width = 30
            gvAutoEmailConfig.Columns("ISENABLE").Width = 15
            gvAutoEmailConfig.Columns("RUNAT").Width = 40
            gvAutoEmailConfig.Columns("LASTRUNDATE").Width = 30
            gvAutoEmailConfig.Columns("USERNAME").Width = 20
            gvAutoEmailConfig.Columns("JOBNAME").OptionsColumn.AllowEdit = False
            gvAutoEmailConfig.Columns("RUNAT").OptionsColumn.AllowEdit = False
            gvAutoEmailConfig.Columns("LASTRUNDATE").OptionsColumn.AllowEdit = False
            gvAutoEmailConfig.Columns("USERNAME").OptionsColumn.AllowEdit = False

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' GETEMAILLOG is called with empty field and value lists. The result replaces dtEmailLog, and
    ''' the grid is rebuilt around it with the same clear-then-rebind pattern as getAutoEmailSetup.
    ''' </summary>
    Private Sub getEmailLog()
        Try

            Dim sflds As ArrayList = New ArrayList
            Dim svals As ArrayList = New ArrayList


            dtEmailLog = objDB.storeProcedureDataTable("GETEMAILLOG", sflds, svals, Nothing)

            gdEmailLog.DataSource = Nothing
            ' Drops focus before rebinding so that no row handle from the previous table stays
            ' focused.
            gvEmailLog.FocusedRowHandle = GridControl.InvalidRowHandle
            gvEmailLog.Columns.Clear()
            gdEmailLog.DataSource = dtEmailLog
            gvEmailLog.Columns("JOBNAME").Caption = My.Resources.frmAutoEmail_JobName
            gvEmailLog.Columns("SENTDATE1").Caption = My.Resources.frmAutoEmail_Date
            gvEmailLog.Columns("SUBJECT").Caption = My.Resources.frmAutoEmail_Subject
            gvEmailLog.Columns("TOEMAIL").Caption = My.Resources.frmAutoEmail_To
            gvEmailLog.Columns("CC").Caption = My.Resources.frmAutoEmail_Cc
            gvEmailLog.Columns("BCC").Caption = My.Resources.frmAutoEmail_Bcc
            gvEmailLog.Columns("EMAILBODY").Caption = My.Resources.frmAutoEmail_Body
            gvEmailLog.Columns("ATTACHMENTNAME").Caption = My.Resources.frmAutoEmail_Attachments
            gvEmailLog.Columns("ERRORMESSAGE").Caption = My.Resources.frmAutoEmail_Message
            ' Body, error, attachment, status and the raw SENTDATE are hidden; SENTDATE1 is the
            ' date column shown under the Date caption.
            gvEmailLog.Columns("STATUS").Visible = False
            gvEmailLog.Columns("EMAILBODY").Visible = False
            gvEmailLog.Columns("ERRORMESSAGE").Visible = False
            gvEmailLog.Columns("STATUS").Visible = False
            gvEmailLog.Columns("ATTACHMENTNAME").Visible = False
            gvEmailLog.Columns("SENTDATE").Visible = False
            gvEmailLog.Columns("JOBNAME").OptionsColumn.AllowEdit = False
            gvEmailLog.Columns("SENTDATE1").OptionsColumn.AllowEdit = False
            gvEmailLog.Columns("SUBJECT").OptionsColumn.AllowEdit = False
            gvEmailLog.Columns("TOEMAIL").OptionsColumn.AllowEdit = False
            gvEmailLog.Columns("CC").OptionsColumn.AllowEdit = False
            gvEmailLog.Columns("BCC").OptionsColumn.AllowEdit = False
            gvEmailLog.Columns("EMAILBODY").OptionsColumn.AllowEdit = False
            gvEmailLog.Columns("ATTACHMENTNAME").OptionsColumn.AllowEdit = False
            gvEmailLog.Columns("ERRORMESSAGE").OptionsColumn.AllowEdit = False

            ' Fixes the display order of the six visible columns, with the date first and the job
            ' name last.
            gvEmailLog.Columns("SENTDATE1").VisibleIndex = 0
            gvEmailLog.Columns("SUBJECT").VisibleIndex = 1
            gvEmailLog.Columns("TOEMAIL").VisibleIndex = 2
            gvEmailLog.Columns("CC").VisibleIndex = 3
            gvEmailLog.Columns("BCC").VisibleIndex = 4
            gvEmailLog.Columns("JOBNAME").VisibleIndex = 5
            gvEmailLog.Columns("JOBNAME").Width = 100
            gvEmailLog.Columns("SENTDATE1").Width = 70
            gvEmailLog.Columns("SUBJECT").Width = 100
            gvEmailLog.Columns("TOEMAIL").Width = 120
            gvEmailLog.Columns("CC").Width = 100
            gvEmailLog.Columns("BCC").Width = 100
            ' Clears the purge date after every reload, so each purge needs a fresh date choice.
            dtPurgeEmail.Text = ""
            ' Sorting is allowed only on SENTDATE1; every other column, hidden ones included, has
            ' sorting turned off.
            For Each column As DevExpress.XtraGrid.Columns.GridColumn In gvEmailLog.Columns
                If column.FieldName = "SENTDATE1" Then
                    column.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
                Else
                    column.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
                End If
            Next
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The confirmation defaults to No. The Finally block runs whether the user confirms, declines
    ''' or an error occurs: it clears the detail fields and date, disables the purge button and
    ''' reloads the log through getEmailLog.
    ''' </summary>
    Private Sub btnPurgeEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPurgeEmail.Click
        Dim dt As New DataTable
        Try
            ' Any answer other than Yes skips the delete; the Finally block still resets the view.
            If XtraMessageBox.Show(Message("GN5"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Dim dtpg As Date = Nothing
                dtpg = dtPurgeEmail.DateTime
                ' The inner Try gives delete failures a "Date Issues:" prefix in the log, keeping
                ' them apart from failures in the confirmation step.
                Try
                    ' The chosen date is sent as MM-dd-yyyy at midnight and read with style 101,
                    ' and SENTDATE is cut to its day before comparing. Only rows sent on days
                    ' strictly before the chosen day are deleted, so picking day D keeps every row
                    ' from day D onward.
                    objDB.cmdExecuteNonQuery("DELETE FROM SENTEMAILLOGTABLE WHERE CAST(CONVERT(DATE,SENTDATE,101) AS DATETIME)<CAST(CONVERT(DATE,'" + dtpg.ToString("MM-dd-yyyy 00:00:00") + "',101) AS DATETIME)", Nothing, Nothing, Nothing, Nothing)
                Catch ex As Exception
                    WriteLogServer("Date Issues:" & ex.ToString)
                    If Show_Error = True Then
                        MessageBox.Show(ex.ToString)
                    End If
                End Try

            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            dtPurgeEmail.Text = ""
            txtAttachments.Text = ""
            txtAttachments.ToolTip = ""
            meBody.Text = ""
            meError.Text = ""
            dt.Dispose()
            btnPurgeEmail.Enabled = False
            getEmailLog()
        End Try
    End Sub

    ''' <summary>
    ''' Each export handler passes the same log grid to GridExport and differs only in the
    ''' ExportType; what is exported is the grid as currently shown.
    ''' </summary>
    Private Sub btnCSV_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCSV.ItemClick
        GridExport(gdEmailLog, ExportType.CSV)
    End Sub

    Private Sub btnPDF_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPDF.ItemClick
        GridExport(gdEmailLog, ExportType.PDF)
    End Sub

    Private Sub btnXLS_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnXLS.ItemClick
        GridExport(gdEmailLog, ExportType.XLS)
    End Sub

    Private Sub btnxlsx_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnxlsx.ItemClick
        GridExport(gdEmailLog, ExportType.XLSX)
    End Sub

    Private Sub btnXML_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnXML.ItemClick
        GridExport(gdEmailLog, ExportType.XML)
    End Sub

    Private Sub btnReport_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnReport.ItemClick
        GridExport(gdEmailLog, ExportType.Report)
    End Sub


#End Region

#Region "External User Handling"

    ''' <summary>
    ''' Loads only rows whose DELFLAG is '1', ordered by USERNAME. PopulateColumns rebuilds the
    ''' columns before they are configured by name, and the count label shows the view's row count
    ''' after binding.
    ''' </summary>
    Private Sub FillExternalUser()
        Try
            Dim dtUsers As New DataTable
            dtUsers = objDB.cmdDataTable("SELECT USERID,USERNAME,FULLNAME,EMAIL FROM EXTERNALUSER WHERE DELFLAG='1'  ORDER BY USERNAME")
            gdExtUser.DataSource = dtUsers
            gvExtUser.PopulateColumns()
            gvExtUser.Columns("USERID").Visible = False
            gvExtUser.Columns("USERNAME").Width = 75
            gvExtUser.Columns("FULLNAME").Width = 150
            gvExtUser.Columns("EMAIL").Width = 295
            gvExtUser.Columns("USERNAME").Caption = My.Resources.frmServer_gvUsers_Col_USERNAME_Cap
            gvExtUser.Columns("FULLNAME").Caption = My.Resources.frmServer_gvUsers_Col_FULLNAME_Cap
            gvExtUser.Columns("EMAIL").Caption = My.Resources.frmServer_gvUsers_Col_EMAIL_Cap
            lblExtUserCntAns.Text = gvExtUser.RowCount
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Ignores right-button double-clicks. A double-click on a data cell or row indicator reuses
    ''' the edit button's handler through PerformClick. Hits elsewhere, such as headers or empty
    ''' space, do nothing.
    ''' </summary>
    Private Sub gdExtUser_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdExtUser.DoubleClick

        Dim info As New GridHitInfo
        Try
            If DXMouseEventArgs.GetMouseArgs(CType(e, MouseEventArgs)).Button = MouseButtons.Right Then
                Return
            Else
                info = gvExtUser.CalcHitInfo(New Point(DXMouseEventArgs.GetMouseArgs(CType(e, MouseEventArgs)).X, DXMouseEventArgs.GetMouseArgs(CType(e, MouseEventArgs)).Y))
                ' The hit type is matched by comparing its enum name as text.
                If info.HitTest.ToString = "RowCell" OrElse info.HitTest.ToString = "RowIndicator" Then

                    btnExditExtUser.PerformClick()

                End If
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


#End Region

#Region "Email Capturing"


    ''' <summary>
    ''' Opens the capture dialog modally in ADD mode with id 0, reloads the list once it closes,
    ''' then focuses the last row handle (RowCount - 1). For example, with 5 rows after reload,
    ''' handle 4 gets focus.
    ''' </summary>
    Private Sub btnEmailSave_Click(sender As Object, e As EventArgs) Handles btnEmailSave.Click
        Try
            Dim temp As Integer = CInt(gvEmailCapture.GetFocusedRowCellValue("EMAILCAPTUREID"))
            Dim frmadd As New frmEmailCapture(FileOpenMode.ADD, 0)
            frmadd.ShowDialog()
            getEmailCapture()
            Dim rwcnt As Integer = gvEmailCapture.RowCount
            gvEmailCapture.FocusedRowHandle = rwcnt - 1
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when a row is selected. The id and row handle are read before the dialog opens
    ''' because getEmailCapture rebinds the grid. Focus is then restored by handle, meaning the same
    ''' position, which holds the edited record only if the row order is unchanged.
    ''' </summary>
    Private Sub btnEmailEdit_Click(sender As Object, e As EventArgs) Handles btnEmailEdit.Click
        Try
            If gvEmailCapture.SelectedRowsCount > 0 Then
                Dim captureid As Integer = CInt(gvEmailCapture.GetFocusedRowCellValue("EMAILCAPTUREID"))
                Dim idx As Integer = gvEmailCapture.FocusedRowHandle
                Dim frmedit As New frmEmailCapture(FileOpenMode.EDIT, captureid)
                frmedit.ShowDialog()
                getEmailCapture()
                gvEmailCapture.FocusedRowHandle = idx
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The confirmation defaults to No. On Yes, the focused row's EMAILCAPTUREID is passed as
    ''' CAPTUREID to DELETE_EMAILCAPTURE, and the list is reloaded.
    ''' </summary>
    Private Sub btnEmailDelete_Click(sender As Object, e As EventArgs) Handles btnEmailDelete.Click
        Try
            If XtraMessageBox.Show(Message("EM24"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Dim captureid As Integer = CInt(gvEmailCapture.GetFocusedRowCellValue("EMAILCAPTUREID"))
                Dim fields As ArrayList = New ArrayList
                Dim values As ArrayList = New ArrayList

                fields.Add("CAPTUREID")
                values.Add(captureid)

                objDB.storeProcedureNonQuery("DELETE_EMAILCAPTURE", fields, values)
                getEmailCapture()
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs as the ISENABLE check box is toggled, before the edit is committed, and writes the
    ''' change at once. e.Value is the new value: checking the box sends ISENABLE=1 and clearing it
    ''' sends 0, keyed on the focused row's EMAILCAPTUREID. Changes to other columns are ignored
    ''' here.
    ''' </summary>
    Private Sub gvEmailCapture_CellValueChanging(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvEmailCapture.CellValueChanging
        Try
            If e.Column Is gvEmailCapture.Columns("ISENABLE") Then
                Dim captureid As Integer = CInt(gvEmailCapture.GetFocusedRowCellValue("EMAILCAPTUREID"))
                objDB.cmdExecuteNonQuery("UPDATE EMAILCAPTURE SET ISENABLE=" & IIf(CBool(e.Value), 1, 0) & " WHERE EMAILCAPTUREID=" & captureid, Nothing, Nothing, Nothing, Nothing)
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region


    Private Sub gdUsers_Click(sender As Object, e As EventArgs) Handles gdUsers.Click

    End Sub

End Class
