' Keeps the access-rights list of one file or folder (strFileFolderID) in step between the
' database, an in-memory table and the gvRight grid, and locks each tab's controls to the current
' user's rights. FillGridRight builds the rights table through CreateTableSecurity on its first
' call and fills it from tableName; later calls with blnRefresh clear and reload the same table.
' cmdAdd_Click and cmdRemove_Click move entries between the pick-list tables in dsUser and the
' rights table, so an id sits in only one of them. Both keep the StrDelete list of removed ids up
' to date and turn on Apply. dtRight, dsFileright, StrDelete and blnSecurity are the state these
' methods share.
Imports ZenriMex
Imports DevExpress.XtraEditors
Namespace Global.ZenleRex
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variable used in the form"
#End Region
#Region "Private Sub"
    Private Sub FillGridRight(Optional ByVal blnRefresh As Boolean = False)
        Dim rdrGroup As FirebirdSql.Data.FirebirdClient.FbDataReader
        Dim rdrRight As FirebirdSql.Data.FirebirdClient.FbDataReader
        Dim dataRow As DataRow
        Dim ds As DataSet
        ' The first call must create the table and its columns. A refresh only empties the
        ' existing rows, because dtRight is the same object as dsFileright.Tables(0).
        If blnRefresh = False Then
            CreateTableSecurity()
        Else
            dsFileright.Tables(0).Rows.Clear()
        End If
        Try
            ' The outer reader lists every userid that has a rights row for this item. Each id is
            ' then queried again to get its rights row.
            rdrGroup = objDB.cmdExecuteReader("select userid,fid,fright from " & tableName & " where fid= '" & strFileFolderID & "'")
            ds = objDB.cmdDataset("select userid,fid,fright from " & tableName & " where fid= '" & strFileFolderID & "'")
            While rdrGroup.Read()
                rdrRight = objDB.cmdExecuteReader("select fid,userid,fright from " & tableName & " where fid= '" & strFileFolderID & "' and userid='" & rdrGroup.Item(0) & "'")
                If rdrRight.Read() Then
                    dataRow = dtRight.NewRow
                    ' Ids that start with "UR" become user rows under the GroupId "GR00", with the
                    ' name taken from USERMASTER and Tag "B". Any other id is treated as a group,
                    ' with the name taken from GROUPMASTER and Tag "A".
                    If rdrGroup.Item(0).substring(0, 2) = "UR" Then
                        dataRow(0) = "GR00"
                        dataRow(3) = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID='" & rdrGroup.Item(0) & "' and delflag='1'", False)
                        dataRow(2) = rdrRight.Item(1)
                        dataRow(13) = "B"
                    Else
                        dataRow(0) = rdrRight.Item(1)
                        dataRow(3) = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID='" & rdrGroup.Item(0) & "'", False)
                        dataRow(13) = "A"
                    End If
                    dataRow(1) = rdrRight.Item(0)
                    ' fright is a string of at least nine one-character flags, split into columns
                    ' 4 to 12 in order. For example, "YYNNYNNNN" gives List=Y, Read=Y, New
                    ' Version=N and Delete=Y, with the rest N. A shorter string throws, and the
                    ' Catch below logs it.
                    dataRow(4) = rdrRight.Item(2).ToString.Substring(0, 1)
                    dataRow(5) = rdrRight.Item(2).ToString.Substring(1, 1)
                    dataRow(6) = rdrRight.Item(2).ToString.Substring(2, 1)
                    dataRow(7) = rdrRight.Item(2).ToString.Substring(3, 1)
                    dataRow(8) = rdrRight.Item(2).ToString.Substring(4, 1)
                    dataRow(9) = rdrRight.Item(2).ToString.Substring(5, 1)
                    dataRow(10) = rdrRight.Item(2).ToString.Substring(6, 1)
                    dataRow(11) = rdrRight.Item(2).ToString.Substring(7, 1)
                    dataRow(12) = rdrRight.Item(2).ToString.Substring(8, 1)
                    dtRight.Rows.Add(dataRow)
                End If
                ' The per-id reader is closed on every loop pass, whether or not it returned a
                ' row.
                rdrRight.Close()
            End While
            ' The binding goes to dsFileright.Tables(0), while rows are added to dtRight. This
            ' works because CreateTableSecurity puts dtRight into that DataSet.
            gdRight.DataSource = dsFileright.Tables(0)

            ' The sort keeps user rows ("GR00") and group rows grouped together, then orders them
            ' by display name.
            dtRight.DefaultView.Sort = "Groupid,User"
            ' GroupId, FId, UserId and Tag are hidden. Only the name and the nine right flags are
            ' shown.
            gvRight.Columns(0).VisibleIndex = -1
            gvRight.Columns(1).VisibleIndex = -1
            gvRight.Columns(2).VisibleIndex = -1
            gvRight.Columns(13).VisibleIndex = -1

            gvRight.Columns(3).Width = 80
            gvRight.Columns(4).Width = 35
            gvRight.Columns(5).Width = 35
            gvRight.Columns(6).Width = 70
            gvRight.Columns(7).Width = 70
            gvRight.Columns(8).Width = 50
            gvRight.Columns(9).Width = 90
            gvRight.Columns(10).Width = 90
            gvRight.Columns(11).Width = 90
            gvRight.Columns(12).Width = 90

            ' Column sorting is turned off so users cannot change the fixed order set by
            ' DefaultView.Sort above.
            gvRight.Columns(3).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvRight.Columns(4).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvRight.Columns(5).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvRight.Columns(6).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvRight.Columns(7).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvRight.Columns(8).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvRight.Columns(9).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvRight.Columns(10).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvRight.Columns(11).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvRight.Columns(12).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvRight.Columns(13).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False

        Catch exp As Exception
            WriteLog(exp.ToString())
            If Show_Error = True Then
                MessageBox.Show(exp.ToString)
            End If
        Finally
            ' The outer reader is closed here so it is released even when a query or a short
            ' fright string throws part way through the loop.
            If rdrGroup IsNot Nothing Then rdrGroup.Close()
            objDB.fbCmd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The column order must match the indexes that FillGridRight and cmdAdd_Click write to. Index
    ''' 0 is GroupId, 1 FId, 2 UserId and 3 the display name. Indexes 4 to 12 are the nine rights,
    ''' in the same order as the items of clboxRight, and 13 is the A/B Tag.
    ''' </summary>
    Private Sub CreateTableSecurity()
        Try
            dsFileright = New DataSet
            Dim dc(14) As DataColumn
            dc(0) = New DataColumn("GroupId", System.Type.GetType("System.String"))
            dc(1) = New DataColumn("FId", System.Type.GetType("System.String"))
            dc(2) = New DataColumn("UserId", System.Type.GetType("System.String"))
            dc(3) = New DataColumn("User", System.Type.GetType("System.String"))
            dc(4) = New DataColumn("List", System.Type.GetType("System.String"))
            dc(5) = New DataColumn("Read", System.Type.GetType("System.String"))
            dc(6) = New DataColumn( _
                "New Version", System.Type.GetType("System.String"))
            dc(7) = New DataColumn("Overwrite", System.Type.GetType("System.String"))
            dc(8) = New DataColumn("Delete", System.Type.GetType("System.String"))
            dc(9) = New DataColumn( _
               "Change Profile", System.Type.GetType("System.String"))
            dc(10) = New DataColumn( _
                "Undo Checkout", System.Type.GetType("System.String"))
            dc(11) = New DataColumn( _
               "Change Security", System.Type.GetType("System.String"))
            dc(12) = New DataColumn( _
               "Change Owner", System.Type.GetType("System.String"))
            dc(13) = New DataColumn("Tag", System.Type.GetType("System.String"))
            ' dtRight itself is added to the new DataSet, so code that uses either name works on
            ' the same rows.
            dtRight.Columns.AddRange(dc)
            dsFileright.Tables.Add(dtRight)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            dsFileright.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Moves the user or group chosen on the current pick-list tab into the rights grid. The rights
    ''' given are whatever is ticked in clboxRight.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            Dim dataRow As DataRow
            Dim i As Short
            ' If nothing is selected, the first list entry is chosen, so a click never adds an
            ' empty row. An empty list still fails at this point and is logged.
            If tabctrlUG.SelectedTabPageIndex = 0 Then
                If ilbxUser.SelectedIndex = -1 Then
                    ilbxUser.SelectedIndex = 0
                    ilbxUser.Focus()
                End If
            Else
                If ilbxGroup.SelectedIndex = -1 Then
                    ilbxGroup.SelectedIndex = 0
                    ilbxGroup.Focus()
                End If
            End If
            dataRow = dtRight.NewRow
            ' A blank FId marks a row that was added here and not loaded from the database.
            dataRow(1) = ""
            If tabctrlUG.SelectedTabPageIndex = 0 Then
                dataRow(0) = "GR00"
                dataRow(2) = ilbxUser.SelectedValue
                dataRow(3) = ilbxUser.GetItemText(ilbxUser.SelectedIndex)
                dataRow(13) = "B"
                ' The key follows the format cmdRemove_Click appends to StrDelete: a user id plus
                ' ",", or a group id plus two spaces and ",". Using the same format lets the
                ' lookup below find it.
                strtempuserid = ilbxUser.SelectedValue & ","
            Else
                dataRow(0) = ilbxGroup.SelectedValue
                dataRow(3) = ilbxGroup.GetItemText(ilbxGroup.SelectedIndex)
                dataRow(13) = "A"
                strtempuserid = ilbxGroup.SelectedValue & "  ,"
            End If
            ' The nine checkbox items map in order onto columns 4 to 12 as "Y" or "N".
            For i = 0 To 8
                dataRow(i + 4) = IIf(clboxRight.Items(i).CheckState = CheckState.Checked, "Y", "N")
            Next
            dtRight.Rows.Add(dataRow)
            gdRight.DataSource = dsFileright.Tables(0)
            gdRight.Refresh()
            gvRight.RefreshData()
            ' Adding back an id that was removed earlier in this session cancels its pending
            ' removal. For example, StrDelete "UR0005,UR0007," becomes "UR0007," when UR0005 is
            ' added again.
            If (StrDelete.IndexOf(strtempuserid) >= 0) Then
                StrDelete = StrDelete.Replace(strtempuserid, "")
            End If
            ' The chosen entry is removed from its pick list so it cannot be added twice.
            ' AcceptChanges makes the deletion final, so the row leaves the list at once instead
            ' of staying as a Deleted row.
            If tabctrlUG.SelectedTabPageIndex = 0 Then
                dsUser.Tables("User").Rows(ilbxUser.SelectedIndex).Delete()
                dsUser.Tables("User").AcceptChanges()
            Else
                dsUser.Tables("Groupmaster").Rows(ilbxGroup.SelectedIndex).Delete()
                dsUser.Tables("Groupmaster").AcceptChanges()
            End If
            ' Apply is turned on and blnSecurity is set so the change is known to be pending.
            CmdApply.Enabled = True
            blnSecurity = True
            EnableDisableSetting()
        Catch exp As Exception
            WriteLog(exp.ToString())
            If Show_Error = True Then
                MessageBox.Show(exp.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Moves the focused grid entry back into its pick list and records its id for removal, with
    ''' the reverse bookkeeping of cmdAdd_Click.
    ''' </summary>
    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Try
            Dim selRows As Integer()
            Dim dataRow As DataRow
            selRows = gvRight.GetSelectedRows()
            ' A user row cannot be removed if it is the id in strOwnID or the id "UR0001". A group
            ' row cannot be removed if its id is "GR01". Each case shows its own message and
            ' leaves the grid unchanged.
            If gvRight.GetFocusedRowCellValue("GroupId") = "GR00" Then
                If gvRight.GetFocusedRowCellValue("UserId") = strOwnID Then
                    XtraMessageBox.Show(Message("A18"), strDVTitle, MessageBoxButtons.OK, _
                       MessageBoxIcon.Asterisk)
                    Exit Sub
                ElseIf gvRight.GetFocusedRowCellValue("UserId") = "UR0001" Then
                    XtraMessageBox.Show(Message("A162"), strDVTitle, MessageBoxButtons.OK, _
                       MessageBoxIcon.Asterisk)
                    Exit Sub
                End If
            ElseIf gvRight.GetFocusedRowCellValue("GroupId") = "GR01" Then
                XtraMessageBox.Show(Message("A19"), strDVTitle, MessageBoxButtons.OK, _
                               MessageBoxIcon.Asterisk)
                Exit Sub
            End If
            ' A user row goes back to the "User" table. Any other row goes back to "Groupmaster",
            ' using its GroupId as the list key. In both cases the id is appended to StrDelete
            ' with the separator that cmdAdd_Click looks for.
            If gvRight.GetFocusedRowCellValue("GroupId") = "GR00" Then
                dataRow = dsUser.Tables("User").NewRow
                dataRow(0) = gvRight.GetFocusedRowCellValue("UserId")
                dataRow(1) = gvRight.GetFocusedRowCellValue("User")
                dsUser.Tables("User").Rows.Add(dataRow)
                dsUser.Tables("User").AcceptChanges()
                StrDelete = StrDelete & gvRight.GetFocusedRowCellValue("UserId") & ","
            Else
                dataRow = dsUser.Tables("Groupmaster").NewRow
                dataRow(0) = gvRight.GetFocusedRowCellValue("GroupId")
                dataRow(1) = gvRight.GetFocusedRowCellValue("User")
                dsUser.Tables("Groupmaster").Rows.Add(dataRow)
                dsUser.Tables("Groupmaster").AcceptChanges()
                StrDelete = StrDelete & gvRight.GetFocusedRowCellValue("GroupId") & "  ,"
            End If
            ' The guards and the list bookkeeping use the focused row, but this call deletes
            ' whatever rows are selected in the grid.
            gvRight.DeleteSelectedRows()
            gdRight.Refresh()
            CmdApply.Enabled = True
            blnSecurity = True
            EnableDisableSetting()
        Catch exp As Exception
            WriteLog(exp.ToString())
            If Show_Error = True Then
                MessageBox.Show(exp.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Draws the name column itself: an icon in a 16x16 box, then the text shifted 16 pixels right,
    ''' on one line with an ellipsis.
    ''' </summary>
    Private Sub gvRight_CustomDrawCell(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvRight.CustomDrawCell
        Try
            Dim rectF1 As RectangleF = New RectangleF( _
                e.Bounds.X + 16, e.Bounds.Y, e.Bounds.Width - 16, e.Bounds.Height)
            Using stringF As New StringFormat
            stringF.FormatFlags = StringFormatFlags.NoWrap
            stringF.Trimming = StringTrimming.EllipsisCharacter
            If e.Column.Name = "colUser" Then
                ' imgUser image 0 marks user rows (GroupId "GR00"). Image 1 marks every other row,
                ' that is, groups.
                If gvRight.GetRowCellValue(e.RowHandle, "GroupId") = "GR00" Then
                    e.Graphics.DrawImage(imgUser.Images(0), New Rectangle( _
                   e.Bounds.X, e.Bounds.Y, 16, 16))
                    e.Graphics.DrawString( _
                   e.DisplayText, e.Appearance.Font, Brushes.Black, rectF1, stringF)

                Else
                    e.Graphics.DrawImage(imgUser.Images(1), New Rectangle( _
                e.Bounds.X, e.Bounds.Y, 16, 16))
                    e.Graphics.DrawString( _
                   e.DisplayText, e.Appearance.Font, Brushes.Black, rectF1, stringF)

                End If
                ' Setting Handled stops the grid from drawing its default text over the custom
                ' drawing. Other columns are left to the default drawing.
                e.Handled = True
            End If
            End Using
        Catch exp As Exception
            WriteLog(exp.ToString())
            If Show_Error = True Then
                MessageBox.Show(exp.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each time a tab is opened, the controls on it are locked according to the current user's
    ''' rights on this item. Only the security tab turns any controls back on.
    ''' </summary>
    Private Sub tabbctrlNew_SelectedPageChanged(ByVal sender As Object, _
        ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tabctrlNew.SelectedPageChanged
        Try
            Select Case tabctrlNew.SelectedTabPageIndex
                Case 0
                    ' Without write rights, the name and description are read-only. The version
                    ' box stays editable only when the current user is the version owner.
                    If FileFolderRight(strFileFolderID, RIGHT.FWRITE, Nothing) = False Then
                        txtName.Properties.ReadOnly = True
                        txtDescr.Properties.ReadOnly = True
                        If strVersionOwner.Trim = strUserId.Trim Then
                            txtVer.Properties.ReadOnly = False
                        Else
                            txtVer.Properties.ReadOnly = True
                        End If
                    End If
                    ' When the user has no right to change the owner, the owner button is
                    ' disabled, and so is the ninth rights checkbox, which fills the "Change
                    ' Owner" column. That user therefore cannot give this right to others.
                    If FileFolderRight(strFileFolderID, RIGHT.FCHANGEOWNER, Nothing) = True Then
                        cmdOwn.Enabled = True
                        blnOwnerChange = True
                    Else
                        cmdOwn.Enabled = False
                        clboxRight.Items(8).Enabled = False
                    End If
                Case 1
                    ' Folder ids ("FD") need the change-profile right to edit the profile. File
                    ' ids ("FL") need the write right instead. Both cases lock the same five
                    ' columns and controls.
                    If strFileFolderID.StartsWith("FD") = True Then
                        If FileFolderRight(strFileFolderID, RIGHT.FCHANGEPROFILE, Nothing) = False Then
                            gvProfile.Columns(0).OptionsColumn.AllowEdit = False
                            gvProfile.Columns(1).OptionsColumn.AllowEdit = False
                            gvProfile.Columns(2).OptionsColumn.AllowEdit = False
                            gvProfile.Columns(3).OptionsColumn.AllowEdit = False
                            gvProfile.Columns(4).OptionsColumn.AllowEdit = False
                            gvProfile.OptionsBehavior.Editable = False
                            chkProfileSub.Enabled = False
                            cmbProfile.Enabled = False
                        End If
                    ElseIf strFileFolderID.StartsWith("FL") = True Then
                        If FileFolderRight(strFileFolderID, RIGHT.FWRITE, Nothing) = False Then
                            gvProfile.Columns(0).OptionsColumn.AllowEdit = False
                            gvProfile.Columns(1).OptionsColumn.AllowEdit = False
                            gvProfile.Columns(2).OptionsColumn.AllowEdit = False
                            gvProfile.Columns(3).OptionsColumn.AllowEdit = False
                            gvProfile.Columns(4).OptionsColumn.AllowEdit = False
                            gvProfile.OptionsBehavior.Editable = False
                            chkProfileSub.Enabled = False
                            cmbProfile.Enabled = False
                        End If
                    End If
                Case 2
                    ' The option to apply security to sub-items is turned off for files.
                    If strFileFolderID.Substring(0, 2) = "FL" Then
                        chkSecSub.Enabled = False
                    End If
                    gvRight.OptionsSelection.EnableAppearanceFocusedRow = False
                    ' With the change-security right, the security group and Add are turned on.
                    ' Without it, blnRight is set and Add, Remove, the group and the subfolder
                    ' option are all disabled.
                    If FileFolderRight(strFileFolderID, RIGHT.FCHANGESECURITY, Nothing) = True Then
                        grpSecurity.Enabled = True
                        cmdAdd.Enabled = True
                    Else
                        blnRight = True
                        cmdAdd.Enabled = False
                        cmdRemove.Enabled = False
                        grpSecurity.Enabled = False
                        chkSecSub.Enabled = False
                    End If
                Case 3
                    ' Audit settings can be edited only by users with write rights.
                    If FileFolderRight(strFileFolderID, RIGHT.FWRITE, Nothing) = False Then
                        pnlAuditSetting.Enabled = False
                        chkSubsettings.Enabled = False
                    End If
                Case 4

            End Select
        Catch exp As Exception
            WriteLog(exp.ToString())
            If Show_Error = True Then
                MessageBox.Show(exp.ToString)
            End If
        End Try
    End Sub
#End Region
End Class
End Namespace
