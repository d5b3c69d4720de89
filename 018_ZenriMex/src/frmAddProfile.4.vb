' Moves properties off a profile's assigned list back to the available list, saves the profile,
' and checks the path mapping for a date/time token or a required property. RemoveProperty either
' moves the selected assigned rows or clears them all, but refuses when an affected property ID
' appears inside any FORMAT of the mapping table dtprofMap. The save handler calls Save_Data and
' then shows or hides the main form's drop zone depending on whether any profile maps to BASLOC.
' MandatoryFieldCheckforPropMap reads the BASLOC and DYNLOC formats from dtprofMap and the
' required flags from dtProp. Every handler logs exceptions and shows them only when show_error is
' set.
Imports ZenriMex.MainModule
Imports DVCommon.ModMain
Imports DevExpress.XtraEditors

Partial Public Class frmAddProfile
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' intRemoveMode 0 moves only the selected assigned rows; any other value removes every
    ''' assigned row.
    ''' </summary>
    Private Sub RemoveProperty(ByVal intRemoveMode As Short) 'Removing values assigned
        Try

            Dim rownum() As Integer, strpropid As String
            Dim rowindex, htindex As Integer
            If intRemoveMode = 0 Then
                If gvAssgProp.SelectedRowsCount > 0 Then

                    Dim rowColl() As DataRow = New DataRow() {}
                    ' Substring match on FORMAT, so an ID anywhere inside a path format counts as
                    ' in use. Every selected row's ID is tested here.
                    For Each selHandle As Integer In gvAssgProp.GetSelectedRows
                        strpropid = gvAssgProp.GetRowCellValue(selHandle, gvAssgProp.Columns("PROPERTYID")).ToString
                        rowColl = dtprofMap.Select("FORMAT LIKE '%" & strpropid & "%'")
                        ' rowColl is overwritten for each row, so stopping at the first match
                        ' keeps that hit for the check below; without the Exit For a later unused
                        ' ID would empty it again.
                        If rowColl.Length > 0 Then Exit For
                    Next
                    If DirectCast(rowColl, Array).Length > 0 Then
                        XtraMessageBox.Show(Message("DP0004"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return
                    Else

                        dt_removerow.Add(gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns("PROPERTYID")))
                        rownum = gvAssgProp.GetSelectedRows
                        For rowindex = 0 To gvAssgProp.SelectedRowsCount - 1
                            ' Each selected row becomes a new row in the available grid, with the
                            ' assigned grid's column captions (PROPERTY NAME, DESCRIPTION, DATA
                            ' TYPE) mapped to the available table's field names.
                            gvAvailProp.AddNewRow()
                            gvAvailProp.SetRowCellValue(gvAvailProp.FocusedRowHandle, "PROPERTYID", gvAssgProp.GetRowCellValue(rownum(rowindex), gvAssgProp.Columns("PROPERTYID")))
                            gvAvailProp.SetRowCellValue(gvAvailProp.FocusedRowHandle, "PROPERTYNAME", gvAssgProp.GetRowCellValue(rownum(rowindex), gvAssgProp.Columns("PROPERTY NAME")))
                            gvAvailProp.SetRowCellValue(gvAvailProp.FocusedRowHandle, "PROPERTYDESC", gvAssgProp.GetRowCellValue(rownum(rowindex), gvAssgProp.Columns("DESCRIPTION")))
                            gvAvailProp.SetRowCellValue(gvAvailProp.FocusedRowHandle, "DATATYPE", gvAssgProp.GetRowCellValue(rownum(rowindex), gvAssgProp.Columns("DATA TYPE")))
                            gvAvailProp.SetRowCellValue(gvAvailProp.FocusedRowHandle, "INHERITED", gvAssgProp.GetRowCellValue(rownum(rowindex), gvAssgProp.Columns("INHERITED")))
                            gvAvailProp.SetRowCellValue(gvAvailProp.FocusedRowHandle, "PROPERTYFLAG", gvAssgProp.GetRowCellValue(rownum(rowindex), gvAssgProp.Columns("PROPERTYFLAG")))
                        Next

                        ' Handles are sorted and deleted from the highest down, so removing one
                        ' row does not shift the handles still waiting; a selection of 5, 2, 7 is
                        ' deleted as 7, 5, 2.
                        Array.Sort(rownum)
                        For htindex = rownum.Length - 1 To 0 Step -1
                            gvAssgProp.DeleteRow(rownum(htindex))
                        Next
                        ' AcceptChanges commits the deletions so the removed rows leave dtProp
                        ' rather than staying marked as deleted.
                        dtProp.AcceptChanges()
                        gvAssgProp.RefreshData()
                    End If
                End If
            Else
                If Not (gvAssgProp.RowCount <= 0) Then
                    Dim rowColl() As DataRow
                    ' Every row of dtProp is checked, and one property used in any mapping FORMAT
                    ' aborts the whole removal with DP0005, leaving all rows in place.
                    For Each dr As DataRow In dtProp.Rows
                        Dim strpropid1 As String = dr("PROPERTYID").ToString
                        rowColl = dtprofMap.Select("FORMAT LIKE '%" & strpropid1 & "%'")

                        If DirectCast(rowColl, Array).Length > 0 Then
                            XtraMessageBox.Show(Message("DP0005"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return
                        End If
                    Next
                    dtProp.Rows.Clear()
                    gvAssgProp.RefreshData()
                    dtProp.AcceptChanges()
                    ' Instead of copying rows back, the available list is rebuilt from the full
                    ' PROPERTIES table and replaces the grid's data source.
                    dsProperty = objDB.cmdDataset("SELECT PROPERTYID,PROPERTYNAME,PROPERTYDESC,DATATYPE,INHERITED,PROPERTYFLAG FROM PROPERTIES")
                    gdAvailProp.DataSource = dsProperty.Tables(0)
                End If
                ' These refreshes and the move to the first available row run even when the
                ' assigned grid was already empty.
                gvAvailProp.RefreshData()
                gvAssgProp.RefreshData()
                gvAvailProp.MoveFirst()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub cmdRemoveAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemoveAll.Click
        Try
            ' Passing 1 selects the remove-all branch; buttons are then enabled or disabled for
            ' the new grid contents.
            RemoveProperty(1)
            EnableDisableBtn()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Try
            Save_Data()

            ' Counts BASLOC mappings across all profiles, not just this one, after Save_Data has
            ' run; the drop zone is shown when at least one exists.
            If objDB.cmdExecuteScalar("SELECT COUNT(PM.PROFILEID) FROM PROFILE PR INNER JOIN PROFILEPROPMAPPING PM ON PM.PROFILEID =PR.PROFILEID WHERE PM.MAPPEDTO ='BASLOC'", False) > 0 Then
                objMain.IsDropZoneVisible = True
            Else
                objMain.IsDropZoneVisible = False
            End If
            objMain.pnldropzone.Visible = objMain.IsDropZoneVisible

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Returns True unless a BASLOC format names a restricted cabinet and the DYNLOC path has
    ''' neither a date/time token nor a required property.
    ''' </summary>
    Private Function MandatoryFieldCheckforPropMap() As Boolean
        Try
            ' Placeholder tokens; a path segment passes if it equals one or merely contains one,
            ' such as "Log_<<YYYY>>".
            Dim arrlst_ As ArrayList = New ArrayList
            arrlst_.Add("<<DDMMYYYY>>")
            arrlst_.Add("<<MMDDYYYY>>")
            arrlst_.Add("<<YYYYMMDD>>")
            arrlst_.Add("<<DD>>")
            arrlst_.Add("<<DDD>>")
            arrlst_.Add("<<MM>>")
            arrlst_.Add("<<MMM>>")
            arrlst_.Add("<<YY>>")
            arrlst_.Add("<<YYYY>>")
            arrlst_.Add("<<HHmmss>>")
            arrlst_.Add("<<hhmmsstt>>")
            arrlst_.Add("<<HH>>")
            arrlst_.Add("<<hh>>")
            arrlst_.Add("<<mm>>")
            arrlst_.Add("<<ss>>")
            arrlst_.Add("<<tt>>")
            Dim rowColl As IEnumerable(Of DataRow) = (From row In dtprofMap Where row("MAPPEDTO") = "BASLOC")
            If rowColl.Count > 0 Then
                For Each drow As DataRow In rowColl
                    ' Only the file-name part of the BASLOC format is tested. An unrestricted row
                    ' returns True at once, so later BASLOC rows are not examined.
                    If IsCabinetRestricted(System.IO.Path.GetFileName((drow("FORMAT").ToString))) = True Then
                        Dim columnMapLst = dtprofMap.Select("MAPPEDTO='DYNLOC'")
                        If columnMapLst.Count > 0 Then
                            ' Only the first DYNLOC row is used; with no DYNLOC row the loop moves
                            ' on to the next BASLOC row.
                            Dim strpath = columnMapLst(0)("FORMAT").ToString
                            Dim ParentColumn_ As String() = strpath.Split("\"c)
                            Dim contains_pr As Boolean
                            For Each fpath In ParentColumn_
                                ' Empty segments from leading, trailing or doubled backslashes are
                                ' skipped.
                                If fpath <> "" Then
                                    If arrlst_.Contains(fpath) Then
                                        contains_pr = True
                                        Exit For
                                    Else
                                        For Each prv_ As String In arrlst_
                                            If fpath.Contains(prv_) Then
                                                contains_pr = True
                                                Exit For
                                            End If
                                        Next
                                    End If

                                    If contains_pr = True Then
                                        Exit For
                                    End If
                                    ' Segments starting with PR are treated as property IDs and
                                    ' pass only if dtProp marks them as a required field;
                                    ' "Root\PR001" passes only when PR001 is required, while
                                    ' "Root\<<YYYY>>" passes on the token alone.
                                    If fpath.StartsWith("PR") Then
                                        Dim pr_count As Integer = dtProp.Select("PROPERTYID='" & fpath & "' AND [REQUIRED FIELD]='True'").Count
                                        If pr_count = 0 Then
                                            contains_pr = False
                                        Else
                                            contains_pr = True
                                            Exit For
                                        End If
                                    End If

                                End If
                            Next
                            If contains_pr = False Then
                                Return False
                            Else
                                Return True
                            End If
                        End If
                    Else
                        Return True
                    End If
                Next
            End If
            ' Reached when no BASLOC row exists, or when each restricted BASLOC row had no DYNLOC
            ' mapping.
            Return True
        Catch ex As Exception
            ' After an exception the function ends without a Return, so it yields the Boolean
            ' default, False.
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Function
End Class
