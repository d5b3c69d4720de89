Imports System.Windows.Forms
Imports Xunit

' The main window's administration menu: the Security Report lists each user's rights on
' a cabinet, the Audit Query what was done in the date range asked, Edit Profile Index opens the
' options on the Profiles page, where a profile is edited; Manage Users refuses a new named user while
' the licence counts no free named key (no document server grants one). A user who is not an
' administrator is refused the Security Report, and Edit Profile Index unless his application rights
' give him profiles.
Public Class MainTests_E_Admin

    ''' <summary>The rows of the next table window (its grid), as the window shows them; the window then closed. A date range asked before it is taken as offered (this month).</summary>
    Private Shared Function NextTableWindow() As Func(Of List(Of DataRow))
        Dim rows As List(Of DataRow) = Nothing
        Dim act As Action(Of Form) = Nothing
        act = Sub(f)
                  Dim grid As DevExpress.XtraGrid.GridControl = f.Controls.OfType(Of DevExpress.XtraGrid.GridControl).FirstOrDefault
                  If grid Is Nothing Then
                      OnDialog("XtraForm") = act
                      f.DialogResult = DialogResult.OK
                      Exit Sub
                  End If
                  rows = CType(grid.DataSource, DataTable).Rows.Cast(Of DataRow).ToList
                  f.BeginInvoke(New Action(AddressOf f.Close))
              End Sub
        OnDialog("XtraForm") = act
        Return Function() rows
    End Function

    <Fact>
    Public Sub SecurityReportListsTheRightsOfEachUserOnACabinet()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = Unique("Secured")
            Dim strCabId As String = NewCabinet(strCab)
            Dim strUser As String = NewUser("Reader")
            Exec("INSERT INTO SECURITY (SECURITYID, USERID, URIGHTS) SELECT SECURITYID, @U, 'YYYNNNNNNNYN' FROM FOLDERSTRUCTURE WHERE FOLDERID = @F", "U", strUser, "F", strCabId)
            Dim strUserName As String = Scalar("SELECT USERNAME FROM USERMASTER WHERE USERID = @U", "U", strUser)
            Dim rows = NextTableWindow()
            frm.mnuSecurityReport.PerformClick()
            Assert.NotNull(rows())
            Dim mine As List(Of DataRow) = rows().FindAll(Function(r) CStr(r("FOLDER")) = strCab)
            Assert.Equal({"admin", strUserName}, mine.Select(Function(r) CStr(r("USER OR GROUP"))).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray)
            Dim reader As DataRow = mine.Single(Function(r) CStr(r("USER OR GROUP")) = strUserName)
            Assert.Equal("Y Y Y N N Y N", String.Join(" ", {"LIST", "PREVIEW", "READ", "NEWFILE", "OVERWRITEANDDELETE", "EXPORT", "SETAVAILABLEPROFILE"}.Select(Function(c) CStr(reader(c)))))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub AuditQueryListsWhatWasDoneInTheDateRange()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCabId As String = NewCabinet(Unique("Audited"))
            Dim strDoc As String = Unique("ledger") & ".txt"
            Dim strId As String = NewDocument(strCabId, strDoc, "ledger")
            Exec("INSERT INTO AUDITEVENT (FILEID, USERID, EVENTID, EVENTTIME, REMARKS, ACCESS) VALUES (@F, 'UR0001', @E, CURRENT_TIMESTAMP, 'looked at', 0)", "F", strId, "E", CInt(ZenriMex.MainModule.AuditEvent.Viewed))
            Exec("INSERT INTO AUDITEVENT (FILEID, USERID, EVENTID, EVENTTIME, REMARKS, ACCESS) VALUES (@F, 'UR0001', @E, @T, 'long ago', 0)", "F", strId, "E", CInt(ZenriMex.MainModule.AuditEvent.Copy), "T", Now.AddMonths(-2))
            Dim rows = NextTableWindow()
            frm.mnuAuditquery.PerformClick()
            Assert.NotNull(rows())
            Dim mine As List(Of DataRow) = rows().FindAll(Function(r) CStr(r("FILEID")).Trim = strId)
            Assert.Equal("admin|" & strDoc & "|Viewed|looked at|True", String.Join("|", mine.Select(Function(r) String.Join("|", CStr(r("USERNAME")), CStr(r("FILENAME")), CStr(r("EVENT")), CStr(r("REMARKS")), CStr(r("ALLOWED"))))))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub EditProfileIndexOpensTheProfilesPageWhereAProfileIsEdited()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim k As String = Guid.NewGuid.ToString("N").Substring(0, 7).ToUpperInvariant
            Exec("INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES ('PRE" & k & "', @N, 'Text')", "N", Unique("Ref"))
            Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME, PROFILEDESC) VALUES ('PFE" & k & "', @N, 'old')", "N", Unique("Lease"))
            Exec("INSERT INTO PROFILEPROPERTIES (PROFILEID, PROPERTYID, SEQUENCE, REQUIREDFIELD) VALUES ('PFE" & k & "', 'PRE" & k & "', 1, 0)")
            ' a second index whose values depend on the first (an index relation)
            Exec("INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES ('PRF" & k & "', @N, 'Text')", "N", Unique("Unit"))
            Exec("INSERT INTO PROFILEPROPERTIES (PROFILEID, PROPERTYID, SEQUENCE, REQUIREDFIELD) VALUES ('PFE" & k & "', 'PRF" & k & "', 2, 0)")
            Exec("INSERT INTO EXT_PROFILE_DETAIL (ID, PROFILEID, PROPERTYIDS, DEPENDENTON, INDEXRELATION) SELECT COALESCE(MAX(ID), 0) + 1, 'PFE" & k & "', 'PRF" & k & "', 'PRE" & k & "', 1 FROM EXT_PROFILE_DETAIL")
            ' and two mappings (the file name, the description), which the save sends back with their ids
            Exec("INSERT INTO PROFILEPROPMAPPING (MAPID, PROFILEID, MAPPEDTO, FORMAT, FORMATNAME, LOCKED) SELECT COALESCE(MAX(MAPID), 0) + 1, 'PFE" & k & "', 'FLNAME', 'PRE" & k & "', '[Ref]', 0 FROM PROFILEPROPMAPPING")
            Exec("INSERT INTO PROFILEPROPMAPPING (MAPID, PROFILEID, MAPPEDTO, FORMAT, FORMATNAME, LOCKED) SELECT MAX(MAPID) + 1, 'PFE" & k & "', 'FLDESC', 'PRF" & k & "', '[Unit]', 0 FROM PROFILEPROPMAPPING")
            Dim strDependsOn As String = Nothing
            Dim strPage As String = Nothing
            Dim intRow As Integer = -1
            OnDialog("frmOptions") = Sub(f) f.BeginInvoke(Sub()
                                                              Dim dlg As ZenriMex.frmOptions = CType(f, ZenriMex.frmOptions)
                                                              Try
                                                                  strPage = If(dlg.lblSelectedBar.Text = dlg.tpProfileProp.Text, "profiles", dlg.lblSelectedBar.Text)
                                                                  intRow = dlg.gvProfile.LocateByValue("PROFILEID", "PFE" & k)
                                                                  If intRow < 0 Then Exit Sub
                                                                  dlg.gvProfile.FocusedRowHandle = intRow
                                                                  OnDialog("frmAddProfile") = Sub(p) p.BeginInvoke(Sub()
                                                                                                                       Dim add As ZenriMex.frmAddProfile = CType(p, ZenriMex.frmAddProfile)
                                                                                                                       strDependsOn = CStr(add.gvAssgProp.GetRowCellValue(add.gvAssgProp.LocateByValue("PROPERTYID", "PRF" & k), "DEPENDSON") & "")
                                                                                                                       add.txtDescr.Text = "yearly lease"
                                                                                                                       add.cmdSave.PerformClick()
                                                                                                                   End Sub)
                                                                  dlg.cmdEditProf.PerformClick()
                                                              Finally
                                                                  dlg.cmdCancel.PerformClick()
                                                              End Try
                                                          End Sub)
            frm.tbtnEditProfIndx.PerformClick()
            Assert.Equal("profiles", strPage)
            Assert.True(intRow >= 0)
            Assert.Equal("yearly lease", Scalar("SELECT PROFILEDESC FROM PROFILE WHERE PROFILEID = @P", "P", "PFE" & k))
            ' the relation is shown in the edit and kept by the save, once
            Assert.Equal("PRE" & k, strDependsOn)
            Assert.Equal("1", Scalar("SELECT COUNT(*) FROM EXT_PROFILE_DETAIL WHERE PROFILEID = @P AND DEPENDENTON = @D", "P", "PFE" & k, "D", "PRE" & k))
        Finally
            CloseMain(frm)
        End Try
    End Sub
    <Fact>
    Public Sub ManageUsersRefusesANewNamedUserWithoutAFreeKey()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strName As String = ("ed" & Guid.NewGuid.ToString("N").Substring(0, 8)).ToLowerInvariant
            Dim blnSaved As Boolean = True
            OnDialog("FrmUsersAndGroups") = Later(Sub(f)
                                                      Dim users As ZenriMex.FrmUsersAndGroups = CType(f, ZenriMex.FrmUsersAndGroups)
                                                      OnDialog("FrmDVnewuser") = Later(Sub(n)
                                                                                           Dim dlg As ZenriMex.FrmDVnewuser = CType(n, ZenriMex.FrmDVnewuser)
                                                                                           FieldOf(Of DevExpress.XtraEditors.TextEdit)(dlg.DvUserControl1, "txtUser").Text = strName
                                                                                           FieldOf(Of DevExpress.XtraEditors.TextEdit)(dlg.DvUserControl1, "txtPwd").Text = "Eddy#2026a"
                                                                                           FieldOf(Of DevExpress.XtraEditors.TextEdit)(dlg.DvUserControl1, "txtConPwd").Text = "Eddy#2026a"
                                                                                           FieldOf(Of DevExpress.XtraEditors.TextEdit)(dlg.DvUserControl1, "txtFullName").Text = "Eddy Gray"
                                                                                           FieldOf(Of DevExpress.XtraEditors.TextEdit)(dlg.DvUserControl1, "txtEmail").Text = "eddy@example.org"
                                                                                           dlg.BtnSave.PerformClick()
                                                                                           blnSaved = dlg.DialogResult = DialogResult.OK
                                                                                           If dlg.Visible Then dlg.Close()
                                                                                       End Sub)
                                                      Reveal(users.cmdAddUser)
                                                      users.cmdAddUser.PerformClick()
                                                      users.Close()
                                                  End Sub)
            frm.tbtnManageUsers.PerformClick()
            Assert.False(blnSaved)
            Assert.Equal({DVCommon.ModMain.Message("GU18")}, Messages.ToArray)
            Assert.Equal("0", Scalar("SELECT COUNT(*) FROM USERMASTER WHERE USERNAME = @N", "N", strName))
        Finally
            CloseMain(frm)
        End Try
    End Sub
    <Fact>
    Public Sub AUserWhoIsNotAnAdministratorIsRefusedTheReportAndProfilesWithoutTheRight()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strUser As String = NewUser("Clerk")
            Exec("UPDATE USERMASTER SET APPRIGHT = 'YNYYYY' WHERE USERID = @U", "U", strUser)
            ZenriMex.StartSession(ZenriMex.MainModule.objDB.cmdDataTable("SELECT * FROM USERMASTER WHERE USERID = '" & strUser & "'").Rows(0))
            Assert.False(ZenriMex.MainModule.blnIsAdmin)
            Dim rows = NextTableWindow()
            frm.mnuSecurityReport.PerformClick()
            Assert.Null(rows())
            Dim blnOpened As Boolean = False
            OnDialog("frmOptions") = Sub(f)
                                         blnOpened = True
                                         f.BeginInvoke(New Action(AddressOf CType(f, ZenriMex.frmOptions).cmdCancel.PerformClick))
                                     End Sub
            frm.tbtnEditProfIndx.PerformClick()
            Assert.False(blnOpened)
            Assert.Equal({DVCommon.ModMain.Message("A49"), DVCommon.ModMain.Message("A49")}, Messages.ToArray)
            ' the right to make profiles and index fields given: the profiles open
            Exec("UPDATE USERMASTER SET APPRIGHT = 'YYYYYY' WHERE USERID = @U", "U", strUser)
            OnDialog("frmOptions") = Sub(f)
                                         blnOpened = True
                                         f.BeginInvoke(New Action(AddressOf CType(f, ZenriMex.frmOptions).cmdCancel.PerformClick))
                                     End Sub
            frm.tbtnEditProfIndx.PerformClick()
            Assert.True(blnOpened)
        Finally
            OnDialog.Remove("XtraForm")
            CloseMain(frm)
        End Try
    End Sub
End Class
