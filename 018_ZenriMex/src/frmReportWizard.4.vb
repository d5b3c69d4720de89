' Event handlers for a report wizard form. They reorder the assigned-property grid gvAssgProp and
' record which of two property grids was clicked last. They also build and check rows of the
' property search table dtSearchProfile and switch the search option controls on and off. The
' reorder handlers rebuild dsAssgProp's first table from its order column (index 2). In that
' table, the row with PROPERTYID "-9999" is kept last and is hidden from the grid by a filtered
' view. Several handlers only set form fields (strSearchPath, strCheckoutby, blnAllVersion, blnDC,
' blnDP) for other code to read. Every handler logs exceptions with WriteLog and shows them only
' when show_error is set.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Data
Imports MelraNexBL
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraReports.UI
Imports DVCommon
Partial Public Class frmReportWizard
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Moves the focused assigned property one place up by copying the row above it and reinserting
    ''' that copy below the focused row. Grid row handles are used directly as table row indexes,
    ''' which matches while the hidden "-9999" row stays last.
    ''' </summary>
    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        Dim ChangedRow, NewRow As DataRow
        Dim propname, propid As String
        Dim colwidth As Integer
        Dim intfrocusedrowhandle As Integer
        Try
            ' Only runs when exactly one row is selected, and multi-select is then switched off
            ' for the grid.
            If gvAssgProp.SelectedRowsCount = 1 Then
                gvAssgProp.OptionsSelection.MultiSelect = False
                intfrocusedrowhandle = gvAssgProp.FocusedRowHandle
                ' The top row has nowhere to go, so nothing changes.
                If intfrocusedrowhandle = 0 Then
                    Return
                Else
                    propname = CType(gvAssgProp.GetRowCellValue(intfrocusedrowhandle - 1, gvAssgProp.Columns(0)), String)
                    propid = CType(gvAssgProp.GetRowCellValue(intfrocusedrowhandle - 1, gvAssgProp.Columns(1)), String)
                    ' A null width is carried as -1 through the copy and written back as DBNull
                    ' below.
                    If gvAssgProp.GetRowCellValue(intfrocusedrowhandle - 1, gvAssgProp.Columns("COL_WIDTH")) Is DBNull.Value Then
                        colwidth = -1
                    Else
                        colwidth = CType(gvAssgProp.GetRowCellValue(intfrocusedrowhandle - 1, gvAssgProp.Columns("COL_WIDTH")), Integer)
                    End If

                    ' Only the name, id, order and COL_WIDTH columns are copied, so any other
                    ' column of the moved row takes the new row's defaults.
                    NewRow = dsAssgProp.Tables(0).NewRow
                    NewRow.Item(0) = propname
                    NewRow.Item(1) = propid
                    NewRow.Item(2) = intfrocusedrowhandle

                    If colwidth = -1 Then
                        NewRow.Item("COL_WIDTH") = DBNull.Value
                    Else
                        NewRow.Item("COL_WIDTH") = colwidth
                    End If
                    ' Removal comes before insertion, so the index shifts. Example: focused handle
                    ' 3, so the row at index 2 is removed, the focused row slides to index 2, and
                    ' the copy goes in at index 3, swapping the two.
                    dsAssgProp.Tables(0).Rows.RemoveAt(intfrocusedrowhandle - 1)
                    dsAssgProp.Tables(0).AcceptChanges()
                    dsAssgProp.Tables(0).Rows.InsertAt(NewRow, intfrocusedrowhandle)
                    dsAssgProp.Tables(0).AcceptChanges()

                    ' Renumbers the order column 0, 1, 2… over all non-sentinel rows in table
                    ' order, so the swap becomes the stored order.
                    Dim counter As Integer = 0
                    For ctr As Int16 = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                        If dsAssgProp.Tables(0).Rows(ctr)("PROPERTYID") <> "-9999" Then
                            dsAssgProp.Tables(0).Rows(ctr)(2) = counter
                            counter = counter + 1
                        End If
                    Next
                    dsAssgProp.Tables(0).AcceptChanges()

                    Dim dtchange() As DataRow
                    dtchange = dsAssgProp.Tables(0).Select("PROPERTYID ='-9999'")
                    ' Puts the sentinel row after all others. With four rows, the others get 0, 1,
                    ' 2 and the sentinel gets 3.
                    If dtchange.Count > 0 Then dtchange(0)(2) = dsAssgProp.Tables(0).Rows.Count - 1
                    dsAssgProp.Tables(0).AcceptChanges()
                    ' Sorting by the order column and copying the view to a new table makes
                    ' physical row order match the numbers. ToTable keeps the source table's name,
                    ' which the "DEFCOL" lookup below depends on.
                    dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                    Dim dt As New DataTable
                    dt = dsAssgProp.Tables(0).DefaultView.ToTable()
                    dsAssgProp.Tables.Clear()
                    dsAssgProp.Tables.Add(dt)

                    ' The grid is rebound to a fresh view that hides the sentinel row, and focus
                    ' follows the moved row to its new handle.
                    Dim dvdefcol As DataView
                    dvdefcol = New DataView(dsAssgProp.Tables("DEFCOL"))
                    dvdefcol.RowFilter = "PROPERTYID <>'-9999'"
                    gdAssgProp.DataSource = dvdefcol
                    gvAssgProp.RefreshData()
                    gvAssgProp.FocusedRowHandle = intfrocusedrowhandle - 1

                End If
            End If
        Catch Ex As Exception
            WriteLog(Ex.ToString)
            If show_error Then MessageBox.Show(Ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Moves the focused assigned property one place down by removing it and reinserting a copy one
    ''' index later. Like cmdUp_Click, it then renumbers, re-sorts and rebinds.
    ''' </summary>
    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        Dim ChangedRow, NewRow As DataRow
        Dim propname, propid As String
        Dim colWidth As Integer
        Dim sRowIndex As Short
        Try
            If gvAssgProp.SelectedRowsCount = 1 Then
                gvAssgProp.OptionsSelection.MultiSelect = False
                sRowIndex = gvAssgProp.FocusedRowHandle
                gvAssgProp.OptionsSelection.MultiSelect = False
                ' The last visible row cannot move further down.
                If sRowIndex = gvAssgProp.RowCount - 1 Then Return

                propname = CType(gvAssgProp.GetRowCellValue(sRowIndex, gvAssgProp.Columns(0)), String)
                propid = CType(gvAssgProp.GetRowCellValue(sRowIndex, gvAssgProp.Columns(1)), String)
                Dim defaultOrder As Short = CType(gvAssgProp.GetRowCellValue(sRowIndex, gvAssgProp.Columns(2)), Short)
                If (gvAssgProp.GetRowCellValue(sRowIndex, gvAssgProp.Columns("COL_WIDTH")) Is DBNull.Value) Then
                    colWidth = -1
                Else
                    colWidth = CType(gvAssgProp.GetRowCellValue(sRowIndex, gvAssgProp.Columns("COL_WIDTH")), Integer)
                End If
                NewRow = dsAssgProp.Tables(0).NewRow
                NewRow.Item(0) = propname
                NewRow.Item(1) = propid
                ' The copy's order is one past its old position. The renumbering loop overwrites
                ' it anyway.
                NewRow.Item(2) = sRowIndex + 1
                If (colWidth = -1) Then
                    NewRow.Item("COL_WIDTH") = DBNull.Value
                Else
                    NewRow.Item("COL_WIDTH") = colWidth
                End If
                ' After removing the focused row, the row below slides into its index. Inserting
                ' at sRowIndex + 1 then places the copy after it. Example: focused 1 means the old
                ' row 2 becomes 1 and the copy becomes 2.
                dsAssgProp.Tables(0).Rows.RemoveAt(sRowIndex)
                dsAssgProp.Tables(0).AcceptChanges()

                dsAssgProp.Tables(0).Rows.InsertAt(NewRow, sRowIndex + 1)
                dsAssgProp.Tables(0).AcceptChanges()


                Dim counter As Integer = 0
                ' Same renumbering as cmdUp_Click: non-sentinel rows get 0..n-1 in table order.
                For ctr As Int16 = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                    If dsAssgProp.Tables(0).Rows(ctr)("PROPERTYID") <> "-9999" Then
                        dsAssgProp.Tables(0).Rows(ctr)(2) = counter
                        counter = counter + 1
                    End If
                Next
                dsAssgProp.Tables(0).AcceptChanges()

                Dim dtchange() As DataRow
                dtchange = dsAssgProp.Tables(0).Select("PROPERTYID ='-9999'")
                ' The sentinel row's order is set to Rows.Count - 1 so it sorts last and the
                ' handle-to-index match holds for the next move.
                If dtchange.Count > 0 Then dtchange(0)(2) = dsAssgProp.Tables(0).Rows.Count - 1
                dsAssgProp.Tables(0).AcceptChanges()

                ' The sorted copy replaces every table in dsAssgProp and must still be named
                ' "DEFCOL" for the view below.
                dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
                Dim dt As New DataTable
                dt = dsAssgProp.Tables(0).DefaultView.ToTable()

                dsAssgProp.Tables.Clear()
                dsAssgProp.Tables.Add(dt)
                Dim dvdefcol As DataView
                dvdefcol = New DataView(dsAssgProp.Tables("DEFCOL"))
                dvdefcol.RowFilter = "PROPERTYID <>'-9999'"
                gdAssgProp.DataSource = dvdefcol
                gvAssgProp.RefreshData()
                ' Focus follows the moved row to its new handle.
                gvAssgProp.FocusedRowHandle = sRowIndex + 1
            End If
        Catch Ex As Exception
            WriteLog(Ex.ToString)
            If show_error Then MessageBox.Show(Ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking gdAvailProp sets blnDP and clears blnDC, so at most one flag is true and it names
    ''' the grid clicked last.
    ''' </summary>
    Private Sub gdAvailProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gdAvailProp.Click
        Try
            blnDC = False
            blnDP = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The mirror of gdAvailProp_Click: blnDC becomes true and blnDP false.
    ''' </summary>
    Private Sub gdDefCol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gdDefCol.Click
        Try
            blnDC = True
            blnDP = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub frmOV_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles frmOV.NewCabinetFolder
        Try
            ' Passes the event's folder flag and path on, with True as the third argument.
            NewCabinetFolder(blnIsFolder, strpath, True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnEdit_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.EditValueChanged
        Try
            ' The main node's display name is matched case-insensitively with Cl_En and stored as
            ' "MELRANEX" instead of its display text.
            If btnEdit.Text.ToString.ToUpper(Cl_En) = openVaultMainNodeName.ToUpper(Cl_En) Then
                strSearchPath(0) = "MELRANEX"
            Else
                ' Any other text is stored exactly as typed.
                strSearchPath(0) = btnEdit.Text.ToString
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Adds a blank search condition row, unless the last row is still blank. A blank row is
    ''' profile "-99", property "-99", value Search_Any, so repeated clicks add at most one
    ''' untouched row.
    ''' </summary>
    Private Sub btnAddPropCond_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddPropCond.Click
        Dim AddNewRow As Boolean = False

        Try
            If gvProfPropSearch.RowCount = 0 Then
                AddNewRow = True
            Else
                Dim Lastrowhandle As Integer = gvProfPropSearch.RowCount - 1
                If gvProfPropSearch.GetRowCellValue(Lastrowhandle, "PROFILENAME").ToString = "-99" And gvProfPropSearch.GetRowCellValue(Lastrowhandle, "PROPERTYNAME").ToString = "-99" And gvProfPropSearch.GetRowCellValue(Lastrowhandle, "PROPERTYVALUE").ToString = My.Resources.Search_Any Then
                    AddNewRow = False
                Else
                    AddNewRow = True
                End If
            End If

            If AddNewRow Then
                Dim dr As DataRow
                dr = dtSearchProfile.NewRow()
                ' The first condition has no joining word. Every later one is joined with "AND".
                If gvProfPropSearch.RowCount = 0 Then
                    dr("CONDITION") = ""
                Else
                    dr("CONDITION") = "AND"
                End If
                ' These are the same blank markers the check above looks for.
                dr("PROFILENAME") = "-99"
                dr("PROPERTYNAME") = "-99"
                dr("CRITERIA") = "IS"
                dr("DATATYPE") = ""
                dr("PROPERTYVALUE") = My.Resources.Search_Any
                dr("REMOVE") = My.Resources.icon_cross
                dtSearchProfile.Rows.Add(dr)
                ' The new row is committed at once, so it is not left in the Added state.
                dtSearchProfile.AcceptChanges()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Reacts to the value chosen in a search row. A real value is checked against the row's
    ''' criteria. The strEmpty resource value disables and clears every other search option.
    ''' Search_Any or an empty string instead goes to ENABLE_DISABLE_EMPTYVALUE.
    ''' </summary>
    Private Sub replkupPropVal_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles replkupPropVal.EditValueChanged
        Try
            Dim replup As LookUpEdit = CType(sender, LookUpEdit)

            If (replup.EditValue <> My.Resources.Search_Any And replup.EditValue <> My.Resources.strEmpty And replup.EditValue <> "") Then
                validate_propval(replup.EditValue)

            ElseIf replup.EditValue = My.Resources.strEmpty Then
                cbkFileName.Enabled = False
                cbkDescription.Enabled = False
                cbkInsideFile.Enabled = False
                ChkAnnotation.Enabled = False
                cbkversionnote.Enabled = False
                cbkDate.Enabled = False
                cbkSize.Enabled = False
                cbkflag.Enabled = False
                lkupCheckout.Enabled = False
                lkupOwner.Enabled = False
                txtsearch.Enabled = False

                ' Clearing the options as well as disabling them keeps earlier choices out of the
                ' search.
                cbkFileName.Checked = False
                cbkDescription.Checked = False
                cbkInsideFile.Checked = False
                ChkAnnotation.Checked = False
                cbkversionnote.Checked = False
                cbkDate.Checked = False
                cbkSize.Checked = False
                cbkflag.Checked = False
                lkupCheckout.EditValue = Nothing
                lkupOwner.EditValue = Nothing
                txtsearch.Text = ""


            Else
                ENABLE_DISABLE_EMPTYVALUE()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Checks the focused search row's criteria against the value's data type and resets an
    ''' unsupported criteria. The data type comes from the row's DATATYPE, or from finddatatype on
    ''' the value when the property is "ANY". Comparisons are upper-cased with Cl_En, so "Is" and
    ''' "IS" match.
    ''' </summary>
    Private Sub validate_propval(ByVal displayvalue As String)
        Dim strdatatype As String
        Dim Operator_Is As String
        Try
            If gvProfPropSearch.GetRowCellValue(gvProfPropSearch.FocusedRowHandle, "PROPERTYNAME").ToString.ToUpper(Cl_En) <> "ANY" Then
                strdatatype = gvProfPropSearch.GetRowCellValue(gvProfPropSearch.FocusedRowHandle, "DATATYPE").ToString.ToUpper(Cl_En)
            Else
                strdatatype = finddatatype(displayvalue).ToUpper(Cl_En)
            End If

            Operator_Is = gvProfPropSearch.GetRowCellValue(gvProfPropSearch.FocusedRowHandle, "CRITERIA").ToString.ToUpper(Cl_En)
            ' Dates and numbers cannot use IS or CONTAINS. Example: a NUMERIC property with
            ' CONTAINS shows message A355 and the criteria becomes "=".
            If ((strdatatype = "DATE" Or strdatatype = "NUMERIC") And (Operator_Is = "IS" Or Operator_Is = "CONTAINS")) Then
                If strdatatype = "DATE" Then
                    XtraMessageBox.Show(Me, Message("A354"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf strdatatype = "NUMERIC" Then
                    XtraMessageBox.Show(Me, Message("A355"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "CRITERIA", "=")

            ElseIf (strdatatype = "TEXT" And (Operator_Is = "=" Or Operator_Is = ">" Or Operator_Is = "<")) Then
                XtraMessageBox.Show(Me, Message("A356"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "CRITERIA", "Is")

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Accepts a value typed into the property-value lookup that is not in its list. The text is
    ''' added to the lookup's DataTable as both key and display column, and setting Handled lets the
    ''' editor keep it. Search_Any and empty text are ignored.
    ''' </summary>
    Private Sub replkupPropVal_ProcessNewValue(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ProcessNewValueEventArgs) Handles replkupPropVal.ProcessNewValue
        Dim row As DataRow
        Dim deftable As DataTable
        Try
            Dim replookupeditor As LookUpEdit = CType(sender, LookUpEdit)
            If (e.DisplayValue <> My.Resources.Search_Any And e.DisplayValue <> "") Then

                If replookupeditor.Properties.GetDataSourceRowByDisplayValue(e.DisplayValue) Is Nothing Then
                    ' The lookup's DataSource has to be a DataTable. Any other source makes the
                    ' cast throw, and the handler only logs it.
                    deftable = CType(replookupeditor.Properties.DataSource, DataTable)
                    row = deftable.NewRow
                    row(0) = e.DisplayValue
                    row(1) = e.DisplayValue
                    deftable.Rows.Add(row)
                    e.Handled = True

                    ' A newly added value gets the same criteria check as one picked from the
                    ' list.
                    validate_propval(e.DisplayValue)

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Picking any profile other than "-99" resets the focused row's property, data type and value
    ''' to the blank markers used by btnAddPropCond_Click.
    ''' </summary>
    Private Sub replkupProfile_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles replkupProfile.EditValueChanged
        Try
            Dim replup As LookUpEdit = CType(sender, LookUpEdit)
            If replup.EditValue <> "-99" Then
                gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "PROPERTYNAME", "-99")
                gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "DATATYPE", "")
                gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "PROPERTYVALUE", My.Resources.Search_Any)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub rdoVersion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoVersion.SelectedIndexChanged
        Try

            ' Index 0 means latest version only and 1 means all versions. Any other index, such as
            ' -1 with nothing selected, leaves blnAllVersion unchanged.
            If rdoVersion.SelectedIndex.ToString = "0" Then
                blnAllVersion = False
            ElseIf rdoVersion.SelectedIndex.ToString = "1" Then
                blnAllVersion = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub clrOddRows_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles clrOddRows.ButtonClick
        Try
            ' Only the button tagged "delete" clears the colour. New Color equals Color.Empty,
            ' meaning no odd-row colour.
            If e.Button.Tag = "delete" Then
                DirectCast(clrOddRows, DevExpress.XtraEditors.ColorEdit).Color = New Color
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub clrEvenRows_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles clrEvenRows.ButtonClick
        Try
            ' Same as the odd-row editor: the "delete" button resets the even-row colour to
            ' Color.Empty.
            If e.Button.Tag = "delete" Then
                DirectCast(clrEvenRows, DevExpress.XtraEditors.ColorEdit).Color = New Color
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
    Private Sub lkpSelectcolumns_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkpSelectcolumns1.Popup
    End Sub
    ''' <summary>
    ''' Stores in strCheckoutby the second column of the lookup row that matches the selected key.
    ''' An empty selection clears it.
    ''' </summary>
    Private Sub lkupCheckout_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkupCheckout.EditValueChanged
        Dim drv As DataRowView
        Try
            If lkupCheckout.EditValue = "" Then
                strCheckoutby = ""
            Else
                drv = CType(lkupCheckout.Properties.GetDataSourceRowByKeyValue(lkupCheckout.EditValue), DataRowView)
                ' If no row matches the key, strCheckoutby keeps its previous value.
                If Not drv Is Nothing Then
                    strCheckoutby = drv(1).ToString
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub




    Private Sub cbkSize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbkSize.CheckedChanged
        Try
            ' Checking the size option enables its comparison and amount editors, with "at least"
            ' as the starting comparison. Unchecking disables them and blanks the comparison.
            If cbkSize.Checked = True Then
                cmbSize.Enabled = True
                spnSize.Enabled = True
                cmbSize.Text = My.Resources.Search_AtLeast
            Else
                cmbSize.Enabled = False
                spnSize.Enabled = False
                cmbSize.Text = ""
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
