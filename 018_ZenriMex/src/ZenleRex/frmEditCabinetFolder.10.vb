' Lets the user pick which properties show as columns for a folder and in what order, using three
' grids: available properties, assigned properties and default columns, each bound to the first
' table of its own DataSet with an id, a name and an OrderID column. DisplayColoumnChooser fills
' all three, either from the eight fixed DC0001–DC0008 rows when ChkPropertyDisplay is unchecked
' or from this folder's and user's FOLDERSETTING rows when it is checked. The remove, up and down
' buttons then edit the assigned table in memory. Every change raises blnCCSet or blnColoumnChoser
' and enables CmdApply.
Imports ZenriMex
Namespace Global.ZenleRex
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"
    ' this is for column chooser
#End Region

#Region "Controls"
#End Region

    '=================  Check Box to Hide Properties ========================
    '09-10-2006 - PICKING PROPERTIES AND ORDER SETTING
    '====================================================
    Private Sub cmdRemoveProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveProperty.Click
        ' Any exception, including one from a missing cell value, is logged by WriteLog and shown
        ' in a message box only when Show_Error is True, so a failed move leaves the grids as they
        ' were at that point.
        Try
            ' The test counts selected rows, but only the focused row is moved, so with several
            ' rows selected just one leaves the assigned list per click.
            If (gvAssgProp.SelectedRowsCount > 0) Then
                Dim drAvailProperty As DataRow
                ' The first two characters of the id choose the destination. Ids starting with
                ' "PR" go back to the available list, and every other id, such as the fixed
                ' DC0001–DC0008, goes to the default columns table. An id shorter than two
                ' characters makes Substring throw and ends up in the Catch.
                If gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns(0)).ToString.Substring(0, 2) = "PR" Then
                    drAvailProperty = dsAvailProp.Tables(0).NewRow()
                    drAvailProperty(0) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns.Item(0))
                    drAvailProperty(1) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns.Item(1))
                    dsAvailProp.Tables(0).Rows.Add(drAvailProperty)
                    blnCCSet = True
                Else
                    ' Rows that are not "PR" get an OrderID one past the current default grid row
                    ' count. For example, with 3 rows shown there, the moved row gets 4 and sorts
                    ' last.
                    drAvailProperty = dsDefProp.Tables(0).NewRow()
                    drAvailProperty(0) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns.Item(0))
                    drAvailProperty(1) = gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns.Item(1))
                    drAvailProperty(2) = gvDefCol.RowCount + 1
                    dsDefProp.Tables(0).Rows.Add(drAvailProperty)
                    blnCCSet = True
                End If
                ' The destination grids are refreshed before the delete so that both lists show
                ' the moved row even if the delete below fails.
                gvAvailProp.RefreshData()
                gvDefCol.RefreshData()

                ' Deleting through the view removes the row from the bound assigned table, which
                ' completes the move. The copy was made first because the cell values can't be
                ' read after the delete.
                gvAssgProp.DeleteRow(gvAssgProp.FocusedRowHandle)
                gvAssgProp.RefreshData()
                CmdApply.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        Try
            ' Reordering needs exactly one selected row. MultiSelect is then switched off so later
            ' clicks can't select more than one row while the order is edited.
            If gvAssgProp.SelectedRowsCount = 1 Then
                gvAssgProp.OptionsSelection.MultiSelect = False
                Dim intRow As Integer = gvAssgProp.FocusedRowHandle
                ' The top row can't move up, so the method returns with no change.
                If intRow = 0 Then
                    Exit Sub
                End If
                ' Rather than moving the focused row, this copies the row above it and reinserts
                ' that copy below. For rows A,B,C with C focused (index 2): B is copied,
                ' RemoveAt(1) leaves A,C, InsertAt(copy, 2) gives A,C,B, and focus moves to index
                ' 1, which is C.
                Dim strID As String = gvAssgProp.GetRowCellValue(intRow - 1, gvAssgProp.Columns(0))
                Dim strname As String = gvAssgProp.GetRowCellValue(intRow - 1, gvAssgProp.Columns(1))
                Dim drRow As DataRow = dsAssgProp.Tables(0).NewRow()
                drRow(0) = strID
                drRow(1) = strname
                drRow(2) = intRow
                ' The code treats the grid's focused row handle as the table index, so the grid
                ' must show rows in table order with no sorting, filtering or grouping of its own.
                dsAssgProp.Tables(0).Rows.RemoveAt(intRow - 1)
                ' AcceptChanges after the removal commits the deletion, so the row is gone from
                ' Rows before InsertAt uses the shifted positions.
                dsAssgProp.Tables(0).AcceptChanges()
                dsAssgProp.Tables(0).Rows.InsertAt(drRow, intRow)
                dsAssgProp.Tables(0).AcceptChanges()
                ' After the swap, OrderID is renumbered 1..n in table order, so the saved order
                ' always matches what the user sees and never has gaps, whatever values were
                ' loaded.
                For cnt As Short = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                    dsAssgProp.Tables(0).Rows(cnt)(2) = cnt + 1
                Next
                dsAssgProp.Tables(0).AcceptChanges()
                '--------------------
                dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                Dim tbl As New System.Data.DataTable
                tbl = dsAssgProp.Tables(0).DefaultView.ToTable()
                dsAssgProp.Tables.Clear()
                dsAssgProp.Tables.Add(tbl)
                ' The grid is rebound because the table it was showing has just been removed from
                ' the DataSet.
                gdAssgProp.DataSource = dsAssgProp.Tables(0)
                gvAssgProp.RefreshData()
                ' Focus follows the moved row to its new index so the user can press the button
                ' again to keep moving it.
                gvAssgProp.FocusedRowHandle = intRow - 1
                blnColoumnChoser = True
                CmdApply.Enabled = True
                blnCCSet = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        Try
            If gvAssgProp.SelectedRowsCount = 1 Then
                gvAssgProp.OptionsSelection.MultiSelect = False
                ' The row handle is held in a Short, so this relies on the assigned list staying
                ' within the Short range.
                Dim intRow As Short = gvAssgProp.FocusedRowHandle
                gvAssgProp.OptionsSelection.MultiSelect = False
                ' The bottom row can't move down, so the method returns. An empty grid doesn't
                ' reach this point because it has no selected row.
                If intRow = gvAssgProp.RowCount - 1 Then
                    Exit Sub
                End If
                ' Here the focused row itself is copied and reinserted one place lower. For rows
                ' A,B,C with A focused (index 0): RemoveAt(0) leaves B,C, InsertAt(copy, 1) gives
                ' B,A,C, and focus moves to index 1, which is still A.
                Dim strID As String = gvAssgProp.GetRowCellValue(intRow, gvAssgProp.Columns(0))
                Dim strname As String = gvAssgProp.GetRowCellValue(intRow, gvAssgProp.Columns(1))
                Dim numOrder As Short = gvAssgProp.GetRowCellValue(intRow, gvAssgProp.Columns(2))
                Dim drRow As DataRow = dsAssgProp.Tables(0).NewRow()
                drRow(0) = strID
                drRow(1) = strname
                drRow(2) = intRow + 1
                dsAssgProp.Tables(0).Rows.RemoveAt(intRow)
                dsAssgProp.Tables(0).AcceptChanges()
                dsAssgProp.Tables(0).Rows.InsertAt(drRow, intRow + 1)
                dsAssgProp.Tables(0).AcceptChanges()
                ' The renumbering, sort and rebinding work the same way as in cmdUp_Click. OrderID
                ' ends up 1..n in the new visual order.
                For cnt As Short = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                    dsAssgProp.Tables(0).Rows(cnt)(2) = cnt + 1
                Next
                dsAssgProp.Tables(0).AcceptChanges()
                '------------------------
                dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                Dim tbl As New System.Data.DataTable
                tbl = dsAssgProp.Tables(0).DefaultView.ToTable()
                dsAssgProp.Tables.Clear()
                dsAssgProp.Tables.Add(tbl)
                gdAssgProp.DataSource = dsAssgProp.Tables(0)
                gvAssgProp.RefreshData()

                gvAssgProp.FocusedRowHandle = intRow + 1
                blnColoumnChoser = True
                CmdApply.Enabled = True
                blnCCSet = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub ChkPropertyDisplay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPropertyDisplay.CheckedChanged
        Try
            ' Changing the checkbox marks the column choice as changed and rebuilds all three
            ' grids to match the new state.
            blnColoumnChoser = True
            CmdApply.Enabled = True
            DisplayColoumnChooser()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the available, assigned and default grids from scratch on each call. When
    ''' ChkPropertyDisplay is unchecked it shows a fixed, locked set of defaults. When it is checked
    ''' it loads this folder's settings for the current user, or the same defaults if none exist,
    ''' and enables editing.
    ''' </summary>
    Private Sub DisplayColoumnChooser()
        Try

            ' Unchecked state: every property is listed as available, the assigned list holds the
            ' eight fixed default rows, and the whole panel is made read-only.
            If ChkPropertyDisplay.Checked = False Then
                gvAvailProp.Columns.Clear()

                dsAvailProp = objDB.cmdDataset("SELECT PROPERTYID,PROPERTYNAME as ""Other File Properties"" FROM PROPERTIES ORDER BY PROPERTYNAME")
                ' The OrderID column gives the available rows the same three columns as the other
                ' tables, so rows moved between the lists line up by column position.
                dsAvailProp.Tables(0).Columns.Add("OrderID", Type.GetType("System.Double"))
                gdAvailProp.DataSource = dsAvailProp.Tables(0)
                gvAvailProp.Columns(0).Visible = False
                gvAvailProp.Columns(1).Width = 500
                gvAssgProp.Columns.Clear()
                gvDefCol.Columns.Clear()
                ' Both DataSets are emptied before new tables are built so that Tables(0) and
                ' Tables("DefCol") always refer to the table created here.
                dsAssgProp.Tables.Clear()
                dsDefProp.Tables.Clear()

                Dim tbl As System.Data.DataTable
                tbl = New System.Data.DataTable
                tbl.TableName = "DefCol"
                tbl.Columns.Add("propertyid")
                tbl.Columns.Add("File Attributes")
                tbl.Columns.Add("OrderID", Type.GetType("System.Double"))
                dsAssgProp.Tables.Add(tbl)
                tbl.Clear()
                ' A fresh table is needed for dsDefProp because a DataTable can belong to only one
                ' DataSet, and the previous one was just added to dsAssgProp.
                tbl = New System.Data.DataTable
                tbl.TableName = "DefCol"
                tbl.Columns.Add("propertyid")
                tbl.Columns.Add("File Attributes")
                tbl.Columns.Add("OrderID", Type.GetType("System.Double"))
                dsDefProp.Tables.Add(tbl)
                gdDefCol.DataSource = dsDefProp.Tables("DefCol")
                gvDefCol.Columns(0).Visible = False
                gvDefCol.Columns(1).Width = 500

                'this code for assigned properties
                Dim drRow As DataRow
                gvDefCol.Columns(2).Visible = False

                ' The loop runs from 0 to 8, but Case 0 has no branch, so exactly eight rows are
                ' added. The case number becomes each row's OrderID, giving 1..8 with
                ' "Description" first.
                For cnt As Integer = 0 To 8
                    Select Case cnt
                        Case 1
                            drRow = dsAssgProp.Tables("DefCol").NewRow()
                            drRow(0) = "DC0001" 'RefNum
                            drRow(1) = "Description" 'Property Name
                            drRow(2) = 1 'Order ID. This is used for sorting the data table. DO NOT DELETE OR MODIFY
                            dsAssgProp.Tables("DefCol").Rows.Add(drRow)
                        Case 2
                            drRow = dsAssgProp.Tables("DefCol").NewRow()
                            drRow(0) = "DC0002" 'RefNum
                            drRow(1) = "Size" 'Property Name
                            drRow(2) = 2 'Order ID. This is used for sorting the data table. DO NOT DELETE OR MODIFY
                            dsAssgProp.Tables("DefCol").Rows.Add(drRow)
                        Case 3
                            drRow = dsAssgProp.Tables("DefCol").NewRow()
                            drRow(0) = "DC0003" 'RefNum
                            drRow(1) = "Version" 'Property Name
                            drRow(2) = 3 'Order ID. This is used for sorting the data table. DO NOT DELETE OR MODIFY
                            dsAssgProp.Tables("DefCol").Rows.Add(drRow)
                        Case 4
                            drRow = dsAssgProp.Tables("DefCol").NewRow()
                            drRow(0) = "DC0004" 'RefNum
                            drRow(1) = "Out By" 'Property Name
                            drRow(2) = 4 'Order ID. This is used for sorting the data table. DO NOT DELETE OR MODIFY
                            dsAssgProp.Tables("DefCol").Rows.Add(drRow)
                        Case 5
                            drRow = dsAssgProp.Tables("DefCol").NewRow()
                            drRow(0) = "DC0005" 'RefNum
                            drRow(1) = "Pages" 'Property Name
                            drRow(2) = 5 'Order ID. This is used for sorting the data table. DO NOT DELETE OR MODIFY
                            dsAssgProp.Tables("DefCol").Rows.Add(drRow)
                        Case 6
                            drRow = dsAssgProp.Tables("DefCol").NewRow()
                            drRow(0) = "DC0006" 'RefNum
                            drRow(1) = "Modified Date" 'Property Name
                            drRow(2) = 6 'Order ID. This is used for sorting the data table. DO NOT DELETE OR MODIFY
                            dsAssgProp.Tables("DefCol").Rows.Add(drRow)
                        Case 7
                            drRow = dsAssgProp.Tables("DefCol").NewRow()
                            drRow(0) = "DC0007" 'RefNum
                            drRow(1) = "Created Date" 'Property Name
                            drRow(2) = 7 'Order ID. This is used for sorting the data table. DO NOT DELETE OR MODIFY
                            dsAssgProp.Tables("DefCol").Rows.Add(drRow)

                        Case 8
                            drRow = dsAssgProp.Tables("DefCol").NewRow()
                            drRow(0) = "DC0008" 'RefNum
                            drRow(1) = "Accessed Date" 'Property Name
                            drRow(2) = 8 'Order ID. This is used for sorting the data table. DO NOT DELETE OR MODIFY
                            dsAssgProp.Tables("DefCol").Rows.Add(drRow)
                    End Select
                Next
                gdAssgProp.DataSource = dsAssgProp.Tables("DefCol")
                gvAssgProp.Columns(0).Visible = False
                gvAssgProp.Columns(1).Width = 500
                gvAssgProp.Columns(2).Visible = False
                ' Grey text, disabled groups and disabled buttons show that the defaults can't be
                ' edited while the checkbox is clear.
                gvAssgProp.Appearance.Row.ForeColor = Color.LightGray
                gvDefCol.Appearance.Row.ForeColor = Color.LightGray
                gvAvailProp.Appearance.Row.ForeColor = Color.LightGray
                grpAssgProp.Enabled = False
                grpDefProp.Enabled = False
                gdAssgProp.BackColor = Color.Green
                cmdAddProperty.Enabled = False
                cmdRemoveProperty.Enabled = False
                cmdUp.Enabled = False
                cmdDown.Enabled = False
                Exit Sub
            Else
                ' Checked state: the default-column rows are dropped before the tables are rebuilt
                ' from the database.
                If dsDefProp.Tables.Count > 0 Then dsDefProp.Tables(0).Clear()
                gvAvailProp.Columns.Clear()
                Dim intPropertyCount As Integer
                ' Loads the properties already saved for this folder and user. Quotes in the
                ' folder id and user id are doubled so they stay inside the SQL string literals.
                dsAvailProp = objDB.cmdDataset("select FOLDERSETTING.propertyid,properties.PropertyName as ""Selected Fields"",Foldersetting.OrderId from  foldersetting inner join properties on  FOLDERSETTING.PROPERTYID = properties.propertyid  WHERE FOLDERSETTING.folderid ='" & strFileFolderID.Replace("'", "''") & "'and USERID ='" & strUserId.Trim.Replace("'", "''") & "' ORDER BY FOLDERSETTING.ORDERID")
                'Remove the properties alerady added to company folder from general properties if exists
                Dim strPropertyId1 As String = ""
                ' Builds a filter that excludes each saved property. For saved ids X and Y the
                ' result is "Properties.PropertyId <> 'X' AND Properties.PropertyId <> 'Y'".
                For intPropertyCount = 0 To dsAvailProp.Tables(0).Rows.Count - 1
                    If strPropertyId1.ToString.Trim() <> "" Then
                        strPropertyId1 = Trim(strPropertyId1) & " AND Properties.PropertyId <> '" & dsAvailProp.Tables(0).Rows(intPropertyCount)("propertyid").ToString.Replace("'", "''") & "'"
                    Else
                        strPropertyId1 = "Properties.PropertyId <> '" & dsAvailProp.Tables(0).Rows(intPropertyCount)("propertyid").ToString.Replace("'", "''") & "'"
                    End If
                Next
                ' With no saved properties the filter is empty, so every property is listed as
                ' available.
                If strPropertyId1 = "" Then
                    dsAvailProp = objDB.cmdDataset("select propertyid,propertyname as ""Other File Properties"" from properties ORDER BY PROPERTYNAME")
                Else
                    ' dsAvailProp is reloaded here, replacing the saved-settings rows read above.
                    ' The available grid then lists only properties not already saved for this
                    ' folder.
                    dsAvailProp = objDB.cmdDataset("select propertyid,propertyname as ""Other File Properties"" from properties where " & strPropertyId1 & "ORDER BY PROPERTYNAME")
                End If

                'Load Data GRid
                dsAvailProp.Tables(0).Columns.Add("OrderID", Type.GetType("System.Double"))
                gdAvailProp.DataSource = dsAvailProp.Tables(0)
                gvAvailProp.Columns(0).Visible = False
                gvAvailProp.Columns(1).Width = 500

                ' Both tables are rebuilt with the same three columns, named "DefCol", so the
                ' later lookups by name and by index 0, 1 and 2 find the expected columns.
                dsDefProp.Tables.Clear()
                If dsDefProp.Tables.Count = 0 Then
                    Dim tbl1 As System.Data.DataTable
                    tbl1 = New System.Data.DataTable
                    tbl1 = New System.Data.DataTable
                    tbl1.TableName = "DefCol"
                    tbl1.Columns.Add("propertyid")
                    tbl1.Columns.Add("File Attributes")
                    tbl1.Columns.Add("OrderID", Type.GetType("System.Double"))
                    dsDefProp.Tables.Add(tbl1)
                End If

                dsAssgProp.Tables.Clear()
                If dsAssgProp.Tables.Count = 0 Then

                    Dim tbl As System.Data.DataTable
                    tbl = New System.Data.DataTable
                    tbl.TableName = "DefCol"
                    tbl.Columns.Add("propertyid")
                    tbl.Columns.Add("File Attributes")
                    tbl.Columns.Add("OrderID", Type.GetType("System.Double"))
                    dsAssgProp.Tables.Add(tbl)
                End If

                ' Columns are only hidden when the assigned grid already has columns, because the
                ' assigned table was just replaced and may not be bound yet.
                If gvAssgProp.Columns.Count > 0 Then
                    gvAssgProp.Columns(0).Visible = False
                    gvAssgProp.Columns(2).Visible = False
                End If

                ' Counts this folder's and user's saved settings whose property id does not start
                ' with "TH". Only a count above zero loads the saved layout. Otherwise the eight
                ' defaults are used.
                If objDB.cmdExecuteScalar("select  count(foldersetting.FOLDERID) from foldersetting where  foldersetting.folderid ='" & strFileFolderID.Replace("'", "''") & "' and foldersetting.USERID ='" & strUserId.Trim.Replace("'", "''") & "' and  (substring(FOLDERSETTING.PROPERTYID from 1 for 2)) <>'TH'", False) > 0 Then
                    AddDefCol()
                    ' The returned value is discarded. The call is given dsAssgProp and the
                    ' "DefCol" name as its target, and the lines after read the rows back from
                    ' dsAssgProp.Tables(0). The alias "File Attributes" matches the column built
                    ' for that table above.
                    objDB.cmdDataset("select FOLDERSETTING.propertyid,properties.PropertyName as ""File Attributes"",Foldersetting.OrderId from  foldersetting inner join properties on  FOLDERSETTING.PROPERTYID = properties.propertyid  WHERE FOLDERSETTING.folderid ='" & strFileFolderID.Replace("'", "''") & "'and USERID ='" & strUserId.Trim.Replace("'", "''") & "' ORDER BY FOLDERSETTING.ORDERID", dsAssgProp, "DefCol")
                    ' The rows are sorted by the saved OrderId and copied into a new table, which
                    ' replaces the old one. The grid then shows the saved order as table order,
                    ' which the up and down buttons rely on.
                    dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                    Dim tbl As New System.Data.DataTable
                    tbl = dsAssgProp.Tables(0).DefaultView.ToTable()
                    dsAssgProp.Tables.Clear()
                    dsAssgProp.Tables.Add(tbl)
                    gdAssgProp.DataSource = dsAssgProp.Tables(0)
                    ' Sorting the available view by its OrderID column changes only that view; the
                    ' table's rows stay in the order the query returned.
                    dsAvailProp.Tables(0).DefaultView.Sort = dsAvailProp.Tables(0).Columns(2).ColumnName
                    gvAssgProp.Columns(0).Visible = False
                    gvAssgProp.Columns(1).Width = 500
                    gvAssgProp.Columns(2).Visible = False
                Else
                    ' No qualifying saved settings: the default columns table is reset and the
                    ' assigned list gets the same eight fixed rows as in the unchecked state, but
                    ' here they stay editable.
                    dsDefProp.Tables.Clear()
                    Dim tbl As System.Data.DataTable
                    tbl = New System.Data.DataTable
                    tbl.TableName = "DefCol"
                    tbl.Columns.Add("propertyid")
                    tbl.Columns.Add("File Attributes")
                    tbl.Columns.Add("OrderID", Type.GetType("System.Double"))
                    dsDefProp.Tables.Add(tbl)
                    gdDefCol.DataSource = dsDefProp.Tables("DefCol")
                    gvDefCol.Columns(0).Visible = False

                    Dim drRow As DataRow
                    Dim cnt As Integer
                    ' As in the unchecked branch, Case 0 adds nothing, so the rows DC0001–DC0008
                    ' get OrderID 1..8.
                    For cnt = 0 To 8
                        Select Case cnt
                            Case 1
                                drRow = dsAssgProp.Tables("DefCol").NewRow()
                                drRow(0) = "DC0001" 'RefNum
                                drRow(1) = "Description" 'Property Name
                                drRow(2) = 1 'Order ID. This is used for sorting the data table. DO NOT DELETE OR MODIFY
                                dsAssgProp.Tables("DefCol").Rows.Add(drRow)
                            Case 2
                                drRow = dsAssgProp.Tables("DefCol").NewRow()
                                drRow(0) = "DC0002" 'RefNum
                                drRow(1) = "Size" 'Property Name
                                drRow(2) = 2 'Order ID. This is used for sorting the data table. DO NOT DELETE OR MODIFY
                                dsAssgProp.Tables("DefCol").Rows.Add(drRow)
                            Case 3
                                drRow = dsAssgProp.Tables("DefCol").NewRow()
                                drRow(0) = "DC0003" 'RefNum
                                drRow(1) = "Version" 'Property Name
                                drRow(2) = 3 'Order ID. This is used for sorting the data table. DO NOT DELETE OR MODIFY
                                dsAssgProp.Tables("DefCol").Rows.Add(drRow)
                            Case 4
                                drRow = dsAssgProp.Tables("DefCol").NewRow()
                                drRow(0) = "DC0004" 'RefNum
                                drRow(1) = "Out By" 'Property Name
                                drRow(2) = 4 'Order ID. This is used for sorting the data table. DO NOT DELETE OR MODIFY
                                dsAssgProp.Tables("DefCol").Rows.Add(drRow)
                            Case 5
                                drRow = dsAssgProp.Tables("DefCol").NewRow()
                                drRow(0) = "DC0005" 'RefNum
                                drRow(1) = "Pages" 'Property Name
                                drRow(2) = 5 'Order ID. This is used for sorting the data table. DO NOT DELETE OR MODIFY
                                dsAssgProp.Tables("DefCol").Rows.Add(drRow)
                            Case 6
                                drRow = dsAssgProp.Tables("DefCol").NewRow()
                                drRow(0) = "DC0006" 'RefNum
                                drRow(1) = "Modified Date" 'Property Name
                                drRow(2) = 6 'Order ID. This is used for sorting the data table. DO NOT DELETE OR MODIFY
                                dsAssgProp.Tables("DefCol").Rows.Add(drRow)
                            Case 7
                                drRow = dsAssgProp.Tables("DefCol").NewRow()
                                drRow(0) = "DC0007" 'RefNum
                                drRow(1) = "Created Date" 'Property Name
                                drRow(2) = 7 'Order ID. This is used for sorting the data table. DO NOT DELETE OR MODIFY
                                dsAssgProp.Tables("DefCol").Rows.Add(drRow)
                            Case 8
                                drRow = dsAssgProp.Tables("DefCol").NewRow()
                                drRow(0) = "DC0008" 'RefNum
                                drRow(1) = "Accessed Date" 'Property Name
                                drRow(2) = 8 'Order ID. This is used for sorting the data table. DO NOT DELETE OR MODIFY
                                dsAssgProp.Tables("DefCol").Rows.Add(drRow)
                        End Select
                    Next
                    gdAssgProp.DataSource = dsAssgProp.Tables("DefCol")
                    gvAssgProp.Columns(0).Visible = False
                    gvAssgProp.Columns(1).Width = 500
                    gvAssgProp.Columns(2).Visible = False
                End If

                ' Both branches of the checked state end here, unlocking the groups and buttons
                ' and restoring black text.
                grpAssgProp.Enabled = True
                grpDefProp.Enabled = True
                gvAssgProp.Appearance.Row.ForeColor = Color.Black
                gvDefCol.Appearance.Row.ForeColor = Color.Black
                gvAvailProp.Appearance.Row.ForeColor = Color.Black
                cmdAddProperty.Enabled = True
                cmdRemoveProperty.Enabled = True
                cmdUp.Enabled = True
                cmdDown.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub chkSubFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSubFolder.CheckedChanged
        Try
            ' Toggling the subfolder option only marks the settings as changed; nothing is
            ' reloaded.
            blnColoumnChoser = True
            CmdApply.Enabled = True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    '25-08-2006
    Private Sub gdDefCol_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdDefCol.Click
        Try
            ' blnDC is raised and blnDP lowered, so the pair of flags records that the default
            ' columns grid was the last one clicked.
            blnDC = True
            blnDP = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub gdAvailProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gdAvailProp.Click
        Try
            ' The reverse of gdDefCol_Click: blnDP is raised and blnDC lowered, recording that the
            ' available properties grid was clicked last.
            blnDC = False
            blnDP = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
