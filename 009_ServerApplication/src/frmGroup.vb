' Edits one user group: its name, description, a ladder of base rights, further rights,
' application rights, read-only status and member users. The constructor's mode picks create (1),
' edit (2) or view-only (3). Load fills dsGroup through GETGROUPDATA: table 0 feeds the user list,
' table 1 holds the group row and table 2 its members. Check handlers keep the rights ladder
' consistent and, outside loading, raise the flag that makes Save offer to apply the rights to
' every member. Save encodes each list as Y/N characters and sends everything to UPDATEGROUP,
' returning the group id in grId.
Imports DevExpress.XtraEditors
Imports DVCommon

Public Class frmGroup
    ''' <summary>
    ''' intsavemode is 1 for a new group, 2 for edit and 3 for view-only, where Load disables the
    ''' input groups and Save; strgid is the group's id and stays empty for a new group.
    ''' </summary>
    Private intsavemode As Integer, strgid As String
    ''' <summary>
    ''' Filled only after UPDATEGROUP succeeds, just before the form closes with DialogResult OK, so
    ''' a caller can read the saved id, name and description.
    ''' </summary>
    Friend grId, grName As String
    Friend grDesc As String


    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' The Short mode widens into the Integer field; for mode 1 the group id can be left out.
    ''' </summary>
    Sub New(ByVal intSaveMode As Short, Optional ByVal strgid As String = "")
        Me.intsavemode = intSaveMode
        Me.strgid = strgid
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' dsGroup is replaced by the GETGROUPDATA result and stays the source for the user list, the
    ''' rights strings and the member list used by the link.
    ''' </summary>
    Private dsGroup, dsGroupRight As DataSet
    ''' <summary>
    ''' Set by the rights check handlers on any change made outside loading; Save asks the
    ''' apply-to-all question only when it is set.
    ''' </summary>
    Private blnApplyToAllMessage As Boolean = False
    ''' <summary>
    ''' True only while Load runs, so checks that DisplayGroupData sets from stored data don't count
    ''' as user changes.
    ''' </summary>
    Private blnCallFromLoad As Boolean = False
    Private blnfirst As Boolean
    Private Sub frmGroup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dsGroup = New DataSet
        dsGroupRight = New DataSet
        Try

            LoadApplicationIcon(Me)

            blnCallFromLoad = True

            ' The share-link option is appended last, so when shown it takes the last position in
            ' the application-rights string.
            If ShowShareLink Then clbxAppRight.Items.Add(9, My.Resources.ChkCreate_PublicLink)
            ' Modes 1 and 2 differ only in title and order; mode 3 also locks every input and the
            ' Save button.
            If intsavemode = 1 Then
                Text = strDVTitleServer & " - " & Text
                DisplayGroupData()
            End If
            If intsavemode = 2 Then
                DisplayGroupData()
                Text = strDVTitleServer & " - " & My.Resources.Title_EditGroup
            End If
            If intsavemode = 3 Then
                Text = strDVTitleServer & " - " & My.Resources.Title_EditGroup
                DisplayGroupData()
                GrpGroupDetail.Enabled = False
                grpRights.Enabled = False
                grpSecurity.Enabled = False
                cmdSave.Enabled = False
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString)
        Finally
            ' Cleared in Finally so a failed load can't leave later user edits unflagged.
            blnCallFromLoad = False
        End Try
    End Sub
    ''' <summary>
    ''' Loads the group and maps its stored strings onto the check lists; any failure is logged and
    ''' leaves the controls as far as they were filled.
    ''' </summary>
    Private Sub DisplayGroupData()

        Dim strGroupRight() As Char
        Dim strAppRight() As Char
        Try
            Dim iCnt As Integer
            Dim iSelected As Integer


            arrParam = New ArrayList
            arrValue = New ArrayList


            arrParam.Add("GUID")
            ' A new group sends 0 as GUID, which still returns the user table used for binding the
            ' list.
            If intsavemode = 1 Then
                arrValue.Add(0)
            Else
                arrValue.Add(strgid)
            End If
            dsGroup = objDB.storeProcedureDataset("GETGROUPDATA", arrParam, arrValue, Nothing, Nothing, Nothing, Nothing)
            chkReadOnly.Checked = False
            ' The user list is bound here for a group that is not read-only: setting False on an
            ' unchecked box raises no CheckedChanged.
            chkReadOnly_CheckedChanged(chkReadOnly, EventArgs.Empty)
            If intsavemode <> 1 Then

                txtName.Text = dsGroup.Tables(1).Rows(0)("GROUPNAME")
                txtDesc.Text = dsGroup.Tables(1).Rows(0)("GROUPDESC") & ""

                ' GROUPRIGHT is one character per right; positions 0 to 8 map to clboxRight and
                ' position 9 onward to clbxOherRight at index minus 9, so "YYNNNNNNNY" checks base
                ' rights 0 and 1 and further right 0.
                strGroupRight = CType(dsGroup.Tables(1).Rows(0)("GROUPRIGHT"), Char())
                strAppRight = CType(dsGroup.Tables(1).Rows(0)("GROUPAPPRIGHT"), Char())
                ' The 1 or 0 from IIf converts to True or False; turning it on raises
                ' CheckedChanged, which refilters and rebinds the user list to read-only users
                ' before members are checked below.
                chkReadOnly.Checked = IIf(dsGroup.Tables(1).Rows(0)("READONLYGROUP") = True, 1, 0)
                ' Once a group is stored as read-only, the box can't be cleared in this form.
                If chkReadOnly.Checked = True Then
                    chkReadOnly.Enabled = False
                End If
                blnfirst = True
                For iCnt = 0 To UBound(strGroupRight)
                    If iCnt < 9 Then
                        If strGroupRight(iCnt) = "Y" Then clboxRight.Items(iCnt).CheckState = CheckState.Checked
                    Else
                        If strGroupRight(iCnt) = "Y" Then clbxOherRight.Items(iCnt - 9).CheckState = CheckState.Checked
                    End If
                Next
                blnfirst = False

                For iCnt = 0 To UBound(strAppRight)
                    If strAppRight(iCnt) = "Y" Then
                        ' Position 8 of the application-rights string is skipped when the
                        ' share-link option is hidden.
                        If iCnt = 8 AndAlso ShowShareLink = False Then Continue For
                        clbxAppRight.Items(iCnt).CheckState = CheckState.Checked
                    End If

                Next
                ' FindString matches the first list item starting with the member's user name, and
                ' members missing from the bound (possibly filtered) list are skipped.
                For iCnt = 0 To dsGroup.Tables(2).Rows.Count - 1
                    iSelected = clbxUser.FindString(dsGroup.Tables(2).Rows(iCnt)("USERNAME"))
                    If iSelected >= 0 Then clbxUser.SetItemChecked(iSelected, True)
                Next
            End If
            ' Rights of group GR0001 are shown but can't be changed here.
            If strgid = "GR0001" Then
                clboxRight.Enabled = False
                clbxOherRight.Enabled = False
                clbxAppRight.Enabled = False
                chkReadOnly.Enabled = False
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString)
        Finally

            ' objDB's shared command object is disposed after every load, including a failed one.
            objDB.sqlcmd.Dispose()

        End Try
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        Dim strGroupRight As String = ""
        Dim strAppRight As String = ""
        Dim strSql As String = ""
        Dim strgropID As String = ""
        Dim arrChk As New ArrayList
        Dim arrProcValue As New ArrayList
        Dim arrProcType As New ArrayList
        Dim arrSize As New ArrayList
        Dim blnApplyAllUser As Boolean
        Dim iCnt As Integer


        Try

            ' Name rules: not blank and free of the characters in the second argument of
            ' Checkstring.
            If Trim(txtName.Text) = "" Then
                XtraMessageBox.Show(Me, Message("GU4"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtName.Focus()
                Exit Sub
            Else
                If Checkstring(txtName.Text.Trim, "\/:*?<>,|""") = True Then
                    XtraMessageBox.Show(Message("GU26"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtName.Focus()
                    Exit Sub
                End If
            End If
            If intsavemode = 2 Then
                ' The scalar query yields "-1" when no row matches, so any other result means
                ' another group already uses this name, compared case-insensitively; in edit mode
                ' the group's own id is excluded.
                If Not objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE UPPER(GROUPNAME) ='" & Replace(Trim(txtName.Text.ToUpper), "'", "''") & "' AND GROUPID<>'" & strgid & "'", False) = "-1" Then
                    XtraMessageBox.Show(Me, Message("GU5"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtName.Focus()
                    Exit Sub
                End If

                strgropID = strgid
            Else
                If Not objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE UPPER(GROUPNAME) ='" & Replace(Trim(txtName.Text.ToUpper), "'", "''") & "'", False) = "-1" Then
                    XtraMessageBox.Show(Me, Message("GU5"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtName.Focus()
                    Exit Sub
                End If
                strgropID = ""
            End If

            ' In edit mode, with no rights changed, blnApplyAllUser stays False; the question
            ' defaults to No.
            If Not intsavemode = 1 Then
                If blnApplyToAllMessage = True Then
                    If XtraMessageBox.Show(Me, Message("GU34"), strDVTitleLongServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        blnApplyAllUser = True
                    Else
                        blnApplyAllUser = False
                    End If
                End If
            Else
                blnApplyAllUser = False
            End If

            ' strAppRight holds the member list, not rights: a comma-terminated list of checked
            ' users, such as "UR0001,UR0004,", with UR0001 always first for group GR0001.
            If strgropID = "GR0001" Then
                strAppRight = "UR0001,"
            End If
            For iCnt = 0 To clbxUser.CheckedItems.Count - 1
                strAppRight = strAppRight & clbxUser.CheckedItems(iCnt) & ","
            Next

            ' The rights strings are built in list order, so the positions match how
            ' DisplayGroupData reads them back; indeterminate items count as "Y".
            For iCnt = 0 To clboxRight.Items.Count - 1
                strGroupRight = strGroupRight & IIf(clboxRight.Items(iCnt).CheckState <> CheckState.Unchecked, "Y", "N")
            Next
            For iCnt = 0 To clbxOherRight.Items.Count - 1
                strGroupRight = strGroupRight & IIf(clbxOherRight.Items(iCnt).CheckState <> CheckState.Unchecked, "Y", "N")
            Next
            For iCnt = 0 To clbxAppRight.Items.Count - 1
                strSql = strSql & IIf(clbxAppRight.Items(iCnt).CheckState <> CheckState.Unchecked, "Y", "N")
            Next

            ' Without the share-link item, an "N" is appended so the string still carries that
            ' position.
            If ShowShareLink = False Then strSql = strSql & "N"

            arrParam = New ArrayList
            arrValue = New ArrayList
            arrProcValue = New ArrayList

            ' Each parameter adds one entry to each parallel list: name, value, direction code,
            ' SQL type and size, all at the same index.
            arrParam.Add("INTID")
            arrValue.Add(intsavemode)
            arrChk.Add(1)
            arrProcType.Add(SqlDbType.Int)
            arrSize.Add(1)

            arrParam.Add("GNAME")
            arrValue.Add(txtName.Text.Trim)
            arrChk.Add(1)
            arrProcType.Add(SqlDbType.NVarChar)
            arrSize.Add(txtName.Text.Trim.Length)

            arrParam.Add("GDESC")
            arrValue.Add(txtDesc.Text.Trim)
            arrChk.Add(1)
            arrProcType.Add(SqlDbType.NVarChar)
            arrSize.Add(txtDesc.Text.Trim.Length)

            arrParam.Add("UID")
            arrValue.Add(strAppRight)
            arrChk.Add(1)
            arrProcType.Add(SqlDbType.VarChar)
            arrSize.Add(strAppRight.Length)

            arrParam.Add("GRIGHT")
            arrValue.Add(strGroupRight)
            arrChk.Add(1)
            arrProcType.Add(SqlDbType.VarChar)
            arrSize.Add(strGroupRight.Length)
            arrParam.Add("APPRIGHT")
            arrValue.Add(strSql)
            arrChk.Add(1)
            arrProcType.Add(SqlDbType.VarChar)
            arrSize.Add(strSql.Length)

            arrParam.Add("APPLYALL")
            arrValue.Add(blnApplyAllUser)
            arrChk.Add(1)
            arrProcType.Add(SqlDbType.Bit)
            arrSize.Add(1)

            ' GID is the one parameter with code 3; it sends the current id (empty when creating)
            ' and its returned value is read from arrProcValue(0) after the call.
            arrParam.Add("GID")
            arrValue.Add(strgropID)
            arrChk.Add(3)
            arrProcType.Add(SqlDbType.VarChar)
            arrSize.Add(6)
            arrParam.Add("READONLYGROUP")
            arrValue.Add(chkReadOnly.Checked)
            arrChk.Add(1)
            arrProcType.Add(SqlDbType.Bit)
            arrSize.Add(1)

            objDB.storeProcedureNonQuery("UPDATEGROUP", arrParam, arrValue, arrChk, arrProcValue, arrProcType, arrSize)
            grId = arrProcValue(0)
            grName = txtName.Text.Trim
            grDesc = txtDesc.Text.Trim
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString)
        Finally
            arrParam = Nothing
            arrValue = Nothing
            arrProcType = Nothing
            arrProcValue = Nothing
            arrChk = Nothing
            arrSize = Nothing
        End Try

    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Base rights behave as a ladder: checking an item checks all items before it, and any change
    ''' clears all items after it. With six items, checking index 3 leaves 0 to 3 checked and 4 to 5
    ''' cleared.
    ''' </summary>
    Private Sub clboxRight_ItemCheck(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles clboxRight.ItemCheck
        Try
            Dim iCnt As Short
            If Not blnCallFromLoad Then blnApplyToAllMessage = True
            If e.State = CheckState.Checked Then
                For iCnt = 0 To e.Index
                    clboxRight.Items(iCnt).CheckState = CheckState.Checked
                Next
            End If
            For iCnt = e.Index + 1 To clboxRight.ItemCount - 1
                clboxRight.Items(iCnt).CheckState = CheckState.Unchecked
            Next
            ' Clearing base right 2 also clears further right 1, which clbxOherRight_ItemChecking
            ' only allows when base right 2 is checked.
            If e.Index = 2 AndAlso e.State = CheckState.Unchecked Then clbxOherRight.Items(1).CheckState = CheckState.Unchecked
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)

        End Try

    End Sub

    Private Sub clbxOherRight_ItemChecking(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckingEventArgs) Handles clbxOherRight.ItemChecking
        If Not blnCallFromLoad Then blnApplyToAllMessage = True
        ' The check is cancelled before it happens, so further right 1 never ends up checked while
        ' base right 2 is clear.
        If e.Index = 1 AndAlso e.NewValue = CheckState.Checked AndAlso clboxRight.Items(2).CheckState = CheckState.Unchecked Then
            XtraMessageBox.Show(Message("GU32"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Writes the current application-rights string straight into USERMASTER for each member loaded
    ''' in dsGroup table 2. Checks changed since loading, and Save itself, are not involved.
    ''' </summary>
    Private Sub lnkAllUser_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles lnkAllUser.OpenLink
        Dim strAppRight As String
        Dim iCnt As Integer
        Try
            For iCnt = 0 To clbxAppRight.Items.Count - 1
                strAppRight = strAppRight & IIf(clbxAppRight.Items(iCnt).CheckState <> CheckState.Unchecked, "Y", "N")
            Next
            If ShowShareLink = False Then strAppRight = strAppRight & "N"

            For iCnt = 0 To dsGroup.Tables(2).Rows.Count - 1
                objDB.cmdExecuteNonQuery("UPDATE USERMASTER SET APPRIGHT='" & strAppRight & "' WHERE USERID='" & dsGroup.Tables(2).Rows(iCnt)("USERID").ToString & "'", Nothing, Nothing, Nothing, Nothing)
            Next
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Refilters and rebinds the user list and resets the rights lists; DisplayGroupData calls it
    ''' directly so the list is bound before members are checked.
    ''' </summary>
    Private Sub chkReadOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkReadOnly.CheckedChanged
        Dim iCnt As Short
        Try
            If chkReadOnly.Checked = True Then
                ' The Boolean concatenates as "True", so only users whose READONLYUSER reads True
                ' stay listed.
                dsGroup.Tables(0).DefaultView.RowFilter = "READONLYUSER='" & chkReadOnly.Checked & "'"
                clbxOherRight.Enabled = False
                clboxRight.UnCheckAll()
                grpRights.Enabled = False

                ' A read-only group keeps exactly base rights 0 to 2, with the higher ones locked
                ' and all further and application rights cleared.
                clboxRight.Items(0).CheckState = CheckState.Checked
                clboxRight.Items(1).CheckState = CheckState.Checked
                clboxRight.Items(2).CheckState = CheckState.Checked
                For iCnt = 3 To clboxRight.Items.Count - 1
                    clboxRight.Items(iCnt).Enabled = False
                Next
                clbxOherRight.UnCheckAll()
                clbxAppRight.UnCheckAll()

            Else
                ' Shows every user except rows whose USERNAME is that exact literal.
                dsGroup.Tables(0).DefaultView.RowFilter = "USERNAME<>'???'"
                clbxOherRight.Enabled = True
                grpRights.Enabled = True
                clboxRight.Items(0).CheckState = CheckState.Unchecked
                clboxRight.Items(1).CheckState = CheckState.Unchecked
                clboxRight.Items(2).CheckState = CheckState.Unchecked
                For iCnt = 3 To clboxRight.Items.Count - 1
                    clboxRight.Items(iCnt).Enabled = True
                Next
            End If
            ' Rebinding with column 1 as the displayed text and column 0 as the value supplies the
            ' names that DisplayGroupData searches and the values Save writes.
            clbxUser.DataSource = dsGroup.Tables(0).DefaultView
            clbxUser.DisplayMember = dsGroup.Tables(0).Columns(1).Caption
            clbxUser.ValueMember = dsGroup.Tables(0).Columns(0).Caption
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)

        End Try
    End Sub
End Class
