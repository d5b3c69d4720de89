' Lets a user of the gvProfile grid type a value missing from a lookup column's list and adds it
' on the spot. The handler picks an unused PID key in the lookup's DataTable, appends a row whose
' display columns hold the typed text, then writes the text into the focused cell and points the
' editor at the new key. Errors are logged and shown only when Show_Error is set.
Imports ZenriMex
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports System.Security.Cryptography
Imports DevExpress.Data
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraGrid.Columns.GridColumn
Imports DevExpress.XtraEditors.Repository.RepositoryItem

Namespace Global.ZenleRex
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub rpilookupedit_ProcessNewValue(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ProcessNewValueEventArgs) Handles rpilookupedit.ProcessNewValue

        Try

            Dim objLookupEdit As LookUpEdit = gvProfile.ActiveEditor
            Dim strPropname As String = gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, "PROPERTYNAME")
            ' Blank input clears the selection instead of adding a row, and setting Handled tells
            ' the editor the value was dealt with.
            If e.DisplayValue = String.Empty Then
                objLookupEdit.EditValue = Nothing
                e.Handled = True
                Exit Sub
            End If
            Dim objTa As DataTable = objLookupEdit.Properties.DataSource
            Dim strValue As String
            If objTa.Rows.Count = 0 Then
                strValue = 1
            Else
                ' The key search starts one past the row count and climbs until no row has that
                ' PID; for example, rows with PIDs 1, 2 and 4 give a start of 4, which is taken,
                ' so the key becomes 5.
                Dim lngKey As Long = objTa.Rows.Count + 1
                Do While objTa.Select("PID = '" & lngKey & "'").Length > 0
                    lngKey += 1
                Loop
                strValue = lngKey
            End If
            Dim objdr As DataRow = objTa.NewRow
            objdr.Item(1) = e.DisplayValue
            objdr.Item(2) = e.DisplayValue
            objdr.Item("PID") = strValue
            objTa.Rows.Add(objdr)
            ' AcceptChanges marks the added row as unchanged, so the table does not report it as a
            ' pending insert.
            objTa.AcceptChanges()
            gvProfile.SetRowCellValue(gvProfile.FocusedRowHandle, gvProfile.FocusedColumn, e.DisplayValue)
            ' The key is looked up from the just-added display text, so the editor resolves to the
            ' row whose text matches.
            objLookupEdit.EditValue = objLookupEdit.Properties.GetKeyValueByDisplayValue(e.DisplayValue)
            e.Handled = True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
