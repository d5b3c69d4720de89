' Event handlers for a file or folder edit form, built around one rule: the first two characters
' of strFileFolderID, "FL" or "FD", decide how edits are treated. Edits in the general, profile,
' property and owner areas set flags such as blnGeneral, blnProfile and blnCCSet and enable
' CmdApply. In the profile grid, column 0 holds the row check marks and column 4 marks at most one
' checked row. Changing the owner rebuilds the user/group lists through RefreshSecurity and then
' checks the rights again. EnableDisableSetting reads blnClickUser and blnRight to decide which
' security controls are usable.
Imports ZenriMex
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Namespace Global.ZenleRex
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declare Variable"
#End Region

#Region "Other function"

#Region "rpiAddChkbox_Click to Add Checkbox"
    ''' <summary>
    ''' Sets column 0 and column 4 of the focused row together, and only in two cases. If no row is
    ''' checked yet, the focused row gets both marks. If the focused row is the checked one and
    ''' holds both marks, both are cleared. Column 4 then moves to the first row still checked in
    ''' column 0. If another row is checked and the focused row is not, nothing changes, but the
    ''' Apply flags below are still set.
    ''' </summary>
    Private Sub rpiAddChkbox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rpiAddChkbox.Click
        Try
            Dim intRowindex As Integer = gvProfile.FocusedRowHandle
            Dim blnISChk, i As Boolean
            Dim intCheck As Integer
            blnISChk = False
            i = False
            ' blnISChk becomes True as soon as any row in the grid has "1" in column 0.
            For intCheck = 0 To gvProfile.RowCount - 1
                If gvProfile.GetRowCellValue(intCheck, gvProfile.Columns(0)) = "1" Then
                    blnISChk = True
                    Exit For
                End If
            Next
            ' Every pass reads the focused row, so i ends True only when the grid has rows and the
            ' focused row's column 0 is "1".
            For intCheck = 0 To gvProfile.RowCount - 1
                If gvProfile.GetRowCellValue(intRowindex, gvProfile.Columns(0)) = "1" Then
                    i = True
                    Exit For
                End If
            Next
            If blnISChk = False And i = False Then
                gvProfile.SetRowCellValue(intRowindex, gvProfile.Columns(4), "1")
                gvProfile.SetRowCellValue(intRowindex, gvProfile.Columns(0), "1")
                dtfolprof.AcceptChanges()
            End If
            If blnISChk = True And i = True Then
                If gvProfile.GetRowCellValue(intRowindex, gvProfile.Columns(0)) = "1" And gvProfile.GetRowCellValue(intRowindex, gvProfile.Columns(4)) = "1" Then
                    gvProfile.SetRowCellValue(intRowindex, gvProfile.Columns(0), "0")
                    gvProfile.SetRowCellValue(intRowindex, gvProfile.Columns(4), "0")
                    dtfolprof.AcceptChanges()
                    ' After the focused row is cleared, column 4 passes to the first row that
                    ' still has column 0 checked, so it does not stay unset while a checked row
                    ' exists.
                    For intCheck = 0 To Me.gvProfile.RowCount - 1
                        If gvProfile.GetRowCellValue(intCheck, gvProfile.Columns(0)) = "1" Then
                            gvProfile.SetRowCellValue(intCheck, gvProfile.Columns(4), "1")
                            dtfolprof.AcceptChanges()
                            Exit For
                        End If
                    Next
                End If
            End If
            ' Runs whichever branch was taken, so a click that changes nothing still marks the
            ' profile as changed.
            CmdApply.Enabled = True
            blnProfile = True
        Catch Ex As Exception
            WriteLog(Ex.ToString)
            If Show_Error = True Then MessageBox.Show(Ex.ToString)
        End Try
    End Sub
#End Region

#Region "cmdOwn_Click"
    Private Sub cmdOwn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOwn.Click
        Try
            ' DialogResult is read after Close, and the form keeps the value set when the dialog
            ' ended.
            frmobjchown = New frmChangeOwner(strOwnID, strFileFolderID)
            frmobjchown.Text = strDVTitle & " - Change Owner"
            frmobjchown.ShowDialog()
            frmobjchown.Close()
            ' Owner label, strOwnID and the security lists change only when the dialog returns OK;
            ' any other result leaves them as they were.
            If frmobjchown.DialogResult = Windows.Forms.DialogResult.OK Then
                lblOwn.Text = frmobjchown.strOwnr
                strOwnID = frmobjchown.strOwnIDr
                ' The user/group data is rebuilt before the rights checks below, so those checks
                ' and the security grid see the new owner.
                RefreshSecurity()
                ' If write access is lost, name and description become read-only. The version note
                ' stays editable only for the user recorded in strVersionOwner, compared after
                ' trimming.
                If FileFolderRight(strFileFolderID, RIGHT.FWRITE, Nothing) = False Then
                    Me.txtName.Properties.ReadOnly = True
                    Me.txtDescr.Properties.ReadOnly = True
                    If strVersionOwner.Trim = strUserId.Trim Then
                        Me.txtVer.Properties.ReadOnly = False
                    Else
                        Me.txtVer.Properties.ReadOnly = True
                    End If
                End If
                ' blnOwnerChange is set True only here. Without the right, item 8 of clboxRight is
                ' disabled, and clboxRight_ItemChecking keeps it unchecked.
                If FileFolderRight(strFileFolderID, RIGHT.FCHANGEOWNER, Nothing) Then
                    cmdOwn.Enabled = True
                    blnOwnerChange = True
                Else
                    cmdOwn.Enabled = False
                    clboxRight.Items(8).Enabled = False
                End If
            End If
        Catch Ex As Exception
            WriteLog(Ex.ToString)
            If Show_Error = True Then MessageBox.Show(Ex.ToString)
        End Try
    End Sub
#End Region

#Region "Enable CmdApply On Name Change"
    Private Sub txtName_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.EditValueChanged
        Try
            blnGeneral = True
            Me.CmdApply.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Enable CmdApply on Description Change"
    Private Sub txtDescr_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescr.EditValueChanged
        Try
            blnGeneral = True
            Me.CmdApply.Enabled = True
        Catch Ex As Exception
            WriteLog(Ex.ToString)
            If Show_Error = True Then MessageBox.Show(Ex.ToString)
        End Try
    End Sub
#End Region

#Region "Enable CmdApply on Icon Change"
    Private Sub imgIcon_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgIcon.SelectedIndexChanged
        Try
            blnGeneral = True
            Me.CmdApply.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Enable CmdApply On Versionnote change"
    Private Sub txtVer_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVer.EditValueChanged
        Try
            ' Only ids starting with "FL" mark the version note and general settings as changed.
            ' An id shorter than two characters makes Substring throw, which the Catch logs.
            If (strFileFolderID.ToString).Substring(0, 2) = "FL" Then
                blnVersionNote = True
                blnGeneral = True
                Me.CmdApply.Enabled = True
            Else
                blnVersionNote = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region "chkProfileSub_EditValueChanging to enable apply button if property value is changed"
    ''' <summary>
    ''' Fires on any pending change to the checkbox, before it is committed.
    ''' </summary>
    Private Sub chkProfileSub_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles chkProfileSub.EditValueChanging
        Try
            Me.CmdApply.Enabled = True
            blnProfile = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "rpiChkbox_CheckStateChanged to check which Checkbox is checked"
    ''' <summary>
    ''' Copies the focused row's column 0 into its column 4. When that value is "1", column 4 is
    ''' cleared on every other row, so only the focused row keeps it. blndefa records whether that
    ''' happened, and gvProfile_CellValueChanged uses it for "FD" ids.
    ''' </summary>
    Private Sub rpiChkbox_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rpiChkbox.CheckStateChanged
        Try
            Dim intRowindex As Short
            blndefa = False
            intRowindex = CShort(gvProfile.FocusedRowHandle)
            If gvProfile.GetRowCellValue(intRowindex, gvProfile.Columns(0)) = "1" Then
                Me.gvProfile.SetRowCellValue(intRowindex, gvProfile.Columns(4), "1")
                dtfolprof.AcceptChanges()
                blndefa = True
            Else
                Me.gvProfile.SetRowCellValue(intRowindex, gvProfile.Columns(4), "0")
                dtfolprof.AcceptChanges()
                blndefa = False
            End If
            ' Example with three rows and row 1 focused and checked: rows 0 and 2 get "0" in
            ' column 4 and row 1 keeps "1".
            If blndefa = True Then
                For intCheck As Short = 0 To Me.gvProfile.RowCount - 1
                    If intCheck <> intRowindex Then
                        gvProfile.SetRowCellValue(intCheck, gvProfile.Columns(4), "0")
                        dtfolprof.AcceptChanges()
                    End If
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "hkLinkTo_OpenLink to open Link Page"
    Private Sub hkLinkTo_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hkLinkTo.OpenLink
        Try
            Dim objLinkto As New frmLinkFiles(strFileFolderID.Trim, strFileName.Trim)
            objLinkto.ShowDialog()
        Catch Ex As Exception
            WriteLog(Ex.ToString)
            If Show_Error Then MessageBox.Show(Ex.ToString)
        End Try
    End Sub
#End Region

#Region "to verify property value with sub-property rules applied"
    ''' <summary>
    ''' "FL" ids mark the profile as changed on any cell edit and check the colValue text. "FD" ids
    ''' count an edit as a change only while blndefa is True.
    ''' </summary>
    Private Sub gvProfile_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvProfile.CellValueChanged
        Try
            If strFileFolderID.Substring(0, 2) = "FL" Then
                blnProfile = True
                Me.CmdApply.Enabled = True
                ' When CheckPropertyValue returns True for the entered value, the cell is blanked
                ' and message "A11" is shown.
                If CheckPropertyValue(gvProfile.GetRowCellValue(e.RowHandle, gvProfile.Columns.ColumnByName("colValue")).ToString) Then
                    gvProfile.SetRowCellValue(e.RowHandle, gvProfile.Columns.ColumnByName("colValue"), "")
                    XtraMessageBox.Show(Message("A11"), strDVTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                End If
            End If
            If strFileFolderID.Substring(0, 2) = "FD" Then
                If blndefa = True Then
                    blnProfile = True
                    Me.CmdApply.Enabled = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "frmEditCabinetFolder_Closed to Optimize Memory On Close Event"
    ''' <summary>
    ''' Removes this form's entry from hstfrmedit. For drawer mode ("DR") the key is the drawer id
    ''' found for the folder; otherwise it is strFileFolderID.
    ''' </summary>
    Private Sub frmEditCabinetFolder_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            If drwr = "DR" Then
                Dim dr As String
                ' Single quotes in the id are doubled so the value stays inside the SQL string
                ' literal.
                dr = objDB.cmdExecuteScalar("select drawerid from drawer where folderid='" & Replace(strFileFolderID, "'", "''") & "'", False)
                hstfrmedit.Remove(dr)
            Else
                hstfrmedit.Remove(strFileFolderID)
                ' dslkp is disposed only in the non-drawer branch.
                dslkp.Dispose()
            End If
            OptimizeMemory()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Right Grid Sort"
    ''' <summary>
    ''' Clicking the "colUser" header toggles the sort of dtRight. Tag always sorts ascending first,
    ''' and User alternates between ascending and descending.
    ''' </summary>
    Private Sub gdRight_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdRight.MouseUp
        Try
            ' Static keeps the value between calls, so the first click sorts ascending, the second
            ' descending, and so on.
            Static blnSortAsc As Boolean = True
            If e.Button = MouseButtons.Left Then
                If Me.gvRight.CalcHitInfo(New Point(e.X, e.Y)).InColumn Then
                    If Me.gvRight.CalcHitInfo(New Point(e.X, e.Y)).Column.Name = "colUser" Then
                        If blnSortAsc = True Then
                            Me.dtRight.DefaultView.Sort = "Tag,User"
                            blnSortAsc = False
                        Else
                            Me.dtRight.DefaultView.Sort = "Tag,User desc"
                            blnSortAsc = True
                        End If
                    End If
                End If
            End If
        Catch Ex As Exception
            WriteLog(Ex.ToString)
            If Show_Error = True Then MessageBox.Show(Ex.ToString)
        End Try
    End Sub
#End Region

#Region "EnableDisableSetting Code"

    ''' <summary>
    ''' Sets cmdAdd, cmdRemove and grpSecurity from the selected tab (0 = users, 1 = groups), the
    ''' list selection, and whether a list (blnClickUser True) or the rights grid was clicked last.
    ''' </summary>
    Private Sub EnableDisableSetting()
        Try
            ' When blnRight is True, all of these controls keep their current state.
            If blnRight = True Then Exit Sub
            ' And binds tighter than OrElse, so this reads: users tab with no user selected, or
            ' groups tab with no group selected.
            If tabctrlUG.SelectedTabPageIndex = 0 And ilbxUser.SelectedIndices.Count = 0 OrElse tabctrlUG.SelectedTabPageIndex = 1 And ilbxGroup.SelectedIndices.Count = 0 Then
                cmdAdd.Enabled = False
            Else
                cmdAdd.Enabled = True
            End If

            If blnClickUser = True Then
                ' After a list click, the security group is disabled when the table behind the
                ' current tab has no rows.
                If tabctrlUG.SelectedTabPageIndex = 0 And dsUser.Tables("User").Rows.Count = 0 OrElse tabctrlUG.SelectedTabPageIndex = 1 And dsUser.Tables("Groupmaster").Rows.Count = 0 Then
                    grpSecurity.Enabled = False
                Else
                    Me.grpSecurity.Enabled = True
                End If
            End If

            ' When no grid rows are selected, cmdRemove keeps its previous state.
            If gvRight.SelectedRowsCount > 0 Then
                If blnClickUser = False Then
                    cmdRemove.Enabled = True
                Else
                    cmdRemove.Enabled = False
                End If
            End If
            If blnClickUser = False Then
                ' Rights for the owner's own row cannot be edited. The DBNull test comes first so
                ' that OrElse skips the comparison for group rows.
                If gvRight.GetFocusedRowCellValue("UserId") Is System.DBNull.Value OrElse (gvRight.GetFocusedRowCellValue("UserId") <> strOwnID) Then
                    ' Rows for group "GR01" or user "UR0001" also keep the security group
                    ' disabled.
                    If (Not gvRight.GetFocusedRowCellValue("GroupId") Is System.DBNull.Value AndAlso gvRight.GetFocusedRowCellValue("GroupId") = "GR01") OrElse (Not gvRight.GetFocusedRowCellValue("UserId") Is System.DBNull.Value AndAlso gvRight.GetFocusedRowCellValue("UserId") = "UR0001") Then
                        grpSecurity.Enabled = False
                    Else
                        If blnRight = True Then
                            grpSecurity.Enabled = False
                        Else
                            grpSecurity.Enabled = True
                        End If
                    End If
                Else
                    grpSecurity.Enabled = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#Region "User/Group Listbox Click Event"

    ''' <summary>
    ''' Selects the list path in EnableDisableSetting, but only if the list has items.
    ''' </summary>
    Private Sub ilbxUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ilbxUser.Click
        Try
            If ilbxUser.ItemCount > 0 Then
                blnClickUser = True
            Else
                blnClickUser = False
            End If
            EnableDisableSetting()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub ilbxGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ilbxGroup.Click
        Try
            If ilbxGroup.ItemCount > 0 Then
                blnClickUser = True
            Else
                blnClickUser = False
            End If
            EnableDisableSetting()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

