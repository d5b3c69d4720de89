Imports DevExpress.XtraEditors
Imports ZenriMex.MainModule

Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ' OK and Apply: what changed on each page is saved in one transaction; the index values are
    ' saved by the profile control afterwards (it runs its own transaction).

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        If CmdApply.Enabled AndAlso Not SaveChanges() Then Exit Sub
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CmdApply_Click(sender As Object, e As EventArgs) Handles CmdApply.Click
        If SaveChanges() Then CmdApply.Enabled = False
    End Sub

    ''' <summary>The main window shows what was saved once the dialog has closed; the item's Properties opens a new window again.</summary>
    Private Sub frmEditCabinetFolder_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            hstfrmedit.Remove(strFileFolderID)
            If blnRefreshMain AndAlso objMain IsNot Nothing Then objMain.RefreshTree()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Function Ask(ByVal strMessage As String, ByVal page As DevExpress.XtraTab.XtraTabPage, ByVal ctl As Control) As Boolean
        XtraMessageBox.Show(Me, strMessage, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
        tabctrlNew.SelectedTabPage = page
        If ctl IsNot Nothing Then ctl.Focus()
        Return False
    End Function

    Private Function Valid() As Boolean
        Dim strName As String = txtName.Text.Trim
        If strName = "" Then Return Ask(Message("A21"), tabPageGeneral, txtName)
        If strName.IndexOfAny(IO.Path.GetInvalidFileNameChars()) >= 0 Then Return Ask(Message("A140") & " \ / : * ? "" < > |", tabPageGeneral, txtName)
        If Not strName.Equals(strOldObjectName, StringComparison.OrdinalIgnoreCase) Then
            Dim intSame As Integer
            If blnfolder Then
                intSame = CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM FOLDERSTRUCTURE WHERE UPPER(FOLDERNAME) = @NAME AND FOLDERID <> @ID AND FOLDERDELETEFLAG = 'N' AND " &
                    If(blnCabinet, "FOLDERHEADER IS NULL", "FOLDERHEADER = @PARENT"), New ArrayList From {"NAME", "ID", "PARENT"}, New ArrayList From {strName.ToUpperInvariant, strFileFolderID, strParentID}, False))
            Else
                intSame = CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM CONTAINER WHERE UPPER(FILENAME) = @NAME AND FILEID <> @ID AND FILEDELETEFLAG = 'N' AND FOLDERID = @PARENT",
                    New ArrayList From {"NAME", "ID", "PARENT"}, New ArrayList From {strName.ToUpperInvariant, strFileFolderID, strParentID}, False))
            End If
            If intSame > 0 Then Return Ask(If(blnCabinet, Message("A22"), Message("A23")) & " " & strName & " " & Message("A24"), tabPageGeneral, txtName)
        End If
        If blnfolder AndAlso blnEmailAlertSettingCheck AndAlso Counted(AlertBoxes()).Any(Function(c) c.Checked) Then
            If txtEmailAlertName.Text.Trim = "" Then Return Ask(Message("A217"), tabEmailAlert, txtEmailAlertName)
            If txtUserEmail.Text.Trim = "" Then Return Ask(Message("A234"), tabEmailAlert, txtUserEmail)
            If Not txtUserEmail.Text.Split({","c, ";"c}, StringSplitOptions.RemoveEmptyEntries).All(Function(a) ValidEmailAddress(a.Trim)) Then Return Ask(Message("A294"), tabEmailAlert, txtUserEmail)
        End If
        If blnProperty AndAlso Not ProfileProperties1.checkrequiredField(True) Then
            tabctrlNew.SelectedTabPage = tabProperty
            Return False
        End If
        Return True
    End Function

    Private Shared Function ValidEmailAddress(ByVal strAddress As String) As Boolean
        Return System.Text.RegularExpressions.Regex.IsMatch(strAddress, "^[^@\s]+@[^@\s]+\.[^@\s]+$")
    End Function

    Private Function SaveChanges() As Boolean
        If Not Valid() Then Return False
        Dim blnOwnTran As Boolean = Not objDB.blnTran
        Try
            If blnOwnTran Then objDB.BeginTran()
            SaveGeneral()
            If blnfolder AndAlso blnProfile Then SaveProfiles()
            If blnSecurity Then SaveSecurity()
            If blnAudittrail Then SaveAudit()
            If blnfolder AndAlso blnEmailAlertSettingCheck Then SaveAlert()
            If blnCabinet AndAlso blnSectionChange Then SaveSections()
            If blnfolder AndAlso blnWorkflow Then
                Exec("UPDATE FOLDERSTRUCTURE SET WFINSTANCEID = @WF WHERE FOLDERID = @ID", "WF", If(lkpWorkflow.EditValue, DBNull.Value), "ID", strFileFolderID)
            End If
            If blnfolder AndAlso blnColoumnChoser Then SaveColumns()
            If blnOwnTran Then objDB.CommitTran()
        Catch ex As Exception
            If blnOwnTran Then objDB.RollbackTran()
            WriteLog(ex.ToString)
            XtraMessageBox.Show(Me, ex.Message, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        If blnProperty Then
            If Not ProfileProperties1.save_Property(False) Then Return False
            If blnfolder AndAlso chkIndex.Checked Then PassIndexValues()
        End If
        If Not txtName.Text.Trim.Equals(strOldObjectName) Then
            AddEvent(strFileFolderID, AuditEvent.Renamed, strOldObjectName & " -> " & txtName.Text.Trim, AuditAccess.Access)
            strOldObjectName = txtName.Text.Trim
        End If
        If blnSecurity Then AddEvent(strFileFolderID, AuditEvent.ChangedSecurity, txtName.Text.Trim, AuditAccess.Access)
        If blnAudittrail Then AddEvent(strFileFolderID, AuditEvent.ChangeAudit, txtName.Text.Trim, AuditAccess.Access)
        blnGeneral = False : blnProfile = False : blnProperty = False : blnSecurity = False : blnAudittrail = False
        blnEmailAlertSettingCheck = False : blnSectionChange = False : blnWorkflow = False : blnColoumnChoser = False
        blnIconChange = False : blnIconChangeFolder = False
        blnRefreshMain = True
        Return True
    End Function

    ''' <summary>Runs a statement with named values: Exec(sql, "NAME", value, "NAME2", value2, ...).</summary>
    Private Sub Exec(ByVal strSql As String, ByVal ParamArray nameValues() As Object)
        Dim names As New ArrayList, values As New ArrayList
        For i As Integer = 0 To nameValues.Length - 2 Step 2
            names.Add(nameValues(i))
            values.Add(nameValues(i + 1))
        Next
        objDB.cmdExecuteNonQuery(strSql, names, values)
    End Sub

    ''' <summary>The next free id of the form prefix + 8 digits in a table's column.</summary>
    Private Function NextID(ByVal strPrefix As String, ByVal strTable As String, ByVal strColumn As String) As String
        Dim intMax As Integer = 0
        For Each dr As DataRow In objDB.cmdDataTable("SELECT " & strColumn & " FROM " & strTable & " WHERE " & strColumn & " LIKE @P", New ArrayList From {"P"}, New ArrayList From {strPrefix & "%"}).Rows
            Dim intNo As Integer
            If Integer.TryParse(dr(0).ToString.Trim.Substring(strPrefix.Length), intNo) AndAlso intNo > intMax Then intMax = intNo
        Next
        Return strPrefix & (intMax + 1).ToString("00000000")
    End Function

    ''' <summary>The folders under the folder, at every depth.</summary>
    Private Function SubFolders() As List(Of String)
        Dim lst As New List(Of String)
        Dim todo As New Queue(Of String)
        todo.Enqueue(strFileFolderID)
        While todo.Count > 0
            For Each dr As DataRow In objDB.cmdDataTable("SELECT FOLDERID FROM FOLDERSTRUCTURE WHERE FOLDERHEADER = @ID AND FOLDERDELETEFLAG = 'N'", New ArrayList From {"ID"}, New ArrayList From {todo.Dequeue}).Rows
                lst.Add(dr(0).ToString.Trim)
                todo.Enqueue(dr(0).ToString.Trim)
            Next
        End While
        Return lst
    End Function

    ''' <summary>Sets a column of the folders under the folder and, with blnFiles, of the files in it and them.</summary>
    Private Sub SetUnder(ByVal strColumn As String, ByVal value As Object, ByVal blnFiles As Boolean)
        Dim folders As List(Of String) = SubFolders()
        For Each strID As String In folders
            Exec("UPDATE FOLDERSTRUCTURE SET " & strColumn & " = @V WHERE FOLDERID = @ID", "V", value, "ID", strID)
        Next
        If blnFiles Then
            folders.Add(strFileFolderID)
            For Each strID As String In folders
                Exec("UPDATE CONTAINER SET " & strColumn & " = @V WHERE FOLDERID = @ID", "V", value, "ID", strID)
            Next
        End If
    End Sub

    Private Sub SaveGeneral()
        Dim section As Object = If(lkupSection.EditValue Is Nothing OrElse lkupSection.EditValue.ToString = "", DBNull.Value, lkupSection.EditValue)
        If blnfolder Then
            Exec("UPDATE FOLDERSTRUCTURE SET FOLDERNAME = @NAME, FOLDERDESC = @DESCR, FOLDERMODIFIEDDATE = @NOW, SECTIONID = @SEC WHERE FOLDERID = @ID",
                 "NAME", txtName.Text.Trim, "DESCR", txtDescr.Text.Trim, "NOW", Now, "SEC", If(blnCabinet, DBNull.Value, section), "ID", strFileFolderID)
            If blnIconChange Then Exec("UPDATE FOLDERSTRUCTURE SET ICONID = @ICON WHERE FOLDERID = @ID", "ICON", If(PictIcon.Tag, DBNull.Value), "ID", strFileFolderID)
            If blnCabinet Then
                Exec("DELETE FROM FOLDERDOCID WHERE FOLDERID = @ID", "ID", strFileFolderID)
                If STRDOCID <> "" Then Exec("INSERT INTO FOLDERDOCID (FOLDERID, DOCID, STARTFROM) VALUES (@ID, @DOCID, @START)", "ID", strFileFolderID, "DOCID", STRDOCID, "START", startingposition.ToString)
                Dim strTemplate As String = If(lkupFolderTemplate.EditValue, "").ToString
                If strTemplate = "" Then
                    Exec("DELETE FROM CABINETRESTRICTION WHERE FOLDERID = @ID", "ID", strFileFolderID)
                Else
                    objDB.storeProcedureNonQuery("ADDCABINETRESTRICTION", New ArrayList From {"FOLDERID", "TEMPLATEID", "ICONID"}, New ArrayList From {strFileFolderID, strTemplate, If(PictIconFolder.Tag, DBNull.Value)})
                End If
            End If
        Else
            Exec("UPDATE CONTAINER SET FILENAME = @NAME, FILEDESC = @DESCR, FILEMODIFIEDDATE = @NOW, SECTIONID = @SEC WHERE FILEID = @ID",
                 "NAME", txtName.Text.Trim, "DESCR", txtDescr.Text.Trim, "NOW", Now, "SEC", section, "ID", strFileFolderID)
            If LinkFileId = "" AndAlso Not txtVer.Properties.ReadOnly Then Exec("UPDATE CONTAINER SET VERSIONNOTE = @NOTE WHERE FILEID = @ID", "NOTE", txtVer.Text, "ID", strFileFolderID)
            If chkReOCR.Checked Then Exec("UPDATE CONTAINER SET OCR_FLAG = @OCR WHERE FILEID = @ID", "OCR", CInt(OCR.ReOCR), "ID", strFileFolderID)
        End If
    End Sub

    ''' <summary>The profiles offered in the folder (and, when asked, in every folder under it).</summary>
    Private Sub SaveProfiles()
        Dim template As Object = DBNull.Value
        If rdoProfileOption.SelectedIndex = 1 Then template = If(lkupProfieTemplate.EditValue, DBNull.Value)
        If rdoProfileOption.SelectedIndex = 0 Then template = If(objDB.cmdExecuteScalar("SELECT PROFILEID FROM FOLDERSTRUCTURE WHERE FOLDERID = @ID", New ArrayList From {"ID"}, New ArrayList From {strParentID}, True), DBNull.Value)
        Dim targets As New List(Of String) From {strFileFolderID}
        If chkSubsettingProfile.Checked Then targets.AddRange(SubFolders())
        For Each strID As String In targets
            Exec("UPDATE FOLDERSTRUCTURE SET PROFILEID = @T WHERE FOLDERID = @ID", "T", template, "ID", strID)
            Exec("DELETE FROM FOLDERPROFILE WHERE FOLDERID = @ID", "ID", strID)
            For Each dr As DataRow In dtProfile.Rows
                If dr("ADD").ToString <> "1" Then Continue For
                Exec("INSERT INTO FOLDERPROFILE (FOLDERID, PROFILEID, DEFAULTPROFILE) VALUES (@ID, @PROFILE, @DEF)", "ID", strID, "PROFILE", dr("PROFILEID"), "DEF", If(dr("DEFAULT").ToString = "1", 1, 0))
            Next
        Next
    End Sub

    ''' <summary>
    ''' The rights shown become the item's own security (a new security id when its id is shared
    ''' with other items); when asked, everything under a folder gets them too.
    ''' </summary>
    Private Sub SaveSecurity()
        Dim strTable As String = If(blnfolder, "FOLDERSTRUCTURE", "CONTAINER")
        Dim strKey As String = If(blnfolder, "FOLDERID", "FILEID")
        Dim intUsers As Integer = 0
        If strSecurityID <> "" Then
            intUsers = CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM FOLDERSTRUCTURE WHERE SECURITYID = @S", New ArrayList From {"S"}, New ArrayList From {strSecurityID}, False)) +
                       CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM CONTAINER WHERE SECURITYID = @S", New ArrayList From {"S"}, New ArrayList From {strSecurityID}, False))
        End If
        If strSecurityID = "" OrElse intUsers > 1 Then
            strSecurityID = NextID("SE", "SECURITY", "SECURITYID")
            Exec("UPDATE " & strTable & " SET SECURITYID = @S WHERE " & strKey & " = @ID", "S", strSecurityID, "ID", strFileFolderID)
        End If
        Exec("DELETE FROM SECURITY WHERE SECURITYID = @S", "S", strSecurityID)
        For Each dr As DataRow In dtRight.Rows
            Dim strRights As String = String.Concat(Enumerable.Range(2, 12).Select(Function(j) dr(j).ToString))
            Exec("INSERT INTO SECURITY (SECURITYID, USERID, URIGHTS) VALUES (@S, @U, @R)", "S", strSecurityID, "U", dr("GUID").ToString.Trim, "R", strRights)
        Next
        If blnfolder AndAlso chkSubsettingSecurity.Checked Then SetUnder("SECURITYID", strSecurityID, True)
    End Sub

    ''' <summary>A template's or the parent's audit settings, or the item's own (kept under an id of its own).</summary>
    Private Sub SaveAudit()
        Dim strTable As String = If(blnfolder, "FOLDERSTRUCTURE", "CONTAINER")
        Dim strKey As String = If(blnfolder, "FOLDERID", "FILEID")
        Dim strID As String
        Select Case rdoAuditOption.SelectedIndex
            Case 0
                strID = If(objDB.cmdExecuteScalar("SELECT AUDITID FROM FOLDERSTRUCTURE WHERE FOLDERID = @ID", New ArrayList From {"ID"}, New ArrayList From {strParentID}, True), "").ToString
            Case 1
                strID = If(lkupAuditTemplate.EditValue, "").ToString
            Case Else
                ' AT00000001 holds what items get when nobody chose their audit settings: it is never an item's own.
                Dim blnShared As Boolean = strAuditID = "" OrElse strAuditID = "AT00000001" OrElse
                    CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM TEMPLATEMASTER WHERE TEMPLATEID = @ID", New ArrayList From {"ID"}, New ArrayList From {strAuditID}, False)) > 0 OrElse
                    CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM FOLDERSTRUCTURE WHERE AUDITID = @ID", New ArrayList From {"ID"}, New ArrayList From {strAuditID}, False)) +
                    CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM CONTAINER WHERE AUDITID = @ID", New ArrayList From {"ID"}, New ArrayList From {strAuditID}, False)) > 1
                strID = If(blnShared, NextID("AT", "AUDITTEMPLATE", "AUDITTEMPID"), strAuditID)
                Exec("DELETE FROM AUDITTEMPLATE WHERE AUDITTEMPID = @ID", "ID", strID)
                Exec("INSERT INTO AUDITTEMPLATE (AUDITTEMPID, AUDITFLG) VALUES (@ID, @FLG)", "ID", strID, "FLG", Flags(If(ChkAuditSub.Checked, "1", "0"), AuditBoxes()))
        End Select
        strAuditID = strID
        Exec("UPDATE " & strTable & " SET AUDITID = @A WHERE " & strKey & " = @ID", "A", If(strID = "", DBNull.Value, CObj(strID)), "ID", strFileFolderID)
        If blnfolder Then
            Exec("UPDATE FOLDERSTRUCTURE SET AUDITINHERIT = @I WHERE FOLDERID = @ID", "I", If(ChkAuditSub.Checked, 1, 0), "ID", strFileFolderID)
            If chkSubsettingsAudit.Checked Then SetUnder("AUDITID", If(strID = "", DBNull.Value, CObj(strID)), True)
        End If
    End Sub

    ''' <summary>The folder's e-mail alert; without any event ticked it has none.</summary>
    Private Sub SaveAlert()
        Exec("DELETE FROM FOLDERALERT WHERE FOLDERID = @ID", "ID", strFileFolderID)
        If Not Counted(AlertBoxes()).Any(Function(c) c.Checked) Then Exit Sub
        Exec("INSERT INTO FOLDERALERT (FOLDERID, ALERTNAME, USEREMAIL, ALERTVALUE, FREQTYPE, FREQDAY, FREQTIME, INHERIT) VALUES (@ID, @NAME, @EMAIL, @VALUE, @FTYPE, @FDAY, @FTIME, @INHERIT)",
             "ID", strFileFolderID, "NAME", txtEmailAlertName.Text.Trim, "EMAIL", txtUserEmail.Text.Trim, "VALUE", Flags("0", AlertBoxes()),
             "FTYPE", cmbNotifyType.Text, "FDAY", cmbDay.Text, "FTIME", cmbAlertTime.Text, "INHERIT", If(chkSubsettingsEmail.Checked, 1, 0))
    End Sub

    ''' <summary>The cabinet's sections in the order shown; removed ones are deleted.</summary>
    Private Sub SaveSections()
        For Each strID As String In StrDelete.Split({","c}, StringSplitOptions.RemoveEmptyEntries)
            Exec("DELETE FROM SECTION WHERE SECTIONID = @ID", "ID", strID)
        Next
        StrDelete = ""
        For i As Integer = 0 To dtSectionGrid.Rows.Count - 1
            Dim dr As DataRow = dtSectionGrid.Rows(i)
            Dim color As Object = If(IsDBNull(dr("COLORNO")) OrElse Not IsNumeric(dr("COLORNO")), DBNull.Value, dr("COLORNO"))
            If dr("SECTIONID").ToString = "" Then
                Dim ret As New ArrayList
                objDB.storeProcedureNonQuery("ADDSECTION", New ArrayList From {"SECTIONNAME", "SECTIONDESC", "SECTIONCOLOR", "SECORDID", "SECTYPE", "FID", "DEFAULTSECTION", "SECTIONID"},
                    New ArrayList From {dr("SECTIONNAME"), dr("SECTIONDESC"), color, i + 1, RdoSectype.SelectedIndex, strFileFolderID, dr("DEFAULTSECTION"), DBNull.Value},
                    New ArrayList From {1, 1, 1, 1, 1, 1, 1, 2}, ret, Nothing, Nothing)
                If ret.Count > 0 Then dr("SECTIONID") = ret(0).ToString.Trim
            Else
                Exec("UPDATE SECTION SET SECTIONNAME = @NAME, SECTIONDESC = @DESCR, SECCOLOR = @COLOR, ORDERID = @ORD, SECTYPE = @TYPE, DEFAULTSECTION = @DEF WHERE SECTIONID = @ID",
                     "NAME", dr("SECTIONNAME"), "DESCR", dr("SECTIONDESC"), "COLOR", color, "ORD", i + 1, "TYPE", RdoSectype.SelectedIndex,
                     "DEF", If(dr("DEFAULTSECTION").ToString = "1", 1, 0), "ID", dr("SECTIONID"))
            End If
        Next
    End Sub

    ''' <summary>The columns shown for the user (or every user); when asked, in the folders under it too.</summary>
    Private Sub SaveColumns()
        Dim strUser As String = If(chkApplyToAllUsers.Checked, "UR0000", strUserId.Trim)
        Dim targets As New List(Of String) From {strFileFolderID}
        If chkSubFolderCustomize.Checked Then targets.AddRange(SubFolders())
        For Each strID As String In targets
            Exec("DELETE FROM FOLDERSETTING WHERE FOLDERID = @ID AND USERID = @U AND PROPERTYID NOT LIKE 'TH%' AND PROPERTYID NOT LIKE 'SO%'", "ID", strID, "U", strUser)
            If Not ChkPropertyDisplay.Checked Then Continue For
            For i As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                Exec("INSERT INTO FOLDERSETTING (FOLDERID, PROPERTYID, ORDERID, USERID) VALUES (@ID, @P, @O, @U)",
                     "ID", strID, "P", dsAssgProp.Tables(0).Rows(i)(0), "O", i + 1, "U", strUser)
            Next
        Next
    End Sub

    ''' <summary>
    ''' The folder's index values are given to the folders under it with the same profile and, with
    ''' the second choice of rdgIndex, to their files too.
    ''' </summary>
    Private Sub PassIndexValues()
        Try
            Dim strProfile As String = If(objDB.cmdExecuteScalar("SELECT PROFID FROM FOLDERSTRUCTURE WHERE FOLDERID = @ID", New ArrayList From {"ID"}, New ArrayList From {strFileFolderID}, True), "").ToString.Trim
            If strProfile = "" Then Exit Sub
            Dim dtValues As DataTable = objDB.cmdDataTable("SELECT PROPERTYID, PROPERTYVALUE FROM FOLDERPROPERTIES WHERE FOLDERID = @ID", New ArrayList From {"ID"}, New ArrayList From {strFileFolderID})
            Dim folders As List(Of String) = SubFolders()
            objDB.BeginTran()
            For Each strID As String In folders
                If objDB.cmdExecuteScalar("SELECT PROFID FROM FOLDERSTRUCTURE WHERE FOLDERID = @ID", New ArrayList From {"ID"}, New ArrayList From {strID}, True)?.ToString.Trim <> strProfile Then Continue For
                CopyValues("FOLDERPROPERTIES", "FOLDERID", strID, dtValues)
            Next
            If rdgIndex.SelectedIndex = 1 Then
                folders.Add(strFileFolderID)
                For Each strFolder As String In folders
                    For Each dr As DataRow In objDB.cmdDataTable("SELECT FILEID FROM CONTAINER WHERE FOLDERID = @ID AND PROFID = @P AND FILEDELETEFLAG = 'N'",
                                                                 New ArrayList From {"ID", "P"}, New ArrayList From {strFolder, strProfile}).Rows
                        CopyValues("FILEPROPERTIES", "FILEID", dr(0).ToString.Trim, dtValues)
                    Next
                Next
            End If
            objDB.CommitTran()
        Catch ex As Exception
            objDB.RollbackTran()
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub CopyValues(ByVal strTable As String, ByVal strKey As String, ByVal strID As String, ByVal dtValues As DataTable)
        For Each strProp As String In dtValues.AsEnumerable.Select(Function(r) r("PROPERTYID").ToString).Distinct
            Exec("DELETE FROM " & strTable & " WHERE " & strKey & " = @ID AND PROPERTYID = @P", "ID", strID, "P", strProp)
        Next
        For Each dr As DataRow In dtValues.Rows
            Exec("INSERT INTO " & strTable & " (" & strKey & ", PROPERTYID, PROPERTYVALUE) VALUES (@ID, @P, @V)", "ID", strID, "P", dr("PROPERTYID"), "V", dr("PROPERTYVALUE"))
        Next
    End Sub

End Class
