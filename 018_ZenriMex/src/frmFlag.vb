' Maintains the flags stored in FLAGMASTER, each a name paired with an icon index into
' objMain.ImgFlag. Load reads every flag into dsFlg, adds a column holding the icon image, binds
' the grid and collapses the form to hide the details group. Add and Edit expand the form, unlock
' the name box, and fill the icon combo with indexes no other flag uses. Save validates the input,
' checks the database for a clashing name or icon, writes with SQL and mirrors the change into
' dsFlg so the grid updates without a reload. strRecMode carries the Add or Edit choice from the
' button click to Save, and Save or Cancel then collapse the form and lock the fields again.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DVCommon

Public Class frmFlag
    ''' <summary>
    ''' Holds the FLAGMASTER rows in Tables(0), keyed on FLAGID, plus an added FLAG column with each
    ''' row's image; the grid is bound directly to this table.
    ''' </summary>
    Private dsFlg As DataSet
    ''' <summary>
    ''' ID of the flag last picked, edited, deleted or inserted.
    ''' </summary>
    Private strFlagID As String
    ''' <summary>
    ''' "Add" or "Edit" while the details group is open, and "" otherwise; cmdSave_Click branches on
    ''' it and does no database write when it is "".
    ''' </summary>
    Private strRecMode As String
    ''' <summary>
    ''' Picture editor used to draw the FLAG column's images in the grid.
    ''' </summary>
    Private cmbImg As RepositoryItemPictureEdit
    ''' <summary>
    ''' Full height of the form as designed, captured before Load collapses it; compared with the
    ''' current height to tell whether the details group is showing.
    ''' </summary>
    Private intFormHeight As Integer
    Private Sub cmdAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddNew.Click
        Try
            Dim blnflg As Boolean
            Dim intRowCnt As Integer
            Dim shtValCnt As Short
            ' The form grows only while it is collapsed. For example, with a designed height of
            ' 400, a group of 120 and a Save button of 25, Load leaves 242; this test sees 242 and
            ' adds 158 back to reach 400, so a second click finds 400 and adds nothing.
            If intFormHeight <> Me.Height Then
                Me.Height = Me.Height + grpFlagDetails.Height + cmdSave.Height + 13
            End If
            strRecMode = "Add"
            Call ClearField()
            cmdAddNew.Text = My.Resources.ButtonCaptionSave
            cmdDelete.Enabled = False
            cmdUpdate.Enabled = False
            cmdCancel.Enabled = True
            cmdSave.Enabled = True
            cmdClose.Visible = False
            ' Unlocks the name box and disables the grid, so the selection cannot change while a
            ' new flag is typed.
            Call FldLock(False)
            txtFlgName.Focus()
            cmbIcon.Properties.Items.Clear()
            cmbIcon.Properties.SmallImages = objMain.ImgFlag
            ' Offers only icons no flag has: for each image index the inner loop scans the
            ' FLAGIMAGEID column, which is ordinal 2 in the load query, and skips the index on a
            ' match. With 5 images and flags on 1 and 3, the list is 0, 2, 4.
            For intRowCnt = 0 To objMain.ImgFlag.Images.Count - 1
                blnflg = False
                For shtValCnt = 0 To dsFlg.Tables(0).Rows.Count - 1
                    If intRowCnt = dsFlg.Tables(0).Rows(shtValCnt).Item(2).ToString() Then
                        blnflg = True
                        Exit For
                    End If
                Next shtValCnt
                If blnflg = False Then
                    cmbIcon.Properties.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", intRowCnt, intRowCnt)})
                End If
            Next intRowCnt
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
    ''' <summary>
    ''' True locks the form for browsing, with a read-only name and a usable grid; False opens it
    ''' for editing, disabling the grid and greying its rows.
    ''' </summary>
    Private Sub FldLock(ByVal blnFlg As Boolean)
        Try
            txtFlgName.Properties.ReadOnly = blnFlg
            grdFlag.Enabled = blnFlg
            If blnFlg = True Then
                gvFlg.Appearance.Row.ForeColor = Color.Black
            Else
                gvFlg.Appearance.Row.ForeColor = Color.LightSlateGray
            End If
            grdFlag.Update()
            ' Lets the grid repaint with its new colour before the handler that called this goes
            ' on.
            Application.DoEvents()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
    Private Sub ClearField()
        Try
            txtFlgName.Text = ""
            ' The chosen icon reaches cmdSave_Click only through cmbIcon.Tag, which
            ' cmbIcon_SelectedIndexChanged sets from this selection.
            cmbIcon.SelectedIndex = -1
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Try
            Dim intRowCnt As Integer
            Dim bln As Boolean
            Dim shtValCnt, shtValCnt1 As Short

            strRecMode = "Edit"
            FldLock(False)
            grdFlag.Update()
            grdFlag.Refresh()
            If intFormHeight <> Me.Height Then
                Me.Height = Me.Height + grpFlagDetails.Height + cmdSave.Height + 13
            End If

            cmdAddNew.Enabled = False
            cmdDelete.Enabled = False
            cmdSave.Enabled = True
            cmdCancel.Enabled = True
            cmdClose.Visible = False
            ' Name and ID come from the first selected row, while the icon below is read from the
            ' focused row.
            strFlagID = gvFlg.GetRowCellValue(gvFlg.GetSelectedRows(0), ("FLAGID"))
            txtFlgName.Text = gvFlg.GetRowCellValue(gvFlg.GetSelectedRows(0), "FLGNAME")
            cmbIcon.Properties.Items.Clear()
            cmbIcon.Properties.SmallImages = objMain.ImgFlag
            For intRowCnt = 0 To objMain.ImgFlag.Images.Count - 1
                bln = False
                For shtValCnt = 0 To dsFlg.Tables(0).Rows.Count - 1
                    ' Like the Add list, but the edited flag's own icon is kept, so its current
                    ' icon stays selectable; for flags on 1 and 3 while editing the one on 3, the
                    ' list is 0, 2, 3, 4.
                    If (intRowCnt = dsFlg.Tables(0).Rows(shtValCnt).Item(2).ToString()) And (intRowCnt <> gvFlg.GetRowCellValue(gvFlg.FocusedRowHandle, ("FLAGIMAGEID"))) Then
                        bln = True
                        Exit For
                    End If
                Next shtValCnt
                If bln = False Then
                    cmbIcon.Properties.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", intRowCnt, intRowCnt)})
                End If
            Next intRowCnt
            ' Sets the value, then the loop below also moves the selected index to the matching
            ' item, which fires cmbIcon_SelectedIndexChanged and fills Tag.
            cmbIcon.Value = gvFlg.GetRowCellValue(gvFlg.FocusedRowHandle, "FLAGIMAGEID")
            For shtValCnt1 = 0 To cmbIcon.Properties.Items.Count - 1
                If cmbIcon.Value = cmbIcon.Properties.Items(shtValCnt1).Value Then
                    cmbIcon.SelectedIndex = shtValCnt1
                    Exit For
                End If
            Next shtValCnt1
            gvFlg.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub frmFlag_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            ' Must be read before the next line shrinks the form, since every later expand test
            ' compares against it.
            intFormHeight = Me.Height
            ' Collapses the form by the same amount that the Add and Edit handlers add back and
            ' that Save and Cancel take away again.
            Me.Height = Me.Height - grpFlagDetails.Height - cmdSave.Height - 13

            dsFlg = New DataSet
            Dim dcFlgImg As DataColumn
            Dim intRowCnt As Integer
            Dim bln As Boolean
            Dim shtValCnt As Short

            cmbIcon.Properties.SmallImages = objMain.ImgFlag
            objDB.cmdDataset("SELECT FLAGID,FLGNAME,FLAGIMAGEID  FROM FLAGMASTER ORDER BY UPPER(FLGNAME)", dsFlg, "FLAG")
            ' The key's first column is FLAGID; cmdSave_Click relies on this key through Rows.Find
            ' when editing.
            Dim colPkColumns(1) As DataColumn
            colPkColumns(0) = dsFlg.Tables(0).Columns("FLAGID")
            ' Builds the first icon list with every index not yet held by a flag, the same rule
            ' the Add handler applies.
            For intRowCnt = 0 To objMain.ImgFlag.Images.Count - 1
                bln = False
                For shtValCnt = 0 To dsFlg.Tables(0).Rows.Count - 1
                    If intRowCnt = dsFlg.Tables(0).Rows(shtValCnt).Item("FLAGIMAGEID").ToString() Then
                        bln = True
                        Exit For
                    End If
                Next shtValCnt
                If bln = False Then
                    cmbIcon.Properties.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", intRowCnt, intRowCnt)})
                End If
            Next intRowCnt
            ' Extra untyped column that holds each flag's image from ImgFlag, so the grid can show
            ' the icon next to the name.
            dcFlgImg = New DataColumn("FLAG", Type.GetType("System.Object"))
            dsFlg.Tables(0).Columns.Add(dcFlgImg)
            dsFlg.Tables(0).PrimaryKey = colPkColumns

            Call FillFlags()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
    Private Sub FillFlags()
        Try
            Dim intLoopCnt As Integer

            grdFlag.DataSource = dsFlg.Tables(0)
            ' Creates grid columns from the table, including FLAG, which is why the column lookups
            ' below by name work.
            gvFlg.PopulateColumns()
            gvFlg.Columns("FLGNAME").Caption = My.Resources.Grid_Cap_flagname
            cmbImg = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
            ' A visible index of -1 hides the ID and image index columns while keeping them
            ' readable through GetRowCellValue.
            gvFlg.Columns("FLAGID").VisibleIndex = -1
            gvFlg.Columns("FLAGIMAGEID").VisibleIndex = -1
            For intLoopCnt = 0 To dsFlg.Tables(0).Rows.Count - 1
                ' Indexes ImgFlag by the row's FLAGIMAGEID value, ordinal 2, to store the image
                ' itself in the FLAG column.
                dsFlg.Tables(0).Rows(intLoopCnt)("FLAG") = objMain.ImgFlag.Images.Item(dsFlg.Tables(0).Rows(intLoopCnt).Item(2))
            Next intLoopCnt
            grdFlag.RepositoryItems.Add(cmbImg)
            gvFlg.Columns("FLAG").OptionsColumn.AllowEdit = True
            gvFlg.Columns("FLAG").ColumnEdit = cmbImg
            ' AllowEdit ends false, so the picture editor only draws the image and a click cannot
            ' change it.
            gvFlg.Columns("FLAG").OptionsColumn.AllowEdit = False

            gvFlg.Columns("FLGNAME").Width = 150
            gvFlg.Columns("FLAG").Caption = My.Resources.Grid_Cap_flagicon
            ' Edit and Delete need a row to act on, so they start disabled on an empty table.
            If gvFlg.RowCount > 0 Then
                Me.cmdUpdate.Enabled = True
                Me.cmdDelete.Enabled = True
            Else
                Me.cmdUpdate.Enabled = False
                Me.cmdDelete.Enabled = False
            End If
            Call ClearField()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub grdFlag_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdFlag.Click
        Try
            ' The first selected row must exist; otherwise only Edit is turned off.
            If gvFlg.RowCount > 0 AndAlso gvFlg.GetSelectedRows(0) <> -1 Then
                Me.cmdAddNew.Text = My.Resources.ButtonCaptionAdd
                Me.cmdUpdate.Text = My.Resources.ButtonCaptionEdit
                strFlagID = gvFlg.GetRowCellValue(gvFlg.GetSelectedRows(0), ("FLAGID"))
                txtFlgName.Text = gvFlg.GetRowCellValue(gvFlg.GetSelectedRows(0), "FLGNAME")
                cmbIcon.SelectedIndex = -1
                ' Selects the combo item whose value equals the flag's image index. Lists built by
                ' Load or Add leave out icons already in use, so there the flag's own icon has no
                ' item and the index stays at -1.
                For shtIdx As Short = 0 To cmbIcon.Properties.Items.Count - 1
                    If cmbIcon.Properties.Items(shtIdx).Value = gvFlg.GetRowCellValue(gvFlg.FocusedRowHandle, "FLAGIMAGEID") Then
                        cmbIcon.SelectedIndex = shtIdx
                        Exit For
                    End If
                Next shtIdx
                Me.cmdDelete.Enabled = True
                Me.cmdUpdate.Enabled = True
                Me.cmdAddNew.Enabled = True
                Me.cmdCancel.Enabled = False
                ' Clicking a row ends any Add or Edit as far as Save is concerned.
                strRecMode = ""
            Else
                Me.cmdUpdate.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try

    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Try
            strFlagID = gvFlg.GetRowCellValue(gvFlg.GetSelectedRows(0), ("FLAGID"))
            ' Deletes only when a row is selected and the user answers Yes to the confirmation.
            If gvFlg.GetSelectedRows(0) >= 0 Then
                If XtraMessageBox.Show(Message("A268"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    objDB.cmdExecuteNonQuery("DELETE FROM FLAGMASTER WHERE FLAGID ='" & strFlagID & "'", Nothing, Nothing, Nothing, Nothing)
                    gvFlg.DeleteRow(gvFlg.GetSelectedRows(0))
                    ' DeleteRow on the bound table only marks the row deleted; AcceptChanges
                    ' removes it from the table for good.
                    dsFlg.Tables(0).AcceptChanges()
                End If
            End If
            ' Button state follows whatever rows are left, whether or not a row was deleted.
            If gvFlg.RowCount = 0 Then
                Me.cmdDelete.Enabled = False
                Me.cmdUpdate.Enabled = False
            Else
                Me.cmdDelete.Enabled = True
                Me.cmdUpdate.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Call FldLock(True)
            ' Reloads the name from the focused row, dropping anything typed during Add or Edit.
            strFlagID = gvFlg.GetRowCellValue(gvFlg.FocusedRowHandle, ("FLAGID"))
            txtFlgName.Text = gvFlg.GetRowCellValue(gvFlg.FocusedRowHandle, "FLGNAME")
            ' Nothing is being added or edited any more; Edit is offered again when there is a flag.
            strRecMode = ""
            cmdAddNew.Enabled = True
            cmdDelete.Enabled = True
            cmdUpdate.Enabled = gvFlg.RowCount > 0
            cmdClose.Visible = True
            ' Collapses the form with no height check, so this relies on being reached only while
            ' the details group is showing.
            Me.Height = Me.Height - grpFlagDetails.Height - cmdSave.Height - 13
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            Dim drwFlg As DataRow
            Dim strDupChk As String


            ' A flag needs both a non-blank name and an icon; Tag is empty until an icon is chosen
            ' in the combo.
            If txtFlgName.Text.Trim() = "" Or cmbIcon.Tag Is Nothing OrElse cmbIcon.Tag.ToString() = "" Then
                XtraMessageBox.Show(Message("A189"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                txtFlgName.Focus()
                Exit Sub
            End If
            ' Rejects names holding any of the listed characters, or starting with a dot, and
            ' lists those characters in the message.
            If Checkstring(txtFlgName.Text.Trim(), "!&|^:'{}[]()-+") = True OrElse txtFlgName.Text.Trim().StartsWith(".") = True Then
                XtraMessageBox.Show(Message("A140") + vbNewLine + "!&|^:'{}[]()-+", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtFlgName.Focus()
                Exit Sub
            End If
            If strRecMode = "Add" Then
                ' A new flag may not reuse an existing name or icon; doubling each single quote
                ' keeps a name such as O'Neil inside the SQL string literal.
                strDupChk = objDB.cmdExecuteScalar("SELECT COUNT(*) FROM FLAGMASTER WHERE FLGNAME ='" & Replace(txtFlgName.Text, "'", "''") & "'" & " OR FLAGIMAGEID =" & cmbIcon.Tag, False)
                If CDbl(strDupChk) > 0 Then
                    XtraMessageBox.Show(Message("A194"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else
                    ' The ID is generated before the insert. The DataRow is added only after the
                    ' INSERT runs, so the grid never shows an unsaved flag. The flags' table is
                    ' FLAGMASTER.
                    strFlagID = MainModule.GETMAXNO("FLAGMASTER", "", 10)
                    ' Column values are given by position, in the same FLAGID, FLGNAME,
                    ' FLAGIMAGEID order the load query reads.
                    objDB.cmdExecuteNonQuery("INSERT INTO FLAGMASTER VALUES('" & strFlagID.Trim() & "','" & Replace(txtFlgName.Text.Trim(), "'", "''") & "'," & cmbIcon.Tag & ")", Nothing, Nothing, Nothing, Nothing)
                    drwFlg = dsFlg.Tables(0).NewRow()
                    drwFlg("FLAGID") = strFlagID.Trim()
                    drwFlg("FLGNAME") = txtFlgName.Text.Trim()
                    drwFlg("FLAGIMAGEID") = cmbIcon.Tag
                    drwFlg("FLAG") = objMain.ImgFlag.Images.Item(cmbIcon.Tag)
                    dsFlg.Tables(0).Rows.Add(drwFlg)
                    gvFlg.RefreshData()
                    cmdDelete.Enabled = True
                    cmdUpdate.Enabled = True
                    cmdCancel.Enabled = False
                End If
            ElseIf strRecMode = "Edit" Then
                ' Same clash test as Add, but the flag being edited is left out, so keeping its
                ' own name or icon passes.
                strDupChk = objDB.cmdExecuteScalar("SELECT COUNT(*) FROM FLAGMASTER WHERE FLAGID <> '" & gvFlg.GetRowCellValue(gvFlg.FocusedRowHandle, ("FLAGID")).ToString & "'AND (FLGNAME ='" & Replace(txtFlgName.Text, "'", "''") & "'" & " OR FLAGIMAGEID =" & cmbIcon.Tag & ")", False)
                If CDbl(strDupChk) > 0 Then
                    XtraMessageBox.Show(Message("A194"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else
                    objDB.cmdExecuteNonQuery("UPDATE FLAGMASTER SET FLGNAME ='" & Replace(txtFlgName.Text.Trim(), "'", "''") & "',FLAGIMAGEID =" & cmbIcon.Tag & " WHERE FLAGID ='" & gvFlg.GetRowCellValue(gvFlg.FocusedRowHandle, ("FLAGID")).ToString & "'", Nothing, Nothing, Nothing, Nothing)
                    ' Updates the focused grid row first; the Find below then looks the same row
                    ' up by its key to set the fields by ordinal, along with the new image.
                    gvFlg.SetRowCellValue(gvFlg.FocusedRowHandle, "FLGNAME", txtFlgName.Text.Trim())
                    gvFlg.SetRowCellValue(gvFlg.FocusedRowHandle, "FLAGIMAGEID", cmbIcon.Tag)
                    drwFlg = dsFlg.Tables(0).Rows.Find(gvFlg.GetRowCellValue(gvFlg.FocusedRowHandle, ("FLAGID")).ToString)
                    drwFlg(0) = gvFlg.GetRowCellValue(gvFlg.FocusedRowHandle, ("FLAGID")).ToString
                    drwFlg(1) = txtFlgName.Text.Trim()
                    drwFlg(2) = cmbIcon.Tag
                    ' The image has to be refreshed by hand, because the FLAG column is not tied
                    ' to FLAGIMAGEID.
                    drwFlg("FLAG") = objMain.ImgFlag.Images.Item(cmbIcon.Tag)
                    gvFlg.RefreshData()
                    cmdAddNew.Enabled = True
                    cmdDelete.Enabled = True
                    cmdCancel.Enabled = False
                End If
            End If
            ' Reached after a successful save, or when the mode is neither Add nor Edit; a
            ' validation or clash failure exits earlier and leaves the form open for correction.
            strRecMode = ""
            Call FldLock(True)
            cmdClose.Visible = True
            Me.Height = Me.Height - grpFlagDetails.Height - cmdSave.Height - 13
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub cmbIcon_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbIcon.SelectedIndexChanged
        Try
            ' Copies the chosen image index into Tag, which cmdSave_Click validates and writes
            ' into the SQL as an unquoted number.
            cmbIcon.Tag = cmbIcon.Value
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Closes the form; the button is hidden while Add or Edit is in progress.
        Me.Close()
    End Sub
End Class