#End Region

#Region "Advanced Search"

    ''' <summary>
    ''' blndt is set on mouse-up and again when the pointer leaves dte. Neither handler clears it.
    ''' </summary>
    Private Sub dte_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dte.MouseUp
        blndt = True
    End Sub
    Private Sub dte_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dte.MouseLeave
        blndt = True
    End Sub

#End Region

#Region "Folder ownership change "
    ''' <summary>
    ''' Clears the columns of the first two tables and then removes all tables before refilling. If
    ''' dsUser has fewer than two tables, Tables(1) throws, the Catch logs it, and the refill is
    ''' skipped.
    ''' </summary>
    Private Sub RefreshSecurity()
        Try
            dsUser.Tables(0).Columns.Clear()
            dsUser.Tables(1).Columns.Clear()
            dsUser.Tables.Clear()

            FillUserGropup()
            ' FillGridRight runs after FillUserGropup, so the rights grid is rebuilt from the
            ' newly filled user/group data.
            FillGridRight(True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Until blnOwnerChange is True, any item check in clboxRight forces item 8 unchecked and
    ''' disabled. The event itself is not cancelled.
    ''' </summary>
    Private Sub clboxRight_ItemChecking(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckingEventArgs) Handles clboxRight.ItemChecking
        If blnOwnerChange = False Then
            clboxRight.Items(8).CheckState = CheckState.Unchecked
            clboxRight.Items(8).Enabled = False
        End If
    End Sub

#Region "Custom / Default Property"

#Region "Add Property"
    ''' <summary>
    ''' Moves the focused row into dsAssgProp, from the available-property grid when blnDP is set or
    ''' from the default-column grid when blnDC is set. If both flags are True, both moves happen in
    ''' one click.
    ''' </summary>
    Private Sub cmdAddProperty_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddProperty.Click
        Try
            If blnDP = True Then
                If gvAvailProp.SelectedRowsCount > 0 Then
                    Dim dsr As DataRow = dsAssgProp.Tables(0).NewRow
                    dsr(0) = gvAvailProp.GetRowCellValue(gvAvailProp.FocusedRowHandle, gvAvailProp.Columns(0))
                    dsr(1) = gvAvailProp.GetRowCellValue(gvAvailProp.FocusedRowHandle, gvAvailProp.Columns(1))
                    ' The new row's column 2 is the last grid row's column 2 plus one. Example: if
                    ' the last row holds 3, the new row gets 4.
                    dsr(2) = gvAssgProp.GetRowCellValue(gvAssgProp.RowCount - 1, gvAssgProp.Columns(2)) + 1
                    dsAssgProp.Tables(0).Rows.Add(dsr)
                    dsAvailProp.Tables(0).Rows.Remove(gvAvailProp.GetDataRow(gvAvailProp.FocusedRowHandle))
                    gvAvailProp.RefreshData()

                    ' Sorting and copying the view with ToTable puts the rows in column 2 order in
                    ' the new table. The grid's last row then holds the largest number for the
                    ' next add.
                    dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                    Dim dt As New DataTable
                    dt = dsAssgProp.Tables(0).DefaultView.ToTable
                    dsAssgProp.Tables.Clear()
                    dsAssgProp.Tables.Add(dt)
                    ' The table is replaced rather than refreshed, so the grid must be bound again
                    ' to the new table.
                    gdAssgProp.DataSource = dsAssgProp.Tables(0)
                    gvAssgProp.RefreshData()
                    CmdApply.Enabled = True
                    blnCCSet = True
                End If
            End If
            ' Same move as above, taking the row from dsDefProp, so the number continues from the
            ' same assigned list.
            If blnDC = True Then
                If gvDefCol.SelectedRowsCount > 0 Then
                    Dim dsr As DataRow = dsAssgProp.Tables(0).NewRow
                    dsr(0) = gvDefCol.GetRowCellValue(gvDefCol.FocusedRowHandle, gvDefCol.Columns(0))
                    dsr(1) = gvDefCol.GetRowCellValue(gvDefCol.FocusedRowHandle, gvDefCol.Columns(1))
                    dsr(2) = gvAssgProp.GetRowCellValue(gvAssgProp.RowCount - 1, gvAssgProp.Columns(2)) + 1
                    dsAssgProp.Tables(0).Rows.Add(dsr)
                    dsDefProp.Tables(0).Rows.Remove(gvDefCol.GetDataRow(gvDefCol.FocusedRowHandle))
                    gvDefCol.RefreshData()

                    dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                    Dim dt As New DataTable
                    dt = dsAssgProp.Tables(0).DefaultView.ToTable
                    dsAssgProp.Tables.Clear()
                    dsAssgProp.Tables.Add(dt)
                    gdAssgProp.DataSource = dsAssgProp.Tables(0)
                    gvAssgProp.RefreshData()
                    blnCCSet = True
                    CmdApply.Enabled = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region
#End Region

#End Region

End Class
End Namespace
