' Loads the settings behind three kinds of folder template into this form's controls: checked and
' default profiles, user and group rights, and audit event flags. When the focused row of a
' template grid changes, its TEMPLATEID is used to query the matching table, and the result is
' copied into a DataTable bound to a grid or into a set of checkboxes. The methods share the
' form's objDB connection and the dtProfile, dtRight and dsFileright tables. CreateProfileTable
' must run before ProfileData, and CreateTableSecurity before FillGridRight. Queries are built by
' string concatenation, with values quoted through SqlText.
Imports DVCommon

Partial Public Class frmFolderPropertyTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Turns a cell value into text for use inside a single-quoted SQL literal by doubling each
    ''' apostrophe, so O'Brien becomes O''Brien; Nothing and DBNull both become an empty string, so
    ''' the query then matches an empty key.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds dtProfile from every row of PROFILE, then, in template mode, overwrites the ADD and
    ''' DEFAULT cells from PROFILETEMPLATE for the template focused in gvProfileTemplate.
    ''' </summary>
    Private Sub ProfileData(Optional ByVal blnProfileTemplet As Boolean = False)
        Try
            Dim dtProfileDb As DataTable
            Dim dr As DataRow
            Dim i As Integer
            ' Clearing first makes each call a full reload rather than an append, so calling it
            ' repeatedly never duplicates profiles.
            dtProfile.Rows.Clear()
            dtProfileDb = objDB.cmdDataTable("SELECT PROFILEID,PROFILENAME,PROFILEDESC FROM PROFILE")
            For i = 0 To dtProfileDb.Rows.Count - 1
                dr = dtProfile.NewRow()
                ' dtProfile has no columns until CreateProfileTable has run; in that case the
                ' method leaves without adding rows, and the Finally block still runs.
                If dtProfile.Columns.Count = 0 Then Exit Sub
                ' Outside template mode, the profile whose name equals the General_Profile
                ' resource is the only one checked and marked default. The integers 1 and 0 are
                ' stored as "1" and "0" in the string columns, which matches the check editors'
                ' values.
                If dtProfileDb.Rows(i)("PROFILENAME") = My.Resources.General_Profile Then
                    dr(0) = 1
                    dr(4) = 1
                Else
                    dr(0) = 0
                    dr(4) = 0
                End If
                dr(1) = dtProfileDb.Rows(i)("PROFILEID")
                dr(2) = dtProfileDb.Rows(i)("PROFILENAME")
                dr(3) = dtProfileDb.Rows(i)("PROFILEDESC")
                dtProfile.Rows.Add(dr)
            Next
            dtProfileDb.Dispose()
            ' Template mode discards the General_Profile preselection. Every grid row is first
            ' reset to "0", so a profile that is not listed for the template ends up unchecked.
            ' This includes the General profile, which was checked above.
            If blnProfileTemplet = True Then
                For j As Integer = 0 To gvProfile.RowCount - 1
                    gvProfile.SetRowCellValue(j, gvProfile.Columns(0), "0")
                    gvProfile.SetRowCellValue(j, gvProfile.Columns(4), "0")
                Next

                ' SET THE CHECKED PROFILES AND THEIR DEFAULTS
                dtProfileDb = objDB.cmdDataTable("SELECT * FROM PROFILETEMPLATE WHERE PROFTEMPID ='" & SqlText(gvProfileTemplate.GetRowCellValue(gvProfileTemplate.FocusedRowHandle, "TEMPLATEID")) & "'")
                ' Each template row is matched against every grid row by PROFILEID. For example, a
                ' template row with PROFILEID P2 and DEFAULTPROFILE True sets ADD and DEFAULT to
                ' "1" on the grid row holding P2. Template rows with no matching profile change
                ' nothing.
                For k As Integer = 0 To dtProfileDb.Rows.Count - 1
                    For l As Integer = 0 To gvProfile.RowCount - 1
                        If gvProfile.GetRowCellValue(l, gvProfile.Columns("PROFILEID")) = dtProfileDb.Rows(k).Item("PROFILEID") Then
                            gvProfile.SetRowCellValue(l, gvProfile.Columns(0), "1")
                            If dtProfileDb.Rows(k).Item("DEFAULTPROFILE") = True Then
                                gvProfile.SetRowCellValue(l, gvProfile.Columns(4), "1")
                            Else
                                gvProfile.SetRowCellValue(l, gvProfile.Columns(4), "0")
                            End If
                        End If
                    Next
                Next
                dtProfileDb.Dispose()
            End If
            ' The sort is set after the rows are loaded and uses the column name containing a
            ' space, as created in CreateProfileTable.
            dtProfile.DefaultView.Sort = "PROFILE NAME"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        Finally
            ' The shared command object is disposed on every exit path, including the early Exit
            ' Sub and the Catch.
            objDB.sqlcmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Gives dtProfile its five string columns, binds it to gdProfile, and configures the grid
    ''' view. All later lookups go by column name, so they depend on the view's columns carrying
    ''' dtProfile's names.
    ''' </summary>
    Private Sub CreateProfileTable()
        Try
            ' The column guard keeps a second call from adding duplicate columns, which would make
            ' AddRange throw.
            If dtProfile.Columns.Count = 0 Then
                Dim ColProf(5) As DataColumn
                ColProf(0) = New DataColumn("ADD", System.Type.GetType("System.String"))
                ColProf(1) = New DataColumn("PROFILEID", System.Type.GetType("System.String"))
                ColProf(2) = New DataColumn("PROFILE NAME", System.Type.GetType("System.String"))
                ColProf(3) = New DataColumn("DESCRIPTION", System.Type.GetType("System.String"))
                ColProf(4) = New DataColumn("DEFAULT", System.Type.GetType("System.String"))
                dtProfile.Columns.AddRange(ColProf)
            End If
            gdProfile.DataSource = dtProfile
            ' Both check editors store "1" and "0", the same strings that ProfileData writes, and
            ' show DBNull as grayed.
            rpiChkReq = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
            rpiChkReq.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Grayed
            rpiChkReq.ValueChecked = "1"
            rpiChkReq.ValueUnchecked = "0"
            rpiChkReq.ValueGrayed = DBNull.Value
            gdProfile.RepositoryItems.Add(rpiChkReq)
            gvProfile.Columns("ADD").ColumnEdit = rpiChkReq
            gvProfile.Columns("DEFAULT").VisibleIndex = 4
            rpiDefault = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
            rpiDefault.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Grayed
            rpiDefault.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Default
            rpiDefault.ValueChecked = "1"
            rpiDefault.ValueUnchecked = "0"
            rpiDefault.ValueGrayed = DBNull.Value
            gdProfile.RepositoryItems.Add(rpiDefault)
            gvProfile.Columns("DEFAULT").ColumnEdit = rpiDefault
            ' PROFILEID is hidden from view but stays in the bound data, because ProfileData
            ' matches template rows through this column.
            gvProfile.Columns("PROFILEID").VisibleIndex = -1
            gvProfile.Columns("ADD").Caption = My.Resources.Grid_Cap_Add
            gvProfile.Columns("PROFILE NAME").Caption = My.Resources.Profile_Text
            gvProfile.Columns("DESCRIPTION").Caption = My.Resources.clsGrid_Cap_FDesc
            gvProfile.Columns("DEFAULT").Caption = My.Resources.Default_Text
            gvProfile.Columns("ADD").Width = 40
            gvProfile.Columns("PROFILE NAME").Width = 100
            gvProfile.Columns("DESCRIPTION").Width = 200
            gvProfile.Columns("DEFAULT").Width = 55
            gvProfile.Columns("PROFILE NAME").OptionsColumn.AllowEdit = False
            gvProfile.Columns("DEFAULT").OptionsColumn.AllowEdit = True
            gvProfile.Columns("ADD").OptionsColumn.AllowEdit = True
            gvProfile.OptionsSelection.EnableAppearanceFocusedCell = False

            gvProfile.Columns("ADD").SortOrder = DevExpress.Data.ColumnSortOrder.None
            gvProfile.Columns("DEFAULT").SortOrder = DevExpress.Data.ColumnSortOrder.None
            gvProfile.OptionsCustomization.AllowGroup = False
            gvProfile.OptionsView.ShowFilterPanel = False
            gvProfile.OptionsView.ShowGroupPanel = False
            gvProfile.OptionsMenu.EnableColumnMenu = False
            gvProfile.OptionsMenu.EnableFooterMenu = False

            gvProfile.Columns("PROFILE NAME").OptionsColumn.AllowFocus = False
            gvProfile.Columns("PROFILE NAME").OptionsColumn.AllowEdit = False
            gvProfile.Columns("PROFILE NAME").OptionsColumn.AllowMove = False

            gvProfile.Columns("DESCRIPTION").OptionsColumn.AllowEdit = False
            gvProfile.Columns("ADD").OptionsColumn.AllowMove = False
            gvProfile.Columns("DEFAULT").OptionsColumn.AllowMove = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each change of focused security template reloads the rights grid for the newly focused
    ''' template.
    ''' </summary>
    Private Sub gvSecurityTemplate_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvSecurityTemplate.FocusedRowChanged
        Try
            FillUserGropup()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the rights table before filling it, so rights from the previously focused template
    ''' do not carry over.
    ''' </summary>
    Private Sub FillUserGropup()
        Try
            CreateTableSecurity()
            FillGridRight()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Owner-draws only the colUSER cells, putting a 16x16 icon before the name to tell users from
    ''' groups. Every other column is drawn by the grid as usual.
    ''' </summary>
    Private Sub gvRight_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvRight.CustomDrawCell
        Try

            ' The text rectangle starts 18 pixels to the right, leaving room for the 16-pixel icon
            ' plus a small gap. Long names are cut off with an ellipsis rather than wrapped.
            Dim rect As New RectangleF(e.Bounds.X + 18, e.Bounds.Y, e.Bounds.Width - 18, e.Bounds.Height)
            Using sf As New StringFormat()
                sf.FormatFlags = StringFormatFlags.NoWrap
                sf.Trimming = StringTrimming.EllipsisCharacter
                Dim sfi As New DevExpress.Utils.StringFormatInfo(sf)
                If e.Column.Name = "colUSER" Then
                    ' This uses the same "UR" prefix test as FillGridRight: ids starting with UR
                    ' get image 0, and all other ids get image 1.
                    If gvRight.GetRowCellValue(e.RowHandle, "GUID").ToString().StartsWith("UR") = True Then
                        e.Graphics.DrawImage(imgUser.Images(0), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                        e.Cache.DrawString(e.DisplayText, e.Appearance.Font, Brushes.Black, rect, sfi)
                    Else
                        e.Graphics.DrawImage(imgUser.Images(1), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                        e.Cache.DrawString(e.DisplayText, e.Appearance.Font, Brushes.Black, rect, sfi)
                    End If
                    ' Marking the cell handled stops the grid from drawing its default text over
                    ' the custom output.
                    e.Handled = True
                End If
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills dtRight with one row per SECURITYTEMPLATE entry of the focused security template: the
    ''' id, a display name, and twelve one-character rights flags.
    ''' </summary>
    Private Sub FillGridRight(Optional ByVal blnRefresh As Boolean = False)
        Dim dr As DataRow
        Dim dsAuth As New DataSet
        Dim i, j As Integer
        Try
            objDB.cmdDataset("SELECT SECURITYTEMPLATE.USERID,SECURITYTEMPLATE.URIGHTS FROM SECURITYTEMPLATE WHERE SECURITYID = '" & SqlText(gvSecurityTemplate.GetRowCellValue(gvSecurityTemplate.FocusedRowHandle, "TEMPLATEID")) & "'", dsAuth, "RIGHTTABLE")
            'fill the User Dataset
            For i = 0 To dsAuth.Tables(0).Rows.Count - 1
                dr = dtRight.NewRow
                dr(0) = dsAuth.Tables("RIGHTTABLE").Rows(i).Item("USERID")
                ' Ids starting with UR are looked up as users that have DELFLAG '1'; all other ids
                ' are looked up as groups. A scalar that finds no row leaves the name cell with
                ' whatever cmdExecuteScalar returns.
                If dsAuth.Tables("RIGHTTABLE").Rows(i).Item("USERID").ToString.StartsWith("UR") = True Then
                    dr(1) = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID='" & SqlText(dsAuth.Tables(0).Rows(i).Item("USERID")) & "' AND DELFLAG='1'", False)
                Else
                    dr(1) = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID='" & SqlText(dsAuth.Tables(0).Rows(i).Item("USERID")) & "'", False)
                End If
                ' Characters 0 to 11 of URIGHTS become columns 2 to 13, so "110000000000" puts "1"
                ' in columns 2 and 3 and "0" in the rest. A string shorter than twelve characters
                ' makes Substring throw. The Catch logs it, rows added earlier stay in the table,
                ' and the grid is not rebound.
                For j = 0 To 11
                    dr(j + 2) = dsAuth.Tables("RIGHTTABLE").Rows(i).Item(1).ToString.Substring(j, 1)
                Next
                dtRight.Rows.Add(dr)
            Next
            ' dsFileright.Tables(0) is the dtRight table added in CreateTableSecurity, so the grid
            ' shows the rows just filled.
            gdRight.DataSource = dsFileright.Tables(0)
            dtRight.DefaultView.Sort = "GUID,USER"
            SecurityGridSetting(gvRight)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        Finally
            objDB.sqlcmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces dsFileright with a new DataSet holding a fresh table from MakeSecurityTable, which
    ''' FillGridRight then fills and binds.
    ''' </summary>
    Private Sub CreateTableSecurity()
        Try
            dsFileright = New DataSet
            dtRight = New DataTable("FILERIGHT")
            dtRight = MakeSecurityTable()
            dsFileright.Tables.Add(dtRight)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        Finally
            dsFileright.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Each change of focused audit template reloads the audit checkboxes from that template.
    ''' </summary>
    Private Sub gvAuditTemplate_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvAuditTemplate.FocusedRowChanged
        Try
            AuditTrailData(True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads AUDITFLG for the focused audit template and sets one checkbox per character position.
    ''' It does nothing unless blnAuditTemplate is True.
    ''' </summary>
    Private Sub AuditTrailData(Optional ByVal blnAuditTemplate As Boolean = False)
        Try
            If blnAuditTemplate = True Then
                Dim dtAudit As New DataTable
                dtAudit = objDB.cmdDataTable("SELECT AUDITFLG FROM AUDITTEMPLATE WHERE AUDITTEMPID ='" & SqlText(gvAuditTemplate.GetRowCellValue(gvAuditTemplate.FocusedRowHandle, "TEMPLATEID")) & "'")
                ' When the template has no AUDITFLG row, the checkboxes keep their current state.
                If dtAudit.Rows.Count > 0 Then
                    ' Positions 1 to 28 are read, and position 0 is never used, so the string
                    ' needs at least 29 characters. Each character is parsed as an integer, so "0"
                    ' unchecks and any other digit checks. For example, with "0100", chkView is
                    ' checked and chkAdd is unchecked. A non-digit makes Convert.ToInt32 throw,
                    ' and the remaining boxes are not updated.
                    chkView.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(1, 1)))
                    chkAdd.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(2, 1)))
                    chkCopy.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(3, 1)))
                    chkRoute.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(4, 1)))
                    chkRename.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(5, 1)))
                    chkMove.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(6, 1)))
                    chkCheckedin.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(7, 1)))
                    chkCheckedout.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(8, 1)))
                    chkVersion.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(9, 1)))
                    ChkAudit.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(10, 1)))
                    chkProfile.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(11, 1)))
                    chkSecurity.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(12, 1)))
                    chkChangedOwner.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(13, 1)))
                    chkMoved2Trash.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(14, 1)))
                    chkRestore.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(15, 1)))
                    chkPerDeleted.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(16, 1)))
                    chkExport.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(17, 1)))
                    chkScanned.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(18, 1)))
                    chkOverwrite.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(19, 1)))
                    chkPrint.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(20, 1)))
                    chkNotes.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(21, 1)))
                    chkUndoCheckOut.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(22, 1)))
                    chkShare.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(23, 1)))
                    chkAssignFlag.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(24, 1)))
                    chkWFInitiate.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(25, 1)))
                    chkWFComplete.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(26, 1)))
                    chkWFCancel.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(27, 1)))
                    chkSharedSpace.Checked = Convert.ToBoolean(Convert.ToInt32(dtAudit.Rows(0).Item("AUDITFLG").ToString.Substring(28, 1)))
                End If
                dtAudit.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Unchecks each of the 28 audit checkboxes that AuditTrailData sets.
    ''' </summary>
    Private Sub ClearAuditTrail()
        Try
            chkAdd.Checked = False
            chkChangedOwner.Checked = False
            chkCheckedin.Checked = False
            chkCheckedout.Checked = False
            chkCopy.Checked = False
            chkMove.Checked = False
            chkMoved2Trash.Checked = False
            chkPerDeleted.Checked = False
            chkProfile.Checked = False
            chkRename.Checked = False
            chkRestore.Checked = False
            chkRoute.Checked = False
            chkScanned.Checked = False
            chkSecurity.Checked = False
            chkVersion.Checked = False
            chkView.Checked = False
            ChkAudit.Checked = False
            ' chkView is also disabled here, and is the only checkbox whose Enabled state this
            ' method changes.
            chkView.Enabled = False
            chkExport.Checked = False
            chkScanned.Checked = False
            chkOverwrite.Checked = False
            chkPrint.Checked = False
            chkNotes.Checked = False
            chkUndoCheckOut.Checked = False
            chkShare.Checked = False
            chkAssignFlag.Checked = False
            chkWFCancel.Checked = False
            chkWFComplete.Checked = False
            chkWFInitiate.Checked = False
            chkSharedSpace.Checked = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

End Class
