' A dialog that adds (save mode 1) or edits (save mode 2) an external user account and the list of
' shared folders that user can reach, with per-folder rights. On load it fills the override-user
' lookup and, when editing, pulls the stored user and folder rows into the form-level
' dtFolderList, which FillGrid binds to the grid. btnAdd and btnRemove change only dtFolderList.
' cmdSave reads the grid back into a folder ID string and a rights string and sends everything to
' the UPDATE_EXTUSER stored procedure inside a transaction, closing the dialog with OK on success.
Imports System.Text.RegularExpressions
Imports System.IO
Imports OpenVault.frmOpenvault
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DVCommon

Public Class frmExtUser

  ''' <summary>
  ''' 1 means add and 2 means edit; it picks the load layout, the duplicate-name checks and the
  ''' INTID value sent on save.
  ''' </summary>
  Private intSaveMode As Integer
  ''' <summary>
  ''' ID of the user being edited; passed as the UID parameter on save and to the change-password
  ''' dialog, and not read in add mode.
  ''' </summary>
  Private struid As String
  ''' <summary>
  ''' Column order is fixed in frmExtUser_Load and must match the positional Rows.Add calls in
  ''' DispalyUserData and btnAdd_Click.
  ''' </summary>
  Dim dtFolderList As New DataTable
  Public Sub New(ByVal intSaveMode As Short, Optional ByVal struid As String = "")
    InitializeComponent()
    Me.intSaveMode = intSaveMode
    Me.struid = struid
  End Sub
  ''' <summary>
  ''' Validates the form in order, stopping at the first failure with focus on the offending
  ''' control, then checks name uniqueness, builds the stored-procedure parameters and saves.
  ''' </summary>
  Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
    Dim arrColName As ArrayList
    Dim arrValue As ArrayList
    Dim arrDataType As ArrayList
    Dim arrOutputValue As ArrayList
    Dim arrDbType As ArrayList
    Dim arrLen As ArrayList
    Dim blnTran As Boolean
    Dim intRow As Short
    Dim strRights As String = ""
    Dim strFolderList As String = ""
    Dim strEncryptPwd As String
    Dim struserid As String = ""
    Dim strID As String

    arrDataType = New ArrayList
    arrOutputValue = New ArrayList
    arrDbType = New ArrayList
    arrLen = New ArrayList
    Try
      If Trim(txtUser.Text) = "" Then
        XtraMessageBox.Show(Me, Message("GU11"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
        txtUser.Focus()
        Exit Sub
      End If
      ' When Checkstring reports one of these characters in the trimmed name, the name is refused.
      If Checkstring(txtUser.Text.Trim(), "\/:*?<>,|""") Then
        XtraMessageBox.Show(Message("GU25"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
        txtUser.Focus()
        Exit Sub
      End If

      If Trim(txtPwd.Text) = "" Then
        XtraMessageBox.Show(Message("GU7"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
        txtPwd.Focus()
        Exit Sub
      End If

      ' In edit mode both boxes hold the same mask text set by DispalyUserData, so this check
      ' passes without user input.
      If Trim(txtPwd.Text) <> Trim(txtConPwd.Text) Then
        XtraMessageBox.Show(Message("GU8"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
        txtConPwd.Text = ""
        txtConPwd.Focus()
        Exit Sub
      End If

      If (Trim(Me.txtFullName.Text) = "") Then
        XtraMessageBox.Show(Me, Message("GU24"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
        txtFullName.Focus()
        Exit Sub
      End If
      If Not Regex.Match(Me.txtEmail.Text, "^([\w-]+\.)*?[\w-]+@[\w-]+\.([\w-]+\.)*?[\w]+$").Success Then
        XtraMessageBox.Show(Me, Message("LC7"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
        txtEmail.Focus()
        Exit Sub
      End If
      If Me.LkpOveruser.Text = "" Then
        XtraMessageBox.Show(Me, Message("GU23"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
        LkpOveruser.Focus()
        Exit Sub
      End If

      struserid = txtUser.Text.Trim()

      ' In edit mode txtPwd is disabled and still holds the mask text, which is what gets
      ' encrypted here; real password changes go through cmdChangePwd.
      strEncryptPwd = Encrypt(Trim(txtPwd.Text), "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER__", 192)
      If intSaveMode = 1 Then
        strID = "0"
        ' A scalar result of "-1" is treated as no matching row; anything else means the name is
        ' already used by an external user, compared case-insensitively and with quotes doubled.
        If Not (objDB.cmdExecuteScalar("SELECT USERNAME FROM EXTERNALUSER WHERE DELFLAG='1'AND UPPER(USERNAME)='" & Replace(Trim(struserid).ToUpper, "'", "''") & "'", False) = "-1") Then
          XtraMessageBox.Show(Me, Message("GU6"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
          txtUser.Focus()
          Exit Sub
        End If

        ' Names must also be unique against internal users, so the same check runs on USERMASTER.
        If Not (objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE DELFLAG='1'AND UPPER(USERNAME)='" & Replace(Trim(struserid).ToUpper, "'", "''") & "'", False) = "-1") Then
          XtraMessageBox.Show(Me, Message("GU6"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
          txtUser.Focus()
          Exit Sub
        End If

      ElseIf intSaveMode = 2 Then
        strID = struid
        ' txtUser.Tag holds the name as loaded, so the uniqueness checks run only when the name
        ' was changed; a case-only change such as "bob" to "BOB" skips them.
        If Not txtUser.Tag.ToString().Trim().ToUpper(Cl_En) = struserid.ToUpper(Cl_En) Then

          If Not (objDB.cmdExecuteScalar("SELECT USERNAME FROM EXTERNALUSER WHERE DELFLAG='1'AND UPPER(USERNAME)='" & Replace(Trim(struserid).ToUpper, "'", "''") & "'", False) = "-1") Then
            XtraMessageBox.Show(Me, Message("GU6"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtUser.Focus()
            Exit Sub
          End If

          If Not (objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE DELFLAG='1'AND UPPER(USERNAME)='" & Replace(Trim(struserid).ToUpper, "'", "''") & "'", False) = "-1") Then
            XtraMessageBox.Show(Me, Message("GU6"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtUser.Focus()
            Exit Sub
          End If
        End If
      End If

      ' Each grid row adds three Y/N letters in read, new-file, new-folder order, so two rows with
      ' read only and read plus new-folder give "YNNYNY"; DispalyUserData reads the same three
      ' positions back per folder.
      For intRow = 0 To gvList.RowCount - 1
        strRights = strRights & IIf(Convert.ToBoolean(gvList.GetRowCellValue(intRow, "UREAD")), "Y", "N") & IIf(Convert.ToBoolean(gvList.GetRowCellValue(intRow, "UNEWFILE")), "Y", "N") & IIf(Convert.ToBoolean(gvList.GetRowCellValue(intRow, "UNEWFOLDER")), "Y", "N")
        ' Folder IDs are appended in grid order with no separator, keeping the same row order as
        ' strRights.
        strFolderList &= gvList.GetRowCellValue(intRow, "FOLDERID")
      Next
      ' The six ArrayLists are parallel: entry i of each describes the same parameter, so every
      ' block below must add exactly one item to each list.
      arrColName = New ArrayList
      arrValue = New ArrayList
      arrOutputValue = New ArrayList

      arrColName.Add("INTID")
      arrValue.Add(intSaveMode)
      arrDataType.Add(1) '1 = input
      arrDbType.Add(SqlDbType.Int)
      arrLen.Add(1)

      arrColName.Add("UNAME")
      arrValue.Add(struserid)
      arrDataType.Add(1) '1 = input
      arrDbType.Add(SqlDbType.NVarChar) 'nvarchar
      arrLen.Add(struserid.Length)

      arrColName.Add("UPASS")
      arrValue.Add(strEncryptPwd)
      arrDataType.Add(1) '1 = input
      arrDbType.Add(SqlDbType.NVarChar) 'nvarchar
      arrLen.Add(strEncryptPwd.Length)

      arrColName.Add("UFULLNAME")
      arrValue.Add(txtFullName.Text.Trim())
      arrDataType.Add(1) '1 = input
      arrDbType.Add(SqlDbType.NVarChar)
      arrLen.Add(txtFullName.Text.Trim.Length)

      arrColName.Add("UEMAIL")
      arrValue.Add(txtEmail.Text.Trim)
      arrDataType.Add(1) '1 = input
      arrDbType.Add(SqlDbType.NVarChar) 'nvarchar
      arrLen.Add(txtEmail.Text.Trim.Length)

      arrColName.Add("UDESC")
      arrValue.Add(txtDesc.Text.Trim)
      arrDataType.Add(1) '1 = input
      arrDbType.Add(SqlDbType.NVarChar) 'nvarchar
      arrLen.Add(txtDesc.Text.Trim.Length)

      arrColName.Add("OVERRIDEUSER")
      arrValue.Add(LkpOveruser.EditValue)
      arrDataType.Add(1) '1 = input
      arrDbType.Add(SqlDbType.Char)
      arrLen.Add(6)

      arrColName.Add("FOLDERLIST")
      arrValue.Add(strFolderList)
      arrDataType.Add(1) '1 = input
      arrDbType.Add(SqlDbType.VarChar)
      arrLen.Add(strFolderList.Length)

      arrColName.Add("URIGHT")
      arrValue.Add(strRights)
      arrDataType.Add(1) '1 = input
      arrDbType.Add(SqlDbType.VarChar)
      arrLen.Add(strRights.Length)

      ' Sent as "0" when adding and as the existing ID when editing; marked input-output so the
      ' procedure can return the ID.
      arrColName.Add("UID")
      arrValue.Add(strID)
      arrDataType.Add(3) '3 = input and output
      arrDbType.Add(SqlDbType.Char)
      arrLen.Add(6)



      ' Only starts a transaction when none is open; blnTran records ownership so commit, rollback
      ' and MemoryRefresh happen only for a transaction begun here.
      If Not objDB.blnTran Then
        objDB.BeginTran()
        blnTran = True
      End If

      objDB.storeProcedureNonQuery("UPDATE_EXTUSER", arrColName, arrValue, arrDataType, arrOutputValue, arrDbType, arrLen)

      If blnTran = True Then
        objDB.CommitTran()
      End If
      Me.DialogResult = Windows.Forms.DialogResult.OK
    Catch ex As Exception
      WriteLogServer(ex.ToString)
      ' Rolls back only a transaction this method opened and that is still open; DialogResult
      ' stays unset, so the dialog remains open after a failure.
      If blnTran = True And objDB.blnTran = True Then objDB.RollbackTran()
      If show_error = True Then MessageBox.Show(ex.ToString)
    Finally
      arrColName = Nothing
      arrValue = Nothing
      arrDbType = Nothing
      arrOutputValue = Nothing
      arrDataType = Nothing
      arrLen = Nothing
      ' Runs whenever this method began the transaction, whether the save committed or failed.
      If blnTran Then objDB.MemoryRefresh()
    End Try
  End Sub

  Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
    Try
      Me.DialogResult = Windows.Forms.DialogResult.Cancel

    Catch ex As Exception
      WriteLogServer(ex.ToString)
      If show_error = True Then MessageBox.Show(ex.ToString)
    End Try
  End Sub

  ''' <summary>
  ''' Builds the folder table schema, fills the override-user lookup, then sets the title and, in
  ''' edit mode, swaps the password fields for the change-password button before loading the stored
  ''' data.
  ''' </summary>
  Private Sub frmExtUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim dsUser As DataSet
    Try
      LoadApplicationIcon(Me)
      gvList.OptionsBehavior.Editable = True

      dtFolderList.Columns.Add("FOLDERID")
      dtFolderList.Columns.Add("FOLDERNAME")
      dtFolderList.Columns.Add("LOCATION")
      dtFolderList.Columns.Add("IDPATH")
      dtFolderList.Columns.Add("UREAD", System.Type.GetType("System.Boolean"))
      dtFolderList.Columns.Add("UNEWFILE", System.Type.GetType("System.Boolean"))
      dtFolderList.Columns.Add("UNEWFOLDER", System.Type.GetType("System.Boolean"))

      dsUser = New DataSet
      ' Only active, non-read-only internal users are offered as override users.
      objDB.cmdDataset("SELECT USERID ,USERNAME " & _
                          " FROM USERMASTER WHERE DELFLAG='1' AND ACTIVE=1 AND READONLYUSER = 'False'", dsUser, "USER")

      LkpOveruser.Properties.DataSource = dsUser.Tables("USER")
      LkpOveruser.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dsUser.Tables("USER").Columns(0).ToString))
      LkpOveruser.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dsUser.Tables("USER").Columns(1).ToString))
      LkpOveruser.Properties.DisplayMember = dsUser.Tables("USER").Columns(1).ToString
      ' The lookup stores USERID as its value and shows USERNAME; the ID column is hidden below,
      ' so EditValue is what cmdSave sends as OVERRIDEUSER.
      LkpOveruser.Properties.ValueMember = dsUser.Tables("USER").Columns(0).ToString
      LkpOveruser.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
      LkpOveruser.Properties.Columns(0).Visible = False
      LkpOveruser.Properties.Columns(1).Caption = My.Resources.Cap_Users
      LkpOveruser.Properties.ShowHeader = False
      dsUser.Dispose()

      Select Case intSaveMode
        Case 1 ' add
          Me.Text = strDVTitleServer & " - " & Me.Text
        Case 2 ' edit
          Me.Text = strDVTitleServer & " - " & My.Resources.Title_ExtEditUser
          lblConPwd.Visible = False
          cmdChangePwd.Visible = True
          txtConPwd.Visible = False
          txtPwd.Enabled = False

          DispalyUserData()
      End Select

    Catch ex As Exception
      WriteLogServer(ex.ToString)
      If show_error = True Then MessageBox.Show(ex.ToString)
    End Try
  End Sub
  ''' <summary>
  ''' Expects the procedure to return the user row in table 0 and one row per shared folder in table
  ''' 1, whose URIGHTS holds at least three Y/N letters.
  ''' </summary>
  Private Sub DispalyUserData()
    Dim ds As DataSet
    Dim i As Short
    Try
      ds = New DataSet
      arrParam = New ArrayList
      arrValue = New ArrayList

      arrParam.Add("UID")
      ' Called only from the edit branch of frmExtUser_Load, so the add branch here is not reached
      ' from the shown code.
      If intSaveMode = 1 Then
        arrValue.Add(0)
      Else
        'Display Userinfo
        arrValue.Add(struid)
      End If

      ds = objDB.storeProcedureDataset("GETEXTUSERDATA", arrParam, arrValue, Nothing, Nothing, Nothing, Nothing)

      txtUser.Text = ds.Tables(0).Rows(0).Item("USERNAME")
      ' The original name kept in Tag lets cmdSave tell whether the name was changed.
      txtUser.Tag = ds.Tables(0).Rows(0).Item("USERNAME")
      txtFullName.Text = ds.Tables(0).Rows(0).Item("FULLNAME")
      txtDesc.Text = ds.Tables(0).Rows(0).Item("USERDESC")

      ' The stored password is not shown; a fixed mask fills both boxes so the confirmation check
      ' in cmdSave matches.
      txtPwd.Text = "******"
      txtConPwd.Text = txtPwd.Text

      txtEmail.Text = ds.Tables(0).Rows(0).Item("EMAIL")
      Me.LkpOveruser.EditValue = ds.Tables(0).Rows(0).Item("OVERRIDEUSER")
      ds.Dispose()

      'Display Folder List 

      dtFolderList.Rows.Clear()
      ' Each folder row's URIGHTS letters map by position to the read, new-file and new-folder
      ' check boxes, e.g. "YNY" gives True, False, True.
      For i = 0 To ds.Tables(1).Rows.Count - 1
        dtFolderList.Rows.Add(ds.Tables(1).Rows(i).Item("FOLDERID"), _
                              ds.Tables(1).Rows(i).Item("FOLDERNAME"), _
                              ds.Tables(1).Rows(i).Item("LOCATION"), _
                              ds.Tables(1).Rows(i).Item("IDPATH"), _
        IIf(ds.Tables(1).Rows(i).Item("URIGHTS").ToString.Substring(0, 1) = "Y", True, False), _
        IIf(ds.Tables(1).Rows(i).Item("URIGHTS").ToString.Substring(1, 1) = "Y", True, False), _
        IIf(ds.Tables(1).Rows(i).Item("URIGHTS").ToString.Substring(2, 1) = "Y", True, False))

      Next
      ' AcceptChanges marks the loaded rows as unchanged before the grid is bound.
      dtFolderList.AcceptChanges()
      FillGrid()
    Catch ex As Exception
      WriteLogServer(ex.ToString)
      If show_error = True Then MessageBox.Show(ex.ToString)
    End Try
  End Sub

  Private Sub cmdChangePwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangePwd.Click
    Dim frm As frmChangePassword
    Try
      ' Opens the change-password dialog for the same user ID; its result is not read here.
      frm = New frmChangePassword(struid)
      frm.ShowDialog()
      frm.Dispose()
    Catch ex As Exception
      WriteLogServer(ex.ToString)
      If show_error = True Then MessageBox.Show(ex.ToString)
    End Try
  End Sub

  ''' <summary>
  ''' Rebinds the grid and regenerates its columns on every call, so captions, visibility, widths
  ''' and edit locks are reapplied after each add or remove.
  ''' </summary>
  Private Sub FillGrid()
    Try
      gdList.DataSource = dtFolderList
      gvList.PopulateColumns()

      gvList.Columns("FOLDERID").Visible = False
      gvList.Columns("FOLDERNAME").Caption = My.Resources.Cap_Name
      gvList.Columns("LOCATION").Caption = My.Resources.Cap_Location
      gvList.Columns("IDPATH").Visible = False
      gvList.Columns("UREAD").Caption = My.Resources.Cap_Rights_Read
      gvList.Columns("UNEWFILE").Caption = My.Resources.Cap_Rights_Newfile
      gvList.Columns("UNEWFOLDER").Caption = My.Resources.Cap_Rights_NewFolder

      gvList.Columns("FOLDERNAME").OptionsColumn.AllowEdit = False
      gvList.Columns("LOCATION").OptionsColumn.AllowEdit = False
      ' Read cannot be edited in the grid; btnAdd creates rows with read set and the other rights
      ' cleared, so only new-file and new-folder can be toggled.
      gvList.Columns("UREAD").OptionsColumn.AllowEdit = False

      gvList.Columns("UREAD").Width = 35
      gvList.Columns("UNEWFILE").Width = 40
      gvList.Columns("UNEWFOLDER").Width = 45

      gvList.Columns("UREAD").AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
      gvList.Columns("UNEWFILE").AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
      gvList.Columns("UNEWFOLDER").AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center

    Catch ex As Exception
      WriteLogServer(ex.ToString)
      If show_error = True Then MessageBox.Show(ex.ToString)
    End Try
  End Sub

  ''' <summary>
  ''' Adds one folder picked from the vault browser, refusing it when the list is full, when the
  ''' chosen path is "DV", or when the folder overlaps one already listed.
  ''' </summary>
  Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
    Dim OpenVaultfrm As OpenVault.frmOpenvault
    Dim strfoldername As String
    Dim sName() As String
    Dim strName As String
    Dim introw_index As Short
    Dim intindex As Short
    Dim sSearch() As String
    Dim strSearch As String
    Try
      If gvList.RowCount < MAX_SHAREDFOLDERLISTCOUNT Then
        OpenVaultfrm = New frmOpenvault(strUserId, "QSEARCH", "", False, "*.msg", "DV", False, OpenVaultCallFrom.Server)
        OpenVaultfrm.DefaultLocation = openVaultMainNodeName
        If OpenVaultfrm.ShowDialog = Windows.Forms.DialogResult.OK Then
          If OpenVaultfrm.arrIDPath(0) <> "DV" Then
            ' An ID path of exactly 10 characters is refused with message EU1.
            If OpenVaultfrm.arrIDPath(0).ToString.Length = 10 Then
              XtraMessageBox.Show(Me, Message("EU1"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
              Exit Sub
            End If
            ' Rejects the pick when any segment of its ID path equals a listed FOLDERID, i.e. the
            ' folder sits inside or is a folder already in the list.
            sName = OpenVaultfrm.arrIDPath(0).ToString.Split("\")
            For Each strName In sName
              For introw_index = 0 To gvList.RowCount - 1
                If strName = gvList.GetRowCellValue(introw_index, "FOLDERID") Then
                  XtraMessageBox.Show(Me, Message("EU3"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                  Exit Sub
                End If
              Next
            Next
            ' The last ID path segment becomes the new row's FOLDERID.
            strfoldername = Path.GetFileName(OpenVaultfrm.arrIDPath(0))
            ' Rejects the pick when its ID appears as a segment of any listed row's IDPATH, i.e. a
            ' listed folder lies beneath it, and focuses that row.
            For intindex = 0 To gvList.RowCount - 1
              sSearch = gvList.GetRowCellValue(intindex, "IDPATH").ToString.Split("\")
              For Each strSearch In sSearch
                If strfoldername = strSearch Then
                  XtraMessageBox.Show(Me, Message("EU5"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                  gvList.FocusedRowHandle = intindex
                  Exit Sub
                End If
              Next
            Next
            ' Values follow the dtFolderList column order: ID, display name, full name path, ID
            ' path, then read on and new-file and new-folder off.
            dtFolderList.Rows.Add(strfoldername, Path.GetFileName(OpenVaultfrm.arrNamePath(0)), OpenVaultfrm.arrNamePath(0), OpenVaultfrm.arrIDPath(0), True, False, False)
            dtFolderList.AcceptChanges()
            FillGrid()
          End If
        End If
      Else
        ' EU2 is formatted with the limit, so the message shows the maximum folder count.
        XtraMessageBox.Show(String.Format(Message("EU2"), MAX_SHAREDFOLDERLISTCOUNT), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
      End If
    Catch ex As Exception
      WriteLogServer(ex.ToString)
      If show_error = True Then MessageBox.Show(ex.ToString)
    End Try
  End Sub

  ''' <summary>
  ''' After confirmation only the focused row is removed, even when several rows are selected; the
  ''' change lives only in dtFolderList until cmdSave sends the list.
  ''' </summary>
  Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
    Try
      If gvList.SelectedRowsCount > 0 Then
        If XtraMessageBox.Show(Message("EU4"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
          dtFolderList.Rows.Remove(gvList.GetDataRow(gvList.FocusedRowHandle))
          FillGrid()
        Else
          Exit Sub
        End If
      End If
    Catch ex As Exception
      WriteLogServer(ex.ToString)
      If show_error = True Then MessageBox.Show(ex.ToString)
    End Try
  End Sub
End Class
