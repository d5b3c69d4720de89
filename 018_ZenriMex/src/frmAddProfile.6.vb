' Checks whether a profile name is already taken, reorders the assigned-properties grid, toggles
' and displays its cell values, and brings a newly created property into the form. cmdUp and
' cmdDown rebuild one row from grid cells and reinsert it into dtProp. They use shared form fields
' such as strPropID, strDesc and drowProp as scratch storage. They also switch off
' multi-selection, which gvAssgProp_GotFocus switches back on. Edits to DEFAULT VALUE are trimmed
' and checked, and date-typed defaults are shown as short dates. Most handlers catch errors, log
' them with WriteLog and show them only when show_error is True.
Imports DevExpress.XtraEditors
Imports DVCommon

Partial Public Class frmAddProfile
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True when another profile already has the name, after showing A26 and refocusing the
    ''' name box. It returns False when the name is free and True when the lookup throws.
    ''' </summary>
    Private Function ValidateName(Optional ByVal strID As String = "") As Boolean
        ' If the Try block finishes without a match, the function returns the Boolean default,
        ' False.
        Try
            Dim strResults As String

            ' An empty strID checks the name against every profile; a non-empty one skips that
            ' profile's own row, so an existing profile can keep its name. Both queries compare
            ' the trimmed name in upper case and double single quotes, so "o'neil" is sent as
            ' N'O''NEIL'.
            If strID = "" Then
                strResults = objDB.cmdExecuteScalar("SELECT PROFILENAME FROM PROFILE WHERE UPPER(PROFILENAME) = N'" & Replace(Trim(txtProfile.Text.ToString.ToUpper), "'", "''") & "'", False)
            Else
                strResults = objDB.cmdExecuteScalar("SELECT PROFILENAME FROM PROFILE WHERE UPPER(PROFILENAME) = N'" & Replace(Trim(txtProfile.Text.ToString.ToUpper), "'", "''") & "' AND PROFILEID <> '" & Replace(strID, "'", "''") & "'", False)
            End If

            ' The cmdExecuteScalar result is compared with the string "-1"; any other value counts
            ' as an existing name.
            If strResults <> CStr(-1) Then
                XtraMessageBox.Show(Me, Message("A26"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtProfile.Focus()
                Return True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
            ' A failed lookup is reported the same way as a taken name.
            Return True
        End Try
    End Function

    Private Sub cmdUp_Click(sender As Object, e As EventArgs) Handles cmdUp.Click
        Try
            ' Runs only when exactly one row is selected; multi-selection then stays off until
            ' gvAssgProp_GotFocus turns it back on.
            If gvAssgProp.SelectedRowsCount = 1 Then
                gvAssgProp.OptionsSelection.MultiSelect = False
                Dim intRowhndl As Int32 = gvAssgProp.FocusedRowHandle
                ' Handle 0 is the top row, which cannot move up.
                If intRowhndl = 0 Then Exit Sub
                ' The row above is copied field by field into the shared form fields, with DBNull
                ' turned into "" or False, so it can be rebuilt as a new row.
                strPropID = gvAssgProp.GetRowCellValue(intRowhndl - 1, gvAssgProp.Columns("PROPERTYID"))
                strPropName = gvAssgProp.GetRowCellValue(intRowhndl - 1, gvAssgProp.Columns("PROPERTY NAME"))
                If gvAssgProp.GetRowCellValue(intRowhndl - 1, gvAssgProp.Columns("DESCRIPTION")) IsNot DBNull.Value Then
                    strDesc = gvAssgProp.GetRowCellValue(intRowhndl - 1, gvAssgProp.Columns("DESCRIPTION"))
                Else
                    strDesc = ""
                End If
                strType = gvAssgProp.GetRowCellValue(intRowhndl - 1, gvAssgProp.Columns("DATA TYPE"))
                strField = gvAssgProp.GetRowCellValue(intRowhndl - 1, gvAssgProp.Columns("REQUIRED FIELD"))
                If gvAssgProp.GetRowCellValue(intRowhndl - 1, gvAssgProp.Columns("DEFAULT VALUE")) IsNot DBNull.Value Then
                    strValue = gvAssgProp.GetRowCellValue(intRowhndl - 1, gvAssgProp.Columns("DEFAULT VALUE"))
                Else
                    strValue = ""
                End If
                If gvAssgProp.GetRowCellValue(intRowhndl - 1, gvAssgProp.Columns("INHERITED")) IsNot DBNull.Value Then
                    blninherited = gvAssgProp.GetRowCellValue(intRowhndl - 1, gvAssgProp.Columns("INHERITED"))
                Else
                    blninherited = False
                End If
                If gvAssgProp.GetRowCellValue(intRowhndl - 1, gvAssgProp.Columns("DEPENDSON")) IsNot DBNull.Value Then
                    strdependson = gvAssgProp.GetRowCellValue(intRowhndl - 1, gvAssgProp.Columns("DEPENDSON"))
                Else
                    strdependson = ""
                End If
                If gvAssgProp.GetRowCellValue(intRowhndl - 1, gvAssgProp.Columns("EXTERNALID")) IsNot DBNull.Value Then
                    strExterID = gvAssgProp.GetRowCellValue(intRowhndl - 1, gvAssgProp.Columns("EXTERNALID"))
                Else
                    strExterID = ""
                End If
                If gvAssgProp.GetRowCellValue(intRowhndl - 1, gvAssgProp.Columns("PROPERTYFLAG")) IsNot DBNull.Value Then
                    strpflag = gvAssgProp.GetRowCellValue(intRowhndl - 1, gvAssgProp.Columns("PROPERTYFLAG"))
                Else
                    strpflag = ""
                End If
                drowProp = dtProp.NewRow
                drowProp.Item("PROPERTYID") = strPropID
                drowProp.Item("PROPERTY NAME") = strPropName
                drowProp.Item("DESCRIPTION") = strDesc
                drowProp.Item("DATA TYPE") = strType
                drowProp.Item("REQUIRED FIELD") = strField
                drowProp.Item("DEPENDSON") = strdependson
                drowProp.Item("DEFAULT VALUE") = strValue
                drowProp.Item("EXTERNALID") = strExterID
                drowProp.Item("INHERITED") = blninherited
                drowProp.Item("PROPERTYFLAG") = strpflag

                ' Removing the row above and inserting its copy at the focused handle swaps the
                ' two rows. For A,B,C with B focused (handle 1), A is copied, removal gives B,C,
                ' and inserting at 1 gives B,A,C; focus then goes to handle 0, which is still B.
                ' Handles are used directly as dtProp row positions, so the swap matches the grid
                ' only while it shows rows in table order.
                dtProp.Rows.RemoveAt(intRowhndl - 1)
                dtProp.AcceptChanges()
                dtProp.Rows.InsertAt(drowProp, intRowhndl)
                dtProp.AcceptChanges()
                gvAssgProp.RefreshData()
                gvAssgProp.FocusedRowHandle = intRowhndl - 1
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdDown_Click(sender As Object, e As EventArgs) Handles cmdDown.Click
        Try
            If gvAssgProp.SelectedRowsCount = 1 Then
                gvAssgProp.OptionsSelection.MultiSelect = False
                Dim intRowhndl As Int16 = gvAssgProp.FocusedRowHandle
                ' The last row (RowCount - 1) cannot move down.
                If intRowhndl = gvAssgProp.RowCount - 1 Then Exit Sub
                ' Unlike cmdUp, this copies the focused row itself, not its neighbour.
                strPropID = gvAssgProp.GetRowCellValue(intRowhndl, gvAssgProp.Columns("PROPERTYID"))
                strPropName = gvAssgProp.GetRowCellValue(intRowhndl, gvAssgProp.Columns("PROPERTY NAME"))
                If gvAssgProp.GetRowCellValue(intRowhndl, gvAssgProp.Columns("DESCRIPTION")) IsNot DBNull.Value Then
                    strDesc = gvAssgProp.GetRowCellValue(intRowhndl, gvAssgProp.Columns("DESCRIPTION"))
                Else
                    strDesc = ""
                End If
                strType = gvAssgProp.GetRowCellValue(intRowhndl, gvAssgProp.Columns("DATA TYPE"))
                strField = gvAssgProp.GetRowCellValue(intRowhndl, gvAssgProp.Columns("REQUIRED FIELD"))
                If gvAssgProp.GetRowCellValue(intRowhndl, gvAssgProp.Columns("DEFAULT VALUE")) IsNot DBNull.Value Then
                    strValue = gvAssgProp.GetRowCellValue(intRowhndl, gvAssgProp.Columns("DEFAULT VALUE")).ToString()
                Else
                    strValue = ""
                End If
                If gvAssgProp.GetRowCellValue(intRowhndl, gvAssgProp.Columns("INHERITED")) IsNot DBNull.Value Then
                    blninherited = gvAssgProp.GetRowCellValue(intRowhndl, gvAssgProp.Columns("INHERITED"))
                Else
                    blninherited = False
                End If
                If gvAssgProp.GetRowCellValue(intRowhndl, gvAssgProp.Columns("DEPENDSON")) IsNot DBNull.Value Then
                    strdependson = gvAssgProp.GetRowCellValue(intRowhndl, gvAssgProp.Columns("DEPENDSON"))
                Else
                    strdependson = ""
                End If
                If gvAssgProp.GetRowCellValue(intRowhndl, gvAssgProp.Columns("EXTERNALID")) IsNot DBNull.Value Then
                    strExterID = gvAssgProp.GetRowCellValue(intRowhndl, gvAssgProp.Columns("EXTERNALID"))
                Else
                    strExterID = ""
                End If
                If gvAssgProp.GetRowCellValue(intRowhndl, gvAssgProp.Columns("PROPERTYFLAG")) IsNot DBNull.Value Then
                    strpflag = gvAssgProp.GetRowCellValue(intRowhndl, gvAssgProp.Columns("PROPERTYFLAG"))
                Else
                    strpflag = ""
                End If
                drowProp = dtProp.NewRow
                drowProp.Item("PROPERTYID") = strPropID
                drowProp.Item("PROPERTY NAME") = strPropName
                drowProp.Item("DESCRIPTION") = strDesc
                drowProp.Item("DATA TYPE") = strType
                drowProp.Item("REQUIRED FIELD") = strField
                drowProp.Item("DEPENDSON") = strdependson
                drowProp.Item("DEFAULT VALUE") = strValue
                drowProp.Item("EXTERNALID") = strExterID
                drowProp.Item("INHERITED") = blninherited
                drowProp.Item("PROPERTYFLAG") = strpflag

                ' Removing the focused row and inserting its copy one position later swaps it with
                ' the next row. For A,B,C with B at handle 1, removal gives A,C and inserting at 2
                ' gives A,C,B; focus follows B to handle 2.
                dtProp.Rows.RemoveAt(intRowhndl)
                dtProp.AcceptChanges()
                dtProp.Rows.InsertAt(drowProp, intRowhndl + 1)
                dtProp.AcceptChanges()
                gvAssgProp.RefreshData()
                gvAssgProp.FocusedRowHandle = intRowhndl + 1
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub gvAssgProp_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvAssgProp.CellValueChanged
        Try
            ' The trim step runs only while DEFAULT VALUE is the focused column and blnhandle is
            ' set. It reads the row at the form field intRowhndl, not e.RowHandle.
            If gvAssgProp.FocusedColumn Is gvAssgProp.Columns("DEFAULT VALUE") Then
                If blnhandle = True Then
                    If Not IsDBNull(gvAssgProp.GetRowCellValue(intRowhndl, "DEFAULT VALUE")) Then
                        Dim strOld As String = gvAssgProp.GetRowCellValue(intRowhndl, "DEFAULT VALUE")
                        If strOld <> Nothing Then
                            Dim arrTemp(2) As String
                            ' Only the text before the first space is kept, so "abc def" becomes
                            ' "abc".
                            arrTemp = strOld.Split(" ")
                            ' blnhandle is cleared before SetRowCellValue because that call raises
                            ' CellValueChanged again. With the flag off, the re-entered handler
                            ' skips this block instead of splitting again.
                            blnhandle = False
                            gvAssgProp.SetRowCellValue(intRowhndl, "DEFAULT VALUE", arrTemp(0))
                        End If
                        blnhandle = False
                    End If
                    blnhandle = False
                End If
            End If
            Me.gdAssgProp.Refresh()
            ' Every change, in any column, then runs the row's DEFAULT VALUE through
            ' CheckPropertyValue. When it returns True, the value is cleared and message A11 is
            ' shown with 150 filled into it.
            If CheckPropertyValue(gvAssgProp.GetRowCellValue(e.RowHandle, "DEFAULT VALUE").ToString) = True Then
                gvAssgProp.SetRowCellValue(e.RowHandle, "DEFAULT VALUE", "")
                XtraMessageBox.Show(String.Format(Message("A11"), 150), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub gvAssgProp_GotFocus(sender As Object, e As EventArgs) Handles gvAssgProp.GotFocus
        ' Restores the multi-selection that cmdUp and cmdDown switch off.
        gvAssgProp.OptionsSelection.MultiSelect = True
    End Sub

    Private Sub EnableDisableBtn()
        Try
            ' The add buttons depend only on the available grid having rows; the remove and move
            ' buttons depend only on the assigned grid having rows.
            If Me.gvAvailProp.RowCount = 0 Then
                Me.cmdAdd.Enabled = False
                Me.cmdAddAll.Enabled = False
            Else
                Me.cmdAdd.Enabled = True
                Me.cmdAddAll.Enabled = True
            End If
            If Me.gvAssgProp.RowCount = 0 Then
                Me.cmdRemove.Enabled = False
                Me.cmdRemoveAll.Enabled = False
                Me.cmdUp.Enabled = False
                Me.cmdDown.Enabled = False
            Else
                Me.cmdRemove.Enabled = True
                Me.cmdRemoveAll.Enabled = True
                Me.cmdUp.Enabled = True
                Me.cmdDown.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub chkreqfield_CheckedChanged(sender As Object, e As EventArgs) Handles chkreqfield.CheckedChanged
        Try
            ' The checkbox's own state is never read; each change flips the focused row's REQUIRED
            ' FIELD, so True becomes False and False becomes True.
            If gvAssgProp.GetRowCellValue(Me.gvAssgProp.FocusedRowHandle, Me.gvAssgProp.Columns("REQUIRED FIELD")) = False Then
                Me.gvAssgProp.SetRowCellValue(Me.gvAssgProp.FocusedRowHandle, Me.gvAssgProp.Columns("REQUIRED FIELD"), True)
            Else
                Me.gvAssgProp.SetRowCellValue(Me.gvAssgProp.FocusedRowHandle, Me.gvAssgProp.Columns("REQUIRED FIELD"), False)
            End If
            ' AcceptChanges commits the edit in dtProp, so the row is no longer marked modified
            ' when the grid refreshes.
            dtProp.AcceptChanges()
            gvAssgProp.RefreshData()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub gvAssgProp_CustomColumnDisplayText(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) Handles gvAssgProp.CustomColumnDisplayText
        Try
            ' Only the displayed text changes; the stored DEFAULT VALUE is left as it is.
            If e.Column Is gvAssgProp.Columns("DEFAULT VALUE") Then
                Dim dt As DateTime = Nothing
                ' DATA TYPE is compared in upper case under the culture Cl_En, so "date" and
                ' "Date" both match.
                If gvAssgProp.GetListSourceRowCellValue(e.ListSourceRowIndex, gvAssgProp.Columns("DATA TYPE")).ToString.ToUpper(Cl_En) = "DATE" Then
                    ' Null or blank values keep the grid's default text. Other values go through
                    ' CDate, and a value CDate cannot read throws into the Catch, which leaves the
                    ' text unchanged.
                    If Not IsDBNull(gvAssgProp.GetListSourceRowCellValue(e.ListSourceRowIndex, e.Column)) AndAlso gvAssgProp.GetListSourceRowCellValue(e.ListSourceRowIndex, e.Column).trim <> "" Then
                        dt = CDate(gvAssgProp.GetListSourceRowCellValue(e.ListSourceRowIndex, e.Column))
                    Else
                        Exit Sub
                    End If
                    e.DisplayText = dt.ToShortDateString()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to cmdCreateProperty.Click despite the method's name.
    ''' </summary>
    Private Sub cmdCreateProfile_Click(sender As Object, e As EventArgs) Handles cmdCreateProperty.Click
        Try
            Dim objProperty As New frmAddProperties
            objProperty.Text = strDVTitleClient & " - " & My.Resources.Create_Indexes
            ' Only an OK result reloads the lists; if no exception occurs first, the dialog is
            ' disposed either way.
            If objProperty.ShowDialog() = DialogResult.OK Then
                dsProperty = New DataSet
                Dim PropFinal As String = objProperty.strPropFinal
                ' All properties are reloaded. Each one already in the assigned grid's table is
                ' then removed by PROPERTYID, so the available grid lists only unassigned
                ' properties.
                dsProperty = objDB.cmdDataset("SELECT PROPERTYID,PROPERTYNAME,PROPERTYDESC,DATATYPE,INHERITED,PROPERTYFLAG FROM PROPERTIES")

                ' Remove Property from the datatable which is associated to that profile
                For Each Row As DataRow In CType(Me.gdAssgProp.DataSource, DataTable).Rows
                    Dim propertyId As String = Row.Item("PROPERTYID")
                    Dim rw() As DataRow = dsProperty.Tables(0).Select("PROPERTYID='" & propertyId & "'")
                    If (rw.Count > 0) Then
                        dsProperty.Tables(0).Rows.Remove(rw(0))
                        dsProperty.AcceptChanges()
                    End If
                Next

                Me.gdAvailProp.DataSource = dsProperty.Tables(0)
                gvAvailProp.RefreshData()
                PropAdded = True
                ' The add buttons are only enabled here, never disabled, even when no properties
                ' remain.
                If dsProperty.Tables(0).Rows.Count > 0 Then
                    Me.cmdAdd.Enabled = True
                    Me.cmdAddAll.Enabled = True
                End If
                ' The new property is found by the name from strPropFinal and made the only
                ' selected row. cmdAdd is then clicked in code, so it acts on that single
                ' selection.
                gvAvailProp.FocusedRowHandle = gvAvailProp.LocateByValue("PROPERTYNAME", PropFinal)
                gvAvailProp.ClearSelection()
                Me.gvAvailProp.SelectRow(Me.gvAvailProp.FocusedRowHandle)
                Me.cmdAdd.PerformClick()
            End If
            objProperty.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
