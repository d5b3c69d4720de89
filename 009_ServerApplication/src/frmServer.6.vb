' Handles the email-related parts of the server form: the auto-email rule grid, the email capture
' grid, the email log viewer, the proxy settings tab, workflow due-date reminders, owner and user
' combo colouring, and a certificate validation callback. The MouseUp handlers on the two grids
' store the last click position in the shared form field pt. The DoubleClick handlers then
' hit-test that point, so a double click only opens an editor when it lands on a data cell. The
' add, edit and delete handlers each call getAutoEmailSetup after their dialog or database change,
' so the grid shows the new state. Every UI handler catches its own exceptions, writes them to the
' server log, and shows them only when Show_Error is set.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors


Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Base.ViewInfo
Imports Server_Application.DVCommon.ModMain
Imports System.Data.SqlClient
Imports DevExpress.Utils.Win
Imports DevExpress.Utils


Partial Public Class frmServer
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Veriables "
    Friend WithEvents tpProxySetting As DevExpress.XtraTab.XtraTabPage
#End Region

#Region " Add/Edit/Delete auto email configuration "
    Private Sub gvEmailCapture_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvEmailCapture.DoubleClick
        Try

            ' The hit test uses pt, which gvEmailCapture_MouseUp stored, rather than the current
            ' cursor position. Double clicks on headers, empty space or the group panel therefore
            ' do nothing.
            Dim info As New GridHitInfo
            info = gvEmailCapture.CalcHitInfo(pt)
            If info.HitTest.ToString() = "RowCell" Then
                btnEmailEdit_Click(sender, e)
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Opens the rule dialog in ADD mode with id 0, then reloads the grid and focuses the last row.
    ''' With 5 rows after the reload, the focus goes to handle 4.
    ''' </summary>
    Private Sub btnNewRule_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewRule.Click
        Try
            ' If SERVERSETTINGS holds "-1" for SMTPHOST, the handler shows message EA2 and returns
            ' before the dialog opens. If the query returns nothing, the ToString call throws, and
            ' the exception is logged by the Catch block.
            Dim SMTPHOST As String = objDB.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='SMTPHOST'", False).ToString
            If SMTPHOST = "-1" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("EA2"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim JOBID As Integer = gvAutoEmailConfig.GetFocusedRowCellValue("EMAILCAPTUREID")
            Dim frm As New frmAutoEmail(EmailFileOpenMode.ADD, 0)
            frm.ShowDialog()
            ' The reload has to happen before the focus is set. Otherwise RowCount would still be
            ' the old count and would not include a newly saved rule.
            getAutoEmailSetup()
            Dim ROWCOUNT As Integer = gvAutoEmailConfig.RowCount
            gvAutoEmailConfig.FocusedRowHandle = ROWCOUNT - 1
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Nothing happens unless at least one row is selected. The dialog is then opened in EDIT mode
    ''' for the focused row's JOBID.
    ''' </summary>
    Private Sub btnEditRule_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEditRule.Click
        Try
            If gvAutoEmailConfig.SelectedRowsCount > 0 Then
                Dim jobID As Integer = gvAutoEmailConfig.GetFocusedRowCellValue("JOBID")
                ' The focused row handle is saved before the dialog opens because
                ' getAutoEmailSetup rebinds the grid. Focus is restored to the same position
                ' afterwards, which may hold a different job if the row order changes.
                Dim SelectedRowNoEditEmail As Integer = gvAutoEmailConfig.FocusedRowHandle
                Dim frm As New frmAutoEmail(EmailFileOpenMode.EDIT, jobID)
                frm.ShowDialog()
                getAutoEmailSetup()
                gvAutoEmailConfig.FocusedRowHandle = SelectedRowNoEditEmail
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Deletion needs a Yes answer to message EM24. The default button is No, so pressing Enter
    ''' cancels.
    ''' </summary>
    Private Sub btnDeleteRule_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteRule.Click
        Try
            If DevExpress.XtraEditors.XtraMessageBox.Show(Message("EM24"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                Dim jobID As Integer = gvAutoEmailConfig.GetFocusedRowCellValue("JOBID")
                Dim Param_Name As New ArrayList
                Dim Param_Val As New ArrayList
                Param_Name.Add("JOBID")
                Param_Val.Add(jobID)
                ' The database row is removed first through the DELETE_EMAILCONFIGURATION stored
                ' procedure. The matching Windows scheduled task is removed afterwards.
                objDB.storeProcedureNonQuery("DELETE_EMAILCONFIGURATION", Param_Name, Param_Val)
                Dim ts As Microsoft.Win32.TaskScheduler.TaskService = New Microsoft.Win32.TaskScheduler.TaskService
                Dim TS_Task As Microsoft.Win32.TaskScheduler.Task
                ' The task name is the DVEmailJOb resource text followed by the focused row's
                ' JOBNAME. It is read from the grid before getAutoEmailSetup rebinds it, so the
                ' reload must stay after this block.
                TS_Task = ts.GetTask(My.Resources.DVEmailJOb & gvAutoEmailConfig.GetFocusedRowCellValue("JOBNAME")) 'get the task
                ' DeleteTask is only called when GetTask finds a task with that name. A rule
                ' without a scheduled task is still removed from the database.
                If Not (TS_Task Is Nothing) Then
                    ts.RootFolder.DeleteTask(My.Resources.DVEmailJOb & gvAutoEmailConfig.GetFocusedRowCellValue("JOBNAME"), True)
                End If
                getAutoEmailSetup()
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub gvAutoEmailConfig_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvAutoEmailConfig.DoubleClick
        Try

            Dim info As New GridHitInfo
            ' This handler uses the same pt-based hit test as the capture grid. It uses the point
            ' that gvAutoEmailConfig_MouseUp recorded.
            info = gvAutoEmailConfig.CalcHitInfo(pt)
            If info.HitTest.ToString() = "RowCell" Then
                btnEditRule_Click(sender, e)
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub gvAutoEmailConfig_CellValueChanging(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvAutoEmailConfig.CellValueChanging
    End Sub
#End Region

#Region "Email Log"
    ''' <summary>
    ''' Creates a new ucProxySettings control and docks it to fill the proxy tab page. Each call
    ''' adds another instance to tpProxySetting.
    ''' </summary>
    Private Sub DisplayProxySetting()
        Try

            Dim objProxySetting As New ucProxySettings
            tpProxySetting.Controls.Add(objProxySetting)
            objProxySetting.Dock = DockStyle.Fill

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Draws cells red when the row's STATUS is False, which marks failed log entries. A STATUS
    ''' value that cannot be converted to Boolean, such as DBNull, throws, and the exception is
    ''' logged for that cell.
    ''' </summary>
    Private Sub gvEmailLog_RowCellStyle(sender As Object, e As RowCellStyleEventArgs) Handles gvEmailLog.RowCellStyle
        Try
            Dim chkStatus As Boolean = gvEmailLog.GetRowCellValue(e.RowHandle, "STATUS")

            If Not chkStatus Then
                e.Appearance.ForeColor = Color.Red
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub gvEmailLog_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles gvEmailLog.FocusedRowChanged
        Try
            ' ATTACHMENTNAME holds comma-separated full paths. The text box shows only the file
            ' names, and the tooltip keeps the full stored value.
            Dim attName As String = gvEmailLog.GetRowCellValue(e.FocusedRowHandle, "ATTACHMENTNAME")

            If Not System.String.IsNullOrEmpty(attName) Then
                ' Each entry is split on backslashes and only the last segment is kept. For
                ' example, "C:\a\x.pdf,C:\b\y.doc" is shown as "x.pdf, y.doc".
                Dim fileList() As String = attName.Split(New Char() {","c}).ToArray()
                For i As Integer = 0 To fileList.Count - 1
                    If i = 0 Then
                        attName = fileList(i).ToString()
                        attName = attName.Split("\").Last().ToString()
                    Else
                        attName &= ", " & fileList(i).ToString().Split("\").Last().ToString()
                    End If
                Next

                txtAttachments.Text = attName
                txtAttachments.ToolTip = gvEmailLog.GetRowCellValue(e.FocusedRowHandle, "ATTACHMENTNAME")
            Else
                txtAttachments.Text = ""
                txtAttachments.ToolTip = ""
                meError.Text = ""
                meBody.Text = ""
            End If
            ' The body and error message are loaded from the focused row in both branches. The
            ' clearing in the Else branch only matters for a moment before these two assignments.
            meBody.HtmlText = gvEmailLog.GetRowCellValue(e.FocusedRowHandle, "EMAILBODY")
            meError.Text = gvEmailLog.GetRowCellValue(e.FocusedRowHandle, "ERRORMESSAGE")
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The purge button is enabled only when the email log table has at least one row and a purge
    ''' date has been entered.
    ''' </summary>
    Private Sub dtPurgeEmail_EditValueChanged(sender As Object, e As EventArgs) Handles dtPurgeEmail.EditValueChanged
        Try
            If dtEmailLog.Rows.Count = 0 Then
                btnPurgeEmail.Enabled = False
            ElseIf String.IsNullOrEmpty(dtPurgeEmail.Text) Then
                btnPurgeEmail.Enabled = False
            Else
                btnPurgeEmail.Enabled = True
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The last mouse-up position is stored in the form-level pt, which
    ''' gvAutoEmailConfig_DoubleClick uses for its hit test.
    ''' </summary>
    Private Sub gvAutoEmailConfig_MouseUp(sender As Object, e As MouseEventArgs) Handles gvAutoEmailConfig.MouseUp
        Try
            pt = New Point(e.X, e.Y)
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The last mouse-up position is stored in pt as well, which gvEmailCapture_DoubleClick reads.
    ''' </summary>
    Private Sub gvEmailCapture_MouseUp(sender As Object, e As MouseEventArgs) Handles gvEmailCapture.MouseUp
        Try
            pt = New Point(e.X, e.Y)
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "WF Due Email "
    ''' <summary>
    ''' Sends due-date reminder emails to active users who enabled reminders in WFUSEROPTIONS. It
    ''' works for each open workflow step where they are participants and no user-option reminder
    ''' has been sent yet. A single exception stops processing for all remaining users and is
    ''' written to the server error log.
    ''' </summary>
    Private Sub WorkflowReminderBeforeDuedate()
        Dim dtUsers As New DataTable
        Dim reminderBefore As Integer
        Dim instanceID, sMailId, sResult, emailSubject As String

        Dim sbArray As New ArrayList
        Dim Val1 As New ArrayList
        Dim ival As New ArrayList

        Try
            ' The subject text comes from the key tag WFEMLTP_DUE. It is read once and reused for
            ' every email.
            emailSubject = objDB.cmdExecuteScalar("SELECT DBO.GETKEYTAG('WFEMLTP_DUE')", False)
            dtUsers = objDB.cmdDataTable("SELECT U.USERID,U.EMAIL,WFUO.REMINDBEFORE FROM USERMASTER U INNER JOIN WFUSEROPTIONS WFUO ON U.USERID=WFUO.USERID WHERE U.DELFLAG='1' AND U.ACTIVE=1 AND WFUO.ENABLEREMINDER=1")

            For i As Integer = 0 To dtUsers.Rows.Count - 1
                ' REMINDBEFORE is negated so that DATEADD moves the due date back by that many
                ' days. For example, with REMINDBEFORE = 2 and a step due on day 10, the query
                ' matches once the current date reaches day 8.
                reminderBefore = System.Convert.ToInt32(dtUsers.Rows(i)("REMINDBEFORE")) * -1
                ' A user matches a step when their USERID appears anywhere inside the participant
                ' list that WF_GETUSERIDS returns. This is a substring LIKE match, so a user id
                ' contained in another user id also matches.
                Dim dtDue = objDB.cmdDataTable("SELECT WFIM.INSTANCEID,WFID.PROCESSID,DBO.WF_GETUSERIDS(WFS.PARTICIPANTS,WFIM.WFID,WFID.PROCESSID) PARTICIPANTS  FROM WFINSTANCEMASTER WFIM INNER JOIN WFINSTANCEDDETAILS WFID ON WFIM.PROCESSID=WFID.PROCESSID  INNER JOIN WFSTEPS WFS ON WFS.STEPID=WFID.STEPID  WHERE(WFIM.COMPLETED <> 1 AND WFIM.CANCELLED <> 1) AND WFID.USEROPTIONREMINDERSENT=0   AND DBO.WF_GETUSERIDS(WFS.PARTICIPANTS,WFIM.WFID,WFID.PROCESSID) LIKE '%" & dtUsers.Rows(i)("USERID").ToString.Replace("'", "''") & "%' AND DATEADD(DAY," & reminderBefore & ",WFID.DUEDATE) <= GETDATE() ")

                For ii As Integer = 0 To dtDue.Rows.Count - 1
                    Dim dtStep As DataTable

                    sbArray.Clear()
                    Val1.Clear()
                    sbArray.Add("BODY")
                    Val1.Add(DBNull.Value)
                    ival.Add(3)

                    sbArray.Add("INSTANCEID")
                    Val1.Add(dtDue.Rows(ii)("INSTANCEID"))
                    ival.Add(1)


                    sbArray.Add("PROCESSID")
                    Val1.Add(dtDue.Rows(ii)("PROCESSID"))
                    ival.Add(1)

                    sbArray.Add("OPTION")
                    Val1.Add(1)
                    ival.Add(1)


                    ' WF_GETADMINEMAILDATA is called with OPTION 1, the instance and process ids,
                    ' and a null BODY. Its first row supplies the WFNAME and STEPNAME used in the
                    ' email.
                    dtStep = objDB.storeProcedureDataTable("WF_GETADMINEMAILDATA", sbArray, Val1, ival)

                    If dtStep.Rows.Count > 0 Then

                        ' The text passed to SendEmail is built as "workflow name > step name"
                        ' from the stored procedure result.
                        instanceID = dtStep.Rows(0)("WFNAME").ToString & " > " & dtStep.Rows(0)("STEPNAME").ToString
                        sMailId = emailSubject

                        ' The number of comma-separated participants decides the path. With one
                        ' participant, the step is marked as reminded as soon as that email is
                        ' sent.
                        Dim emailArray As List(Of String) = dtDue.Rows(ii)("PARTICIPANTS").ToString().Split(",").ToList()

                        If emailArray.Count = 1 Then
                            sResult = DVSendEmail.clsSendEmail.SendEmail(dtUsers.Rows(i)("EMAIL").ToString, "", "", DVCommon.SMTPSettings.SenderEmail, instanceID, sMailId, Nothing, DVCommon.SMTPSettings.SMTPHost, DVCommon.SMTPSettings.PortNo, DVCommon.SMTPSettings.UserName, DVCommon.SMTPSettings.Pwd, DVCommon.SMTPSettings.EnabledSSL,
                                                                    DVCommon.SMTPSettings.SenderName)
                            If sResult <> "" Then
                                WriteLogServer(sResult)
                            End If
                            objDB.cmdExecuteNonQuery("UPDATE WFINSTANCEDDETAILS SET USEROPTIONREMINDERSENT= 1 WHERE PROCESSID=" & dtDue.Rows(ii)("PROCESSID"), Nothing, Nothing, Nothing, Nothing)
                        Else
                            ' With several participants, one WFUSER_DUEREMINDER row per
                            ' participant is seeded, each with EMAILSENT = 0. This happens only
                            ' the first time the process is seen, so later users' runs do not
                            ' insert duplicates.
                            If Not objDB.cmdExecuteScalar("SELECT COUNT(*) FROM WFUSER_DUEREMINDER WHERE PROCESSID=" & dtDue.Rows(ii)("PROCESSID"), False) > 0 Then
                                For Each _userId As String In emailArray
                                    objDB.cmdExecuteNonQuery("INSERT INTO WFUSER_DUEREMINDER" &
                                                                      "(PROCESSID,USERID,EMAILSENT)" &
                                                                      " VALUES (" &
                                                                      dtDue.Rows(ii)("PROCESSID") & ",'" &
                                                                      _userId.Replace("'", "''") & "',0 )", Nothing, Nothing, Nothing, Nothing)
                                Next
                            End If
                            sResult = DVSendEmail.clsSendEmail.SendEmail(dtUsers.Rows(i)("EMAIL").ToString, "", "", DVCommon.SMTPSettings.SenderEmail, instanceID, sMailId, Nothing, DVCommon.SMTPSettings.SMTPHost, DVCommon.SMTPSettings.PortNo, DVCommon.SMTPSettings.UserName, DVCommon.SMTPSettings.Pwd, DVCommon.SMTPSettings.EnabledSSL,
                                                                    DVCommon.SMTPSettings.SenderName)
                            ' A non-empty result from SendEmail is written to the server log. The
                            ' user's tracking row is still marked as sent below.
                            If sResult <> "" Then
                                WriteLogServer(sResult)
                            End If

                            objDB.cmdExecuteNonQuery("UPDATE WFUSER_DUEREMINDER SET EMAILSENT= 1 WHERE PROCESSID=" & dtDue.Rows(ii)("PROCESSID") & " AND USERID='" & dtUsers.Rows(i)("USERID").ToString().Replace("'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                            ' When no unsent tracking rows remain for the process, the tracking
                            ' rows are deleted and the step is flagged. For example, with three
                            ' participants, the step is flagged only after the third user's
                            ' reminder.
                            If objDB.cmdExecuteScalar("SELECT COUNT(*) FROM WFUSER_DUEREMINDER WHERE EMAILSENT= 0 AND PROCESSID=" & dtDue.Rows(ii)("PROCESSID"), False) = 0 Then
                                objDB.cmdExecuteNonQuery("DELETE FROM WFUSER_DUEREMINDER WHERE PROCESSID=" & dtDue.Rows(ii)("PROCESSID"), Nothing, Nothing, Nothing, Nothing)
                                objDB.cmdExecuteNonQuery("UPDATE WFINSTANCEDDETAILS SET USEROPTIONREMINDERSENT= 1 WHERE PROCESSID=" & dtDue.Rows(ii)("PROCESSID"), Nothing, Nothing, Nothing, Nothing)
                            End If
                        End If

                    End If


                    dtStep.Dispose()
                Next ii


                dtDue.Dispose()
            Next
        Catch ex As Exception
            WriteLogError(LogLocation.Server, ex)
        Finally

            ' The argument lists are released and dtUsers is disposed in Finally, so this cleanup
            ' also runs when a query or send fails partway through the loop.
            sbArray = Nothing
            Val1 = Nothing
            ival = Nothing
            dtUsers.Dispose()
        End Try
    End Sub
#End Region

#Region " Combobox popup "
    ''' <summary>
    ''' Each time the checked combo opens, a DrawItem handler is attached to the list box found at
    ''' PopupWindow.Controls(3).Controls(0). The Try block catches the exception if that control
    ''' layout is not present.
    ''' </summary>
    Private Sub chkCheckedOutOwner_Popup(sender As Object, e As EventArgs)
        Try
            Dim popupWindow As DevExpress.XtraEditors.Popup.PopupCheckedListBoxForm = TryCast(CType(TryCast(sender, DevExpress.XtraEditors.CheckedComboBoxEdit), IPopupControl).PopupWindow, DevExpress.XtraEditors.Popup.PopupCheckedListBoxForm)
            AddHandler CType(TryCast(TryCast(sender, IPopupControl).PopupWindow.Controls(3).Controls(0), DevExpress.XtraEditors.CheckedListBoxControl), BaseListBoxControl).DrawItem, New ListBoxDrawItemEventHandler(AddressOf listBox_DrawItem_chkCheckedOutOwner)
        Catch ex As Exception
            WriteLogError(LogLocation.UC, ex)
        End Try
    End Sub
    Private Sub listBox_DrawItem_chkCheckedOutOwner(ByVal sender As Object, ByVal e As ListBoxDrawItemEventArgs)
        Try
            ' Items whose display text ends with "0" are drawn in red.
            If e.Item.ToString.EndsWith("0") Then
                e.Appearance.ForeColor = Color.Red
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.UC, ex)
        End Try
    End Sub
    ''' <summary>
    ''' This popup uses the same approach as chkCheckedOutOwner_Popup: it attaches
    ''' listBox_DrawItem_chkUser to the popup's inner list box on every open.
    ''' </summary>
    Private Sub chkUser_Popup(sender As Object, e As EventArgs)
        Try
            Dim popupWindow As DevExpress.XtraEditors.Popup.PopupCheckedListBoxForm = TryCast(CType(TryCast(sender, DevExpress.XtraEditors.CheckedComboBoxEdit), IPopupControl).PopupWindow, DevExpress.XtraEditors.Popup.PopupCheckedListBoxForm)
            AddHandler CType(TryCast(TryCast(sender, IPopupControl).PopupWindow.Controls(3).Controls(0), DevExpress.XtraEditors.CheckedListBoxControl), BaseListBoxControl).DrawItem, New ListBoxDrawItemEventHandler(AddressOf listBox_DrawItem_chkUser)
        Catch ex As Exception
            WriteLogError(LogLocation.UC, ex)
        End Try
    End Sub
    Private Sub listBox_DrawItem_chkUser(ByVal sender As Object, ByVal e As ListBoxDrawItemEventArgs)
        Try
            ' User entries whose text ends with "0" are drawn in red.
            If e.Item.ToString.EndsWith("0") Then
                e.Appearance.ForeColor = Color.Red
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.UC, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This popup also attaches a DrawItem handler each time the file list owner combo opens, here
    ''' listBox_DrawItem_chkFileListOwner.
    ''' </summary>
    Private Sub chkFileListOwner_Popup(sender As Object, e As EventArgs) Handles chkFileListOwner.Popup
        Try
            Dim popupWindow As DevExpress.XtraEditors.Popup.PopupCheckedListBoxForm = TryCast(CType(TryCast(sender, DevExpress.XtraEditors.CheckedComboBoxEdit), IPopupControl).PopupWindow, DevExpress.XtraEditors.Popup.PopupCheckedListBoxForm)
            AddHandler CType(TryCast(TryCast(sender, IPopupControl).PopupWindow.Controls(3).Controls(0), DevExpress.XtraEditors.CheckedListBoxControl), BaseListBoxControl).DrawItem, New ListBoxDrawItemEventHandler(AddressOf listBox_DrawItem_chkFileListOwner)
        Catch ex As Exception
            WriteLogError(LogLocation.UC, ex)
        End Try
    End Sub
    Private Sub listBox_DrawItem_chkFileListOwner(ByVal sender As Object, ByVal e As ListBoxDrawItemEventArgs)
        Try
            ' Owner entries whose text ends with "0" are drawn in red.
            If e.Item.ToString.EndsWith("0") Then
                e.Appearance.ForeColor = Color.Red
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.UC, ex)
        End Try
    End Sub
#End Region

#Region "AcceptAllCertifications"
    ''' <summary>
    ''' Matches the RemoteCertificateValidationCallback signature. It returns True only when
    ''' SslPolicyErrors is None, so any name mismatch, chain error or missing certificate causes the
    ''' connection to be refused.
    ''' </summary>
    Public Function AcceptAllCertifications(
    ByVal sender As Object,
    ByVal certification As System.Security.Cryptography.X509Certificates.X509Certificate,
    ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain,
    ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function
#End Region

End Class
