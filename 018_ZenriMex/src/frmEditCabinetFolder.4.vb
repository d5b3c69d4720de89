' Manages which column properties are assigned to a cabinet folder, using three grids: assigned
' properties (gdAssgProp over dsAssgProp), available properties (gdAvailProp over dsAvailProp) and
' default columns (gdDefCol over dsDefProp). AddDefCol loads the saved DC-coded settings from
' FOLDERSETTING into the assigned table, then puts each known DC code that is not assigned into
' the DEFCOL table bound to the default grid. Clicking either source grid sets the blnDC/blnDP
' flags, which cmdAddProperty reads to decide which grid the focused row moves from.
' cmdRemoveProperty sends the focused assigned row back: PR-prefixed IDs go to the available
' table, all others to the default table. Every move enables CmdApply and sets blnColoumnChoser
' and blnCCSet for later saving.
Imports DevExpress.XtraGrid.Columns
Imports DVCommon

Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"
#End Region

#Region "gridAddDefCol"
    ''' <summary>
    ''' Expects dsAssgProp.Tables(0) and dsDefProp.Tables("DEFCOL") to exist already, with ID,
    ''' caption and order in columns 0, 1 and 2. Rows are appended and neither table is cleared, so
    ''' calling it a second time adds the saved rows to the assigned table again.
    ''' </summary>
    Private Sub AddDefCol()
        ' Shared by both loops below; in the first loop it is reset to Nothing on each pass so a
        ' row whose ID matches no branch is skipped instead of re-adding the previous row.
        Dim datNewRow As DataRow
        Try
            Dim oDRow As DataTable
            Dim RoW As DataRow
            oDRow = New DataTable
            ' Single quotes are doubled in the folder and user IDs so they stay inside the SQL
            ' literals. When blnUseDummyuser is True, the fixed user "UR0000" replaces the current
            ' user. Rows whose PROPERTYID starts with PR or TH are excluded by the SUBSTRING
            ' tests. ORDER BY ORDERID makes rows enter the assigned table in their saved order.
            oDRow = objDB.cmdDataTable("SELECT FOLDERSETTING.PROPERTYID,FOLDERSETTING.ORDERID " _
            & " FROM FOLDERSETTING WHERE FOLDERSETTING.FOLDERID ='" & Replace(strFileFolderID, "'", "''") & "' AND FOLDERSETTING.USERID = '" & IIf(blnUseDummyuser = False, Replace(strUserId.Trim, "'", "''"), "UR0000") & "' " _
            & "AND (SUBSTRING(FOLDERSETTING.PROPERTYID, 0,3)) <> 'PR' AND  (SUBSTRING(FOLDERSETTING.PROPERTYID ,0,3)) <> 'TH' ORDER BY FOLDERSETTING.ORDERID ")
            ' Maps each recognised DC code to its localized grid caption and copies ORDERID into
            ' column 2. A code with no branch here, such as DC0009 or any unlisted one, leaves
            ' datNewRow as Nothing and is dropped.
            For i As Integer = 0 To oDRow.Rows.Count - 1
                RoW = oDRow.Rows(i)
                datNewRow = Nothing
                If RoW.Item("PROPERTYID") = "DC0001" Then
                    datNewRow = dsAssgProp.Tables(0).NewRow
                    datNewRow(0) = oDRow.Rows(i)("PROPERTYID")
                    datNewRow(1) = My.Resources.clsGrid_Cap_FDesc   'File Description
                    datNewRow(2) = oDRow.Rows(i)("ORDERID")
                ElseIf RoW.Item("PROPERTYID") = "DC0002" Then
                    datNewRow = dsAssgProp.Tables(0).NewRow
                    datNewRow(0) = oDRow.Rows(i)("PROPERTYID")
                    datNewRow(1) = My.Resources.clsGrid_Cap_DisplaySize   'Display Size
                    datNewRow(2) = oDRow.Rows(i)("ORDERID")
                ElseIf RoW.Item("PROPERTYID") = "DC0003" Then
                    datNewRow = dsAssgProp.Tables(0).NewRow
                    datNewRow(0) = oDRow.Rows(i)("PROPERTYID")
                    datNewRow(1) = My.Resources.clsGrid_Cap_Version    'Version
                    datNewRow(2) = oDRow.Rows(i)("ORDERID")
                ElseIf RoW.Item("PROPERTYID") = "DC0004" Then
                    datNewRow = dsAssgProp.Tables(0).NewRow
                    datNewRow(0) = oDRow.Rows(i)("PROPERTYID")
                    datNewRow(1) = My.Resources.clsGrid_Cap_OutBy    'Out By
                    datNewRow(2) = oDRow.Rows(i)("ORDERID")
                ElseIf RoW.Item("PROPERTYID") = "DC0005" Then
                    datNewRow = dsAssgProp.Tables(0).NewRow
                    datNewRow(0) = oDRow.Rows(i)("PROPERTYID")
                    datNewRow(1) = My.Resources.clsGrid_Cap_PageCount   'Page Count
                    datNewRow(2) = oDRow.Rows(i)("ORDERID")
                ElseIf RoW.Item("PROPERTYID") = "DC0006" Then
                    datNewRow = dsAssgProp.Tables(0).NewRow
                    datNewRow(0) = oDRow.Rows(i)("PROPERTYID")
                    datNewRow(1) = My.Resources.clsGrid_Cap_ModifiedDt    'Modified Date
                    datNewRow(2) = oDRow.Rows(i)("ORDERID")
                ElseIf RoW.Item("PROPERTYID") = "DC0007" Then
                    datNewRow = dsAssgProp.Tables(0).NewRow
                    datNewRow(0) = oDRow.Rows(i)("PROPERTYID")
                    datNewRow(1) = My.Resources.clsGrid_Cap_CreatedDt   'Created Date
                    datNewRow(2) = oDRow.Rows(i)("ORDERID")
                ElseIf RoW.Item("PROPERTYID") = "DC0008" Then
                    datNewRow = dsAssgProp.Tables(0).NewRow
                    datNewRow(0) = oDRow.Rows(i)("PROPERTYID")
                    datNewRow(1) = My.Resources.clsGrid_Cap_AccessedDt    'Accessed Date
                    datNewRow(2) = oDRow.Rows(i)("ORDERID")
                ElseIf RoW.Item("PROPERTYID") = "DC0010" Then
                    datNewRow = dsAssgProp.Tables(0).NewRow
                    datNewRow(0) = oDRow.Rows(i)("PROPERTYID")
                    datNewRow(1) = My.Resources.clsGrid_Cap_DocID    'DocID
                    datNewRow(2) = oDRow.Rows(i)("ORDERID")
                ElseIf RoW.Item("PROPERTYID") = "DC0011" Then
                    datNewRow = dsAssgProp.Tables(0).NewRow
                    datNewRow(0) = oDRow.Rows(i)("PROPERTYID")
                    datNewRow(1) = My.Resources.clsGrid_Cap_DocID_custom 'DocID(Custom)
                    datNewRow(2) = oDRow.Rows(i)("ORDERID")
                ElseIf RoW.Item("PROPERTYID") = "DC0012" Then
                    datNewRow = dsAssgProp.Tables(0).NewRow
                    datNewRow(0) = oDRow.Rows(i)("PROPERTYID")
                    datNewRow(1) = My.Resources.clsGrid_Cap_DocStatus    'Document Status
                    datNewRow(2) = oDRow.Rows(i)("ORDERID")
                ElseIf RoW.Item("PROPERTYID") = "DC0013" Then
                    datNewRow = dsAssgProp.Tables(0).NewRow
                    datNewRow(0) = oDRow.Rows(i)("PROPERTYID")
                    datNewRow(1) = My.Resources.clsGrid_Cap_Owner
                    datNewRow(2) = oDRow.Rows(i)("ORDERID")
                End If
                ' Only rows that matched a known code are added to the assigned table.
                If Not datNewRow Is Nothing Then
                    dsAssgProp.Tables(0).Rows.Add(datNewRow)
                End If
            Next
            ' The query result is no longer needed once its values have been copied into
            ' dsAssgProp.
            oDRow.Dispose()

            ' Walks codes 1 to 13 and finds those not already assigned. Value 9 has no Case in
            ' either Select, so it never adds a row. Example: if the assigned table holds DC0001
            ' and DC0005, DEFCOL receives the other ten codes, DC0002 to DC0004, DC0006 to DC0008
            ' and DC0010 to DC0013.
            For intCount As Short = 1 To 13
                ' Reset for each code; True means the code was found among the assigned rows, and
                ' only False leads to a DEFCOL row.
                Dim blnNewRowFlag As Boolean = False

                Select Case intCount
                    Case 1
                        ' Linear scan over every assigned row, including rows that were present
                        ' before this call, comparing the ID as text.
                        For intRow As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(intRow)("PROPERTYID").ToString = "DC0001" Then
                                blnNewRowFlag = True
                                Exit For
                            End If
                        Next
                    Case 2
                        For intRow As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(intRow)("PROPERTYID").ToString = "DC0002" Then
                                blnNewRowFlag = True
                                Exit For
                            End If
                        Next
                    Case 3
                        For intRow As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(intRow)("PROPERTYID").ToString = "DC0003" Then
                                blnNewRowFlag = True
                                Exit For
                            End If
                        Next
                    Case 4
                        For intRow As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(intRow)("PROPERTYID").ToString = "DC0004" Then
                                blnNewRowFlag = True
                                Exit For
                            End If
                        Next
                    Case 5
                        For intRow As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(intRow)("PROPERTYID").ToString = "DC0005" Then
                                blnNewRowFlag = True
                                Exit For
                            End If
                        Next
                    Case 6
                        For intRow As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(intRow)("PROPERTYID").ToString = "DC0006" Then
                                blnNewRowFlag = True
                                Exit For
                            End If
                        Next
                    Case 7
                        For intRow As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(intRow)("PROPERTYID").ToString = "DC0007" Then
                                blnNewRowFlag = True
                                Exit For
                            End If
                        Next
                    Case 8
                        For intRow As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(intRow)("PROPERTYID").ToString = "DC0008" Then
                                blnNewRowFlag = True
                                Exit For
                            End If
                        Next
                    Case 10
                        For intRow As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(intRow)("PROPERTYID").ToString = "DC0010" Then
                                blnNewRowFlag = True
                                Exit For
                            End If
                        Next
                    Case 11
                        For intRow As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(intRow)("PROPERTYID").ToString = "DC0011" Then
                                blnNewRowFlag = True
                                Exit For
                            End If
                        Next
                    Case 12
                        For intRow As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(intRow)("PROPERTYID").ToString = "DC0012" Then
                                blnNewRowFlag = True
                                Exit For
                            End If
                        Next
                    Case 13
                        For intRow As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(intRow)("PROPERTYID").ToString = "DC0013" Then
                                blnNewRowFlag = True
                                Exit For
                            End If
                        Next

                End Select
                ' A code lands in DEFCOL only when the scan above did not find it, so a code never
                ' appears in both the assigned and default grids after loading.
                If blnNewRowFlag = False Then
                    Select Case intCount
                        Case 1
                            ' DEFCOL rows get only the ID and caption. Column 2 is left unset here
                            ' and is filled only when cmdRemoveProperty returns a row.
                            datNewRow = dsDefProp.Tables("DEFCOL").NewRow
                            datNewRow(0) = "DC0001"
                            datNewRow(1) = My.Resources.clsGrid_Cap_FDesc  'File Description
                            dsDefProp.Tables("DEFCOL").Rows.Add(datNewRow)
                        Case 2
                            datNewRow = dsDefProp.Tables("DEFCOL").NewRow
                            datNewRow(0) = "DC0002"
                            datNewRow(1) = My.Resources.clsGrid_Cap_DisplaySize   'Display Size
                            dsDefProp.Tables("DEFCOL").Rows.Add(datNewRow)
                        Case 3
                            datNewRow = dsDefProp.Tables("DEFCOL").NewRow
                            datNewRow(0) = "DC0003"
                            datNewRow(1) = My.Resources.clsGrid_Cap_Version   'Version
                            dsDefProp.Tables("DEFCOL").Rows.Add(datNewRow)
                        Case 4
                            datNewRow = dsDefProp.Tables("DEFCOL").NewRow
                            datNewRow(0) = "DC0004"
                            datNewRow(1) = My.Resources.clsGrid_Cap_OutBy   'Out By
                            dsDefProp.Tables("DEFCOL").Rows.Add(datNewRow)
                        Case 5
                            datNewRow = dsDefProp.Tables("DEFCOL").NewRow
                            datNewRow(0) = "DC0005"
                            datNewRow(1) = My.Resources.clsGrid_Cap_PageCount    'Page Count
                            dsDefProp.Tables("DEFCOL").Rows.Add(datNewRow)
                        Case 6
                            datNewRow = dsDefProp.Tables("DEFCOL").NewRow
                            datNewRow(0) = "DC0006"
                            datNewRow(1) = My.Resources.clsGrid_Cap_ModifiedDt   'Modified Date
                            dsDefProp.Tables("DEFCOL").Rows.Add(datNewRow)
                        Case 7
                            datNewRow = dsDefProp.Tables("DEFCOL").NewRow
                            datNewRow(0) = "DC0007"
                            datNewRow(1) = My.Resources.clsGrid_Cap_CreatedDt   'Created Date
                            dsDefProp.Tables("DEFCOL").Rows.Add(datNewRow)
                        Case 8
                            datNewRow = dsDefProp.Tables("DEFCOL").NewRow
                            datNewRow(0) = "DC0008"
                            datNewRow(1) = My.Resources.clsGrid_Cap_AccessedDt    'Accessed Date
                            dsDefProp.Tables("DEFCOL").Rows.Add(datNewRow)
                        Case 10
                            datNewRow = dsDefProp.Tables("DEFCOL").NewRow
                            datNewRow(0) = "DC0010"
                            datNewRow(1) = My.Resources.clsGrid_Cap_DocID   'DocID
                            dsDefProp.Tables("DEFCOL").Rows.Add(datNewRow)
                        Case 11
                            datNewRow = dsDefProp.Tables("DEFCOL").NewRow
                            datNewRow(0) = "DC0011"
                            datNewRow(1) = My.Resources.clsGrid_Cap_DocID_custom   'DocID(Custom)
                            dsDefProp.Tables("DEFCOL").Rows.Add(datNewRow)
                        Case 12
                            datNewRow = dsDefProp.Tables("DEFCOL").NewRow
                            datNewRow(0) = "DC0012"
                            datNewRow(1) = My.Resources.clsGrid_Cap_DocStatus  'Document Status
                            dsDefProp.Tables("DEFCOL").Rows.Add(datNewRow)
                        Case 13
                            datNewRow = dsDefProp.Tables("DEFCOL").NewRow
                            datNewRow(0) = "DC0013"
                            datNewRow(1) = My.Resources.clsGrid_Cap_Owner
                            dsDefProp.Tables("DEFCOL").Rows.Add(datNewRow)
                    End Select

                End If


            Next

            ' Columns are cleared before rebinding so the view rebuilds them from DEFCOL's schema.
            ' The Count check skips the hiding step when no columns were generated. Column 1, the
            ' caption, is the only one left visible.
            gvDefCol.Columns.Clear()
            gdDefCol.DataSource = dsDefProp.Tables("DEFCOL")
            If gvDefCol.Columns.Count > 0 Then
                gvDefCol.Columns(0).Visible = False 'Setting ColumnPropertyID
                gvDefCol.Columns(1).Width = 500
                gvDefCol.Columns(2).Visible = False 'Setting ColumnPropertyDescription
            End If

        Catch ex As Exception
            ' Any exception stops the rest of the method, so the default grid can be left unbound.
            ' The error is always logged and shown only when show_error is set.
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
#End Region

#Region "Grid Events"
    ''' <summary>
    ''' Marks the available grid as the source for the next Add. The two click handlers always set
    ''' blnDC and blnDP to opposite values.
    ''' </summary>
    Private Sub gdAvailProp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdAvailProp.Click
        Try
            blnDC = False
            blnDP = True


        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Marks the default-column grid as the source for the next Add.
    ''' </summary>
    Private Sub gdDefCol_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdDefCol.Click
        Try
            blnDC = True
            blnDP = False

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Folder Default Properties Events"
    ''' <summary>
    ''' Handles chkSubFolderCustomize. Any change marks the column chooser as modified and enables
    ''' Apply, without checking the new checked state.
    ''' </summary>
    Private Sub chkSectionSubFolder_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSubFolderCustomize.CheckedChanged
        Try
            blnColoumnChoser = True
            CmdApply.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Moves the focused row of the last-clicked source grid into the assigned grid. Both If blocks
    ''' are tested, but the click handlers keep the flags opposite, so at most one block runs after
    ''' a grid has been clicked.
    ''' </summary>
    Private Sub cmdAddProperty_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddProperty.Click
        Try

            ' SelectedRowsCount only gates the move; the row copied is the focused one, and only
            ' that row moves even when several are selected.
            If blnDP = True AndAlso gvAvailProp.SelectedRowsCount > 0 Then
                Dim datNewRow As DataRow
                datNewRow = dsAssgProp.Tables(0).NewRow()
                datNewRow(0) = gvAvailProp.GetRowCellValue(gvAvailProp.FocusedRowHandle, gvAvailProp.Columns(0))
                datNewRow(1) = gvAvailProp.GetRowCellValue(gvAvailProp.FocusedRowHandle, gvAvailProp.Columns(1))
                ' The new order is the last assigned row's order plus one. Example: if the last
                ' row shows 7, the new row gets 8. This relies on the assigned table being
                ' re-sorted by column 2 after every add, so its last row holds the highest order.
                datNewRow(2) = gvAssgProp.GetRowCellValue(gvAssgProp.RowCount - 1, gvAssgProp.Columns(2)) + 1
                dsAssgProp.Tables(0).Rows.Add(datNewRow)
                ' Removed from the source table so the same property is not offered twice.
                dsAvailProp.Tables(0).Rows.Remove(gvAvailProp.GetDataRow(gvAvailProp.FocusedRowHandle))
                gvAvailProp.RefreshData()
                ' Setting DefaultView.Sort does not reorder the stored rows, so the sorted view is
                ' copied with ToTable and swapped in as Tables(0). The grid and the row indexes
                ' then follow order IDs. This replaces the table object, so a reference kept to
                ' the old Tables(0) no longer reflects the grid.
                dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                Dim dtAssgProp As New DataTable
                dtAssgProp = dsAssgProp.Tables(0).DefaultView.ToTable
                dsAssgProp.Tables.Clear()
                dsAssgProp.Tables.Add(dtAssgProp)
                gdAssgProp.DataSource = dsAssgProp.Tables(0)
                gvAssgProp.RefreshData()
                CmdApply.Enabled = True
                blnCCSet = True
            End If
            ' Same move, taken from the default-column grid. The row is removed from
            ' dsDefProp.Tables(0), while AddDefCol binds the grid to Tables("DEFCOL"). The removal
            ' reaches the grid only when these are the same table.
            If blnDC = True AndAlso gvDefCol.SelectedRowsCount > 0 Then
                Dim datNewRow As DataRow
                datNewRow = dsAssgProp.Tables(0).NewRow()

                datNewRow(0) = gvDefCol.GetRowCellValue(gvDefCol.FocusedRowHandle, gvDefCol.Columns(0))
                datNewRow(1) = gvDefCol.GetRowCellValue(gvDefCol.FocusedRowHandle, gvDefCol.Columns(1))


                ' Uses the same last-row-plus-one order rule as the available-grid branch.
                datNewRow(2) = gvAssgProp.GetRowCellValue(gvAssgProp.RowCount - 1, gvAssgProp.Columns(2)) + 1
                dsAssgProp.Tables(0).Rows.Add(datNewRow)
                dsDefProp.Tables(0).Rows.Remove(gvDefCol.GetDataRow(gvDefCol.FocusedRowHandle))
                gvDefCol.RefreshData()
                dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                Dim dtAssgProp As New DataTable
                dtAssgProp = dsAssgProp.Tables(0).DefaultView.ToTable
                dsAssgProp.Tables.Clear()
                dsAssgProp.Tables.Add(dtAssgProp)
                gdAssgProp.DataSource = dsAssgProp.Tables(0)
                gvAssgProp.RefreshData()
                blnCCSet = True
                CmdApply.Enabled = True
            End If

            ' Set even when neither block ran, for example when nothing had been clicked yet.
            blnColoumnChoser = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the focused assigned row to its source by ID prefix. Example: "PR0003" goes back to
    ''' the available table with ID and caption only. "DC0004" goes to the default table with column
    ''' 2 set to the default grid's row count plus one. An ID shorter than two characters makes
    ''' Substring throw, which the Catch logs.
    ''' </summary>
    Private Sub cmdRemoveProperty_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemoveProperty.Click
        Try
            If gvAssgProp.SelectedRowsCount > 0 Then
                Dim datNewRow As DataRow
                ' The row values are read through the focused row handle here, so they must be
                ' copied before the DeleteRow call below changes the focus.
                If gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(0)).ToString.Substring(0, 2) = "PR" Then
                    datNewRow = dsAvailProp.Tables(0).NewRow()
                    datNewRow(0) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(0))
                    datNewRow(1) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(1))
                    dsAvailProp.Tables(0).Rows.Add(datNewRow)
                    blnCCSet = True
                Else
                    ' Writes to dsDefProp.Tables(0), under the same same-table condition as the
                    ' add path, for the row to show in gdDefCol.
                    datNewRow = dsDefProp.Tables(0).NewRow()
                    datNewRow(0) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(0))
                    datNewRow(1) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(1))
                    ' Gives the returned row a position after the current default rows; rows
                    ' created by AddDefCol have no number in this column.
                    datNewRow(2) = gvDefCol.RowCount + 1
                    dsDefProp.Tables(0).Rows.Add(datNewRow)
                    blnCCSet = True

                End If
                gvAvailProp.RefreshData()
                gvDefCol.RefreshData()
                ' Deleting happens after both refreshes and after the copy. The remaining assigned
                ' rows are not renumbered, so gaps stay. Example: with orders 1, 2 and 3, removing
                ' 2 leaves 1 and 3, and the next Add gives 4.
                gvAssgProp.DeleteRow(gvAssgProp.FocusedRowHandle())
                gvAssgProp.RefreshData()
                CmdApply.Enabled = True
                blnColoumnChoser = True
            End If
        Catch ex As Exception
            ' As elsewhere, failures are logged and optionally shown. Any step not reached, such
            ' as the delete, is left undone.
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

#End Region


End Class
