' Shows the signed-in user's own account (the module-level strUserId) and writes the edits back.
' On load, the form hides or locks most controls, adds the optional share-link right, fills itself
' from the GETUSERDATA stored procedure and enables the two-factor button from a server setting.
' Saving checks the email, the override user and the full name. It then packs every value into
' parallel ArrayLists, calls the UPDATEUSER procedure and copies the results into the Friend
' fields before closing. The app-rights list is written and read as a positional Y/N string, so
' its item order must stay in step between loading and saving.
Imports System.Data.SqlClient
Imports MelraNexApp
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DVCommon

Public Class frmUser
    Dim mySearcher As System.DirectoryServices.DirectorySearcher
    Dim struid As String
    ''' <summary>
    ''' These four fields are filled only by cmdSave_Click just before the form closes, so callers
    ''' can read them afterwards; they stay Nothing if the form closes any other way.
    ''' </summary>
    Friend urId As String
    Friend urUser As String
    Friend urName As String
    Friend urDesc As String
    Dim k As Short

    ''' <summary>
    ''' Both flags are read from the GETUSERDATA row and sent back unchanged on save; nothing else
    ''' in this class sets them.
    ''' </summary>
    Dim isWebaccessAllowed As Boolean
    Dim isreadonly As Boolean

    Private Sub frmUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - " & Me.Text
            cmbUser.Visible = False
            txtUser.Visible = False
            cmbUser.Visible = False
            CmbAuth.Visible = False
            lblConPwd.Visible = False
            cmdChangePwd.Visible = True
            txtConPwd.Visible = False
            txtPwd.Enabled = False
            chkActive.Visible = True
            lblAuthText.Visible = True
            lblUserText.Visible = True
            btnReset.Visible = True
            grpGroup.Enabled = False
            grpRights.Enabled = False
            grpOwner.Enabled = False
            chkActive.Visible = False
            btnReset.Visible = False

            ' The rights string holds one character per list item. When this item is not added,
            ' cmdSave_Click appends an "N" in its place, so the string has the same length either
            ' way.
            If ShowShareLink = True Then
                clbxAppRight.Items.Add(9, My.Resources.ChkCreate_PublicLink)
            End If
            ' This must run after the share-link item is added, because DispalyUserData checks
            ' rights by their list position.
            DispalyUserData()
            ' The comparison is case-sensitive, so any stored value other than exactly "TRUE"
            ' disables the two-factor button.
            If objDB.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='2FA_ENABLE'", False).ToString = "TRUE" Then
                lblTwoFA.Text = "Enabled"
                btnManageTwoFA.Enabled = True
            Else
                lblTwoFA.Text = "Disabled"
                btnManageTwoFA.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        Dim i As Short
        Dim strRights As String = ""
        Dim strPassword As String
        Dim strUserName As String = ""
        Dim struserid As String = String.Empty
        Dim ar_params, ar_paramValues As ArrayList
        Dim InParmSize As New ArrayList
        Dim ar_outvals As New ArrayList
        Dim pdtyp As New ArrayList
        Dim pdsize As New ArrayList
        Try

            strUserName = lblUserText.Text

            strPassword = ""
            If Not System.Text.RegularExpressions.Regex.Match(txtEmail.Text, "^([\w-]+\.)*?[\w-]+@[\w-]+\.([\w-]+\.)*?[\w]+$").Success Then
                XtraMessageBox.Show(Me, Message("A294"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtEmail.Focus()
                Exit Sub

            End If


            If chkOverride.Checked = True Then
                If LkpOveruser.Text = "" Then
                    XtraMessageBox.Show(Me, Message("GU23"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    CmbAuth.Focus()
                    Exit Sub
                End If

            End If


            If Trim(txtFullName.Text) = "" Then
                XtraMessageBox.Show(Me, Message("GU24"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtFullName.Focus()
                Exit Sub
            End If
            ' Each checked group entry is followed by a comma, so two checked groups give a list
            ' that ends in a comma.
            For i = 0 To clbxGroup.CheckedItems.Count - 1
                struserid = struserid & clbxGroup.CheckedItems(i) & ","
            Next
            ' Any state other than Unchecked counts as "Y". For example, items that are checked,
            ' unchecked and checked give "YNY".
            For i = 0 To clbxAppRight.Items.Count - 1
                strRights = strRights & IIf(Me.clbxAppRight.Items(i).CheckState <> CheckState.Unchecked, "Y", "N")
            Next
            If ShowShareLink = False Then
                strRights = strRights & "N"
            End If


            ' The name, value, InParmSize, pdtyp and pdsize lists are matched by index, so each
            ' parameter must add exactly one entry to all five lists, in the same order.
            ar_params = New ArrayList
            ar_paramValues = New ArrayList
            ar_outvals = New ArrayList

            ar_params.Add("INTID")
            ar_paramValues.Add(2)
            InParmSize.Add(1)
            pdtyp.Add(SqlDbType.Int)
            pdsize.Add(1)

            ar_params.Add("AUTHTYPE")
            ' The combo box index (0 or 1) is sent as the bit. DispalyUserData sets index 1 when
            ' AUTHENTICATION is true.
            ar_paramValues.Add(CmbAuth.SelectedIndex)
            InParmSize.Add(1)
            pdtyp.Add(SqlDbType.Bit)
            pdsize.Add(1)
            ar_params.Add("UNAME")
            ar_paramValues.Add(strUserName)
            InParmSize.Add(1)
            pdtyp.Add(SqlDbType.NVarChar)
            pdsize.Add(strUserName.Length)

            ar_params.Add("UPASS")
            ' The password is always sent empty from this form; password changes go through the
            ' frmChangePassword dialog instead.
            ar_paramValues.Add(strPassword)
            InParmSize.Add(1)
            pdtyp.Add(SqlDbType.NVarChar)
            pdsize.Add(strPassword.Length())

            ar_params.Add("UFULLNAME")
            ar_paramValues.Add(txtFullName.Text.Trim)
            InParmSize.Add(1)
            pdtyp.Add(SqlDbType.NVarChar)
            pdsize.Add(txtFullName.Text.Trim.Length())


            ar_params.Add("UEMAIL")
            ar_paramValues.Add(txtEmail.Text.Trim)
            InParmSize.Add(1)
            pdtyp.Add(SqlDbType.NVarChar)
            pdsize.Add(txtEmail.Text.Trim.Length())

            ar_params.Add("UDESC")
            ar_paramValues.Add(txtDesc.Text.Trim)
            InParmSize.Add(1)
            pdtyp.Add(SqlDbType.NVarChar)
            pdsize.Add(txtDesc.Text.Trim.Length())

            ar_params.Add("GID")
            ar_paramValues.Add(struserid)
            InParmSize.Add(1)
            pdtyp.Add(SqlDbType.VarChar)
            pdsize.Add(struserid.Length())

            ar_params.Add("APPRIGHT")
            ar_paramValues.Add(strRights)
            InParmSize.Add(1)
            pdtyp.Add(SqlDbType.VarChar)
            pdsize.Add(strRights.Length())

            ar_params.Add("OVERRIDEUSER")
            ' An empty selection, including one cleared by chkOverride_CheckedChanged, is sent as
            ' DBNull.
            If LkpOveruser.EditValue = "" Then
                ar_paramValues.Add(DBNull.Value)
            Else
                ar_paramValues.Add(LkpOveruser.EditValue)
            End If

            InParmSize.Add(1)
            pdtyp.Add(SqlDbType.Char)
            pdsize.Add(6)

            ar_params.Add("ACTIVE")
            ' The CheckState value (Unchecked 0, Checked 1) goes straight into the bit parameter.
            ar_paramValues.Add(chkActive.CheckState)
            InParmSize.Add(1)
            pdtyp.Add(SqlDbType.Bit)
            pdsize.Add(1)

            ar_params.Add("UID")
            ' The signed-in user's ID: the local struserid (the group list) would shadow it.
            ar_paramValues.Add(MainModule.strUserId)
            InParmSize.Add(3)
            pdtyp.Add(SqlDbType.Char)
            pdsize.Add(6)

            ar_params.Add("READONLYUSER")
            ar_paramValues.Add(isreadonly)
            InParmSize.Add(1)
            pdtyp.Add(SqlDbType.Bit)
            pdsize.Add(1)

            ar_params.Add("ALLOWWEBACCESS")
            ar_paramValues.Add(isWebaccessAllowed)
            InParmSize.Add(1)
            pdtyp.Add(SqlDbType.Bit)
            pdsize.Add(1)

            ar_params.Add("USERTYPE")
            ar_paramValues.Add(isConcurrent)
            InParmSize.Add(1)
            pdtyp.Add(SqlDbType.TinyInt)
            pdsize.Add(1)
            objDB.storeProcedureNonQuery("UPDATEUSER", ar_params, ar_paramValues, InParmSize, ar_outvals, pdtyp, pdsize)
            RefreshEmailAlertFlags()
            ' This reads the first output value the procedure returned. If the list is empty, the
            ' exception is logged and the form stays open, although the update and
            ' RefreshEmailAlertFlags have already run.
            Me.urId = ar_outvals.Item(0)
            Me.urUser = strUserName
            Me.urName = txtFullName.Text
            Me.urDesc = Trim(txtDesc.Text)
            Me.Close()

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ar_params = Nothing
            ar_paramValues = Nothing
            pdtyp = Nothing
            ar_outvals = Nothing
            InParmSize = Nothing
            pdsize = Nothing
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The procedure's result sets are used by position. Table 0 is the full group list (column 0
    ''' is the id, column 1 the name), table 1 holds one row for the user, and table 2 holds the
    ''' user's group memberships.
    ''' </summary>
    Private Sub DispalyUserData()
        Dim k As Integer
        Dim ds As New DataSet
        Try
            arrParam = New ArrayList
            arrValue = New ArrayList
            arrParam.Add("UID")
            arrValue.Add(strUserId)
            ds = objDB.storeProcedureDataset("GETUSERDATA", arrParam, arrValue, Nothing, Nothing, Nothing, Nothing)

            Me.clbxGroup.DataSource = ds.Tables(0)

            ' The member names come from the column captions, which in ADO.NET default to the
            ' column names when no caption is set.
            clbxGroup.DisplayMember = ds.Tables(0).Columns(1).Caption
            clbxGroup.ValueMember = ds.Tables(0).Columns(0).Caption
            ' Windows-style authentication (true) selects index 1 and disables password change;
            ' false selects index 0 and enables it.
            Me.CmbAuth.SelectedIndex = IIf(ds.Tables(1).Rows(0)("AUTHENTICATION"), 1, 0)
            Me.cmdChangePwd.Enabled = IIf(ds.Tables(1).Rows(0)("AUTHENTICATION"), False, True)
            ' The combo box is hidden on load, so this label is the only place the authentication
            ' type is shown.
            Me.lblAuthText.Text = CmbAuth.SelectedItem.ToString
            Me.chkActive.CheckState = IIf(ds.Tables(1).Rows(0)("ACTIVE") = True, 1, 0)
            isWebaccessAllowed = ds.Tables(1).Rows(0)("ALLOWWEBACCESS")
            isreadonly = ds.Tables(1).Rows(0)("READONLYUSER")
            ' In VB, concatenating with "" turns a DBNull column into an empty string instead of
            ' throwing.
            Me.lblUserText.Text = ds.Tables(1).Rows(0)("USERNAME") & ""
            Me.txtFullName.Text = ds.Tables(1).Rows(0)("FULLNAME") & ""
            Me.txtDesc.Text = ds.Tables(1).Rows(0)("USERDESC") & ""
            ' This is only a fixed mask; the real password is never loaded.
            Me.txtPwd.Text = "******"
            Me.txtEmail.Text = ds.Tables(1).Rows(0)("EMAIL") & ""
            If Not ds.Tables(1).Rows(0)("OVERRIDEUSER") Is DBNull.Value Then
                ' Checking the box raises chkOverride_CheckedChanged, which binds the lookup's
                ' data source. That is why EditValue is assigned afterwards, when it can resolve
                ' to a display name.
                Me.chkOverride.CheckState = CheckState.Checked
                Me.LkpOveruser.EditValue = ds.Tables(1).Rows(0)("OVERRIDEUSER")
            End If
            ' For this one ID, every group and right is shown checked, whatever is stored.
            If strUserId = "UR0001" Then
                Me.clbxGroup.CheckAll()
                Me.clbxAppRight.CheckAll()
            Else
                ' For each membership row, the first list item whose value equals GROUPID is
                ' checked. Group ids with no matching item are ignored.
                For k = 0 To ds.Tables(2).Rows.Count - 1
                    For i As Integer = 0 To clbxGroup.ItemCount - 1
                        If ds.Tables(2).Rows(k)("GROUPID") = clbxGroup.GetItemValue(i) Then
                            clbxGroup.SetItemChecked(i, True)
                            Exit For
                        End If
                    Next
                Next
                clbxAppRight.UnCheckAll()
                For j As Integer = 0 To clbxAppRight.Items.Count - 1
                    ' The character at position j decides item j. For example, "YNY" with three
                    ' items checks items 0 and 2. A string shorter than the item count makes
                    ' Substring throw, which is logged, and the remaining rights stay unchecked.
                    If ds.Tables(1).Rows(0)("APPRIGHT").ToString.Substring(j, 1) = "Y" Then
                        Me.clbxAppRight.SetItemChecked(j, True)

                    End If
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ds.Dispose()
            objDB.sqlcmd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Each time the box is checked, the lookup is reloaded from USERMASTER rows with DELFLAG='1'.
    ''' The USERID column is the hidden value and the name is the visible text. Unchecking clears
    ''' the columns, so the next check does not add them twice.
    ''' </summary>
    Private Sub chkOverride_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOverride.CheckedChanged
        Try
            If Me.chkOverride.Checked = True Then
                LkpOveruser.Enabled = True
                Me.LkpOveruser.Enabled = True
                Dim lu As New DataSet
                objDB.cmdDataset("SELECT USERID ,USERNAME AS USERS FROM USERMASTER WHERE DELFLAG='1'", lu, "USER")
                Me.LkpOveruser.Properties.DataSource = lu.Tables("USER")
                Me.LkpOveruser.Properties.Columns.Add(New LookUpColumnInfo(lu.Tables("USER").Columns(0).ToString))
                Me.LkpOveruser.Properties.Columns.Add(New LookUpColumnInfo(lu.Tables("USER").Columns(1).ToString))

                Me.LkpOveruser.Properties.DisplayMember = lu.Tables("USER").Columns(1).ToString
                Me.LkpOveruser.Properties.ValueMember = lu.Tables("USER").Columns(0).ToString
                Me.LkpOveruser.Properties.TextEditStyle = TextEditStyles.HideTextEditor
                ' This hides the USERID column so that only user names appear in the drop-down.
                Me.LkpOveruser.Properties.Columns(0).Visible = False
                lu.Dispose()
                Me.lblOverUser.Enabled = True
            Else
                ' This empty value is what cmdSave_Click turns into DBNull.
                Me.LkpOveruser.EditValue = ""
                Me.LkpOveruser.Properties.Columns.Clear()
                Me.LkpOveruser.Enabled = False
                Me.lblOverUser.Enabled = False
                Me.lblOverUser.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The keystroke is dropped whenever ISPHONENUMBER returns True.
    ''' </summary>
    Private Sub txtPhone_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = ISPHONENUMBER(e.KeyChar)
    End Sub

    Private Sub txtMobile_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = ISPHONENUMBER(e.KeyChar)
    End Sub

    Private Sub txtFax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = ISPHONENUMBER(e.KeyChar)
    End Sub

    Private Sub cmdChangePwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangePwd.Click
        Try
            ' This opens the change-password dialog modally for the current user and disposes it
            ' once it closes.
            Dim ch As New frmChangePassword(strUserId)
            ch.ShowDialog()
            ch.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnaddsign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim sign As New frmAddSignature
            sign.ShowDialog()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' This button is reachable only when frmUser_Load found two-factor authentication enabled on
    ''' the server.
    ''' </summary>
    Private Sub BtnManageTwoFA_Click(sender As Object, e As EventArgs) Handles btnManageTwoFA.Click
        Try
            Dim sign As New frmTwoFAConfig
            sign.ShowDialog()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
