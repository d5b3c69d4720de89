' Sets up the report grid's columns from a report definition, then applies the report's stored
' sort order to the grid's data. An icon column is pinned first, and every other column shares one
' memo editor with wrapping turned off. Each column detail of the report is then matched by its
' property ID to a grid field, which gets its visible position, width, caption, alignment and, for
' custom date properties, a short date format. Fields that no detail names are hidden. Property
' IDs in the sort string are rewritten to field names and applied, after the TAG column, to the
' default view of the table behind the grid.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Repository
Imports MelranexBL
Imports DVCommon.ModMain

Partial Public Class frmReportDisplay
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The grid must already hold columns with every field name used below; ICON is set up before
    ''' the Try, so a missing ICON column throws straight to the caller. The report loop starts only
    ''' when rep has column details and dtsearchtab is not Nothing. Otherwise the grid keeps every
    ''' column visible and no sort is applied.
    ''' </summary>
    Private Sub SetColumnsReport(ByRef rep As IReport_Master, ByRef dtsearchtab As DataTable)
        ' The offset places report columns after the leading fixed positions, with ICON at index
        ' 0. ORDERID 2, for example, gives VisibleIndex 3 + 2 = 5. The variable is reused later as
        ' the loop counter for hiding columns, after the offset is no longer needed.
        Dim i As Integer = 3
        ' Holds the field names that must stay visible. ICON is added first so the hiding pass
        ' never removes it.
        Dim columnlist As New ArrayList
        columnlist.Add("ICON")
        ' Row auto-height lets rows grow to fit the memo editor's content.
        TryCast(gdReport.MainView, GridView).OptionsView.RowAutoHeight = True
        gvReport.Columns("ICON").OptionsColumn.AllowEdit = True
        gvReport.Columns("ICON").ColumnEdit = iconCombo
        gvReport.Columns("ICON").OptionsColumn.AllowEdit = False
        gvReport.Columns("ICON").VisibleIndex = 0
        gvReport.Columns("ICON").Width = 20
        gvReport.Columns("ICON").OptionsColumn.ShowCaption = False
        gvReport.Columns("ICON").OptionsColumn.AllowSize = False
        ' A single memo editor instance is shared by all non-icon columns instead of creating one
        ' per column.
        Dim objRePRInt As New RepositoryItemMemoEdit
        ' The test is by reference against the ICON column object, so only that exact column keeps
        ' the icon combo editor.
        For Each objCol As GridColumn In TryCast(gdReport.MainView, GridView).Columns
            If objCol IsNot gvReport.Columns("ICON") Then
                objCol.AppearanceCell.Options.UseTextOptions = True
                objCol.AppearanceCell.TextOptions.WordWrap = WordWrap.NoWrap
                objCol.ColumnEdit = objRePRInt
            End If
        Next

        ' Any exception from here on is caught below and stops the remaining work. That includes
        ' the hiding pass and the sort, so a failure mid-loop leaves the grid partly configured.
        Try
            ' Works on a local copy of the sort string, so rep.SORTORDER keeps the property IDs
            ' while the copy is rewritten to field names case by case.
            Dim strSortOrder As String = rep.SORTORDER
            Dim objColumn As Report_columns
            If rep.COLUMNDETAILS.Count > 0 And dtsearchtab IsNot Nothing Then
                ' Details are handled in collection order. If two details set the same
                ' VisibleIndex, the grid resolves the clash, so the final order depends on that
                ' sequence.
                For Each objColumn In rep.COLUMNDETAILS
                    Select Case objColumn.PROPERTYID
                        ' TH0000 and DC0000 are skipped without touching the grid or the sort
                        ' string. Because nothing goes into columnlist for them, they make no
                        ' column visible.
                        Case "TH0000"
                            Continue For
                        Case "DC0000"
                            Continue For
                        Case "DC0001"
                            ' Each fixed DC property ID maps to one hard-coded grid field. A
                            ' missing field throws NullReferenceException here, which aborts the
                            ' whole loop through the Catch below.
                            gvReport.Columns("DESCRIPTION").VisibleIndex = i + objColumn.ORDERID
                            ' A COLUMN_SIZE of -1 leaves the column's existing width unchanged.
                            ' Any other value is converted with CInt and used as the pixel width.
                            If objColumn.COLUMN_SIZE <> -1 Then
                                gvReport.Columns("DESCRIPTION").Width = CInt(objColumn.COLUMN_SIZE)
                            End If
                            columnlist.Add("DESCRIPTION")
                            Dim SortOrder As Short = CShort(i + objColumn.ORDERID)
                            gvReport.Columns("DESCRIPTION").Caption = My.Resources.clsGrid_Cap_FDesc
                            gvReport.Columns("DESCRIPTION").AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                            gvReport.Columns("DESCRIPTION").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near
                            gvReport.Columns("DESCRIPTION").AppearanceCell.TextOptions.WordWrap = WordWrap.NoWrap
                            ' The rewrite happens only when this property appears among the column
                            ' details. For example, "DC0001 ASC" becomes "DESCRIPTION ASC", while
                            ' IDs of properties not listed stay in the string as they are.
                            If strSortOrder <> "" Then strSortOrder = strSortOrder.Replace("DC0001", "DESCRIPTION")
                        Case "DC0002"
                            ' This field's name differs from the table column used for sorting.
                            ' The sort string's "DISPLAY SIZE" is later rewritten to "SIZE".
                            gvReport.Columns("DISPLAY SIZE").VisibleIndex = i + objColumn.ORDERID
                            columnlist.Add("DISPLAY SIZE")
                            If objColumn.COLUMN_SIZE <> -1 Then
                                gvReport.Columns("DISPLAY SIZE").Width = CInt(objColumn.COLUMN_SIZE)
                            End If
                            gvReport.Columns("DISPLAY SIZE").AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                            gvReport.Columns("DISPLAY SIZE").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near
                            gvReport.Columns("DISPLAY SIZE").AppearanceCell.TextOptions.WordWrap = WordWrap.NoWrap
                            Dim SortOrder As Short = CShort(i + objColumn.ORDERID)
                            gvReport.Columns("DISPLAY SIZE").Caption = My.Resources.clsGrid_Cap_DisplaySize
                            If strSortOrder <> "" Then strSortOrder = strSortOrder.Replace("DC0002", "DISPLAY SIZE")
                        Case "DC0003"
                            ' Unlike most text fields, VERSION cells are centred, and so are
                            ' PAGECOUNT cells.
                            gvReport.Columns("VERSION").VisibleIndex = i + objColumn.ORDERID
                            columnlist.Add("VERSION")
                            Dim SortOrder As Short = CShort(i + objColumn.ORDERID)
                            If objColumn.COLUMN_SIZE <> -1 Then
                                gvReport.Columns("VERSION").Width = CInt(objColumn.COLUMN_SIZE)
                            End If
                            gvReport.Columns("VERSION").AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                            gvReport.Columns("VERSION").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                            gvReport.Columns("VERSION").AppearanceCell.TextOptions.WordWrap = WordWrap.NoWrap
                            gvReport.Columns("VERSION").Caption = My.Resources.clsGrid_Cap_Version
                            If strSortOrder <> "" Then strSortOrder = strSortOrder.Replace("DC0003", "VERSION")
                        Case "DC0004"
                            gvReport.Columns("OUT BY").VisibleIndex = i + objColumn.ORDERID
                            columnlist.Add("OUT BY")
                            Dim SortOrder As Short = CShort(i + objColumn.ORDERID)
                            gvReport.Columns("OUT BY").Caption = My.Resources.clsGrid_Cap_OutBy
                            gvReport.Columns("OUT BY").AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                            gvReport.Columns("OUT BY").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near
                            gvReport.Columns("OUT BY").AppearanceCell.TextOptions.WordWrap = WordWrap.NoWrap
                            If objColumn.COLUMN_SIZE <> -1 Then
                                gvReport.Columns("OUT BY").Width = CInt(objColumn.COLUMN_SIZE)
                            End If
                            If strSortOrder <> "" Then strSortOrder = strSortOrder.Replace("DC0004", "OUT BY")
                        Case "DC0005"
                            gvReport.Columns("PAGECOUNT").VisibleIndex = i + objColumn.ORDERID
                            columnlist.Add("PAGECOUNT")
                            Dim SortOrder As Short = CShort(i + objColumn.ORDERID)
                            If objColumn.COLUMN_SIZE <> -1 Then
                                gvReport.Columns("PAGECOUNT").Width = CInt(objColumn.COLUMN_SIZE)
                            End If
                            gvReport.Columns("PAGECOUNT").Caption = My.Resources.clsGrid_Cap_PageCount
                            gvReport.Columns("PAGECOUNT").AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                            gvReport.Columns("PAGECOUNT").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                            gvReport.Columns("PAGECOUNT").AppearanceCell.TextOptions.WordWrap = WordWrap.NoWrap
                            If strSortOrder <> "" Then strSortOrder = strSortOrder.Replace("DC0005", "PAGECOUNT")
                        Case "DC0006"
                            gvReport.Columns("MODIFIED DATE").VisibleIndex = i + objColumn.ORDERID
                            columnlist.Add("MODIFIED DATE")
                            Dim SortOrder As Short = CShort(i + objColumn.ORDERID)
                            gvReport.Columns("MODIFIED DATE").Caption = My.Resources.clsGrid_Cap_ModifiedDt
                            If objColumn.COLUMN_SIZE <> -1 Then
                                gvReport.Columns("MODIFIED DATE").Width = CInt(objColumn.COLUMN_SIZE)
                            End If
                            If strSortOrder <> "" Then strSortOrder = strSortOrder.Replace("DC0006", "MODIFIED DATE")
                            gvReport.Columns("MODIFIED DATE").AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                            gvReport.Columns("MODIFIED DATE").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near
                            gvReport.Columns("MODIFIED DATE").AppearanceCell.TextOptions.WordWrap = WordWrap.NoWrap
                        Case "DC0007"
                            gvReport.Columns("CREATED DATE").VisibleIndex = i + objColumn.ORDERID
                            columnlist.Add("CREATED DATE")
                            Dim SortOrder As Short = CShort(i + objColumn.ORDERID)
                            gvReport.Columns("CREATED DATE").Caption = My.Resources.clsGrid_Cap_CreatedDt
                            gvReport.Columns("CREATED DATE").AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                            gvReport.Columns("CREATED DATE").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near
                            gvReport.Columns("CREATED DATE").AppearanceCell.TextOptions.WordWrap = WordWrap.NoWrap
                            If objColumn.COLUMN_SIZE <> -1 Then
                                gvReport.Columns("CREATED DATE").Width = CInt(objColumn.COLUMN_SIZE)
                            End If
                            If strSortOrder <> "" Then strSortOrder = strSortOrder.Replace("DC0007", "CREATED DATE")
                        Case "DC0008"
                            gvReport.Columns("ACCESSED DATE").VisibleIndex = i + objColumn.ORDERID
                            columnlist.Add("ACCESSED DATE")
                            Dim SortOrder As Short = CShort(i + objColumn.ORDERID)
                            If objColumn.COLUMN_SIZE <> -1 Then
                                gvReport.Columns("ACCESSED DATE").Width = CInt(objColumn.COLUMN_SIZE)
                            End If
                            gvReport.Columns("ACCESSED DATE").AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                            gvReport.Columns("ACCESSED DATE").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near
                            gvReport.Columns("ACCESSED DATE").AppearanceCell.TextOptions.WordWrap = WordWrap.NoWrap
                            If strSortOrder <> "" Then strSortOrder = strSortOrder.Replace("DC0008", "ACCESSED DATE")
                            gvReport.Columns("ACCESSED DATE").Caption = My.Resources.clsGrid_Cap_AccessedDt
                        Case "DC0009"
                            gvReport.Columns("LOCATION").VisibleIndex = i + objColumn.ORDERID
                            columnlist.Add("LOCATION")
                            gvReport.Columns("LOCATION").Caption = My.Resources.clsGrid_Cap_Location
                            gvReport.Columns("LOCATION").AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                            gvReport.Columns("LOCATION").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near
                            gvReport.Columns("LOCATION").AppearanceCell.TextOptions.WordWrap = WordWrap.NoWrap
                            Dim SortOrder As Short = CShort(i + objColumn.ORDERID)
                            If objColumn.COLUMN_SIZE <> -1 Then
                                gvReport.Columns("LOCATION").Width = CInt(objColumn.COLUMN_SIZE)
                            End If
                            If strSortOrder <> "" Then strSortOrder = strSortOrder.Replace("DC0009", "LOCATION")
                        Case "DC0010"
                            ' DC0010 and DC0011 map to two different fields, ID and DOCUMENTID,
                            ' each with its own caption resource.
                            gvReport.Columns("ID").VisibleIndex = i + objColumn.ORDERID
                            columnlist.Add("ID")
                            Dim SortOrder As Short = CShort(i + objColumn.ORDERID)
                            gvReport.Columns("ID").AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                            gvReport.Columns("ID").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near
                            gvReport.Columns("ID").AppearanceCell.TextOptions.WordWrap = WordWrap.NoWrap
                            gvReport.Columns("ID").Caption = My.Resources.clsGrid_Cap_DocID
                            If objColumn.COLUMN_SIZE <> -1 Then
                                gvReport.Columns("ID").Width = CInt(objColumn.COLUMN_SIZE)
                            End If
                            If strSortOrder <> "" Then strSortOrder = strSortOrder.Replace("DC0010", "ID")
                        Case "DC0011"
                            gvReport.Columns("DOCUMENTID").VisibleIndex = i + objColumn.ORDERID
                            columnlist.Add("DOCUMENTID")
                            Dim SortOrder As Short = CShort(i + objColumn.ORDERID)
                            gvReport.Columns("DOCUMENTID").AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                            gvReport.Columns("DOCUMENTID").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near
                            gvReport.Columns("DOCUMENTID").AppearanceCell.TextOptions.WordWrap = WordWrap.NoWrap
                            If objColumn.COLUMN_SIZE <> -1 Then
                                gvReport.Columns("DOCUMENTID").Width = CInt(objColumn.COLUMN_SIZE)
                            End If
                            If strSortOrder <> "" Then strSortOrder = strSortOrder.Replace("DC0011", "DOCUMENTID")
                            gvReport.Columns("DOCUMENTID").Caption = My.Resources.clsGrid_Cap_DocID_custom
                        Case "DC0012"
                            gvReport.Columns("FLAGNAME").VisibleIndex = i + objColumn.ORDERID
                            columnlist.Add("FLAGNAME")
                            Dim SortOrder As Short = CShort(i + objColumn.ORDERID)
                            gvReport.Columns("FLAGNAME").AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                            gvReport.Columns("FLAGNAME").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near
                            gvReport.Columns("FLAGNAME").AppearanceCell.TextOptions.WordWrap = WordWrap.NoWrap
                            If objColumn.COLUMN_SIZE <> -1 Then
                                gvReport.Columns("FLAGNAME").Width = CInt(objColumn.COLUMN_SIZE)
                            End If
                            gvReport.Columns("FLAGNAME").Caption = My.Resources.clsGrid_Cap_DocStatus
                            If strSortOrder <> "" Then strSortOrder = strSortOrder.Replace("DC0012", "FLAGNAME")
                        Case "DC0013"
                            gvReport.Columns("OWNER").VisibleIndex = i + objColumn.ORDERID
                            columnlist.Add("OWNER")
                            Dim SortOrder As Short = CShort(i + objColumn.ORDERID)
                            gvReport.Columns("OWNER").Caption = My.Resources.clsGrid_Cap_Owner
                            gvReport.Columns("OWNER").AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                            gvReport.Columns("OWNER").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near
                            gvReport.Columns("OWNER").AppearanceCell.TextOptions.WordWrap = WordWrap.NoWrap
                            If objColumn.COLUMN_SIZE <> -1 Then
                                gvReport.Columns("OWNER").Width = CInt(objColumn.COLUMN_SIZE)
                            End If
                            If strSortOrder <> "" Then strSortOrder = strSortOrder.Replace("DC0013", "OWNER")
                        Case "DC0014"
                            gvReport.Columns("NAME").VisibleIndex = i + objColumn.ORDERID
                            columnlist.Add("NAME")
                            Dim SortOrder As Short = CShort(i + objColumn.ORDERID)
                            gvReport.Columns("NAME").Caption = My.Resources.clsGrid_Cap_FName
                            gvReport.Columns("NAME").AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                            gvReport.Columns("NAME").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near
                            gvReport.Columns("NAME").AppearanceCell.TextOptions.WordWrap = WordWrap.NoWrap
                            If objColumn.COLUMN_SIZE <> -1 Then
                                gvReport.Columns("NAME").Width = CInt(objColumn.COLUMN_SIZE)
                            End If
                            If strSortOrder <> "" Then strSortOrder = strSortOrder.Replace("DC0014", "NAME")
                        ' Any other property ID is treated as the grid field name itself. For that
                        ' reason the sort string needs no rewrite for it.
                        Case Else
                            ' Unlike the fixed cases, this checks that the field exists. An
                            ' unknown ID is silently ignored and adds nothing to columnlist.
                            If gvReport.Columns(objColumn.PROPERTYID) IsNot Nothing Then
                                columnlist.Add(objColumn.PROPERTYID)
                                gvReport.Columns(objColumn.PROPERTYID).VisibleIndex = i + objColumn.ORDERID
                                gvReport.Columns(objColumn.PROPERTYID).AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                                ' Only the exact DATATYPE text "Numeric" centres the cells; every
                                ' other type is left-aligned.
                                If objColumn.DATATYPE = "Numeric" Then
                                    gvReport.Columns(objColumn.PROPERTYID).AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                                Else
                                    gvReport.Columns(objColumn.PROPERTYID).AppearanceCell.TextOptions.HAlignment = HorzAlignment.Near
                                End If

                                gvReport.Columns(objColumn.PROPERTYID).AppearanceCell.TextOptions.WordWrap = WordWrap.NoWrap

                                ' The "d" format string is the .NET standard short date pattern,
                                ' so only the date part is shown for custom date properties.
                                If objColumn.DATATYPE = "Date" Then
                                    gvReport.Columns(objColumn.PROPERTYID).DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                                    gvReport.Columns(objColumn.PROPERTYID).DisplayFormat.FormatString = "d"

                                End If

                                If objColumn.COLUMN_SIZE <> -1 Then
                                    gvReport.Columns(objColumn.PROPERTYID).Width = CInt(objColumn.COLUMN_SIZE)
                                End If
                            End If
                    End Select
                Next
                ' Any grid column whose FieldName was not collected gets VisibleIndex -1, which
                ' hides it. This includes fields bound to the table that the report does not list.
                For i = 0 To gvReport.Columns.Count - 1
                    If Not columnlist.Contains(gvReport.Columns(i).FieldName) Then
                        gvReport.Columns(i).VisibleIndex = -1
                    End If
                Next
                ' An empty sort order leaves the view's existing sort untouched.
                If strSortOrder <> "" Then
                    ' The grid field "DISPLAY SIZE" is replaced by the table column "SIZE" so the
                    ' DataView sort refers to a column of the table. For example, "DISPLAY SIZE
                    ' DESC" becomes "SIZE DESC".
                    If strSortOrder.Contains("DISPLAY SIZE") Then
                        strSortOrder = strSortOrder.Replace("DISPLAY SIZE", "SIZE")
                    End If
                    If strSortOrder.ToUpper(Cl_En).Contains("DESC") Then
                        Dim strSort As String = strSortOrder.Substring(0, strSortOrder.Length - 4).ToString
                    ElseIf strSortOrder.ToUpper(Cl_En).Contains("ASC") Then
                        Dim strSort As String = strSortOrder.Substring(0, strSortOrder.Length - 3).ToString
                    End If
                    ' Rows are ordered first by TAG and then by the report's order. For example,
                    ' "DC0014 ASC" ends up as "TAG,NAME ASC". The grid's DataSource must be a
                    ' DataView, or the cast throws and is caught below; the sort is set on its
                    ' table's DefaultView.
                    CType(gvReport.DataSource, DataView).Table.DefaultView.Sort = "TAG," & strSortOrder
                End If

            End If
        Catch ex As Exception
            ' The full exception text is always written to the log.
            WriteLog(ex.ToString)
            ' A message box is shown only when show_error is set, so by default failures are
            ' visible only in the log.
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
