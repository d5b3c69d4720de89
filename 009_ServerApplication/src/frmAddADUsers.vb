' Lists directory (LDAP) person accounts in a grid so an administrator can tick the ones to
' register as application users, each with its own groups, rights string and description.
' GetADUser fills the shared ULIST table and marks accounts already registered as locked.
' Selection and check-list handlers then keep the side panel and the focused grid row in step,
' with focus flags deciding when a list change is written back. btnAdd_Click sends each newly
' ticked row to the UPDATEUSER procedure, stopping once the user limit is reached.
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports MelraNexApp
Imports System.Data.SqlClient
Imports System.DirectoryServices
Imports Microsoft.Win32
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DVCommon.ModMain

Public Class frmAddADUsers
    ''' <summary>
    ''' Holds the single "ULIST" table, which is the same object as dtuser, so rows added through
    ''' either name are seen by the grid and by btnAdd_Click.
    ''' </summary>
    Dim dsUser As New DataSet
    Dim dsUserDetail As New DataSet
    ''' <summary>
    ''' Reused by clbxGroup_ItemCheck to read the group list's currently checked items.
    ''' </summary>
    Dim ck As BaseCheckedListBoxControl.CheckedItemCollection
    ''' <summary>
    ''' Gates for the ItemCheck handlers: a list change is written into the focused grid row only
    ''' while the flag is True, so programmatic (un)checking during row loading does not overwrite
    ''' GID or APPRIGHT.
    ''' </summary>
    Dim blnGroup As Boolean = False, blnAppRight As Boolean = False
    ''' <summary>
    ''' Running count of users with DELFLAG '1', set in GetADUser and raised by one per user added
    ''' in btnAdd_Click.
    ''' </summary>
    Dim StrTotUser As Integer
    ''' <summary>
    ''' Group rows (id, name, rights string, read-only flag), loaded once and later used for lookups
    ''' in ItemChecking and as the filtered source in chkReadOnly_CheckedChanged.
    ''' </summary>
    Dim dtGroup As DataTable
    ''' <summary>
    ''' Per-account working table; its columns are created only on the first GetADUser call, and
    ''' later calls just clear its rows.
    ''' </summary>
    Dim dtuser As New DataTable("ULIST")
    Private Sub frmAddADUsers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            LoadApplicationIcon(Me)
            Me.Text = strDVTitleServer
            chkAllowWeb.Visible = ShowAllowWebAccess


            WaitCursor()
            GetADUser()
            ' Adds an extra right with value 9 only when share links are shown, so the rights
            ' list, and thus the rights string length, depends on this setting.
            If DVCommon.ModMain.ShowShareLink Then
                clbxAppRight.Items.Add(9, My.Resources.ChkCreate_PublicLink)
            End If
            DefaultCursorSB()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            DefaultCursorSB()
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Function GetADUser(Optional ByVal StrQuery As String = Nothing) As Boolean
        Dim dsTempuser As New DataSet
        WaitCursor()
        Dim Ds As New DirectorySearcher
        Try
            ' Taken before the directory query so the count reflects the database even when
            ' directory access is switched off.
            StrTotUser = objDB.cmdExecuteScalar("SELECT COUNT(*) FROM USERMASTER WHERE DELFLAG='1'", False)
            ' The registry string is converted to Boolean by the If below, so the directory query
            ' only runs when the value reads as true.
            Dim strAdAllow As String = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("ADEnabled")
            If strAdAllow Then

                ' If the searcher cannot be prepared, the function leaves at once and the grid is
                ' left as it was.
                If Not GetActiveDirectoryUser(Ds) Then Exit Function
                Dim dCol(8) As DataColumn
                ' Column creation is guarded because repeated searches reuse the same table, and
                ' adding the columns again would fail.
                If dsUser.Tables.Contains("ULIST") = False Then
                    dCol(0) = New DataColumn("UID", Type.GetType("System.String"))
                    dCol(1) = New DataColumn("CHECK", Type.GetType("System.String"))
                    dCol(2) = New DataColumn("USERNAME", Type.GetType("System.String"))
                    dCol(3) = New DataColumn("FULLNAME", Type.GetType("System.String"))
                    dCol(4) = New DataColumn("EMAIL", Type.GetType("System.String"))
                    dCol(5) = New DataColumn("CHANGE", Type.GetType("System.String"))
                    dCol(6) = New DataColumn("GID", Type.GetType("System.String"))
                    dCol(7) = New DataColumn("APPRIGHT", Type.GetType("System.String"))
                    dCol(8) = New DataColumn("DESC", Type.GetType("System.String"))
                    dtuser.Columns.AddRange(dCol)
                    dsUser.Tables.Add(dtuser)
                Else
                    dsUser.Tables("ULIST").Rows.Clear()
                End If

                ' Binding first lets the grid create its columns, which must exist before their
                ' edit, visibility and caption options can be set below.
                gdUsers.DataSource = dsUser.Tables("ULIST")

                gvUsers.Columns("CHECK").OptionsColumn.AllowEdit = True
                gvUsers.Columns("USERNAME").OptionsColumn.AllowEdit = False
                gvUsers.Columns("FULLNAME").OptionsColumn.AllowEdit = False
                gvUsers.Columns("EMAIL").OptionsColumn.AllowEdit = False
                gvUsers.Columns("CHANGE").OptionsColumn.AllowEdit = False

                gvUsers.Columns("UID").Visible = False
                gvUsers.Columns("CHANGE").Visible = False
                gvUsers.Columns("GID").Visible = False
                gvUsers.Columns("APPRIGHT").Visible = False
                gvUsers.Columns("DESC").Visible = False

                ' CHECK holds the strings "0", "1" or "2", matched by the check editor built in
                ' gvUsers_CustomRowCellEdit.
                gvUsers.Columns("CHECK").Width = 5
                gvUsers.Columns("CHECK").OptionsColumn.AllowSize = False
                gvUsers.Columns("CHECK").OptionsColumn.ShowCaption = False
                gvUsers.Columns("USERNAME").Caption = My.Resources.Grid_Cap_UserName
                gvUsers.Columns("FULLNAME").Caption = My.Resources.frmServer_gvUsers_Col_FULLNAME_Cap
                gvUsers.Columns("EMAIL").Caption = My.Resources.frmServer_gvUsers_Col_EMAIL_Cap
                Dim dCol1(1) As DataColumn
                ' Usernames already registered with directory authentication; the primary key set
                ' below lets Rows.Find match each directory account by name in one step.
                objDB.cmdDataset("SELECT USERNAME AS USERNAME FROM USERMASTER WHERE AUTHENTICATION=1 AND DELFLAG='1'", dsTempuser, "USERS")
                dCol1(0) = dsTempuser.Tables("USERS").Columns(0)
                dsTempuser.Tables("USERS").PrimaryKey = dCol1
                gdUsers.DataSource = dsTempuser.Tables("USERS")
                ' With no query every person account is listed; the search handlers pass a
                ' narrower filter.
                If StrQuery = Nothing Then
                    Ds.Filter = "(&(objectClass=user)(objectCategory=Person))"
                Else
                    Ds.Filter = StrQuery
                End If

                Dim DCount As Integer = 0
                For Each result As SearchResult In Ds.FindAll
                    DCount += 1

                    Dim rr As DataRow = dtuser.NewRow
                    ' A non-null match means this directory account already exists as an
                    ' application user.
                    Dim dr As DataRow = dsTempuser.Tables("USERS").Rows.Find(result.GetDirectoryEntry.Properties("SAMAccountName").Value)
                    ' UID is just a 1-based position within this search result, not a database id.
                    rr("UID") = DCount
                    If Not dr Is Nothing Then
                        ' Existing accounts are shown greyed ("2") and flagged CHANGE "1", which
                        ' the editor handlers use to make the tick read-only and to lock the side
                        ' panel.
                        rr("CHECK") = "2"
                        rr("CHANGE") = "1"
                    Else
                        rr("CHECK") = "0"
                        rr("CHANGE") = "0"
                    End If
                    rr("USERNAME") = result.GetDirectoryEntry.Properties("SAMAccountName").Value
                    rr("FULLNAME") = result.GetDirectoryEntry.Properties("cn").Value
                    rr("EMAIL") = result.GetDirectoryEntry.Properties("mail").Value
                    ' Default rights: one "N" per position, so nine rights start off unchecked
                    ' until the rights list rewrites this string.
                    rr("APPRIGHT") = "NNNNNNNNN"
                    ' GID starts empty; clbxGroup_ItemCheck later stores a comma-terminated id
                    ' list here.
                    rr("GID") = ""
                    dtuser.Rows.Add(rr)
                Next
                gdUsers.DataSource = dtuser
                ' Groups are loaded only once; later searches keep the existing list and its
                ' checks.
                If clbxGroup.Items.Count <= 0 Then
                    dtGroup = objDB.cmdDataTable("SELECT GROUPID,GROUPNAME,GROUPAPPRIGHT,READONLYGROUP FROM GROUPMASTER ORDER BY GROUPID")
                    For X = 0 To dtGroup.Rows.Count - 1
                        clbxGroup.Items.Add(dtGroup.Rows(X).Item(0), dtGroup.Rows(X).Item(1))
                    Next
                End If
            End If
            DefaultCursorSB()
        Catch ex As Exception
            DefaultCursorSB()
            WriteLogServer(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    Private Function EscapeLdapValue(ByVal strValue As String) As String
        If strValue Is Nothing Then Return strValue
        ' Backslash is replaced first so the backslashes added for the other characters are not
        ' escaped again, e.g. "a(b" becomes "a\28b" and not "a\5c28b".
        Return strValue.Replace("\", "\5c").Replace("(", "\28").Replace(")", "\29").Replace(ChrW(0), "\00")
    End Function

    Private Sub mruSrchFldr_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles mruSrchFldr.ButtonClick
        Try
            ' The button Tag decides the action: "SEARCH" runs a filtered query, and any other
            ' button clears the text and reloads all accounts.
            If e.Button.Tag.ToString.ToUpper(Cl_En) = "SEARCH" Then
                ' Matches the typed text anywhere in the account name or the common name, e.g.
                ' "ann" matches both "joann" and a cn of "Anna Lee".
                Dim strQuery As String = "(&(objectClass=user)(objectCategory=Person)(|(SAMAccountName=*" & EscapeLdapValue(mruSrchFldr.Text) & "*)(cn=*" & EscapeLdapValue(mruSrchFldr.Text) & "*)))"
                GetADUser(strQuery)
                ' Button 1 is shown only while a filter is active, so it can be used to return to
                ' the full list.
                mruSrchFldr.Properties.Buttons.Item(1).Visible = True
            Else
                mruSrchFldr.Properties.Buttons.Item(1).Visible = False
                mruSrchFldr.Text = ""
                GetADUser()
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub mruSrchFldr_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles mruSrchFldr.KeyUp
        Try
            If e.KeyCode = Keys.Enter Then
                ' Enter with only blanks acts like the clear button and reloads the unfiltered
                ' list.
                If mruSrchFldr.Text.Trim <> "" Then
                    Dim strQuery As String = "(&(objectClass=user)(objectCategory=Person)(|(SAMAccountName=*" & EscapeLdapValue(mruSrchFldr.Text) & "*)(cn=*" & EscapeLdapValue(mruSrchFldr.Text) & "*)))"
                    GetADUser(strQuery)
                    mruSrchFldr.Properties.Buttons.Item(1).Visible = True
                Else
                    mruSrchFldr.Properties.Buttons.Item(1).Visible = False
                    mruSrchFldr.Text = ""
                    GetADUser()
                End If

            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
        Me.Close()
    End Sub

    Private Sub gvUsers_CustomRowCellEdit(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvUsers.CustomRowCellEdit
        Try
            If e.Column.FieldName = "CHECK" Then
                ' A fresh editor per cell lets each row get its own read-only state and style.
                rpiChkReq = New RepositoryItemCheckEdit
                ' A null CHECK value is drawn as unchecked instead of indeterminate.
                rpiChkReq.NullStyle = StyleIndeterminate.Unchecked
                rpiChkReq.ValueChecked = "1"
                rpiChkReq.ValueUnchecked = "0"
                ' "2" is the grey state given to already registered accounts in GetADUser.
                rpiChkReq.ValueGrayed = "2"
                ' Rows for existing users get a different check style and cannot be toggled.
                If gvUsers.GetRowCellValue(e.RowHandle, "CHANGE") = "1" Then
                    rpiChkReq.CheckStyle = CheckStyles.Style2
                    rpiChkReq.ReadOnly = True
                Else
                    rpiChkReq.ReadOnly = False
                End If
                e.RepositoryItem = rpiChkReq
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub gvUsers_CustomRowCellEditForEditing(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvUsers.CustomRowCellEditForEditing
        If e.Column.FieldName = "CHECK" Then
            ' Starting to edit the tick of an already registered user empties and disables the
            ' side panel, so no groups or rights can be entered for it.
            If gvUsers.GetRowCellValue(e.RowHandle, "CHANGE") = "1" Then
                txtDesc.Text = ""
                clbxGroup.UnCheckAll()
                clbxAppRight.UnCheckAll()
                clbxGroup.Enabled = False
                clbxAppRight.Enabled = False
                txtDesc.Enabled = False
            Else
                clbxGroup.Enabled = True
                clbxAppRight.Enabled = True
                txtDesc.Enabled = True
            End If
        End If
    End Sub


    Private Sub gvUsers_SelectionChanged(ByVal sender As Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles gvUsers.SelectionChanged
        Try
            ' Turned off while the panel is refilled from the row, so the check calls below do not
            ' fire clbxAppRight_ItemCheck back into APPRIGHT; it is turned on again at the end.
            blnAppRight = False
            If gvUsers.GetFocusedRowCellValue("GID") IsNot Nothing Then
                If gvUsers.GetFocusedRowCellValue("CHECK") = "1" Then
                    ' Only newly ticked accounts (CHECK "1", CHANGE "0") get an editable panel
                    ' filled from their row; every other case clears and disables it.
                    If gvUsers.GetFocusedRowCellValue("CHANGE") = "0" Then
                        clbxGroup.Enabled = True
                        clbxAppRight.Enabled = True
                        txtDesc.Enabled = True
                        txtDesc.Text = ""
                        clbxGroup.UnCheckAll()
                        clbxAppRight.UnCheckAll()
                        Dim strGId() As String
                        ' GID is comma-terminated, e.g. "GR0002,GR0003," splits into three items
                        ' with an empty last one, which is why the loop stops at Count - 2.
                        strGId = gvUsers.GetFocusedRowCellValue("GID").ToString.Split(",")
                        For X = 0 To strGId.Count - 2
                            For Y = 0 To clbxGroup.ItemCount - 1
                                If strGId(X) = clbxGroup.GetItemValue(Y) Then
                                    clbxGroup.SetItemChecked(Y, True)
                                    Exit For
                                End If
                            Next
                        Next
                        ' Each character position maps to the rights item of the same index: for
                        ' "YNY..." items 0 and 2 are checked and item 1 is cleared.
                        If gvUsers.GetFocusedRowCellValue("APPRIGHT").ToString.Length > 0 Then
                            For Y = 0 To clbxAppRight.Items.Count - 1
                                If gvUsers.GetFocusedRowCellValue("APPRIGHT").ToString.Substring(Y, 1) = "Y" Then
                                    clbxAppRight.SetItemChecked(Y, True)
                                Else
                                    clbxAppRight.SetItemChecked(Y, False)
                                End If
                            Next
                        End If
                        ' DESC is DBNull until txtDesc_LostFocus has written it for this row, so
                        ' the box is left empty in that case.
                        If gvUsers.GetFocusedRowCellValue("DESC") IsNot DBNull.Value Then txtDesc.Text = gvUsers.GetFocusedRowCellValue("DESC")
                    Else
                        txtDesc.Text = ""
                        clbxGroup.UnCheckAll()
                        clbxAppRight.UnCheckAll()
                        clbxGroup.Enabled = False
                        clbxAppRight.Enabled = False
                        txtDesc.Enabled = False
                    End If
                Else
                    txtDesc.Text = ""
                    clbxGroup.UnCheckAll()
                    clbxAppRight.UnCheckAll()
                    clbxGroup.Enabled = False
                    clbxAppRight.Enabled = False
                    txtDesc.Enabled = False
                End If
            End If
            blnAppRight = True
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub clbxGroup_ItemCheck(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles clbxGroup.ItemCheck
        Dim clGroupId As String
        Try
            ' Only while the group list has focus, so changes made by SelectionChanged are not
            ' written back.
            If blnGroup Then
                ck = clbxGroup.CheckedItems
                For iloop = 0 To ck.Count - 1
                    ' Builds the comma-terminated list, e.g. two checked groups give
                    ' "GR0002,GR0003,", the format SelectionChanged splits.
                    clGroupId = clGroupId & ck(iloop).ToString & ","
                Next
                gvUsers.SetFocusedRowCellValue("GID", clGroupId)
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub clbxAppRight_ItemCheck(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles clbxAppRight.ItemCheck

        Dim strAppRight As String
        Try
            ' One character per rights item in list order: any state other than Unchecked gives
            ' "Y", e.g. items 0 and 2 of nine checked give "YNYNNNNNN".
            strAppRight = ""
            If blnAppRight Then
                For i = 0 To clbxAppRight.Items.Count - 1
                    strAppRight = strAppRight & IIf(clbxAppRight.Items(i).CheckState <> CheckState.Unchecked, "Y", "N")
                Next
                gvUsers.SetFocusedRowCellValue("APPRIGHT", strAppRight)
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub clbxAppRight_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles clbxAppRight.GotFocus
        blnAppRight = True
    End Sub

    Private Sub clbxGroup_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles clbxGroup.GotFocus
        ' Rights are enabled too, so rights checked by clbxGroup_ItemChecking while a group is
        ' being picked are also saved to the row's APPRIGHT.
        blnGroup = True
        blnAppRight = True
    End Sub

    Private Sub clbxGroup_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles clbxGroup.LostFocus
        ' Both flags are turned off on leaving the group list, so later programmatic changes do
        ' not reach the grid.
        blnGroup = False
        blnAppRight = False
    End Sub
    Private Sub clbxAppRight_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles clbxAppRight.LostFocus
        blnAppRight = False
    End Sub
    Private Sub txtDesc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesc.LostFocus
        ' The description is saved only when the box loses focus, into whatever row is focused at
        ' that moment.
        gvUsers.SetFocusedRowCellValue("DESC", txtDesc.Text)
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        Dim arrValueType As New ArrayList
        Dim arrValuePrj As New ArrayList
        Dim arrParamPrjType As New ArrayList
        Dim arrParamPrjLen As New ArrayList
        Dim intUID As Integer
        Dim strRightGroup As String = ""
        Try
            ' Walks the shared ULIST table and handles only rows ticked in this session (CHECK
            ' "1", CHANGE "0"); registered or unticked rows are skipped.
            For intUID = 0 To dsUser.Tables("ULIST").Rows.Count - 1
                If dsUser.Tables("ULIST").Rows(intUID)("CHECK") = "1" AndAlso dsUser.Tables("ULIST").Rows(intUID)("CHANGE") = "0" Then
                    ' Case-insensitive match on the trimmed name with quotes doubled; any result
                    ' other than "-1" counts as an existing active user, and the row is skipped
                    ' after a notice.
                    If Not objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE UPPER(USERNAME)='" & Replace(Trim(dsUser.Tables("ULIST").Rows(intUID)("USERNAME")).ToUpper, "'", "''") & "' AND DELFLAG='1'", False) = "-1" Then
                        XtraMessageBox.Show(Me, Message("GU6"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf Not objDB.cmdExecuteScalar("SELECT USERNAME FROM EXTERNALUSER WHERE UPPER(USERNAME)='" & Replace(Trim(dsUser.Tables("ULIST").Rows(intUID)("USERNAME")).ToUpper, "'", "''") & "' AND DELFLAG='1'", False) = "-1" Then
                        XtraMessageBox.Show(Me, Message("GU6"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else


                        ' Checked before each insert: when the limit is reached the whole loop
                        ' stops, users already added stay added, and the form is not closed with
                        ' OK.
                        If noUserCreated() >= strNoOfUsers Then
                            XtraMessageBox.Show(Me, Message("GU18"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                        ' The parameter name, value, value-type, SQL-type and length lists must
                        ' stay aligned index by index, one entry per parameter in this order, as
                        ' the procedure call pairs them by position.
                        arrParam = New ArrayList
                        arrValue = New ArrayList
                        arrValuePrj = New ArrayList
                        'Adding the respective parameters and values in array
                        arrParam.Add("INTID") '1
                        arrValue.Add(1)
                        arrValueType.Add(1)
                        arrParamPrjType.Add(SqlDbType.Char)
                        arrParamPrjLen.Add(1)

                        arrParam.Add("AUTHTYPE") '2
                        arrValue.Add(1)
                        arrValueType.Add(1)
                        arrParamPrjType.Add(SqlDbType.Bit)
                        arrParamPrjLen.Add(1)

                        arrParam.Add("UNAME") '3
                        arrValue.Add(dsUser.Tables("ULIST").Rows(intUID)("USERNAME"))
                        arrValueType.Add(1)
                        arrParamPrjType.Add(SqlDbType.NVarChar)
                        arrParamPrjLen.Add(50)

                        arrParam.Add("UPASS") '4
                        ' Directory users are added with an empty password.
                        arrValue.Add("")
                        arrValueType.Add(1)
                        arrParamPrjType.Add(SqlDbType.NVarChar)
                        arrParamPrjLen.Add(100)

                        arrParam.Add("UFULLNAME") '5
                        arrValue.Add(dsUser.Tables("ULIST").Rows(intUID)("FULLNAME"))
                        arrValueType.Add(1)
                        arrParamPrjType.Add(SqlDbType.NVarChar)
                        arrParamPrjLen.Add(200)

                        arrParam.Add("UEMAIL") '6
                        arrValue.Add(dsUser.Tables("ULIST").Rows(intUID)("EMAIL"))
                        arrValueType.Add(1)
                        arrParamPrjType.Add(SqlDbType.NVarChar)
                        arrParamPrjLen.Add(50)

                        arrParam.Add("UDESC") '7
                        arrValue.Add(dsUser.Tables("ULIST").Rows(intUID)("DESC"))
                        arrValueType.Add(1)
                        arrParamPrjType.Add(SqlDbType.NVarChar)
                        arrParamPrjLen.Add(500)

                        arrParam.Add("GID") '8
                        arrValue.Add(dsUser.Tables("ULIST").Rows(intUID)("GID"))
                        arrValueType.Add(1)
                        arrParamPrjType.Add(SqlDbType.VarChar)
                        ' GID and APPRIGHT are sized to their actual string length, e.g. "GR0002,"
                        ' gives 7.
                        arrParamPrjLen.Add(dsUser.Tables("ULIST").Rows(intUID)("GID").ToString.Length)

                        arrParam.Add("APPRIGHT") '9
                        arrValue.Add(dsUser.Tables("ULIST").Rows(intUID)("APPRIGHT"))
                        arrValueType.Add(1)
                        arrParamPrjType.Add(SqlDbType.VarChar)
                        arrParamPrjLen.Add(dsUser.Tables("ULIST").Rows(intUID)("APPRIGHT").ToString.Length)

                        arrParam.Add("OVERRIDEUSER") '10
                        arrValue.Add(DBNull.Value)
                        arrValueType.Add(1)
                        arrParamPrjType.Add(SqlDbType.Char)
                        arrParamPrjLen.Add(6)

                        arrParam.Add("ACTIVE") '11
                        arrValue.Add(1)
                        arrValueType.Add(1)
                        arrParamPrjType.Add(SqlDbType.Bit)
                        arrParamPrjLen.Add(1)

                        ' UID is the only parameter given value type 3; all others use 1.
                        arrParam.Add("UID") '12
                        arrValue.Add("0")
                        arrValueType.Add(3)
                        arrParamPrjType.Add(SqlDbType.Char)
                        arrParamPrjLen.Add(6)

                        arrParam.Add("READONLYUSER") '13
                        ' Read-only and web access come from the form-level check boxes, so every
                        ' user added in one click gets the same two values.
                        arrValue.Add(chkReadOnly.CheckState)
                        arrValueType.Add(1)
                        arrParamPrjType.Add(SqlDbType.Bit)
                        arrParamPrjLen.Add(1)

                        arrParam.Add("ALLOWWEBACCESS") '14
                        arrValue.Add(chkAllowWeb.CheckState)
                        arrValueType.Add(1)
                        arrParamPrjType.Add(SqlDbType.Bit)
                        arrParamPrjLen.Add(1)

                        objDB.storeProcedureNonQuery("UPDATEUSER", arrParam, arrValue, arrValueType, arrValuePrj, arrParamPrjType, arrParamPrjLen)
                        StrTotUser = StrTotUser + 1
                        ' The lists are emptied after each call so the next user's parameters
                        ' start at index 0.
                        arrParamPrjLen.Clear()
                        arrParamPrjType.Clear()
                        arrValueType.Clear()
                        arrParam.Clear()
                        arrValue.Clear()
                    End If
                End If
            Next
            ' Reached only when the loop finishes without hitting the user limit.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString)
        Finally
            arrParam = Nothing
            arrValue = Nothing
            arrParamPrjType = Nothing
            arrValuePrj = Nothing
            arrValueType = Nothing
            arrParamPrjLen = Nothing

        End Try
    End Sub

    Private Sub clbxGroup_ItemChecking(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckingEventArgs) Handles clbxGroup.ItemChecking
        Try
            If e.NewValue = CheckState.Checked Then
                Dim strRightGrp() As DataRow
                ' Looks up the group row by its id to get its rights string; a group is expected
                ' to be present in dtGroup.
                strRightGrp = dtGroup.Select("GROUPID='" & DirectCast(sender, DevExpress.XtraEditors.CheckedListBoxControl).GetItemValue(e.Index) & "'")
                ' Converts the rights string to characters so each position can be tested against
                ' the rights item of the same index.
                Dim strRight() As Char = CType(strRightGrp(0)("GROUPAPPRIGHT"), Char())
                ' Checking GR0001 locks the rights list and forces web access on.
                If DirectCast(sender, DevExpress.XtraEditors.CheckedListBoxControl).GetItemValue(e.Index) = "GR0001" Then
                    clbxAppRight.Enabled = False
                    chkAllowWeb.Checked = True
                    chkAllowWeb.Enabled = False
                Else
                    ' For another group, the same lock applies if GR0001 is already checked.
                    For X As Int16 = 0 To DirectCast(sender, DevExpress.XtraEditors.CheckedListBoxControl).ItemCount - 1
                        If DirectCast(sender, DevExpress.XtraEditors.CheckedListBoxControl).GetItemValue(X) = "GR0001" And DirectCast(sender, DevExpress.XtraEditors.CheckedListBoxControl).GetItemChecked(X) Then
                            clbxAppRight.Enabled = False
                            chkAllowWeb.Checked = True
                            chkAllowWeb.Enabled = False
                            Exit For
                        End If
                    Next
                End If
                ' Each "Y" in the group's rights checks that rights item; rights are only added
                ' here, never cleared, so rights of several groups build up.
                For sr = 0 To UBound(strRight)
                    If strRight(sr) = "Y" Then
                        ' Position 8 is skipped when share links are hidden, so that right is not
                        ' set.
                        If sr = 8 Then
                            If Not DVCommon.ModMain.ShowShareLink Then Continue For
                        End If
                        clbxAppRight.Items(sr).CheckState = CheckState.Checked
                    End If
                Next
            Else

                ' Unchecking GR0001 unlocks the rights list and web access check box.
                If DirectCast(sender, DevExpress.XtraEditors.CheckedListBoxControl).GetItemValue(e.Index) = "GR0001" Then
                    clbxAppRight.Enabled = True
                    chkAllowWeb.Enabled = True
                Else

                    ' Unchecking any other group keeps the lock while GR0001 stays checked.
                    For X As Int16 = 0 To DirectCast(sender, DevExpress.XtraEditors.CheckedListBoxControl).ItemCount - 1
                        If DirectCast(sender, DevExpress.XtraEditors.CheckedListBoxControl).GetItemValue(X) = "GR0001" And DirectCast(sender, DevExpress.XtraEditors.CheckedListBoxControl).GetItemChecked(X) Then
                            clbxAppRight.Enabled = False
                            chkAllowWeb.Checked = True
                            chkAllowWeb.Enabled = False
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub chkReadOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkReadOnly.CheckedChanged
        Try
            If chkReadOnly.Checked Then
                ' The Boolean is turned into its text inside the filter, so only groups whose
                ' read-only flag matches the checked state stay visible.
                dtGroup.DefaultView.RowFilter = "READONLYGROUP='" & chkReadOnly.Checked & "'"
                ' Read-only users get no individual rights, so the rights group is disabled and
                ' every right is unchecked.
                grpRights.Enabled = False
                For i = 0 To clbxAppRight.ItemCount - 1
                    clbxAppRight.Items(i).CheckState = CheckState.Unchecked
                Next
            Else
                ' Filters the groups by name instead of by the read-only flag.
                dtGroup.DefaultView.RowFilter = "GROUPNAME<>'???'"
                grpRights.Enabled = True
            End If
            chkAllowWeb.Enabled = True
            ' Rebinding replaces the group list items added in GetADUser with the filtered view,
            ' which needs dtGroup to be loaded first.
            clbxGroup.DataSource = dtGroup.DefaultView
            ' Columns 1 and 0 are GROUPNAME and GROUPID from the query in GetADUser, so names are
            ' shown and ids are used as item values.
            clbxGroup.DisplayMember = dtGroup.Columns(1).Caption
            clbxGroup.ValueMember = dtGroup.Columns(0).Caption
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
