' Validates the cabinet wizard's pages when Finish is pressed, then creates a new top-level folder
' record (no header or source folder) together with its sections and an optional folder-template
' restriction. Control passes through three stages: input checks that stop at the first failure,
' building parallel parameter lists for the NEWFOLDER procedure, and follow-up ADDSECTION and
' ADDCABINETRESTRICTION calls. The follow-up calls depend on the folder id that NEWFOLDER returns.
' The method reads state that other parts of the form fill in, such as dtRight, dsAssgProp, the
' profile and section grids, the audit and email-alert setting flags, STRDOCID and
' startingposition. All writes share one transaction, which is committed or rolled back only when
' this method opened it, and the explorer tree in objMain is refreshed afterwards.
Imports DVProfileSearch
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils.Drawing
Imports System.Security.Cryptography
Imports DevExpress.XtraCharts
Imports System.Drawing
Imports DevExpress.Utils
Imports System.Data.SqlClient
Imports AxPDFXEditLib
Imports PDFXEditLib
Imports DVDevPDFViewer
Imports DVCommon
Partial Public Class frmCabinetWizard
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Events"
    '/// <summary>
    '/// add cabinet/folder
    '/// </summary>
    '/// <remarks></remarks>
    Private Sub cmdFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFinish.Click
        ' True only when this method opened the transaction itself, so commit and rollback below
        ' never end a transaction that the caller owns.
        Dim blnTran As Boolean
        Try
            ' Each check below shows a message, switches to the wizard tab that holds the bad
            ' input (0 name, 1 profile, 2 security, 3 audit, 5 email alert) and returns before
            ' anything is written to the database.
            If txtName.Text.Trim = "" Then
                XtraMessageBox.Show(Me, Message("A20"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.tabbctrlNew.SelectedTabPageIndex = 0
                txtName.Focus()
                Exit Sub
            End If

            Dim strChkIllChar As String = txtName.Text.Trim
            ' Names that contain any of the listed characters are rejected, and so are names that
            ' begin with a dot; both cases share message A62.
            If Checkstring(strChkIllChar, "/\:*?""<>|") Then
                XtraMessageBox.Show(Message("A62") & vbNewLine & "\/:*?<>|"" ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.tabbctrlNew.SelectedTabPageIndex = 0
                txtName.Focus()
                Exit Sub
            Else
                ' Tested on the trimmed text, so " .abc" is also rejected.
                If (txtName.Text.Trim.StartsWith(".")) Then
                    XtraMessageBox.Show(Message("A62") & vbNewLine & "\/:*?<>|"" ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.tabbctrlNew.SelectedTabPageIndex = 0
                    txtName.Focus()
                    Exit Sub
                End If
            End If

            ' The duplicate check ignores case because both sides are uppercased, and only rows
            ' whose FOLDERHEADER is null are compared. Single quotes are doubled, so O'Neil
            ' becomes 'O''NEIL'. Any result other than "-1" counts as an existing name.
            If objDB.cmdExecuteScalar("SELECT FOLDERNAME FROM FOLDERSTRUCTURE WHERE UPPER(FOLDERNAME) = N'" & Replace(Trim(txtName.Text.ToString.ToUpper), "'", "''") & "' AND FOLDERHEADER  IS NULL", False) <> "-1" Then
                XtraMessageBox.Show(Me, Message("A23") & " '" & Trim(txtName.Text) & "' " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.tabbctrlNew.SelectedTabPageIndex = 0
                txtName.Focus()
                Exit Sub
            End If

            ' STRDOCID and startingposition are form-level fields read from the DvDocID1 control,
            ' and they set STARTFROM and DOCID further down.
            STRDOCID = CStr(DvDocID1.DocID)
            ' The "<<FALSE>>" marker stops the save. The field is reset to an empty string so that
            ' a leftover marker does not carry into a later attempt.
            If STRDOCID = "<<FALSE>>" Then
                XtraMessageBox.Show(Message("A422"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                STRDOCID = ""
                Me.tabbctrlNew.SelectedTabPageIndex = 0
                Exit Sub
            End If
            startingposition = CStr(DvDocID1.StartingAt)

            ' Choosing a template on the profile or security page requires a value from its
            ' lookup. An empty EditValue stops the save.
            If chkFromTempProfile.Checked = True Then
                If lkupProfieTemplate.EditValue = "" Then
                    XtraMessageBox.Show(Me, Message("A260") & " " & My.Resources.Profile_Template, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabbctrlNew.SelectedTabPageIndex = 1
                    Exit Sub
                End If
            End If
            If chkFromTempSec.Checked = True Then
                If lkupSecurityTemplate.EditValue = "" Then
                    XtraMessageBox.Show(Me, Message("A260") & " " & My.Resources.Security_Template, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabbctrlNew.SelectedTabPageIndex = 2
                    Exit Sub
                End If
            End If

            ' When no audit template is used, inheriting settings to sub-items (chkSubsettings) is
            ' allowed only if the audit settings page has been filled in (blnAuditSettingCheck).
            If chkFromTempAudit.Checked Then
                If (lkupAuditTemplate.EditValue = "") Then
                    XtraMessageBox.Show(Me, Message("A260") & " " & My.Resources.Audit_Template, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabbctrlNew.SelectedTabPageIndex = 3
                    Exit Sub
                End If
            ElseIf (Not blnAuditSettingCheck And chkSubsettings.Checked) Then
                XtraMessageBox.Show(Me, Message("A280"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                tabbctrlNew.SelectedTabPageIndex = 3
                Exit Sub
            End If
            ' When email alerts are enabled, the save needs an alert name and a valid address, and
            ' both SMTPSettings switches must be on. The checks run in that order, so only the
            ' first failure is reported.
            If blnEmailAlertSettingCheck Then
                If txtEmailAlertName.Text.Trim = "" Then
                    XtraMessageBox.Show(Me, Message("A217"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtEmailAlertName.Focus()
                    tabbctrlNew.SelectedTabPageIndex = 5
                    Exit Sub
                End If
                If txtUserEmail.Text.Trim = "" Then
                    XtraMessageBox.Show(Me, Message("A234"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabbctrlNew.SelectedTabPageIndex = 5
                    Exit Sub
                End If
                If Not ValidEmailAddress(txtUserEmail.Text.Trim) Then
                    XtraMessageBox.Show(Me, Message("A294"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabbctrlNew.SelectedTabPageIndex = 5
                    Exit Sub
                End If
                If (Not SMTPSettings.EnableEmailAlerts) Then
                    XtraMessageBox.Show(Me, Message("A269"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtEmailAlertName.Focus()
                    tabbctrlNew.SelectedTabPageIndex = 5
                    Exit Sub
                End If
                If (Not SMTPSettings.ClientSideAlert) Then
                    XtraMessageBox.Show(Me, Message("A270"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtEmailAlertName.Focus()
                    tabbctrlNew.SelectedTabPageIndex = 5
                    Exit Sub
                End If
            Else
                ' With alerts off, a typed alert name or the email inherit box counts as
                ' inconsistent input and blocks the save.
                If txtEmailAlertName.Text <> "" Then
                    XtraMessageBox.Show(Me, Message("A293"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabbctrlNew.SelectedTabPageIndex = 5
                    Exit Sub
                End If
                If (chkSubsettingsE.Checked) Then
                    XtraMessageBox.Show(Me, Message("A281"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabbctrlNew.SelectedTabPageIndex = 5
                    Exit Sub
                End If
            End If

            ' Rights are built from the dtRight rows, skipping any row whose first column is
            ' "GR0001". strPGUIDs gets the row GUIDs joined by commas, and strProductInclude gets
            ' one block per row.
            Dim strProductInclude As String = ""
            Dim strOwnerFormat As String = ""
            Dim strPGUIDs As String = ""
            Dim i As Integer
            For i = 0 To dtRight.Rows.Count - 1
                If Not dtRight.Rows(i).Item(0) = "GR0001" Then
                    If strPGUIDs.Trim = "" Then
                        strPGUIDs = dtRight.Rows(i).Item("GUID")
                    Else
                        strPGUIDs = strPGUIDs + "," + dtRight.Rows(i).Item("GUID")
                    End If
                    ' Columns 2 to 13 of a row are joined with no separator into a 12-value block,
                    ' and blocks are separated by commas. For example, two rows give
                    ' "100100000000,110000000000".
                    If strProductInclude.Trim = "" Then
                        Dim j As Integer
                        For j = 2 To 13
                            strProductInclude = strProductInclude & dtRight.Rows(i).Item(j)
                        Next
                    Else
                        ' strOwnerFormat is only a scratch buffer for the current row's block. It
                        ' is emptied after each append so that the next row starts fresh.
                        Dim j As Integer
                        For j = 2 To 13
                            strOwnerFormat = strOwnerFormat & dtRight.Rows(i).Item(j)
                        Next
                        strProductInclude = strProductInclude & "," & strOwnerFormat
                        strOwnerFormat = ""
                    End If
                End If
            Next


            ' Only starts a transaction when objDB is not already in one, so this save can join an
            ' outer transaction without committing it early.
            If objDB.blnTran = False Then
                objDB.BeginTran()
                blnTran = True
            End If

            ' The six lists are parallel: each stored-procedure parameter adds one entry to every
            ' list at the same index, except arrOutFieldValue, which receives outputs. A missing
            ' or extra Add in any list shifts every parameter after it.
            Dim arrColumnName As ArrayList = New ArrayList()
            Dim arrFieldValue As ArrayList = New ArrayList()
            Dim arrLen As ArrayList = New ArrayList()
            Dim arrOutFieldValue As ArrayList = New ArrayList()
            Dim arrTYPE As ArrayList = New ArrayList
            Dim arrlenght As ArrayList = New ArrayList

            'NEWFOLDER
            arrColumnName.Add("OPERATION") : arrFieldValue.Add("IMPORT") : arrLen.Add(1) : arrTYPE.Add(SqlDbType.VarChar) : arrlenght.Add(10)
            arrColumnName.Add("FOLDER_STATUS") : arrFieldValue.Add("NEWFOLDER") : arrLen.Add(1) : arrTYPE.Add(SqlDbType.VarChar) : arrlenght.Add(10)
            arrColumnName.Add("SRCFID") : arrFieldValue.Add(DBNull.Value) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.Char) : arrlenght.Add(10)
            arrColumnName.Add("UID") : arrFieldValue.Add(strUserId) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.Char) : arrlenght.Add(6)
            arrColumnName.Add("FHEAD") : arrFieldValue.Add(DBNull.Value) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.Char) : arrlenght.Add(10)
            arrColumnName.Add("FNAME") : arrFieldValue.Add(txtName.Text.Trim) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.NVarChar) : arrlenght.Add(250)
            arrColumnName.Add("FDESC") : arrFieldValue.Add(txtDesc.Text.Trim) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.NVarChar) : arrlenght.Add(500)
            arrColumnName.Add("SECTIONID") : arrFieldValue.Add(DBNull.Value) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.Char) : arrlenght.Add(10)
            ' SEID and SEFLAG add their name, size and type here, but their values are added in
            ' the If block below, in the same order, so the indexes still line up.
            arrColumnName.Add("SEID") : arrLen.Add(1) : arrTYPE.Add(SqlDbType.Char) : arrlenght.Add(10)
            arrColumnName.Add("SEFLAG") : arrLen.Add(1) : arrTYPE.Add(SqlDbType.Bit) : arrlenght.Add(1)

            ' SEFLAG is True in both branches. SEID carries the security template id only when the
            ' template option is checked and is null otherwise.
            If chkFromTempSec.Checked = True Then
                arrFieldValue.Add(lkupSecurityTemplate.EditValue)
                arrFieldValue.Add(True)
            Else
                arrFieldValue.Add(DBNull.Value)
                arrFieldValue.Add(True)
            End If

            ' A trailing comma is added to both lists, and the declared size is the length plus
            ' one to fit it. For example, "101,110" is sent as "101,110," with size 8.
            arrColumnName.Add("RIGHTVALUE") : arrFieldValue.Add(strProductInclude & ",") : arrLen.Add(1) : arrTYPE.Add(SqlDbType.VarChar) : arrlenght.Add(strProductInclude.Length + 1)
            arrColumnName.Add("USERVALUE") : arrFieldValue.Add(strPGUIDs & ",") : arrLen.Add(1) : arrTYPE.Add(SqlDbType.VarChar) : arrlenght.Add(strPGUIDs.Length + 1)

            ' With a profile template, only its id is sent and the per-profile lists are null.
            ' Without one, the lists are built from the grid's checked rows.
            If chkFromTempProfile.Checked = True Then
                arrColumnName.Add("PFID") : arrFieldValue.Add(lkupProfieTemplate.EditValue) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.Char) : arrlenght.Add(10)
                arrColumnName.Add("PROFILEVALUE") : arrFieldValue.Add(DBNull.Value) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.VarChar) : arrlenght.Add(1000)
                arrColumnName.Add("DEFAULTVALUE") : arrFieldValue.Add(DBNull.Value) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.VarChar) : arrlenght.Add(1000)
                arrColumnName.Add("PFFLAG") : arrFieldValue.Add(True) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.Bit) : arrlenght.Add(1)
            Else
                ' i1 only tells the first checked row apart from later ones, so the two lists get
                ' commas between entries and no leading comma.
                Dim subprofval As String = ""
                Dim subdefaultval As String = ""
                Dim i1 As Integer = 0
                arrColumnName.Add("PFID") : arrFieldValue.Add(DBNull.Value) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.Char) : arrlenght.Add(10)
                ' Only rows with ADD checked are included, and DEFAULTVALUE stays in step with
                ' PROFILEVALUE. For example, checked rows A (default) and B give "A,B" and "1,0".
                For i = 0 To gvProfile.RowCount - 1
                    If (gvProfile.GetRowCellValue(i, gvProfile.Columns("ADD")) = True) Then
                        If i1 = 0 Then
                            subprofval = CStr(gvProfile.GetRowCellValue(i, gvProfile.Columns("PROFILEID")))
                            If (gvProfile.GetRowCellValue(i, gvProfile.Columns("DEFAULT")) = True) Then
                                subdefaultval = "1"
                            Else
                                subdefaultval = "0"
                            End If
                            i1 = i1 + 1
                        Else
                            If (gvProfile.GetRowCellValue(i, gvProfile.Columns("DEFAULT")) = True) Then
                                subdefaultval += ",1"
                            Else
                                subdefaultval += ",0"
                            End If
                            subprofval = CStr(subprofval + "," & gvProfile.GetRowCellValue(i, gvProfile.Columns("PROFILEID")))
                        End If
                    End If
                Next
                arrColumnName.Add("PROFILEVALUE") : arrFieldValue.Add(subprofval) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.VarChar) : arrlenght.Add(1000)
                arrColumnName.Add("DEFAULTVALUE") : arrFieldValue.Add(subdefaultval) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.VarChar) : arrlenght.Add(1000)
                arrColumnName.Add("PFFLAG") : arrFieldValue.Add(True) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.Bit) : arrlenght.Add(1)
            End If
            ' With an audit template, its id is sent and AUDITVALUE is null. Otherwise the flags
            ' come from getAuditflags.
            If chkFromTempAudit.Checked = True Then
                arrColumnName.Add("ATID") : arrFieldValue.Add(lkupAuditTemplate.EditValue) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.Char) : arrlenght.Add(10)
                arrColumnName.Add("ATFLAG") : arrFieldValue.Add(True) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.Bit) : arrlenght.Add(1)
                arrColumnName.Add("AUDITVALUE") : arrFieldValue.Add(DBNull.Value) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.VarChar) : arrlenght.Add(1000)
            Else
                arrColumnName.Add("ATID")
                ' When the audit settings page was not filled in, the fixed template id
                ' "AT00000001" is sent instead of null. ATFLAG is True in every case.
                If blnAuditSettingCheck = False Then
                    arrFieldValue.Add("AT00000001")
                Else
                    arrFieldValue.Add(DBNull.Value)
                End If
                arrLen.Add(1) : arrTYPE.Add(SqlDbType.Char) : arrlenght.Add(10)
                arrColumnName.Add("ATFLAG") : arrFieldValue.Add(True) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.Bit) : arrlenght.Add(1)
                'audit flags
                arrColumnName.Add("AUDITVALUE")
                Dim strAuditflags As String = getAuditflags()
                arrFieldValue.Add(strAuditflags)
                arrLen.Add(1) : arrTYPE.Add(SqlDbType.VarChar) : arrlenght.Add(1000)
            End If

            ' The collected lists swap their local names: subpropertyorder holds PROPERTYID values
            ' and goes to PROPERTYVALUES, while subpropertyid holds ORDERID values and goes to
            ' ORDERINDEX.
            If ChkPropertyDisplay.Checked Then
                Dim subpropertyorder As String = ""
                Dim subpropertyid As String = ""

                If dsAssgProp.Tables.Count > 0 Then

                    ' Every entry, including the last, ends with a comma. For example, rows (5,1)
                    ' and (7,2) give "5,7," and "1,2,". With no table or no rows, both stay empty
                    ' and null is sent.
                    For i = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                        If subpropertyorder = "" Then
                            subpropertyorder = dsAssgProp.Tables(0).Rows(i).Item("PROPERTYID") & ","
                            subpropertyid = dsAssgProp.Tables(0).Rows(i).Item("ORDERID") & ","
                        Else
                            subpropertyorder = subpropertyorder & dsAssgProp.Tables(0).Rows(i).Item("PROPERTYID") & ","
                            subpropertyid = subpropertyid & dsAssgProp.Tables(0).Rows(i).Item("ORDERID") & ","
                        End If
                    Next
                End If
                arrColumnName.Add("PROPERTYVALUES") : arrTYPE.Add(SqlDbType.VarChar) : arrlenght.Add(1000)
                If subpropertyorder = "" Then
                    arrFieldValue.Add(DBNull.Value) : arrLen.Add(1)
                Else
                    arrFieldValue.Add(subpropertyorder) : arrLen.Add(1)
                End If
                arrColumnName.Add("ORDERINDEX") : arrTYPE.Add(SqlDbType.VarChar) : arrlenght.Add(1000)
                If subpropertyid = "" Then
                    arrFieldValue.Add(DBNull.Value) : arrLen.Add(1)
                Else
                    arrFieldValue.Add(subpropertyid) : arrLen.Add(1)
                End If
            Else
                arrColumnName.Add("PROPERTYVALUES") : arrFieldValue.Add(DBNull.Value) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.VarChar) : arrlenght.Add(1000)
                arrColumnName.Add("ORDERINDEX") : arrFieldValue.Add(DBNull.Value) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.VarChar) : arrlenght.Add(1000)
            End If

            arrColumnName.Add("PROFILEID") : arrFieldValue.Add(DBNull.Value) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.Char) : arrlenght.Add(6)
            arrColumnName.Add("PROPERTYIDS") : arrFieldValue.Add(DBNull.Value) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.VarChar) : arrlenght.Add(1000)
            arrColumnName.Add("PROPERTYVALS") : arrFieldValue.Add(DBNull.Value) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.NVarChar) : arrlenght.Add(1000)
            arrColumnName.Add("CREATEDDATE") : arrFieldValue.Add(DBNull.Value) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.DateTime) : arrlenght.Add(8)
            arrColumnName.Add("MODIFIEDDATE") : arrFieldValue.Add(DBNull.Value) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.DateTime) : arrlenght.Add(8)
            arrColumnName.Add("ACCESSEDDATE") : arrFieldValue.Add(DBNull.Value) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.DateTime) : arrlenght.Add(8)

            ' FOLDERID is the only entry whose arrLen value is 2, and after the call the new
            ' folder id is read from arrOutFieldValue(0).
            arrColumnName.Add("FOLDERID") : arrFieldValue.Add(DBNull.Value) : arrLen.Add(2) : arrTYPE.Add(SqlDbType.Char) : arrlenght.Add(10)
            ' The icon number comes from the icon picture's Tag and is sent as an Int.
            arrColumnName.Add("ICONID") : arrFieldValue.Add(PictIcon.Tag) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.Int) : arrlenght.Add(2)

            'email alert flags
            Dim stremailalertflag As String = ""
            ' When alerts are off, stremailalertflag stays an empty string, so ALERTVALUE is sent
            ' as "" rather than null.
            If blnEmailAlertSettingCheck Then
                stremailalertflag = getEmailAlertflags()
                arrColumnName.Add("ALERTFLAG") : arrFieldValue.Add(True)
            Else
                arrColumnName.Add("ALERTFLAG") : arrFieldValue.Add(False)
            End If
            arrLen.Add(1) : arrTYPE.Add(SqlDbType.Bit) : arrlenght.Add(1)
            arrColumnName.Add("ALERTNAME") : arrFieldValue.Add(txtEmailAlertName.Text.Trim) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.NVarChar) : arrlenght.Add(250)
            ' The declared size follows the trimmed address length plus one, so an empty address
            ' still declares size 1.
            arrColumnName.Add("USEREMAIL") : arrFieldValue.Add(txtUserEmail.Text.Trim) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.NVarChar) : arrlenght.Add(txtUserEmail.Text.Trim.Length + 1)
            'EmailAlertValues
            arrColumnName.Add("ALERTVALUE") : arrFieldValue.Add(stremailalertflag) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.VarChar) : arrlenght.Add(1000)

            ' The casts read each combo's display text, which is the shown frequency type, day and
            ' time as plain strings.
            arrColumnName.Add("FREQTYPE") : arrFieldValue.Add(DirectCast(cmbNotifyType, TextEdit).Text) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.VarChar) : arrlenght.Add(20)
            arrColumnName.Add("FREQDAY") : arrFieldValue.Add(DirectCast(cmbDay, TextEdit).Text) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.VarChar) : arrlenght.Add(10)
            arrColumnName.Add("FREQTIME") : arrFieldValue.Add(cmbAlertTime.Text) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.VarChar) : arrlenght.Add(10)
            'subsetting form
            arrColumnName.Add("AUDITINHERIT") : arrFieldValue.Add(chkSubsettings.Checked) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.Bit) : arrlenght.Add(1)
            arrColumnName.Add("NOTES") : arrFieldValue.Add(DBNull.Value) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.NVarChar) : arrlenght.Add(0)
            arrColumnName.Add("COLSHOWTOALL") : arrFieldValue.Add(0) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.Bit) : arrlenght.Add(1)
            arrColumnName.Add("FLAGID") : arrFieldValue.Add(DBNull.Value) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.Int) : arrlenght.Add(4)
            arrColumnName.Add("WFID") : arrFieldValue.Add(DBNull.Value) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.Char) : arrlenght.Add(10)
            arrColumnName.Add("DISPLAYPROFILE") : arrFieldValue.Add(chkDisplayProf.Checked) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.Bit) : arrlenght.Add(1)

            ' With no document id, or with one of the marker values, both STARTFROM and DOCID are
            ' sent as null with size 1.
            If STRDOCID = "" Or STRDOCID = "<<BLANK>>" Or STRDOCID = "<<FALSE>>" Then
                arrColumnName.Add("STARTFROM") : arrFieldValue.Add(DBNull.Value) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.VarChar) : arrlenght.Add(1)
                arrColumnName.Add("DOCID") : arrFieldValue.Add(DBNull.Value) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.NVarChar) : arrlenght.Add(1)
            Else
                ' STARTFROM is null when no starting position was given. Otherwise its declared
                ' size matches the value's length, and DOCID is sized the same way.
                arrColumnName.Add("STARTFROM")
                If startingposition = "" Then
                    arrFieldValue.Add(DBNull.Value) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.VarChar) : arrlenght.Add(1)
                Else
                    arrFieldValue.Add(startingposition) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.VarChar) : arrlenght.Add(startingposition.Length)
                End If
                arrColumnName.Add("DOCID") : arrFieldValue.Add(STRDOCID) : arrLen.Add(1) : arrTYPE.Add(SqlDbType.NVarChar) : arrlenght.Add(STRDOCID.Length)
            End If

            ' Creates the folder row. Every list must hold the same number of entries here, or the
            ' parameters pair up wrongly.
            objDB.storeProcedureNonQuery("NEWFOLDER", arrColumnName, arrFieldValue, arrLen, arrOutFieldValue, arrTYPE, arrlenght)
            Dim strFolderID As String = CStr(arrOutFieldValue(0))
            ' The lists are emptied so that the later calls can reuse them; ADDSECTION and
            ' ADDCABINETRESTRICTION pass only names and values.
            arrColumnName.Clear()
            arrFieldValue.Clear()
            arrLen.Clear()
            arrOutFieldValue.Clear()
            arrTYPE.Clear()
            arrlenght.Clear()

            'adding multiple sections
            For i = 0 To gvSection.RowCount - 1

                ' One ADDSECTION call is made per section grid row, in grid order, and each is
                ' tied to the new folder through FID.
                arrColumnName.Add("SECTIONNAME") : arrFieldValue.Add(gvSection.GetRowCellValue(i, "SECTIONNAME"))
                arrColumnName.Add("SECTIONDESC") : arrFieldValue.Add(gvSection.GetRowCellValue(i, "SECTIONDESC"))
                arrColumnName.Add("SECTIONCOLOR") : arrFieldValue.Add(gvSection.GetRowCellValue(i, "COLORNO"))
                ' The section order is 1-based grid order, so three rows get 1, 2 and 3. Every
                ' section gets the same SECTYPE, taken from the radio group.
                arrColumnName.Add("SECORDID") : arrFieldValue.Add(i + 1)
                arrColumnName.Add("SECTYPE") : arrFieldValue.Add(RdoSectype.SelectedIndex)
                arrColumnName.Add("FID") : arrFieldValue.Add(strFolderID)
                arrColumnName.Add("DEFAULTSECTION") : arrFieldValue.Add(gvSection.GetRowCellValue(i, "DEFAULTSECTION"))

                ' The names and values are cleared after each call, so each row sends exactly its
                ' own seven parameters.
                objDB.storeProcedureNonQuery("ADDSECTION", arrColumnName, arrFieldValue)
                arrColumnName.Clear()
                arrFieldValue.Clear()
            Next
            ' Runs only when a folder template is chosen. The folder icon is null when
            ' PictIconFolder has no Tag or an empty one.
            If lkupFolderTemplate.EditValue <> "" AndAlso lkupFolderTemplate.EditValue IsNot Nothing Then
                arrColumnName.Add("FOLDERID") : arrFieldValue.Add(strFolderID)
                arrColumnName.Add("TEMPLATEID") : arrFieldValue.Add(lkupFolderTemplate.EditValue)
                arrColumnName.Add("ICONID")
                If PictIconFolder.Tag Is Nothing OrElse PictIconFolder.Tag.ToString = "" Then
                    arrFieldValue.Add(DBNull.Value)
                Else
                    arrFieldValue.Add(PictIconFolder.Tag)
                End If
                objDB.storeProcedureNonQuery("ADDCABINETRESTRICTION", arrColumnName, arrFieldValue)
                arrColumnName.Clear()
                arrFieldValue.Clear()
            End If

            ' The transaction is committed only after NEWFOLDER, every ADDSECTION and the optional
            ' restriction call have all succeeded.
            If blnTran = True Then
                objDB.CommitTran()
            End If
            ' Skipped when blnwf is set or there is no main form. Otherwise the focused tree node
            ' is reloaded so that the new child appears.
            If blnwf = False AndAlso objMain IsNot Nothing Then
                objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                ' After the refresh, the children of the focused node are searched for the one
                ' whose Tag equals the new folder id, and that node is focused. The first match
                ' ends the search.
                If blnTran = True Then
                    Dim nodes As TreeListNode
                    For Each nodes In objMain.trvExplorer.FocusedNode.Nodes
                        If nodes.Tag = strFolderID Then
                            objMain.trvExplorer.SetFocusedNode(nodes)
                            Exit For
                        End If
                    Next
                End If
            End If

            EditHashTable("DV", True)

            ' The main tab page is refilled unless the main form's module is "Search".
            If blnwf = False AndAlso objMain IsNot Nothing Then
                If objMain.strModule <> "Search" Then
                    objMain.FillTabPage()
                End If
            End If
            ' Reached only after a full save. If the form is shown modally, setting DialogResult
            ' to OK also closes it.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            ' The transaction is rolled back only when this method opened it and objDB still
            ' reports it as open. The same flag later decides whether the message box is shown.
            Dim blnRolledBack As Boolean = blnTran = True And objDB.blnTran = True
            If blnRolledBack Then
                objDB.RollbackTran()
            End If
            ' A violation of the alert-name unique constraint is reported as a duplicate alert
            ' name. It is not logged, and focus returns to the name box so it can be changed.
            If ex.ToString.Contains("UNIQUE_EMAILALERTFREQUENCY_EMAILALERTNAME") Then
                XtraMessageBox.Show(Me, My.Resources.Alert_Name & " " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtEmailAlertName.Focus()
                Exit Sub
            End If
            ' All other failures are written to the log before anything is shown to the user.
            WriteLog(ex.ToString)
            ' The full exception text is shown only when show_error is set; otherwise a save that
            ' was rolled back shows the exception message.
            If show_error Then
                MsgBox(ex.ToString)
            ElseIf blnRolledBack Then
                XtraMessageBox.Show(Me, ex.Message, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

End Class
