' Manages the wizard's section list, held in dtSection and shown in the gvSection grid. Name,
' description and colour are read-only in the grid, and only the default flag can be toggled
' there. Editing goes through the frmSection dialog, which is given the focused row's values and
' writes them back into the bound row on OK. The up and down buttons swap the focused section with
' its neighbour, renumber ORDERINDEX and rebuild the table in that order. CreateSectionTable must
' run before any handler, because every handler looks up these columns by name.
Imports DevExpress.XtraEditors.Repository
Imports DVCommon

Partial Public Class frmCabinetWizard
    Inherits DevExpress.XtraEditors.XtraForm

    'Sections
    Private Sub cmdSecEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditSection.Click
        Try

            ' This only checks that something is selected; the dialog is always filled from the
            ' focused row.
            If gvSection.SelectedRowsCount > 0 Then

                Dim dlgSections As New frmSection(gvSection.GetFocusedRowCellValue("SECTIONNAME"), gvSection.GetFocusedRowCellValue("SECTIONDESC"), gvSection.GetFocusedRowCellValue("COLORNO"), CurrentColorIndex, dtSection)
                Dim res As DialogResult = dlgSections.ShowDialog(Me)

                If res = Windows.Forms.DialogResult.OK Then
                    ' The focused grid row is mapped to its own DataTable row, so sorting,
                    ' grouping or filtering in the grid does not change which row is edited.
                    Dim nRow As DataRow = gvSection.GetDataRow(gvSection.FocusedRowHandle)
                    nRow("SECTIONNAME") = dlgSections.txtSection.Text.Trim()

                    nRow("SECTIONDESC") = dlgSections.txtSectionDesc.Text.Trim()
                    ' COLOR stays empty because gvSection_RowCellStyle paints that cell from
                    ' COLORNO.
                    nRow("COLOR") = ""
                    nRow("COLORNO") = dlgSections.colorSection.EditValue
                    ' AcceptChanges commits the edit at once, so dtSection keeps no pending
                    ' changes for edited rows.
                    dtSection.AcceptChanges()

                    ' The next colour index becomes the row count, for example 4 with four
                    ' sections, whatever colour the edited row took.
                    CurrentColorIndex = dtSection.Rows.Count
                    SectionButtonEnableDisable()
                End If
                dlgSections.Dispose()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub CreateSectionTable()
        Try


            dtSection.TableName = "SECTION"
            dtSection.Columns.Add("SECTIONNAME")
            dtSection.Columns.Add("SECTIONDESC")
            ' COLOR and COLORNO are Object columns, so COLOR can hold an empty string while
            ' COLORNO holds the integer from the colour editor.
            dtSection.Columns.Add("COLOR", System.Type.GetType("System.Object"))
            dtSection.Columns.Add("COLORNO", System.Type.GetType("System.Object"))
            ' ORDERINDEX is the 1-based position that the move handlers sort by; it is hidden in
            ' the grid.
            dtSection.Columns.Add("ORDERINDEX", System.Type.GetType("System.Double"))
            dtSection.Columns.Add("DEFAULTSECTION", System.Type.GetType("System.String"))
            FillSection()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub FillSection()
        Try

            ' Binding creates the grid columns from dtSection, so the lookups by field name below
            ' depend on the columns added in CreateSectionTable.
            gdSection.DataSource = dtSection
            gvSection.Columns("SECTIONNAME").Caption = My.Resources.Resources.Section_Cap_Name
            gvSection.Columns("SECTIONDESC").Caption = My.Resources.Resources.Section_Cap_Desc
            gvSection.Columns("COLOR").Caption = My.Resources.Resources.Section_Cap_color
            gvSection.Columns("DEFAULTSECTION").Caption = My.Resources.Resources.Default_Text
            gvSection.Columns("ORDERINDEX").Visible = False
            gvSection.Columns("COLORNO").Visible = False

            gvSection.Columns("COLOR").Width = 50
            gvSection.Columns("DEFAULTSECTION").Width = 50

            ' Only the default flag is edited in place; the other fields change only through the
            ' edit dialog.
            gvSection.Columns("SECTIONNAME").OptionsColumn.AllowEdit = False
            gvSection.Columns("SECTIONDESC").OptionsColumn.AllowEdit = False
            gvSection.Columns("COLOR").OptionsColumn.AllowEdit = False
            gvSection.Columns("DEFAULTSECTION").OptionsColumn.AllowEdit = True

            ' The check editor stores "1" or "0" in the string column DEFAULTSECTION and shows
            ' DBNull as a grayed, indeterminate box.
            rpiDefaultSec = New RepositoryItemCheckEdit
            rpiDefaultSec.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Grayed
            rpiDefaultSec.ValueChecked = "1"
            rpiDefaultSec.ValueUnchecked = "0"
            rpiDefaultSec.ValueGrayed = DBNull.Value
            gdSection.RepositoryItems.Add(rpiDefaultSec)
            gvSection.Columns("DEFAULTSECTION").ColumnEdit = rpiDefaultSec

            SectionButtonEnableDisable()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub cmdUpSec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUpSec.Click
        Try
            ' A move works on exactly one row, and MultiSelect is then turned off so that later
            ' selections stay single.
            If gvSection.SelectedRowsCount = 1 Then

                gvSection.OptionsSelection.MultiSelect = False
                ' The grid row handle is used directly as a position in dtSection.Rows, so the
                ' move relies on the grid showing rows in table order.
                Dim selindex As Integer = gvSection.FocusedRowHandle

                If selindex = 0 Then
                    Exit Sub
                End If

                ' The row above is copied, not the focused one. With A, B, C and B focused (handle
                ' 1), A is copied and removed, leaving B, C; it is then reinserted at index 1,
                ' giving B, A, C.
                Dim secname As String = gvSection.GetRowCellValue(selindex - 1, gvSection.Columns("SECTIONNAME"))
                Dim secDecs As String = gvSection.GetRowCellValue(selindex - 1, gvSection.Columns("SECTIONDESC"))
                Dim color As Integer = gvSection.GetRowCellValue(selindex - 1, gvSection.Columns("COLORNO"))
                Dim secdefault As String = gvSection.GetRowCellValue(selindex - 1, gvSection.Columns("DEFAULTSECTION"))

                Dim nRow As DataRow = dtSection.NewRow()

                nRow("SECTIONNAME") = secname
                nRow("SECTIONDESC") = secDecs
                nRow("COLOR") = ""
                nRow("COLORNO") = color
                nRow("DEFAULTSECTION") = secdefault
                nRow("ORDERINDEX") = selindex

                ' Removing first shifts the focused row to selindex - 1, so inserting the copy at
                ' selindex puts it directly below.
                dtSection.Rows.Remove(gvSection.GetDataRow(selindex - 1))
                dtSection.AcceptChanges()
                dtSection.Rows.InsertAt(nRow, selindex)
                dtSection.AcceptChanges()

                Dim i As Int16
                ' ORDERINDEX is renumbered from the physical order, so B, A, C becomes 1, 2, 3.
                For i = 0 To dtSection.Rows.Count - 1
                    dtSection.Rows(i)("ORDERINDEX") = i + 1
                Next
                dtSection.AcceptChanges()

                ' dtSection is rebuilt from a copy sorted by ORDERINDEX. Clear empties it and each
                ' row is added back in order, and these rows stay in the Added state because
                ' AcceptChanges is not called afterwards.
                dtSection.DefaultView.Sort = dtSection.Columns("ORDERINDEX").ColumnName
                Dim dt As DataTable = New DataTable
                dt = dtSection.DefaultView.ToTable
                dt.TableName = "SECTION"
                dtSection.Clear()

                For i = 0 To dt.Rows.Count - 1
                    Dim nnRow As DataRow = dtSection.NewRow()
                    nnRow("SECTIONNAME") = dt.Rows(i)("SECTIONNAME")
                    nnRow("SECTIONDESC") = dt.Rows(i)("SECTIONDESC")
                    nnRow("COLOR") = dt.Rows(i)("COLOR")
                    nnRow("COLORNO") = dt.Rows(i)("COLORNO")
                    nnRow("ORDERINDEX") = dt.Rows(i)("ORDERINDEX")
                    nnRow("DEFAULTSECTION") = dt.Rows(i)("DEFAULTSECTION")
                    dtSection.Rows.Add(nnRow)
                Next

                ' Rebinding and refreshing show the rebuilt rows, and focus moves to selindex - 1,
                ' where the moved row now sits (B at handle 0 in the example).
                gdSection.DataSource = dtSection
                gvSection.RefreshData()
                gvSection.FocusedRowHandle = selindex - 1
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdDownSec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDownSec.Click
        Try
            If gvSection.SelectedRowsCount = 1 Then

                gvSection.OptionsSelection.MultiSelect = False
                Dim selindex As Integer = gvSection.FocusedRowHandle

                ' The last row, at handle RowCount - 1, cannot move down.
                If selindex = gvSection.RowCount - 1 Then
                    Exit Sub
                End If

                ' Here the focused row itself is copied. With A, B, C and A focused (handle 0), A
                ' is removed, leaving B, C, and reinserted at index 1, giving B, A, C.
                Dim secname As String = gvSection.GetRowCellValue(selindex, gvSection.Columns("SECTIONNAME"))
                Dim secDecs As String = gvSection.GetRowCellValue(selindex, gvSection.Columns("SECTIONDESC"))
                Dim color As Integer = gvSection.GetRowCellValue(selindex, gvSection.Columns("COLORNO"))
                Dim secdefault As String = gvSection.GetRowCellValue(selindex, gvSection.Columns("DEFAULTSECTION"))

                Dim nRow As DataRow = dtSection.NewRow()

                nRow("SECTIONNAME") = secname
                nRow("SECTIONDESC") = secDecs
                nRow("COLOR") = ""
                nRow("COLORNO") = color
                nRow("DEFAULTSECTION") = secdefault
                ' The renumbering loop below overwrites this value.
                nRow("ORDERINDEX") = selindex + 1

                dtSection.Rows.Remove(gvSection.GetDataRow(selindex))
                dtSection.AcceptChanges()
                dtSection.Rows.InsertAt(nRow, selindex + 1)
                dtSection.AcceptChanges()

                Dim i As Int16
                For i = 0 To dtSection.Rows.Count - 1
                    dtSection.Rows(i)("ORDERINDEX") = i + 1
                Next
                dtSection.AcceptChanges()

                dtSection.DefaultView.Sort = dtSection.Columns("ORDERINDEX").ColumnName
                Dim dt As DataTable = New DataTable
                dt = dtSection.DefaultView.ToTable
                dt.TableName = "SECTION"
                dtSection.Clear()

                For i = 0 To dt.Rows.Count - 1
                    Dim nnRow As DataRow = dtSection.NewRow()
                    nnRow("SECTIONNAME") = dt.Rows(i)("SECTIONNAME")
                    nnRow("SECTIONDESC") = dt.Rows(i)("SECTIONDESC")
                    nnRow("COLOR") = dt.Rows(i)("COLOR")
                    nnRow("COLORNO") = dt.Rows(i)("COLORNO")
                    nnRow("ORDERINDEX") = dt.Rows(i)("ORDERINDEX")
                    nnRow("DEFAULTSECTION") = dt.Rows(i)("DEFAULTSECTION")
                    dtSection.Rows.Add(nnRow)
                Next

                gdSection.DataSource = dtSection
                gvSection.RefreshData()
                ' Focus follows the moved row down to selindex + 1.
                gvSection.FocusedRowHandle = selindex + 1
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub gvSection_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles gvSection.RowCellStyle
        If e.Column.FieldName = "COLOR" Then
            ' COLORNO holds a packed ARGB integer taken from the Object cell value, and it becomes
            ' the cell background, so the COLOR cell shows only a colour swatch.
            e.Appearance.BackColor = Color.FromArgb(gvSection.GetRowCellValue(e.RowHandle, "COLORNO"))
        End If
    End Sub

End Class
