' Keeps each grid row's dependency choice in step with an in-memory relation table. When the user
' picks a value in the depends-on lookup, the handler passes the focused row's property and its
' current external ID to AddtoExternalTable. That function updates or creates a row in dt_exttable
' and returns its ID, which the grid row then stores. For a real dependency, the relation row also
' gets the SQL text built by CreateQueryIndex.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DVCommon.ModMain
Imports DVCommon
Imports MelranexBL
Imports DevExpress.XtraGrid.Views.Base
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Controls

Partial Public Class frmAddProfile
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub lkpDependsOn_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lkpDependsOn.EditValueChanged
        Try
            ' The choice is read from the grid's active editor, so this assumes the lookup is
            ' currently editing a gvAssgProp row.
            Dim lcb As LookUpEdit = gvAssgProp.ActiveEditor
            ' A property cannot depend on itself, so choosing the row's own property clears
            ' DEPENDSON and creates no relation.
            If gvAssgProp.GetFocusedRowCellValue("PROPERTYID").ToString = lcb.EditValue.ToString Then
                gvAssgProp.SetFocusedRowCellValue("DEPENDSON", "")
                Exit Sub
            End If

            ' An empty EXTERNALID means the row has no relation yet, so "" asks for a new one. In
            ' both branches the returned ID is written back, which links the grid row to its
            ' relation row.
            If gvAssgProp.GetFocusedRowCellValue("EXTERNALID").ToString = "" Then
                Dim retval As String = AddtoExternalTable("", gvAssgProp.GetFocusedRowCellValue("PROPERTYID").ToString, lcb.EditValue.ToString)
                gvAssgProp.SetFocusedRowCellValue("EXTERNALID", retval)
            Else
                Dim retval As String = AddtoExternalTable(gvAssgProp.GetFocusedRowCellValue("EXTERNALID").ToString, gvAssgProp.GetFocusedRowCellValue("PROPERTYID").ToString, lcb.EditValue.ToString)
                gvAssgProp.SetFocusedRowCellValue("EXTERNALID", retval)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


    Private Function AddtoExternalTable(ByVal eID As String, ByVal masterpropid As String, ByVal depndPropid As String) As String
        Try
            Dim exists As Boolean = False
            Dim dr As DataRow
            If eID <> "" Then

                ' Only rows flagged INDEXRELATION are reused. An ID that matches none of them
                ' falls through to a fresh row.
                Dim seldr() As DataRow = dt_exttable.Select("ID='" & eID & "' AND INDEXRELATION=true")
                If seldr.Count > 0 Then
                    dr = seldr(0)
                Else
                    dr = dt_exttable.NewRow()
                    ' The flag marks a newly created row. Only such rows get a new GUID and are
                    ' added to the table below.
                    exists = True
                End If
            Else
                dr = dt_exttable.NewRow()
                exists = True
            End If
            If Not dr Is Nothing Then
                dr("PROPERTYIDS") = masterpropid
                dr("DEPENDENTON") = depndPropid
                ' "-99" clears the dependency. The relation row is kept but holds no master
                ' property and no query.
                If depndPropid = "-99" Then
                    dr("PROPERTYIDS") = ""
                    dr("QUERY") = ""
                Else
                    dr("QUERY") = CreateQueryIndex(masterpropid, depndPropid)
                End If

                dr("INDEXRELATION") = True
                dr("INDEXTYPE") = 1
                If exists Then
                    dr("ID") = System.Guid.NewGuid()
                    dt_exttable.Rows.Add(dr)
                End If
                ' AcceptChanges commits the edit, so the row reads as unchanged afterwards.
                dt_exttable.AcceptChanges()

                Return dr("ID").ToString
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    Private Function CreateQueryIndex(ByVal masterpropid As String, ByVal depndPropid As String) As String
        Try
            ' An empty dependency yields no query text.
            If depndPropid = "" Then
                Return ""
            Else
                ' Selects the distinct values of the master property on files in the current
                ' profile that carry the dependency value wrapped in braces.
                Dim strqrtInd As String = "SELECT DISTINCT FP2.PROPERTYVALUE FROM "
                strqrtInd = strqrtInd & " FILEPROPERTIES FP1 INNER JOIN FILEPROPERTIES FP2 ON FP1.FILEID= FP2.FILEID INNER JOIN CONTAINER F ON F.FILEID=FP1.FILEID"
                ' Quotes are doubled before embedding, so a dependency of A'B becomes '{A''B}'. A
                ' null strProfID becomes an empty profile filter.
                strqrtInd = strqrtInd & " WHERE FP1.PROPERTYVALUE='{" & depndPropid.Replace("'", "''") & "}' AND FP2.PROPERTYID='" & masterpropid.Replace("'", "''") & "' AND F.PROFID='" & If(strProfID, "").Replace("'", "''") & "'"
                Return strqrtInd
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
            Return ""
        End Try
    End Function

    Private Sub gvAssgProp_CustomDrawCell(sender As Object, e As RowCellCustomDrawEventArgs) Handles gvAssgProp.CustomDrawCell
    End Sub

End Class
