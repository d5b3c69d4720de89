' Runs the column-chooser step of the report wizard with three DevExpress grids: database
' properties not yet chosen (dsAvailProp), built-in document details not yet chosen (dsDefProp),
' and the chosen columns (the DEFCOL table of dsAssgProp). DisplayColoumnChooser must run first,
' because it builds the tables and bindings that the two click handlers then move rows between.
' Adding a row copies it into the chosen table with the next ORDERID and a default width, and
' removes it from its source list. The chosen table is then rebuilt in ORDERID order and the grid
' and both lookups are rebound to it. Removing sends a row back to the database list or the
' built-in list, depending on its PROPERTYID prefix.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository

Imports System
Imports System.Windows.Forms
Imports System.IO
Imports System.Data
Imports System.Drawing.Imaging
Imports DVCommon
Imports System.Resources
Imports DevExpress.XtraEditors.Controls

Partial Public Class frmReportWizard
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Fills the three grids: properties loaded from the database and the 14 built-in document
    ''' details, less any already chosen, and the chosen columns. The chosen-columns table is created only when none exists
    ''' yet, so choices made before a re-run are kept.
    ''' </summary>
    Private Sub DisplayColoumnChooser()
        Try
            Dim row As DataRow
            If dsDefProp.Tables.Count > 0 Then
                dsDefProp.Tables(0).Clear()
            End If
            Me.gvAvailProp.Columns.Clear()
            ' The query result replaces dsAvailProp on every run, so the available list always
            ' starts from the full PROPERTIES table, sorted by name, before chosen rows are
            ' filtered out below.
            dsAvailProp = objDB.cmdDataset("SELECT PROPERTYID,PROPERTYNAME,DATATYPE  FROM PROPERTIES ORDER BY PROPERTYNAME")
            ' ORDERID is added so the table has the same shape as the other lists; together with
            ' DATATYPE and PROPERTYID it is hidden just below, leaving only the name visible.
            dsAvailProp.Tables(0).Columns.Add("ORDERID", Type.GetType("System.Double"))

            Me.gdAvailProp.DataSource = dsAvailProp.Tables(0)
            Me.gvAvailProp.Columns(0).Visible = False
            Me.gvAvailProp.Columns(2).Visible = False
            Me.gvAvailProp.Columns(3).Visible = False
            Me.gvAvailProp.Columns(1).Width = 500
            Me.gvAvailProp.Columns(1).Caption = My.Resources.Grid_Cap_OtherFileIndex

            ' The chosen table is built only once. Its column order (PROPERTYID, FILE ATTRIBUTES,
            ' ORDERID, COL_WIDTH, DATATYPE) is what the click handlers rely on when they write by
            ' index: row(2) is the order and row(3) is the width.
            If dsAssgProp.Tables.Count = 0 Then

                Dim dtCols As DataTable
                dtCols = New DataTable()
                dtCols.TableName = "DEFCOL"
                dtCols.Columns.Add("PROPERTYID")
                dtCols.Columns.Add("FILE ATTRIBUTES")
                dtCols.Columns.Add("ORDERID", System.Type.GetType("System.Double"))
                dtCols.Columns.Add("COL_WIDTH")
                dtCols.Columns.Add("DATATYPE")
                dtCols.Columns("FILE ATTRIBUTES").Caption = My.Resources.FileAttrib
                dtCols.Columns("COL_WIDTH").Caption = My.Resources.rep_width
                dsAssgProp.Tables.Add(dtCols)

            End If


            ' This step only matters when the grid still has columns from an earlier binding; the
            ' full setup by column name follows after the rebinding further down.
            If Me.gvAssgProp.Columns.Count > 0 Then
                Me.gvAssgProp.Columns(0).Visible = False

                Me.gvAssgProp.Columns(1).Caption = My.Resources.FileAttrib
                Me.gvAssgProp.Columns(2).Visible = False
            End If

            'FOR DEFAULT COLUMNS TO BE DISPLAYED

            dsDefProp.Tables.Clear()

            Dim dtCol As DataTable
            dtCol = New DataTable()
            dtCol.TableName = "DEFCOL"
            dtCol.Columns.Add("PROPERTYID")

            dtCol.Columns.Add("FILE ATTRIBUTES")
            dtCol.Columns.Add("ORDERID", System.Type.GetType("System.Double"))
            dtCol.Columns.Add("DATATYPE")
            dtCol.Columns("FILE ATTRIBUTES").Caption = My.Resources.FileAttrib
            dsDefProp.Tables.Add(dtCol)

            ' Each of the 14 built-in details has a fixed DC-prefixed ID. ORDERID runs from 2 to
            ' 14 for DC0001–DC0013, while DC0014 gets 1, so it sorts to the top of the built-in
            ' grid.
            For i As Integer = 1 To 14
                Select Case i
                    Case 1
                        row = dsDefProp.Tables("DEFCOL").NewRow

                        row(0) = "DC0001"
                        row(1) = My.Resources.clsGrid_Cap_FDesc
                        row(2) = 2
                        dsDefProp.Tables("DEFCOL").Rows.Add(row)
                    Case 2

                        row = dsDefProp.Tables("DEFCOL").NewRow

                        row(0) = "DC0002"
                        row(1) = My.Resources.clsGrid_Cap_DisplaySize
                        row(2) = 3
                        dsDefProp.Tables("DEFCOL").Rows.Add(row)
                    Case 3

                        row = dsDefProp.Tables("DEFCOL").NewRow

                        row(0) = "DC0003"
                        row(1) = My.Resources.clsGrid_Cap_Version
                        row(2) = 4
                        dsDefProp.Tables("DEFCOL").Rows.Add(row)

                    Case 4

                        row = dsDefProp.Tables("DEFCOL").NewRow

                        row(0) = "DC0004"
                        row(1) = My.Resources.clsGrid_Cap_OutBy
                        row(2) = 5

                        dsDefProp.Tables("DEFCOL").Rows.Add(row)
                    Case 5

                        row = dsDefProp.Tables("DEFCOL").NewRow
                        row(0) = "DC0005"
                        row(1) = My.Resources.clsGrid_Cap_PageCount
                        row(2) = 6
                        dsDefProp.Tables("DEFCOL").Rows.Add(row)
                    Case 6
                        row = dsDefProp.Tables("DEFCOL").NewRow
                        row(0) = "DC0006"
                        row(1) = My.Resources.clsGrid_Cap_ModifiedDt
                        row(2) = 7
                        dsDefProp.Tables("DEFCOL").Rows.Add(row)
                    Case 7
                        row = dsDefProp.Tables("DEFCOL").NewRow
                        row(0) = "DC0007"
                        row(1) = My.Resources.clsGrid_Cap_CreatedDt
                        row(2) = 8
                        dsDefProp.Tables("DEFCOL").Rows.Add(row)
                    Case 8
                        row = dsDefProp.Tables("DEFCOL").NewRow
                        row(0) = "DC0008"
                        row(1) = My.Resources.clsGrid_Cap_AccessedDt
                        row(2) = 9
                        dsDefProp.Tables("DEFCOL").Rows.Add(row)
                    Case 9
                        row = dsDefProp.Tables("DEFCOL").NewRow
                        row(0) = "DC0009"
                        row(1) = My.Resources.clsGrid_Cap_Location
                        row(2) = 10
                        dsDefProp.Tables("DEFCOL").Rows.Add(row)

                    Case 10
                        row = dsDefProp.Tables("DEFCOL").NewRow
                        row(0) = "DC0010"
                        row(1) = My.Resources.clsGrid_Cap_DocID
                        row(2) = 11
                        dsDefProp.Tables("DEFCOL").Rows.Add(row)
                    Case 11
                        row = dsDefProp.Tables("DEFCOL").NewRow
                        row(0) = "DC0011"
                        row(1) = My.Resources.clsGrid_Cap_DocID_custom
                        row(2) = 12
                        dsDefProp.Tables("DEFCOL").Rows.Add(row)
                    Case 12
                        row = dsDefProp.Tables("DEFCOL").NewRow
                        row(0) = "DC0012"
                        row(1) = My.Resources.clsGrid_Cap_DocStatus
                        row(2) = 13
                        dsDefProp.Tables("DEFCOL").Rows.Add(row)

                    Case 13
                        row = dsDefProp.Tables("DEFCOL").NewRow
                        row(0) = "DC0013"
                        row(1) = My.Resources.clsGrid_Cap_Owner
                        row(2) = 14
                        dsDefProp.Tables("DEFCOL").Rows.Add(row)
                    Case 14
                        row = dsDefProp.Tables("DEFCOL").NewRow
                        row(0) = "DC0014"
                        row(1) = My.Resources.clsGrid_Cap_FName
                        row(2) = 1
                        dsDefProp.Tables("DEFCOL").Rows.Add(row)
                End Select
            Next

            ' Both source lists drop any row whose PROPERTYID is already chosen, so the same
            ' column can never appear on both sides after a re-run.
            RemoveChosenRows(dsAvailProp.Tables(0))
            RemoveChosenRows(dsDefProp.Tables("DEFCOL"))

            Me.gvDefCol.Columns.Clear()
            ' The sort is set on DefaultView, which a grid bound to the DataTable displays, so the
            ' built-in details show in ORDERID order rather than in insertion order.
            dsDefProp.Tables("DEFCOL").DefaultView.Sort = "ORDERID"
            Me.gdDefCol.DataSource = dsDefProp.Tables("DEFCOL")
            Me.gvDefCol.Columns(0).Visible = False
            Me.gvDefCol.Columns(1).Width = 500
            Me.gvDefCol.Columns(2).Visible = False
            Me.gvDefCol.Columns(3).Visible = False

            Dim DV As DataView
            ' A DataView of the table (AsDataView, of the LINQ extensions, is not supported under Mono).
            DV = New DataView(dsAssgProp.Tables("DEFCOL"))
            ' A chosen row whose PROPERTYID is -9999 is hidden from the chosen grid by this
            ' filter. The lookups below are bound to the whole table, so such a row still appears
            ' there.
            DV.RowFilter = "PROPERTYID <>'-9999'"
            Me.gdAssgProp.DataSource = DV
            Me.gvAssgProp.Columns("PROPERTYID").Visible = False

            Me.gvAssgProp.Columns("FILE ATTRIBUTES").Width = 180
            Me.gvAssgProp.Columns("FILE ATTRIBUTES").OptionsColumn.AllowEdit = False
            Me.gvAssgProp.Columns("ORDERID").Visible = False

            Me.gvAssgProp.Columns("COL_WIDTH").Visible = True
            Me.gvAssgProp.Columns("DATATYPE").Visible = False
            Me.gvAssgProp.Columns("COL_WIDTH").OptionsColumn.AllowEdit = True

            ' Column widths edited in the chosen grid are limited to whole numbers from 1 to 1000.
            repspn.MinValue = 1
            repspn.MaxValue = 1000
            repspn.IsFloatValue = False
            Me.gvAssgProp.Columns("COL_WIDTH").ColumnEdit = repspn
            Dim row_count As Integer = CInt(dsAssgProp.Tables("DEFCOL").AsEnumerable().Where(Function(N) N.RowState <> DataRowState.Deleted).Select(Function(N) N("ORDERID")).Max())

            ' Both lookups use PROPERTYID as the value and show FILE ATTRIBUTES. Only that one
            ' column is listed in their drop-downs.
            lkpSelectcolumns1.Properties.DataSource = dsAssgProp.Tables("DEFCOL")
            lkpSelectcolumns1.Properties.Columns.Clear()
            lkpSelectcolumns1.Properties.ValueMember = "PROPERTYID"
            lkpSelectcolumns1.Properties.DisplayMember = "FILE ATTRIBUTES"
            lkpSelectcolumns1.Properties.Columns.Add(New LookUpColumnInfo("FILE ATTRIBUTES"))

            lkpSelectcolumns2.Properties.DataSource = dsAssgProp.Tables("DEFCOL")
            lkpSelectcolumns2.Properties.Columns.Clear()
            lkpSelectcolumns2.Properties.ValueMember = "PROPERTYID"
            lkpSelectcolumns2.Properties.DisplayMember = "FILE ATTRIBUTES"
            lkpSelectcolumns2.Properties.Columns.Add(New LookUpColumnInfo("FILE ATTRIBUTES"))

        Catch ex As Exception
            ' Any failure is logged; the full exception text is shown only when show_error is set.
            ' The remaining setup steps after the failing line are skipped.
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Removes from dtList every row whose PROPERTYID already exists in the chosen table.
    ''' </summary>
    Private Sub RemoveChosenRows(ByVal dtList As DataTable)
        ' Select() returns a separate array of rows, so rows can be removed from dtList while
        ' looping over it.
        For Each listRow As DataRow In dtList.Select()
            ' Single quotes in the ID are doubled so the value stays a valid string literal in the
            ' Select filter expression.
            If dsAssgProp.Tables("DEFCOL").Select("PROPERTYID ='" & listRow("PROPERTYID").ToString.Replace("'", "''") & "'").Length > 0 Then
                dtList.Rows.Remove(listRow)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Moves the focused row of a source grid into the chosen table. blnDP selects the
    ''' database-property grid and blnDC selects the built-in grid. The two flags are tested
    ''' independently, so when both are set, a row moves from each grid.
    ''' </summary>
    Private Sub cmdAddProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddProperty.Click
        Try
            If blnDP = True Then
                If Me.gvAvailProp.SelectedRowsCount > 0 Then
                    Dim row As DataRow
                    row = dsAssgProp.Tables(0).NewRow
                    ' association between columns in available grid to be added to assigned grid
                    row(0) = gvAvailProp.GetRowCellValue(Me.gvAvailProp.FocusedRowHandle, gvAvailProp.Columns(0))
                    row(1) = gvAvailProp.GetRowCellValue(Me.gvAvailProp.FocusedRowHandle, gvAvailProp.Columns(1))
                    ' The new order is one more than the ORDERID of the last row shown in the
                    ' chosen grid. Because the grid is sorted by ORDERID and hides the -9999 row,
                    ' this is the highest visible order: for example, shown orders 1, 2 and 3 give
                    ' 4.
                    row(2) = gvAssgProp.GetRowCellValue(gvAssgProp.RowCount - 1, Me.gvAssgProp.Columns(2)) + 1


                    ' The default report width depends on the property's data type: TEXT and DATE
                    ' columns get 100; every other type gets 50.
                    If gvAvailProp.GetRowCellValue(Me.gvAvailProp.FocusedRowHandle, "DATATYPE").ToString.ToUpper = "TEXT" Or gvAvailProp.GetRowCellValue(Me.gvAvailProp.FocusedRowHandle, "DATATYPE").ToString.ToUpper = "DATE" Then
                        row(3) = 100
                    Else
                        row(3) = 50
                    End If


                    row("DATATYPE") = gvAvailProp.GetRowCellValue(Me.gvAvailProp.FocusedRowHandle, "DATATYPE")
                    dsAssgProp.Tables(0).Rows.Add(row)
                    dsAvailProp.Tables(0).Rows.Remove(Me.gvAvailProp.GetDataRow(Me.gvAvailProp.FocusedRowHandle))
                    gvAvailProp.RefreshData()


                    ' The hidden -9999 row, if present, has its ORDERID set to the row count minus
                    ' one. For example, three visible rows plus the new one plus itself make 5
                    ' rows, so it gets 4.
                    Dim rowcollection() As DataRow = dsAssgProp.Tables(0).Select("PROPERTYID ='-9999'")
                    If rowcollection.Count > 0 Then
                        rowcollection(0).Item(2) = dsAssgProp.Tables(0).Rows.Count - 1
                    End If

                    ' Pending changes are committed first, so rows that were removed earlier are
                    ' physically dropped before the table is copied.
                    dsAssgProp.Tables(0).AcceptChanges()
                    dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName

                    Dim dt As New DataTable

                    ' ToTable copies the rows in the view's ORDERID order into a new table with
                    ' the same name. Replacing the dataset's table makes the stored row order
                    ' match the order shown.
                    dt = dsAssgProp.Tables(0).DefaultView.ToTable()
                    dsAssgProp.Tables.Clear()
                    dsAssgProp.Tables.Add(dt)


                    Dim dvu As DataView
                    ' The grid still points at a view over the discarded table, so a new filtered
                    ' view over the replacement is bound. Without this, the grid would keep
                    ' showing the old rows.
                    dvu = New DataView(dsAssgProp.Tables("DEFCOL"))
                    dvu.RowFilter = "PROPERTYID <>'-9999'"
                    Me.gdAssgProp.DataSource = dvu
                    gvAssgProp.RefreshData()

                End If
            End If

            If blnDC = True Then
                If Me.gvDefCol.SelectedRowsCount > 0 Then
                    Dim row As DataRow
                    row = dsAssgProp.Tables(0).NewRow
                    ' association between columns in available grid to be added to assigned grid
                    row(0) = gvDefCol.GetRowCellValue(Me.gvDefCol.FocusedRowHandle, gvDefCol.Columns(0))
                    row(1) = gvDefCol.GetRowCellValue(Me.gvDefCol.FocusedRowHandle, gvDefCol.Columns(1))
                    ' Built-in rows take their order the same way as database properties: the last
                    ' shown ORDERID in the chosen grid plus one.
                    row(2) = gvAssgProp.GetRowCellValue(gvAssgProp.RowCount - 1, Me.gvAssgProp.Columns(2)) + 1
                    ' DATATYPE is set to an empty string for built-in details.
                    row("DATATYPE") = ""
                    ' Built-in widths are fixed per ID. DC0001 and DC0014 get 150, and DC0003 and
                    ' DC0005 get 50. DC0004, DC0006–DC0008 and DC0011–DC0013 get 100. DC0009 gets
                    ' 300, DC0002 gets 75 and DC0010 gets 70.
                    If gvDefCol.GetRowCellValue(Me.gvDefCol.FocusedRowHandle, "PROPERTYID") = "DC0001" Or gvDefCol.GetRowCellValue(Me.gvDefCol.FocusedRowHandle, "PROPERTYID") = "DC0014" Then
                        row(3) = 150
                    ElseIf gvDefCol.GetRowCellValue(Me.gvDefCol.FocusedRowHandle, "PROPERTYID") = "DC0003" Or gvDefCol.GetRowCellValue(Me.gvDefCol.FocusedRowHandle, "PROPERTYID") = "DC0005" Then
                        row(3) = 50
                    ElseIf gvDefCol.GetRowCellValue(Me.gvDefCol.FocusedRowHandle, "PROPERTYID") = "DC0006" Or gvDefCol.GetRowCellValue(Me.gvDefCol.FocusedRowHandle, "PROPERTYID") = "DC0007" Or gvDefCol.GetRowCellValue(Me.gvDefCol.FocusedRowHandle, "PROPERTYID") = "DC0008" Then
                        row(3) = 100
                    ElseIf gvDefCol.GetRowCellValue(Me.gvDefCol.FocusedRowHandle, "PROPERTYID") = "DC0009" Then
                        row(3) = 300
                    ElseIf gvDefCol.GetRowCellValue(Me.gvDefCol.FocusedRowHandle, "PROPERTYID") = "DC0011" Or gvDefCol.GetRowCellValue(Me.gvDefCol.FocusedRowHandle, "PROPERTYID") = "DC0012" Or gvDefCol.GetRowCellValue(Me.gvDefCol.FocusedRowHandle, "PROPERTYID") = "DC0013" Or gvDefCol.GetRowCellValue(Me.gvDefCol.FocusedRowHandle, "PROPERTYID") = "DC0004" Then
                        row(3) = 100
                    ElseIf gvDefCol.GetRowCellValue(Me.gvDefCol.FocusedRowHandle, "PROPERTYID") = "DC0002" Then
                        row(3) = 75
                    ElseIf gvDefCol.GetRowCellValue(Me.gvDefCol.FocusedRowHandle, "PROPERTYID") = "DC0010" Then
                        row(3) = 70
                    End If

                    dsAssgProp.Tables(0).Rows.Add(row)
                    dsDefProp.Tables(0).Rows.Remove(Me.gvDefCol.GetDataRow(Me.gvDefCol.FocusedRowHandle))
                    gvDefCol.RefreshData()

                    Dim rowcollection() As DataRow = dsAssgProp.Tables(0).Select("PROPERTYID ='-9999'")
                    If rowcollection.Count > 0 Then
                        rowcollection(0).Item(2) = dsAssgProp.Tables(0).Rows.Count - 1
                    End If

                    dsAssgProp.Tables(0).AcceptChanges()
                    dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName

                    Dim dt As New DataTable

                    dt = dsAssgProp.Tables(0).DefaultView.ToTable()
                    dsAssgProp.Tables.Clear()
                    dsAssgProp.Tables.Add(dt)


                    Dim dvu As DataView
                    dvu = New DataView(dsAssgProp.Tables("DEFCOL"))
                    dvu.RowFilter = "PROPERTYID <>'-9999'"
                    Me.gdAssgProp.DataSource = dvu
                    gvAssgProp.RefreshData()

                End If
            End If


            ' Setting DataSource to Nothing first forces each lookup to reload. This matters
            ' because dsAssgProp.Tables(0) may now be a newly built table object.
            Me.lkpSelectcolumns1.Properties.DataSource = Nothing
            Me.lkpSelectcolumns1.Properties.DataSource = dsAssgProp.Tables(0)

            Me.lkpSelectcolumns2.Properties.DataSource = Nothing
            Me.lkpSelectcolumns2.Properties.DataSource = dsAssgProp.Tables(0)


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the focused chosen row to the list it came from and deletes it from the chosen
    ''' table. Its edited width is not carried back; a later add computes a fresh default width.
    ''' </summary>
    Private Sub cmdRemoveProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveProperty.Click
        Try
            If Me.gvAssgProp.SelectedRowsCount > 0 Then
                Dim row As DataRow
                ' The ID prefix decides where the row goes. IDs starting with PR go back to the
                ' database-property list together with their DATATYPE; every other ID, such as the
                ' DC built-in ones, goes back to the built-in list.
                If gvAssgProp.GetRowCellValue(Me.gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(0)).ToString.Substring(0, 2) = "PR" Then
                    row = dsAvailProp.Tables(0).NewRow
                    row(0) = gvAssgProp.GetRowCellValue(Me.gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(0))
                    row(1) = gvAssgProp.GetRowCellValue(Me.gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(1))
                    row("DATATYPE") = gvAssgProp.GetRowCellValue(Me.gvAssgProp.FocusedRowHandle, "DATATYPE")
                    dsAvailProp.Tables(0).Rows.Add(row)
                Else
                    row = dsDefProp.Tables(0).NewRow
                    row(0) = gvAssgProp.GetRowCellValue(Me.gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(0))
                    row(1) = gvAssgProp.GetRowCellValue(Me.gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(1))
                    ' The returned built-in row is given an order one past the built-in grid's
                    ' current row count. For example, 12 remaining rows give 13, which places it
                    ' last in that grid's ORDERID sort.
                    row(2) = Me.gvDefCol.RowCount + 1
                    row("DATATYPE") = ""
                    dsDefProp.Tables(0).Rows.Add(row)
                End If

                gvAvailProp.RefreshData()
                gvDefCol.RefreshData()

                ' Deleting through the grid view removes the row from the chosen table that the
                ' grid's filtered view is built over.
                Me.gvAssgProp.DeleteRow(Me.gvAssgProp.FocusedRowHandle)
                gvAssgProp.RefreshData()

                ' Both lookups are reset and rebound so that their drop-downs no longer list the
                ' removed column.
                Me.lkpSelectcolumns1.Properties.DataSource = Nothing
                Me.lkpSelectcolumns1.Properties.DataSource = dsAssgProp.Tables(0)

                Me.lkpSelectcolumns2.Properties.DataSource = Nothing
                Me.lkpSelectcolumns2.Properties.DataSource = dsAssgProp.Tables(0)

            End If
        Catch ex As Exception
            ' Errors are handled as in the other handlers: they are always logged and are shown in
            ' a message box only when show_error is set.
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
