Imports DevExpress.XtraEditors
Imports DVCommon

''' <summary>
''' The users and groups console's lists and handlers: named users (the vault's own and those of
''' Active Directory), external users, concurrent users, groups, with their counts; adding, editing
''' and removing each through the user, external-user and group dialogs; the side bar's pages
''' (AD settings, user defaults, login settings, the user log). F5 reloads the lists.
''' </summary>
Partial Public Class FrmUsersAndGroups
    Inherits DevExpress.XtraEditors.XtraForm

    Private Const USER_QUERY As String = "SELECT U.USERID, U.USERNAME, U.FULLNAME, U.EMAIL, U.AUTHENTICATION, " &
        "(SELECT LIST(G.GROUPNAME) FROM USERGROUP UG INNER JOIN GROUPMASTER G ON G.GROUPID = UG.GROUPID WHERE UG.USERID = U.USERID) AS GROUPS, U.ACTIVE, U.READONLYUSER " &
        "FROM USERMASTER U WHERE U.DELFLAG = '1' AND U.USERID <> 'UR0000' AND U.USERTYPE = @USERTYPE ORDER BY U.USERNAME"

    Private Sub FrmUsersAndGroups_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Text = strDVTitleClient & " - Users and Groups"
            _ConnectionString = connectionString
            AdConfigUserControl1.ConnectionString = connectionString
            DvUserLog.ConnectionString = connectionString
            DvLoginAttempts1.ConnectionString = connectionString
            DvUserDefaults1.ConnectionString = connectionString
            dlUser.GrdPrint = gdUsers
            dlADUser.GrdPrint = gdADUsers
            dlExtUser.GrdPrint = gdExtUser
            dlConcUser.GrdPrint = gdConcUser
            dlConcADUser.GrdPrint = gdConcADUser
            dlGroup.GrdPrint = gdGroup
            FillAll()
            tcUserAndGroup.SelectedTabPage = XtraTabPageUsers
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#Region "Lists"
    Private Sub FillAll()
        FillUsers()
        FillExternalUsers()
        FillGroups()
    End Sub

    Private Shared Function IsAD(ByVal dr As DataRow) As Boolean
        Dim strAuth As String = If(IsDBNull(dr("AUTHENTICATION")), "", dr("AUTHENTICATION").ToString.ToUpperInvariant)
        Return strAuth <> "" AndAlso strAuth <> "MELRANEX"
    End Function

    ''' <summary>Named (USERTYPE 0) and concurrent (1) users, the vault's own and Active Directory's apart.</summary>
    Private Sub FillUsers()
        dsUsers = New DataSet
        For Each intType As Integer In {0, 1}
            Dim dt As DataTable = objDB.cmdDataTable(USER_QUERY, New ArrayList From {"USERTYPE"}, New ArrayList From {intType})
            Dim dtOwn As DataTable = dt.Clone
            Dim dtAD As DataTable = dt.Clone
            For Each dr As DataRow In dt.Rows
                If IsAD(dr) Then dtAD.ImportRow(dr) Else dtOwn.ImportRow(dr)
            Next
            dtOwn.TableName = If(intType = 0, "USERS", "CONCUSERS")
            dtAD.TableName = If(intType = 0, "ADUSERS", "CONCADUSERS")
            dsUsers.Tables.Add(dtOwn)
            dsUsers.Tables.Add(dtAD)
        Next
        BindList(gdUsers, gvUsers, dsUsers.Tables("USERS"))
        BindList(gdADUsers, gvADUsers, dsUsers.Tables("ADUSERS"))
        BindList(gdConcUser, gvConcUser, dsUsers.Tables("CONCUSERS"))
        BindList(gdConcADUser, gvConcADUser, dsUsers.Tables("CONCADUSERS"))
        _NamedUser = dsUsers.Tables("USERS").Select("READONLYUSER = 0 OR READONLYUSER IS NULL").Length
        _ReadonlyUser = dsUsers.Tables("USERS").Rows.Count - _NamedUser
        lblNormalUserCntAns.Text = dsUsers.Tables("USERS").Rows.Count.ToString
        lblNormalADUserCntAns.Text = dsUsers.Tables("ADUSERS").Rows.Count.ToString
        lblConcUserCntAns.Text = dsUsers.Tables("CONCUSERS").Rows.Count.ToString
        lblConcADUserCntAns.Text = dsUsers.Tables("CONCADUSERS").Rows.Count.ToString
    End Sub

    Private Sub FillExternalUsers()
        Dim dt As DataTable = objDB.cmdDataTable("SELECT USERID, USERNAME, FULLNAME, EMAIL FROM EXTERNALUSER WHERE DELFLAG = '1' ORDER BY USERNAME")
        BindList(gdExtUser, gvExtUser, dt)
        _ExternalUser = dt.Rows.Count
        lblExtUserCntAns.Text = dt.Rows.Count.ToString
    End Sub

    Private Sub FillGroups()
        dsGroups = New DataSet
        Dim dt As DataTable = objDB.cmdDataTable("SELECT G.GROUPID, G.GROUPNAME, (SELECT COUNT(*) FROM USERGROUP UG WHERE UG.GROUPID = G.GROUPID) AS MEMBERS FROM GROUPMASTER G ORDER BY G.GROUPNAME")
        dt.TableName = "GROUPS"
        dsGroups.Tables.Add(dt)
        BindList(gdGroup, gvGroup, dt)
    End Sub

    Private Shared Sub BindList(ByVal gd As DevExpress.XtraGrid.GridControl, ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView, ByVal dt As DataTable)
        gd.DataSource = dt
        gv.Columns.Clear()
        gv.PopulateColumns()
        gv.OptionsBehavior.Editable = False
        gv.OptionsView.ShowGroupPanel = False
        For Each strHidden As String In {"USERID", "GROUPID", "AUTHENTICATION"}
            If gv.Columns(strHidden) IsNot Nothing Then gv.Columns(strHidden).Visible = False
        Next
    End Sub

    Private Shared Function FocusedValue(ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView, ByVal strColumn As String) As String
        If gv.FocusedRowHandle < 0 Then Return ""
        Return Convert.ToString(gv.GetRowCellValue(gv.FocusedRowHandle, strColumn)).Trim
    End Function

    ''' <summary>A user who may not sign in (inactive) is shown greyed.</summary>
    Private Sub gvUsers_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvUsers.CustomDrawCell
        Dim objActive As Object = gvUsers.GetRowCellValue(e.RowHandle, "ACTIVE")
        If objActive IsNot Nothing AndAlso Not IsDBNull(objActive) AndAlso Not Convert.ToBoolean(objActive) Then e.Appearance.ForeColor = Color.Gray
    End Sub

    Private Sub tcUserAndGroup_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles tcUserAndGroup.KeyDown
        If e.KeyCode = Keys.F5 Then FillAll()
    End Sub

    ''' <summary>The page of users shown (the vault's own or Active Directory's) is read again.</summary>
    Private Sub tcUsers_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tcUsers.SelectedPageChanged, tpConcAllUser.SelectedPageChanged
        FillUsers()
    End Sub
#End Region

#Region "Users"
    Private Function EditUser(ByVal intMode As Short, ByVal strUID As String, ByVal intOpenFor As Integer) As Boolean
        Using frm As New FrmDVnewuser(intMode, strUID, intOpenFor)
            frm.ShowDialog(Me)
        End Using
        FillUsers()
        Return True
    End Function

    Private Sub cmdAddUser_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAddUser.Click, cmdAddADUsers.Click
        EditUser(1, "", 0)
    End Sub

    Private Sub cmdEditUser_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditUser.Click, gdUsers.DoubleClick
        Dim gv As DevExpress.XtraGrid.Views.Grid.GridView = If(tcUsers.SelectedTabPage Is tpADUsers, gvADUsers, gvUsers)
        Dim strUID As String = FocusedValue(gv, "USERID")
        If strUID <> "" Then EditUser(2, strUID, 0)
    End Sub

    ''' <summary>
    ''' Removes the focused user after asking (A14); the administrator and the user signed in
    ''' stay (A49).
    ''' </summary>
    Private Sub DeleteUser(ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            Dim strUID As String = FocusedValue(gv, "USERID")
            If strUID = "" Then Exit Sub
            If strUID = "UR0001" OrElse strUID = strUserId Then
                XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            If XtraMessageBox.Show(Me, Message("A14") & " " & FocusedValue(gv, "USERNAME") & "?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            objDB.storeProcedureNonQuery("DELUSER", New ArrayList From {"UID"}, New ArrayList From {strUID})
            FillUsers()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdDeleteUser_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDeleteUser.Click
        DeleteUser(If(tcUsers.SelectedTabPage Is tpADUsers, gvADUsers, gvUsers))
    End Sub

    Private Sub btnConcNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnConcNew.Click, btnConcActAdd.Click
        EditUser(1, "", 1)
    End Sub

    Private Sub btnConcEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnConcEdit.Click
        Dim gv As DevExpress.XtraGrid.Views.Grid.GridView = If(tpConcAllUser.SelectedTabPage Is tpConcADUser, gvConcADUser, gvConcUser)
        Dim strUID As String = FocusedValue(gv, "USERID")
        If strUID <> "" Then EditUser(2, strUID, 1)
    End Sub

    Private Sub btnConcDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnConcDelete.Click
        DeleteUser(If(tpConcAllUser.SelectedTabPage Is tpConcADUser, gvConcADUser, gvConcUser))
    End Sub
#End Region

#Region "External users"
    Private Sub btnNewExtUser_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNewExtUser.Click
        Using frm As New FrmExternalUser(1, strUserId, "")
            frm.ShowDialog(Me)
        End Using
        FillExternalUsers()
    End Sub

    Private Sub btnExditExtUser_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExditExtUser.Click, gdExtUser.DoubleClick
        Dim strUID As String = FocusedValue(gvExtUser, "USERID")
        If strUID = "" Then Exit Sub
        Using frm As New FrmExternalUser(2, strUserId, strUID)
            frm.ShowDialog(Me)
        End Using
        FillExternalUsers()
    End Sub

    Private Sub btnDelExtUser_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelExtUser.Click
        Try
            Dim strUID As String = FocusedValue(gvExtUser, "USERID")
            If strUID = "" Then Exit Sub
            If XtraMessageBox.Show(Me, Message("A14") & " " & FocusedValue(gvExtUser, "USERNAME") & "?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            objDB.storeProcedureNonQuery("DELEXTUSER", New ArrayList From {"UID"}, New ArrayList From {strUID})
            FillExternalUsers()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Groups"
    Private Sub cmdAddGroup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAddGroup.Click
        Using frm As New FrmGroups(1, "", strUserId)
            frm.ShowDialog(Me)
        End Using
        FillGroups()
        FillUsers()
    End Sub

    Private Sub cmdEditGroup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditGroup.Click
        Dim strGID As String = FocusedValue(gvGroup, "GROUPID")
        If strGID = "" Then Exit Sub
        Using frm As New FrmGroups(2, strGID, strUserId)
            frm.ShowDialog(Me)
        End Using
        FillGroups()
        FillUsers()
    End Sub

    ''' <summary>Removes the focused group and its memberships and rights after asking (A14); the administrators' group stays (A49).</summary>
    Private Sub cmdDeleteGroup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDeleteGroup.Click
        Try
            Dim strGID As String = FocusedValue(gvGroup, "GROUPID")
            If strGID = "" Then Exit Sub
            If strGID = "GR0001" Then
                XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            If XtraMessageBox.Show(Me, Message("A14") & " " & FocusedValue(gvGroup, "GROUPNAME") & "?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            For Each strSql As String In {"DELETE FROM USERGROUP WHERE GROUPID = @GID", "DELETE FROM SECURITY WHERE USERID = @GID", "DELETE FROM GROUPMASTER WHERE GROUPID = @GID"}
                objDB.cmdExecuteNonQuery(strSql, New ArrayList From {"GID"}, New ArrayList From {strGID}, Nothing, Nothing)
            Next
            FillGroups()
            FillUsers()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Side bar"
    ''' <summary>Each entry of the side bar shows its page.</summary>
    Private Sub NavBarItem_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarLinkEventArgs) Handles NbitemUser.LinkClicked,
        NbitemGroup.LinkClicked, NbitemGroups.LinkClicked, NbitemAdSettings.LinkClicked, NbitemExtUsers.LinkClicked, NbitemExternalUser.LinkClicked,
        NbitemConcUser.LinkClicked, NbitemConcurrentUser.LinkClicked, nbItemUserDefaults.LinkClicked, NbitemCurrent.LinkClicked, NbitemConnLog.LinkClicked,
        NbitemLoginSetting.LinkClicked
        Dim page As DevExpress.XtraTab.XtraTabPage
        Select Case CType(sender, DevExpress.XtraNavBar.NavBarItem).Name
            Case "NbitemGroup", "NbitemGroups" : page = XtraTabPageGroups
            Case "NbitemAdSettings" : page = XtraTabPageADSetting
            Case "NbitemExtUsers", "NbitemExternalUser" : page = XtraTabPageExternalUsers
            Case "NbitemConcUser", "NbitemConcurrentUser" : page = XtraTabPageConcurrentUser
            Case "nbItemUserDefaults" : page = XtraTabPageUserDefaults
            Case "NbitemLoginSetting" : page = XtraTabPageLoginSettings
            Case "NbitemCurrent", "NbitemConnLog" : page = XtraTabPageUserLog
            Case Else : page = XtraTabPageUsers
        End Select
        tcUserAndGroup.SelectedTabPage = page
    End Sub
#End Region

End Class
