Imports DevExpress.XtraEditors
Imports Xunit

' FrmDVnewuser and FrmExternalUser (Edit and New of the users and groups window): a user's details changed
' (the list filled again after it); a new external user refused while the licence counts no free key.
Public Class FormsAMTests_B_Users
    Private Shared Function NewId(ByVal strPrefix As String) As String
        Return (strPrefix & Guid.NewGuid.ToString("N").ToUpperInvariant).Substring(0, 6)
    End Function

    ''' <summary>The user's row focused in the list, once the list shows its rows.</summary>
    Private Shared Sub Focus(ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView, ByVal strUid As String)
        WaitUntil(Function() gv.GridControl.Visible AndAlso gv.GridControl.Rows.Count >= gv.RowCount)
        gv.FocusedRowHandle = gv.LocateByValue("USERID", strUid)
        Assert.Equal(strUid, CStr(gv.GetFocusedRowCellValue("USERID")).Trim)
    End Sub

    <Fact>
    Public Sub ANamedUserIsEditedFromTheList()
        Start()
        Dim strUid As String = NewId("UT")
        Exec("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, EMAIL, PASSWARD, DELFLAG, ACTIVE, READONLYUSER, AUTHENTICATION, USERTYPE) " &
             "VALUES (@ID, @N, 'Ann Lee', 'ann@example.org', @P, '1', 1, 0, 'MELRANEX', 0)", "ID", strUid, "N", "ann" & strUid.ToLowerInvariant, "P", DVCommon.ModMain.EncryptString("Ann#2026a"))
        Using frm As New ZenriMex.FrmUsersAndGroups
            frm.Show()
            Reveal(frm.cmdEditUser)
            Focus(frm.gvUsers, strUid)
            OnDialog("FrmDVnewuser") = Sub(f)
                                           Dim dlg = CType(f, ZenriMex.FrmDVnewuser)
                                           FieldOf(Of TextEdit)(dlg.DvUserControl1, "txtFullName").Text = "Ann Lee-Smith"
                                           FieldOf(Of TextEdit)(dlg.DvUserControl1, "txtEmail").Text = "ann.smith@example.org"
                                           dlg.BtnSave.PerformClick()
                                       End Sub
            frm.cmdEditUser.PerformClick()
        End Using
        Assert.Equal("Ann Lee-Smith", Scalar("SELECT FULLNAME FROM USERMASTER WHERE USERID = @ID", "ID", strUid))
        Assert.Equal("ann.smith@example.org", Scalar("SELECT EMAIL FROM USERMASTER WHERE USERID = @ID", "ID", strUid))
        Assert.Equal("Ann#2026a", DVCommon.ModMain.DecryptString(Scalar("SELECT PASSWARD FROM USERMASTER WHERE USERID = @ID", "ID", strUid)))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub AnExternalUserIsEditedAndANewOneNeedsAFreeKey()
        Start()
        MainWindow()
        Dim strUid As String = NewId("EX")
        Exec("INSERT INTO EXTERNALUSER (USERID, USERNAME, FULLNAME, EMAIL, PASSWARD, DELFLAG) VALUES (@ID, @N, 'Carl Diaz', 'carl@example.org', @P, '1')",
             "ID", strUid, "N", "carl" & strUid.ToLowerInvariant, "P", DVCommon.ModMain.EncryptString("Carl#2026a"))
        Using frm As New ZenriMex.FrmUsersAndGroups
            frm.Show()
            Reveal(frm.btnExditExtUser)
            Focus(frm.gvExtUser, strUid)
            OnDialog("FrmExternalUser") = Sub(f)
                                              Dim dlg = CType(f, ZenriMex.FrmExternalUser)
                                              FieldOf(Of TextEdit)(dlg.DvExternalUserControl1, "txtFullName").Text = "Carl Diaz Jr"
                                              dlg.BtnSave.PerformClick()
                                          End Sub
            frm.btnExditExtUser.PerformClick()
        End Using
        Assert.Equal("Carl Diaz Jr", Scalar("SELECT FULLNAME FROM EXTERNALUSER WHERE USERID = @ID", "ID", strUid))
        Assert.Equal("Carl#2026a", DVCommon.ModMain.DecryptString(Scalar("SELECT PASSWARD FROM EXTERNALUSER WHERE USERID = @ID", "ID", strUid)))
        Assert.Empty(Messages)

        Dim strName As String = "dora" & NewId("").ToLowerInvariant
        Using dlg As New ZenriMex.FrmExternalUser(1, "UR0001", "")
            dlg.Show()
            FieldOf(Of TextEdit)(dlg.DvExternalUserControl1, "txtUser").Text = strName
            FieldOf(Of TextEdit)(dlg.DvExternalUserControl1, "txtPwd").Text = "Dora#2026a"
            FieldOf(Of TextEdit)(dlg.DvExternalUserControl1, "txtConPwd").Text = "Dora#2026a"
            FieldOf(Of TextEdit)(dlg.DvExternalUserControl1, "txtFullName").Text = "Dora Fox"
            FieldOf(Of TextEdit)(dlg.DvExternalUserControl1, "txtEmail").Text = "dora@example.org"
            dlg.BtnSave.PerformClick()
            Assert.NotEqual(DialogResult.OK, dlg.DialogResult)
        End Using
        Assert.Equal({DVCommon.ModMain.Message("UL10")}, Messages.ToArray)
        Assert.Equal("0", Scalar("SELECT COUNT(*) FROM EXTERNALUSER WHERE USERNAME = @N", "N", strName))
    End Sub
End Class
