' Moves property entries between two source lists (available properties and default columns) and
' an assigned list, and reorders the assigned list on the form. Each assigned row holds an
' identifier in column 0, a second value in column 1 and a 1-based sort position in column 2.
' After any change the assigned table is sorted on column 2 and copied into a fresh table, which
' is rebound to gdAssgProp, so its physical row order matches the grid's row handles. Each
' successful change sets blnCCSet, and each handler catches its own exceptions, logs them and
' shows them when Show_Error is set.
Imports ZenriMex
Imports System.data.oledb

Namespace Global.ZenleRex
Partial Public Class frmNewCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm


#Region "   Public Class level Variable Section   "

#End Region

#Region "   Command Button Click Events Section  "


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Add property to cabinet/folder - left to right
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">A <see cref="System.EventArgs">EventArgs</see> 
    ''' that contains the event data.</param>
    ''' ----------------------------------------------------------------------------- 
    Private Sub cmdAddProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddProperty.Click

        ' Copies the focused row of a source grid into the assigned table and removes it from its
        ' source, so a property sits in only one list at a time; blnDP and blnDC pick the source.
        Try
            If blnDP = True Then
                If gvAvailProp.SelectedRowsCount > 0 Then
                    Dim row1 As DataRow = dsAssgProp.Tables(0).NewRow
                    row1(0) = gvAvailProp.GetRowCellValue(gvAvailProp.FocusedRowHandle, gvAvailProp.Columns(0))
                    row1(1) = gvAvailProp.GetRowCellValue(gvAvailProp.FocusedRowHandle, gvAvailProp.Columns(1))
                    ' The new position is one past the last assigned row's position; if the last
                    ' row holds 4, the new row gets 5.
                    row1(2) = gvAssgProp.GetRowCellValue(gvAssgProp.RowCount - 1, gvAssgProp.Columns(2)) + 1
                    dsAssgProp.Tables(0).Rows.Add(row1)

                    ' The source row is taken from the dataset table behind gvAvailProp, so the
                    ' view must be refreshed to drop it.
                    dsAvailProp.Tables(0).Rows.Remove(gvAvailProp.GetDataRow(gvAvailProp.FocusedRowHandle))

                    gvAvailProp.RefreshData()

                    ' Sorting the default view and copying it with ToTable puts the rows in
                    ' column-2 order, which the Up and Down handlers rely on because they index
                    ' table rows by grid row handle.
                    dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName

                    Dim DT As New DataTable
                    DT = dsAssgProp.Tables(0).DefaultView.ToTable()
                    dsAssgProp.Tables.Clear()
                    dsAssgProp.Tables.Add(DT)
                    ' The table is replaced by a new object, so the grid must be rebound to it or
                    ' it would keep showing the old table.
                    gdAssgProp.DataSource = dsAssgProp.Tables(0)
                    gvAssgProp.RefreshData()
                    blnCCSet = True
                End If
            End If
            ' Not an ElseIf: when both flags are set, one click moves a row from each source list.
            If blnDC = True Then
                If gvDefCol.SelectedRowsCount > 0 Then
                    Dim row1 As DataRow = dsAssgProp.Tables(0).NewRow
                    row1(0) = gvDefCol.GetRowCellValue(gvDefCol.FocusedRowHandle, gvDefCol.Columns(0))
                    row1(1) = gvDefCol.GetRowCellValue(gvDefCol.FocusedRowHandle, gvDefCol.Columns(1))
                    row1(2) = gvAssgProp.GetRowCellValue(gvAssgProp.RowCount - 1, gvAssgProp.Columns(2)) + 1
                    dsAssgProp.Tables(0).Rows.Add(row1)

                    ' The row is removed from dsDefProp, the table behind gvDefCol.
                    dsDefProp.Tables(0).Rows.Remove(gvDefCol.GetDataRow(gvDefCol.FocusedRowHandle))

                    gvDefCol.RefreshData()

                    dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName

                    Dim DT As New DataTable
                    DT = dsAssgProp.Tables(0).DefaultView.ToTable()
                    dsAssgProp.Tables.Clear()
                    dsAssgProp.Tables.Add(DT)
                    gdAssgProp.DataSource = dsAssgProp.Tables(0)
                    gvAssgProp.RefreshData()
                    blnCCSet = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try

    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Moves the selected property up
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">A <see cref="System.EventArgs">EventArgs</see> 
    ''' that contains the event data.</param>
    ''' ----------------------------------------------------------------------------- 
    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        Try
            ' Acts only when exactly one row is selected; turning off multi-select keeps the later
            ' single-row focus the only selection.
            If gvAssgProp.SelectedRowsCount = 1 Then
                gvAssgProp.OptionsSelection.MultiSelect = False
                Dim intIndex As Integer = gvAssgProp.FocusedRowHandle
                ' The first row cannot move up.
                If intIndex = 0 Then Exit Sub

                ' The row above the focused one is copied and then reinserted below it, which
                ' swaps the two. With A, B, C and C focused at index 2, B is copied and removed,
                ' giving A, C, and then inserted at 2, giving A, C, B.
                Dim PropW As String = gvAssgProp.GetRowCellValue(intIndex - 1, gvAssgProp.Columns(0))
                Dim PropG As String = gvAssgProp.GetRowCellValue(intIndex - 1, gvAssgProp.Columns(1))

                Dim row1 As DataRow = dsAssgProp.Tables(0).NewRow
                row1(0) = PropW
                row1(1) = PropG
                row1(2) = intIndex

                dsAssgProp.Tables(0).Rows.RemoveAt(intIndex - 1)
                ' Each AcceptChanges commits the edits, so the table holds only current rows
                ' before it is reindexed.
                dsAssgProp.Tables(0).AcceptChanges()
                dsAssgProp.Tables(0).Rows.InsertAt(row1, intIndex)
                dsAssgProp.Tables(0).AcceptChanges()

                Dim intTemp As Short
                ' Renumbers every row's position from its physical index, so in the example A, C,
                ' B become 1, 2, 3; the value set in row1(2) is overwritten here.
                For intTemp = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                    dsAssgProp.Tables(0).Rows(intTemp).Item(2) = intTemp + 1
                Next
                dsAssgProp.Tables(0).AcceptChanges()

                dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName

                Dim DT As New DataTable
                ' Same sort-and-rebuild as in the add handler, keeping table order and grid
                ' handles aligned.
                DT = dsAssgProp.Tables(0).DefaultView.ToTable()
                dsAssgProp.Tables.Clear()
                dsAssgProp.Tables.Add(DT)
                gdAssgProp.DataSource = dsAssgProp.Tables(0)
                gvAssgProp.RefreshData()

                ' Focus follows the moved row to its new index; in the example C is now at index
                ' 1.
                gvAssgProp.FocusedRowHandle = intIndex - 1

                ''    To Make Ok Button Enabled.
                blnCCSet = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try

    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Moves the selected property down
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">A <see cref="System.EventArgs">EventArgs</see> 
    ''' that contains the event data.</param>
    ''' ----------------------------------------------------------------------------- 
    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        Try
            If gvAssgProp.SelectedRowsCount = 1 Then
                gvAssgProp.OptionsSelection.MultiSelect = False
                Dim intIndex16 As Short = gvAssgProp.FocusedRowHandle
                gvAssgProp.OptionsSelection.MultiSelect = False
                ' The last row cannot move down.
                If intIndex16 = gvAssgProp.RowCount - 1 Then Exit Sub

                ' Here the focused row itself is copied, removed and reinserted one place lower.
                ' With A, B, C and A focused at 0, removing A gives B, C, and inserting at 1 gives
                ' B, A, C.
                Dim PropW As String = gvAssgProp.GetRowCellValue(intIndex16, gvAssgProp.Columns(0))
                Dim PropG As String = gvAssgProp.GetRowCellValue(intIndex16, gvAssgProp.Columns(1))
                Dim SortOrd As Short = gvAssgProp.GetRowCellValue(intIndex16, gvAssgProp.Columns(2))

                Dim row1 As DataRow = dsAssgProp.Tables(0).NewRow
                row1(0) = PropW
                row1(1) = PropG
                ' Provisional only; the loop below gives every row its index plus one.
                row1(2) = intIndex16 + 1

                dsAssgProp.Tables(0).Rows.RemoveAt(intIndex16)
                dsAssgProp.Tables(0).AcceptChanges()
                dsAssgProp.Tables(0).Rows.InsertAt(row1, intIndex16 + 1)
                dsAssgProp.Tables(0).AcceptChanges()

                Dim intTemp As Short
                ' Renumbering turns B, A, C into positions 1, 2, 3.
                For intTemp = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                    dsAssgProp.Tables(0).Rows(intTemp).Item(2) = intTemp + 1
                Next
                dsAssgProp.Tables(0).AcceptChanges()

                dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName

                Dim DT As New DataTable
                DT = dsAssgProp.Tables(0).DefaultView.ToTable()
                dsAssgProp.Tables.Clear()
                dsAssgProp.Tables.Add(DT)
                gdAssgProp.DataSource = dsAssgProp.Tables(0)
                gvAssgProp.RefreshData()

                ' Keeps the moved row focused at its new index, 1 for A in the example.
                gvAssgProp.FocusedRowHandle = intIndex16 + 1

                ''    To Make Ok Button Enabled.
                blnCCSet = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Remove properties from folder - Right to Left
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">A <see cref="System.EventArgs">EventArgs</see> 
    ''' that contains the event data.</param>
    ''' ----------------------------------------------------------------------------- 
    Private Sub cmdRemoveProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveProperty.Click
        Try

            If gvAssgProp.SelectedRowsCount > 0 Then
                ' An identifier starting with "PR" goes back to the available-properties list and
                ' any other goes to the default-columns list. If the value has fewer than two
                ' characters, Substring throws and the Catch logs it, so no row moves.
                If gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(0)).ToString.Substring(0, 2) = "PR" Then
                    Dim row1 As DataRow = dsAvailProp.Tables(0).NewRow
                    row1(0) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(0))
                    row1(1) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(1))
                    dsAvailProp.Tables(0).Rows.Add(row1)
                Else

                    ' Unlike available properties, default columns carry a position in column 2.
                    Dim row1 As DataRow = dsDefProp.Tables(0).NewRow
                    row1(0) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(0))
                    row1(1) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(1))
                    ' The returned column is placed after the current default columns; with three
                    ' shown it gets 4.
                    row1(2) = gvDefCol.RowCount + 1
                    dsDefProp.Tables(0).Rows.Add(row1)
                End If
                gvAvailProp.RefreshData()
                gvDefCol.RefreshData()
                ' Deleting through the view removes the assigned row only after its values have
                ' been copied back to the source list above. The assigned positions are not
                ' renumbered here, so gaps can remain until the next Up or Down.
                gvAssgProp.DeleteRow(gvAssgProp.FocusedRowHandle)
                gvAssgProp.RefreshData()
                ''    To Make Ok Button Enabled.

                blnCCSet = True
            End If
        Catch ex As Exception
            ' Errors are logged and shown only when Show_Error is set; any changes made before the
            ' failure are kept.
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub


#End Region


End Class
End Namespace
