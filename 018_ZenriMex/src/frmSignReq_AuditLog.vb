' Shows a filterable audit log of signature requests and their event history, and lets the user
' purge old records or print the results. On load, the sender and recipient lookups are filled
' from the database. Each lookup gets a blank row whose value is "-1", and that row is
' preselected. When the show-log button is pressed, the current lookup values and date pickers are
' turned into a WHERE clause, which is spliced into one large query. The result is bound to the
' event grid, and the grid's columns are then renamed, ordered and formatted. The grid's merge
' handler keeps merged cells within a single token, and the print handler reads whatever table is
' currently bound.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DVCommon
Public Class frmSignReq_AuditLog
    ''' <summary>
    ''' Attaches the style handler before the lookups are filled, so the first render of the sender
    ''' dropdown is already colored.
    ''' </summary>
    Private Sub FrmSignReq_AuditLog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            ' The cast to RepositoryItemGridLookUpEditBase is what exposes the dropdown's inner
            ' grid View, where RowCellStyle is raised.
            AddHandler CType(lkpsender.Properties, RepositoryItemGridLookUpEditBase).View.RowCellStyle, AddressOf gvsender_rowcellstyle
            loaduserdata()
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.DvJobService, ex)
        End Try
    End Sub
    Private Sub gvsender_rowcellstyle(sender As Object, e As RowCellStyleEventArgs)
        Try
            Dim view = TryCast(sender, GridView)
            ' Rows whose DELFLAG is 0 are painted red. The blank placeholder row added in
            ' loaduserdata carries DELFLAG "1", so it keeps the normal color.
            If view.GetRowCellValue(e.RowHandle, "DELFLAG") = 0 Then e.Appearance.ForeColor = Color.Red
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.DvJobService, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Fills both lookups and sets each one to its blank placeholder. Btnshowlog_Click treats the
    ''' value "-1" as "no filter", so the initial state shows every sender and recipient.
    ''' </summary>
    Private Sub loaduserdata()
        Try

            Dim strSql As String
            ' One fixed user ID is left out of the list, and names are sorted so the dropdown
            ' reads alphabetically.
            strSql = "SELECT USERNAME ,USERID, DELFLAG FROM USERMASTER WHERE USERID<>'UR0000' ORDER BY USERNAME"
            Dim dtUsers As DataTable = objDB.cmdDataTable(strSql)
            ' The placeholder row is appended to the fetched table rather than inserted, so the
            ' blank entry sits at the end of the list. It still supplies the initial "-1"
            ' selection.
            Dim drNew As DataRow = dtUsers.NewRow
            drNew("USERNAME") = ""
            drNew("USERID") = "-1"
            drNew("DELFLAG") = "1"
            dtUsers.Rows.Add(drNew)
            lkpsender.Properties.DataSource = dtUsers
            lkpsender.Properties.DisplayMember = "USERNAME"
            lkpsender.Properties.ValueMember = "USERID"
            lkpsender.Properties.PopulateViewColumns()
            ' PopulateViewColumns creates one view column per DataTable column, so the ID and flag
            ' columns must be hidden afterwards, leaving only USERNAME visible in the dropdown.
            CType(lkpsender.Properties, RepositoryItemGridLookUpEditBase).View.Columns("DELFLAG").Visible = False
            CType(lkpsender.Properties, RepositoryItemGridLookUpEditBase).View.Columns("USERID").Visible = False

            lkpsender.Properties.ShowFooter = False
            CType(lkpsender.Properties, RepositoryItemGridLookUpEditBase).View.OptionsView.ShowColumnHeaders = False
            CType(lkpsender.Properties, RepositoryItemGridLookUpEditBase).View.OptionsView.ShowIndicator = False
            CType(lkpsender.Properties, RepositoryItemGridLookUpEditBase).View.OptionsView.ShowHorizontalLines = DefaultBoolean.False
            CType(lkpsender.Properties, RepositoryItemGridLookUpEditBase).View.OptionsView.ShowVerticalLines = DefaultBoolean.False
            ' Selecting "-1" matches the placeholder row's ValueMember, so the editor shows an
            ' empty name.
            lkpsender.EditValue = "-1"

            Dim strSQL1 As String
            ' Collects entries owned by the current user plus those with VISIBILITY 0. Single
            ' quotes in the user ID are doubled, so O'Neil becomes O''Neil and the literal stays
            ' closed.
            strSQL1 = "SELECT DISTINCT EMAILID,ENAME  FROM EMAILCOLLECTION WHERE USERID='" & Replace(strUserId, "'", "''") & "' OR VISIBILITY =0"
            Dim dtCollection As DataTable = objDB.cmdDataTable(strSQL1)
            Dim drNew1 As DataRow = dtCollection.NewRow
            drNew1("EMAILID") = "-1"
            drNew1("ENAME") = ""
            dtCollection.Rows.Add(drNew1)
            lkprecpient.Properties.DataSource = dtCollection
            lkprecpient.Properties.DisplayMember = "ENAME"
            lkprecpient.Properties.ValueMember = "EMAILID"
            lkprecpient.Properties.PopulateViewColumns()
            CType(lkprecpient.Properties, RepositoryItemGridLookUpEditBase).View.Columns("EMAILID").Visible = False
            lkprecpient.Properties.ShowFooter = False
            CType(lkprecpient.Properties, RepositoryItemGridLookUpEditBase).View.OptionsView.ShowColumnHeaders = False
            CType(lkprecpient.Properties, RepositoryItemGridLookUpEditBase).View.OptionsView.ShowIndicator = False
            CType(lkprecpient.Properties, RepositoryItemGridLookUpEditBase).View.OptionsView.ShowHorizontalLines = DefaultBoolean.False
            CType(lkprecpient.Properties, RepositoryItemGridLookUpEditBase).View.OptionsView.ShowVerticalLines = DefaultBoolean.False
            ' Uses the same "-1" sentinel as the sender lookup, which Btnshowlog_Click checks
            ' before filtering by recipient.
            lkprecpient.EditValue = "-1"

        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.DvJobService, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the purge dialog and calls the purge procedure only if the dialog returns OK.
    ''' Cancelling leaves the data untouched.
    ''' </summary>
    Private Sub HypPurge_Click(sender As Object, e As EventArgs) Handles hypPurge.Click
        Try
            'Prompt the user to purge here
            'based on the date criteria entered by the user
            Dim objPurgeForm = New frmSignReqAud_Purge()
            If objPurgeForm.ShowDialog() = DialogResult.OK Then
                ' The date is read from the dialog's own picker after ShowDialog returns.
                Dim purgeToDate = objPurgeForm.dtpPurgeDate.DateTime
                'Now perform the purge activity
                Dim colName As New ArrayList
                ' The lists are filled in step with each other, so index 0 of each describes the
                ' same single parameter, CRTDDATE. The refval list stays empty.
                Dim colVal As New ArrayList
                Dim colSign As New ArrayList
                Dim refval As New ArrayList
                Dim arrDbtype As New ArrayList
                Dim arrSize As New ArrayList
                colName.Add("CRTDDATE")
                'Make sure to convert the date to string. It should be saved with time.
                'Otherwise purging will not work. This for 2016
                colVal.Add(purgeToDate.ToString("yyyy-MM-dd") & "T00:00:00")
                colSign.Add(1)
                arrDbtype.Add(SqlDbType.DateTime)
                arrSize.Add(8)
                objDB.storeProcedureNonQuery("SIGNREQUEST_PURGERECORDS", colName, colVal, colSign, refval, arrDbtype, arrSize)
            End If
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.DvJobService, ex)
            ' Unlike the other handlers, purge failures are also shown to the user as a message
            ' box.
            XtraMessageBox.Show(ex.Message, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the filter from the lookups and dates. If no filter is chosen at all, no query runs
    ''' and the grid keeps its previous contents.
    ''' </summary>
    Private Sub Btnshowlog_Click(sender As Object, e As EventArgs) Handles btnshowlog.Click
        Try
            Dim strwhereclause As String = ""
            ' Sender and recipient cases are tried in order: both chosen, sender only, then
            ' recipient only. The recipient condition matches any request that has that email
            ' among its recipients, not just the event's own recipient.
            If lkpsender.EditValue IsNot Nothing And
                lkpsender.EditValue <> "-1" And
                lkprecpient.EditValue IsNot Nothing And
                lkprecpient.EditValue <> "-1" Then
                ' Both provided
                strwhereclause = " SH.USERID='" & Replace(lkpsender.EditValue.ToString, "'", "''") & "' AND SH.TOKENID IN (SELECT TOKENID FROM SIGNREQHISTORY_RECIPIENT WHERE RECIPIENTEMAILID='" & Replace(lkprecpient.EditValue.ToString, "'", "''") & "' ) "
            ElseIf lkpsender.EditValue IsNot Nothing And
            lkpsender.EditValue <> "-1" Then
                ' Just sender provided
                strwhereclause = " SH.USERID='" & Replace(lkpsender.EditValue.ToString, "'", "''") & "'"
            ElseIf lkprecpient.EditValue IsNot Nothing And
            lkprecpient.EditValue <> "-1" Then
                ' Just recipient provided
                strwhereclause = " SH.TOKENID IN (SELECT TOKENID FROM SIGNREQHISTORY_RECIPIENT WHERE RECIPIENTEMAILID='" & Replace(lkprecpient.EditValue.ToString, "'", "''") & "' ) "
            End If
            ' The date range applies only when both pickers have a value. "From" starts at
            ' 00:00:00 and "through" ends at 23:59:59, so picking the same day in both covers that
            ' whole day.
            If dtFrom.EditValue IsNot Nothing AndAlso dtThrough.EditValue IsNot Nothing Then
                Dim dtfromedit = dtFrom.DateTime.ToString("yyyy-MM-dd") & "T00:00:00"
                Dim dtToedit = dtThrough.DateTime.ToString("yyyy-MM-dd") & "T23:59:59"
                If strwhereclause <> "" Then
                    strwhereclause = strwhereclause & " AND SH.CREATEDDATE BETWEEN '" & dtfromedit & "' AND '" & dtToedit & "'"
                Else
                    strwhereclause = " SH.CREATEDDATE BETWEEN '" & dtfromedit & "' AND '" & dtToedit & "'"
                End If
            End If
            ' An empty clause would leave "WHERE" with nothing after it, so the query is skipped
            ' in that case.
            If strwhereclause <> "" Then
                Dim strSQL As String
                ' Returns one row per event-log entry. RECIPIENTS concatenates every recipient
                ' name for the token in RECP_ORDER, and STUFF removes the leading two characters,
                ' turning ", A, B" into "A, B". FILENAME reverses each path, cuts at the first
                ' backslash and reverses back, so C:\docs\a.pdf yields a.pdf. Results are sorted
                ' newest request first, with events oldest first within each request.
                strSQL = " SELECT SH.CREATEDDATE, SH.USERNAME, SE.TOKENID,ACTIVITYDATE, IPADRESS, DEVICE,ACTIVITY, SR.RECIPIENTNAME , RECIPIENTS=STUFF((Select ', ' + SRe.RECIPIENTNAME FROM SIGNREQHISTORY_RECIPIENT SRe WHERE SE.TOKENID= Sre .TOKENID ORDER BY SRE.RECP_ORDER FOR XML PATH(''), TYPE).value('.[1]', 'nvarchar(max)'), 1, 2, '') ,
FILENAME = (STUFF((SELECT ', ' + REVERSE( SUBSTRING(REVERSE(SF.FILENAMEPATH),1,CHARINDEX('\',REVERSE(SF.FILENAMEPATH))-1))  FROM SIGNREQHISTORY_FILEINFO SF WHERE SF.TOKENID= SH.TOKENID ORDER BY SF.TOKENID FOR XML PATH(''), TYPE).value('.[1]', 'nvarchar(max)'), 1, 2, '')) 
From SIGNREQHISTORY_EVENTLOG SE
Left OUTER JOIN SIGNREQHISTORY_RECIPIENT SR ON SE.TOKENID =SR.TOKENID And SE.RECIPIENTEMAILID =SR.RECIPIENTEMAILID 
Left OUTER JOIN SIGNREQUEST_HISTORY SH ON SE.TOKENID =SH.TOKENID  
WHERE " & strwhereclause & " ORDER by SH.CREATEDDATE DESC, ACTIVITYDATE ASC"
                Dim dt As DataTable
                dt = objDB.cmdDataTable(strSQL)
                gdeventlog.DataSource = dt
                ' Captions and order are set after binding because the grid builds its columns
                ' from the DataTable. The names here must match the query's column aliases.
                gveventlog.Columns("CREATEDDATE").Caption = "Sent On"
                gveventlog.Columns("CREATEDDATE").VisibleIndex = 0
                gveventlog.Columns("USERNAME").Caption = "Sender"
                gveventlog.Columns("USERNAME").VisibleIndex = 1
                gveventlog.Columns("RECIPIENTS").Caption = "Signers"
                gveventlog.Columns("RECIPIENTS").VisibleIndex = 2


                gveventlog.Columns("FILENAME").Caption = "Documents"
                gveventlog.Columns("FILENAME").VisibleIndex = 3
                gveventlog.Columns("TOKENID").Caption = "Token#"
                gveventlog.Columns("TOKENID").VisibleIndex = 4
                gveventlog.Columns("RECIPIENTNAME").Caption = "User"
                gveventlog.Columns("RECIPIENTNAME").OptionsColumn.AllowEdit = False
                gveventlog.Columns("RECIPIENTNAME").VisibleIndex = 5
                gveventlog.Columns("ACTIVITY").Caption = "Activity"
                gveventlog.Columns("ACTIVITY").VisibleIndex = 6
                gveventlog.Columns("ACTIVITY").OptionsColumn.AllowEdit = False
                gveventlog.Columns("ACTIVITYDATE").Caption = "Timestamp"
                gveventlog.Columns("ACTIVITYDATE").VisibleIndex = 7
                gveventlog.Columns("ACTIVITYDATE").OptionsColumn.AllowEdit = False
                gveventlog.Columns("IPADRESS").Caption = "IP Address"
                gveventlog.Columns("IPADRESS").VisibleIndex = 8
                gveventlog.Columns("IPADRESS").OptionsColumn.AllowEdit = False
                gveventlog.Columns("DEVICE").Caption = "Device"
                gveventlog.Columns("DEVICE").VisibleIndex = 9
                gveventlog.Columns("DEVICE").OptionsColumn.AllowEdit = False
                ' Column widths are fitted to the current data before the memo editors are
                ' attached below.
                gveventlog.BestFitColumns()
                Dim repositoryItemMemoEdit As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
                ' A separate memo editor with wrapping turned off is created for each multi-value
                ' or long text column: token, files, signers and sender.
                repositoryItemMemoEdit = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
                repositoryItemMemoEdit.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                gveventlog.Columns("TOKENID").ColumnEdit = repositoryItemMemoEdit
                Dim repositoryItemMemoEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
                repositoryItemMemoEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
                repositoryItemMemoEdit1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                gveventlog.Columns("FILENAME").ColumnEdit = repositoryItemMemoEdit1

                Dim repositoryItemMemoEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
                repositoryItemMemoEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
                repositoryItemMemoEdit2.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                gveventlog.Columns("RECIPIENTS").ColumnEdit = repositoryItemMemoEdit2

                Dim repositoryItemMemoEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
                repositoryItemMemoEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
                repositoryItemMemoEdit3.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
                gveventlog.Columns("USERNAME").ColumnEdit = repositoryItemMemoEdit3

                ' These per-event columns are excluded from merging. The remaining request-level
                ' columns can still merge, subject to gveventlog_CellMerge.
                gveventlog.Columns("RECIPIENTNAME").OptionsColumn.AllowMerge = DefaultBoolean.False
                gveventlog.Columns("ACTIVITY").OptionsColumn.AllowMerge = DefaultBoolean.False
                gveventlog.Columns("ACTIVITYDATE").OptionsColumn.AllowMerge = DefaultBoolean.False
                gveventlog.Columns("IPADRESS").OptionsColumn.AllowMerge = DefaultBoolean.False
                gveventlog.Columns("DEVICE").OptionsColumn.AllowMerge = DefaultBoolean.False
                gveventlog.Columns("CREATEDDATE").DisplayFormat.FormatType = FormatType.DateTime
                ' "g" is the culture's short date plus short time pattern, so seconds are not
                ' shown.
                gveventlog.Columns("CREATEDDATE").DisplayFormat.FormatString = "g"
                gveventlog.Columns("ACTIVITYDATE").DisplayFormat.FormatType = FormatType.DateTime
                gveventlog.Columns("ACTIVITYDATE").DisplayFormat.FormatString = "g"
            End If
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.DvJobService, ex)
        End Try
    End Sub
    Private Sub btnclose_Click(sender As Object, e As EventArgs) Handles btnclose.Click
        Me.Close()
    End Sub
    Private Sub btnprint_Click(sender As Object, e As EventArgs) Handles btnprint.Click
        Try
            ' Nothing is bound until a log has been shown. This check must come before the cast
            ' below, which would fail on a missing table.
            If gdeventlog.DataSource Is Nothing Then
                XtraMessageBox.Show(Message("A102"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If CType(gdeventlog.DataSource, DataTable).Rows.Count = 0 Then
                XtraMessageBox.Show(Message("A102"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' The print call is reached only when the bound table has at least one row.
                GRID_PRINT(gdeventlog, True, "", "", "SIGNREQ")
            End If
        Catch ex As Exception
            ' Errors are always written to the log, but the full exception text is shown only when
            ' show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub gveventlog_CellMerge(sender As Object, e As CellMergeEventArgs) Handles gveventlog.CellMerge
        Try
            Dim view As GridView = TryCast(sender, GridView)
            ' Two adjacent cells may merge only when their rows share a TOKENID. Rows with the
            ' same sender but different tokens stay separate. When the tokens match, Handled stays
            ' False and the grid's default comparison decides.
            If view.GetRowCellValue(e.RowHandle1, "TOKENID").ToString() <> view.GetRowCellValue(e.RowHandle2, "TOKENID").ToString() Then
                e.Merge = False
                e.Handled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub lkprecpient_Properties_Popup(sender As Object, e As EventArgs) Handles lkprecpient.Properties.Popup
        Try
            ' Makes the popup square, using the editor's width for both sides: a 300-pixel-wide
            ' editor opens a 300×300 popup.
            CType(lkprecpient, DevExpress.Utils.Win.IPopupControl).PopupWindow.Size = New Size(lkprecpient.Size.Width, lkprecpient.Size.Width)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub lkpsender_Popup(sender As Object, e As EventArgs) Handles lkpsender.Popup
        Try
            ' Uses the same square sizing as the recipient popup, based on the sender editor's
            ' width.
            CType(lkpsender, DevExpress.Utils.Win.IPopupControl).PopupWindow.Size = New Size(lkpsender.Size.Width, lkpsender.Size.Width)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
