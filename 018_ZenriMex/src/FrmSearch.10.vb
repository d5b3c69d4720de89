' Supports a search form where the user builds a list of profile-property conditions in a grid
' backed by dtSearchProfile, and picks relative date ranges from a keyword table. New rows start
' as placeholders (-99 for profile and property, the "any" resource as value). Picking a property
' copies its data type into the row and into the form-level fields strpropID and strDataType, and
' sets a default criterion from that type. Most handlers end by calling enable_disable_cmdsearch,
' and a separate routine disables the other filter controls while any row asks for the empty
' value. Date values in the grid are reformatted only for display, without changing the stored
' cells.
Imports ZenriMex.MainModule

Imports DVCommon.ModMain
Imports MelraNexApp.MelraNexApp

Imports dvProfileSearch.dvProfileSearch
Imports dvListExportAs
Imports System.DirectoryServices.AccountManagement

Imports DevExpress.XtraEditors
Imports DevExpress.XtraRichEdit.Model
Imports MelraNex_BL
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Xpo.DB.Helpers
Imports System.Linq
Imports System.Collections.Generic
Imports DevExpress.Utils

Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds dtdate lazily and returns the same table on every call; column 0 holds a
    ''' language-independent keyword and column 1 the caption shown to the user.
    ''' </summary>
    Private Function FilldtDate() As DataTable
        Dim dtColD As New DataColumn("English", Type.GetType("System.String"))
        Dim dtColVD As New DataColumn("Reg_Lang", Type.GetType("System.String"))
        ' The columns are only added when the table has none, so a repeat call doesn't add a
        ' second column with the same name.
        If dtdate.Columns.Count = 0 Then
            dtdate.Columns.Add(dtColD)
            dtdate.Columns.Add(dtColVD)
        End If
        ' Rows are only filled when the table is empty, so calling this again never duplicates the
        ' list; the rows appear in the order added here.
        If dtdate.Rows.Count = 0 Then
            Dim newRow As DataRow = dtdate.NewRow()
            newRow(0) = "TODAY"
            newRow(1) = My.Resources.Search_Today
            dtdate.Rows.Add(newRow)

            Dim newRow8 As DataRow = dtdate.NewRow()
            newRow8(0) = "TOMORROW"
            newRow8(1) = My.Resources.Search_Tomorrow
            dtdate.Rows.Add(newRow8)

            Dim newRow1 As DataRow = dtdate.NewRow()
            newRow1(0) = "YESTERDAY"
            newRow1(1) = My.Resources.Search_Yesterday
            dtdate.Rows.Add(newRow1)

            Dim newRow2 As DataRow = dtdate.NewRow()
            newRow2(0) = "THISWEEK"
            newRow2(1) = My.Resources.Search_Thisweek
            dtdate.Rows.Add(newRow2)

            Dim newRow3 As DataRow = dtdate.NewRow()
            newRow3(0) = "LASTWEEK"
            newRow3(1) = My.Resources.Search_Lastweek
            dtdate.Rows.Add(newRow3)

            Dim newRow4 As DataRow = dtdate.NewRow()
            newRow4(0) = "NEXTWEEK"
            newRow4(1) = My.Resources.Search_Nextweek
            dtdate.Rows.Add(newRow4)


            Dim newRow5 As DataRow = dtdate.NewRow()
            newRow5(0) = "THISMONTH"
            newRow5(1) = My.Resources.Search_Thismonth
            dtdate.Rows.Add(newRow5)

            Dim newRow9 As DataRow = dtdate.NewRow()
            newRow9(0) = "NEXTMONTH"
            newRow9(1) = My.Resources.Search_Nextmonth
            dtdate.Rows.Add(newRow9)

            Dim newRow6 As DataRow = dtdate.NewRow()
            newRow6(0) = "LASTMONTH"
            newRow6(1) = My.Resources.Search_Lastmonth
            dtdate.Rows.Add(newRow6)

            ' The three- and six-month captions are literal strings rather than resource lookups,
            ' unlike the other entries.
            Dim newRowa10 As DataRow = dtdate.NewRow()
            newRowa10(0) = "NEXT3MONTHS"
            newRowa10(1) = "Next 3 months"
            dtdate.Rows.Add(newRowa10)

            Dim newRowa11 As DataRow = dtdate.NewRow()
            newRowa11(0) = "LAST3MONTHS"
            newRowa11(1) = "Last 3 months"
            dtdate.Rows.Add(newRowa11)

            Dim newRowa12 As DataRow = dtdate.NewRow()
            newRowa12(0) = "NEXT6MONTHS"
            newRowa12(1) = "Next 6 months"
            dtdate.Rows.Add(newRowa12)

            Dim newRowa13 As DataRow = dtdate.NewRow()
            newRowa13(0) = "LAST6MONTHS"
            newRowa13(1) = "Last 6 months"
            dtdate.Rows.Add(newRowa13)

            Dim newRow7 As DataRow = dtdate.NewRow()
            newRow7(0) = "THISYEAR"
            newRow7(1) = My.Resources.Search_Thisyear
            dtdate.Rows.Add(newRow7)

            Dim newRow17 As DataRow = dtdate.NewRow()
            newRow17(0) = "NEXTYEAR"
            newRow17(1) = My.Resources.Search_Nextyear
            dtdate.Rows.Add(newRow17)

            Dim newRow67 As DataRow = dtdate.NewRow()
            newRow67(0) = "LASTYEAR"
            newRow67(1) = My.Resources.Search_Lastyear
            dtdate.Rows.Add(newRow67)

            ' The final entry puts the strEmpty resource in both columns, the same resource that
            ' ENABLE_DISABLE_EMPTYVALUE and replkupProperty_EditValueChanged compare PROPERTYVALUE
            ' against.
            Dim newRow10 As DataRow = dtdate.NewRow()
            newRow10(0) = My.Resources.strEmpty
            newRow10(1) = My.Resources.strEmpty
            dtdate.Rows.Add(newRow10)
        End If
        Return dtdate
    End Function

    ''' <summary>
    ''' Removes the focused condition row, if there is one, and keeps the first remaining row
    ''' without a joining word.
    ''' </summary>
    Private Sub reppicremove_Click(sender As Object, e As EventArgs) Handles reppicremove.Click
        Try
            Dim dr1 As DataRow = gvProfPropSearch.GetFocusedDataRow()
            If Not dr1 Is Nothing Then
                dtSearchProfile.Rows.Remove(dr1)
                dtSearchProfile.AcceptChanges()
                ' The first row never carries a connective. For example, with rows A (CONDITION
                ' "") and B (CONDITION "AND"), removing A makes B the first row, so its CONDITION
                ' is cleared to "".
                If dtSearchProfile.Rows.Count >= 1 Then
                    dtSearchProfile.Rows(0)("CONDITION") = ""
                End If
            End If
            ' Called even when no row was focused, so the Search button always reflects the
            ' current rows.
            enable_disable_cmdsearch()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Appends a new placeholder condition, unless the last row is still an untouched placeholder,
    ''' so blank rows don't pile up.
    ''' </summary>
    Private Sub btnAddPropCond_Click(sender As Object, e As EventArgs) Handles btnAddPropCond.Click
        Dim value_add_row As Boolean = False
        Try
            If gvProfPropSearch.RowCount = 0 Then
                value_add_row = True
            Else
                Dim rowh As Integer = gvProfPropSearch.RowCount - 1
                ' A row counts as untouched only when all three cells still hold their defaults. A
                ' last row with property -99 but a typed value still allows a new row.
                If Not (gvProfPropSearch.GetRowCellValue(rowh, "PROFILENAME").ToString = "-99" And _
                gvProfPropSearch.GetRowCellValue(rowh, "PROPERTYNAME").ToString = "-99" And _
                gvProfPropSearch.GetRowCellValue(rowh, "PROPERTYVALUE").ToString = My.Resources.Search_Any) Then
                    value_add_row = True

                Else
                    value_add_row = False
                End If
            End If
            If value_add_row = True Then
                Dim dtRowSearchProfile As DataRow
                dtRowSearchProfile = dtSearchProfile.NewRow()
                ' The first row gets an empty connective and each later row starts as "AND",
                ' matching the rule kept in reppicremove_Click.
                If gvProfPropSearch.RowCount = 0 Then
                    dtRowSearchProfile("CONDITION") = ""
                Else
                    dtRowSearchProfile("CONDITION") = "AND"
                End If
                ' -99 marks "nothing selected" for both lookups; the check above and
                ' replkupProperty_EditValueChanged both test for it.
                dtRowSearchProfile("PROFILENAME") = "-99"
                dtRowSearchProfile("PROPERTYNAME") = "-99"
                dtRowSearchProfile("CRITERIA") = "IS"
                dtRowSearchProfile("DATATYPE") = ""
                dtRowSearchProfile("PROPERTYVALUE") = My.Resources.Search_Any
                ' The REMOVE column holds the cross icon image rather than text.
                dtRowSearchProfile("REMOVE") = My.Resources.icon_cross
                dtSearchProfile.Rows.Add(dtRowSearchProfile)
                dtSearchProfile.AcceptChanges()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs when the property lookup of the focused row changes. A real pick is checked against the
    ''' other rows, then its id and type are stored and the row's criterion and value are reset;
    ''' picking -99 only clears the row's data type.
    ''' </summary>
    Private Sub replkupProperty_EditValueChanged(sender As Object, e As EventArgs) Handles replkupProperty.EditValueChanged
        Try
            Dim luData As DevExpress.XtraEditors.LookUpEdit
            luData = CType(sender, DevExpress.XtraEditors.LookUpEdit)
            Dim dr As DataRowView
            If luData.EditValue <> "-99" Then
                Dim strPropName As String
                strPropName = luData.Text.ToString
                If strPropName <> "-99" And strPropName <> "" Then
                    ' The lookup's source row for the chosen key supplies PROPERTYID and DATATYPE,
                    ' which the visible text does not carry.
                    dr = replkupProperty.GetDataSourceRowByKeyValue(luData.EditValue)
                    For x As Integer = 0 To gvProfPropSearch.RowCount - 1
                        If x <> gvProfPropSearch.FocusedRowHandle Then
                            ' A property can't be chosen if another row already asks for that
                            ' property to have the "empty" text. The pick is reset to -99 and
                            ' Search is disabled until the user changes it.
                            If gvProfPropSearch.GetRowCellValue(x, "PROPERTYNAME").ToString = dr("PROPERTYID").ToString And gvProfPropSearch.GetRowCellValue(x, "PROPERTYVALUE").ToString = My.Resources.strEmpty Then
                                luData.EditValue = "-99"
                                cmdSearch.Enabled = False
                                XtraMessageBox.Show(Me, MainModule.Message("A468"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return
                            End If
                        End If
                    Next
                    ' strpropID and strDataType are form-level fields, so they hold the last
                    ' picked property for other code in the form;
                    ' gvProfPropSearch_CellValueChanged also overwrites strDataType.
                    strpropID = dr("PROPERTYID").ToString
                    strDataType = dr("DATATYPE").ToString
                    ' STATIC properties are treated as plain text for the rest of the search.
                    If strDataType.ToUpper(Cl_En) = "STATIC" Then
                        strDataType = "Text"
                    End If
                    gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "DATATYPE", strDataType)
                    ' Any earlier value is discarded, since it may not suit the new property's
                    ' type.
                    gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "PROPERTYVALUE", My.Resources.Search_Any)

                    ' Date and numeric properties default to "=", and everything else to "IS". For
                    ' example, picking a property whose type is "numeric" leaves CRITERIA "=" and
                    ' PROPERTYVALUE at the "any" resource.
                    If strDataType.ToUpper(Cl_En) = "DATE" Or strDataType.ToUpper(Cl_En) = "NUMERIC" Then
                        gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "CRITERIA", "=")
                        gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "PROPERTYVALUE", My.Resources.Search_Any)
                    Else
                        gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "CRITERIA", "IS")
                    End If

                End If
            Else
                ' With the placeholder picked, the row has no data type, so it gets neither date
                ' formatting nor a type-based criterion.
                gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "DATATYPE", "")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs after any cell edit. It refreshes strDataType from the focused row and, only when
    ''' PROPERTYNAME changed, reapplies the default criterion for the row's stored type before
    ''' updating the Search button.
    ''' </summary>
    Private Sub gvProfPropSearch_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvProfPropSearch.CellValueChanged
        Try
            Dim gv As DevExpress.XtraGrid.Views.Grid.GridView
            gv = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)

            ' Reads the focused row rather than the row in the event arguments, so it assumes the
            ' edited row has focus.
            strDataType = gvProfPropSearch.GetRowCellValue(gvProfPropSearch.FocusedRowHandle, "DATATYPE").ToString
            If strDataType.ToUpper(Cl_En) = "STATIC" Then
                strDataType = "Text"
            End If
            If e.Column.FieldName.ToUpper(Cl_En) = "PROPERTYNAME" Then
                Dim strDataType1 As String = gv.GetRowCellValue(gv.FocusedRowHandle, "DATATYPE").ToString
                ' Uses DATATYPE as already stored in the row; a raw STATIC value falls through to
                ' "IS", the same result as Text.
                If strDataType1.ToUpper(Cl_En) = "DATE" Or strDataType1.ToUpper(Cl_En) = "NUMERIC" Then
                    gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "CRITERIA", "=")
                    gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "PROPERTYVALUE", My.Resources.Search_Any)
                Else
                    gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "CRITERIA", "IS")

                End If
            End If
            enable_disable_cmdsearch()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Scans the rows and stops at the first whose PROPERTYVALUE equals the strEmpty resource. If
    ''' one is found, the file, text, date, size, flag, checkout, owner and option filters are all
    ''' disabled; otherwise they are all enabled.
    ''' </summary>
    Private Sub ENABLE_DISABLE_EMPTYVALUE()
        Try
            Dim isEmpty As Boolean = False
            For i As Integer = 0 To gvProfPropSearch.RowCount - 1
                ' Cells that return Nothing are skipped, and an empty grid leaves isEmpty False,
                ' so the controls become enabled.
                If gvProfPropSearch.GetRowCellValue(i, "PROPERTYVALUE") IsNot Nothing Then
                    If gvProfPropSearch.GetRowCellValue(i, "PROPERTYVALUE").ToString = My.Resources.strEmpty Then
                        isEmpty = True
                        Exit For
                    End If
                End If
            Next
            If isEmpty = False Then
                cbkFileName.Enabled = True
                cbkDescription.Enabled = True
                cbkInsideFile.Enabled = True
                ChkAnnotation.Enabled = True
                cbkversionnote.Enabled = True
                cbkDate.Enabled = True
                cbkSize.Enabled = True
                cbkflag.Enabled = True
                lkupCheckout.Enabled = True
                lkupOwner.Enabled = True
                mruSearchText.Enabled = True
                rdoOption.Enabled = True
            Else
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
                mruSearchText.Enabled = False
                rdoOption.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Changes only the text shown for PROPERTYVALUE; the stored cell value is left untouched.
    ''' </summary>
    Private Sub gvProfPropSearch_CustomColumnDisplayText(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) Handles gvProfPropSearch.CustomColumnDisplayText
        Try
            ' Rows with the "any" value are left as they are, and so are IS, IN and WITHIN
            ' criteria, whose values are not single dates. Cells are read by list-source index
            ' because the event supplies that index, not a row handle.
            If e.Column Is gvProfPropSearch.Columns("PROPERTYVALUE") And e.DisplayText <> My.Resources.Search_Any And Not (gvProfPropSearch.GetListSourceRowCellValue(e.ListSourceRowIndex, "CRITERIA").ToString.ToUpper = "IS" Or gvProfPropSearch.GetListSourceRowCellValue(e.ListSourceRowIndex, "CRITERIA").ToString.ToUpper = "IN" Or gvProfPropSearch.GetListSourceRowCellValue(e.ListSourceRowIndex, "CRITERIA").ToString.ToUpper = "WITHIN") Then
                Dim strFormat As String = CStr(gvProfPropSearch.GetListSourceRowCellValue(e.ListSourceRowIndex, gvProfPropSearch.Columns("DATATYPE")))
                Dim dateTimeCustom As Date
                ' Assigning Nothing to a Date gives its default value, which the check before
                ' formatting treats as "no date parsed".
                dateTimeCustom = Nothing
                If strFormat.ToUpper(Cl_En) = "DATE" Then
                    If Not IsDBNull(gvProfPropSearch.GetListSourceRowCellValue(e.ListSourceRowIndex, e.Column)) Then
                        If gvProfPropSearch.GetListSourceRowCellValue(e.ListSourceRowIndex, e.Column) <> "" Then
                            Try
                                ' A value CDate can't parse leaves the default date, so the cell
                                ' keeps its original text instead of raising an error.
                                dateTimeCustom = CDate(gvProfPropSearch.GetListSourceRowCellValue(e.ListSourceRowIndex, e.Column))
                            Catch ex As Exception
                                dateTimeCustom = Nothing
                            End Try
                        Else
                            ' An empty string or DBNull ends the handler with the default display
                            ' text.
                            Return
                        End If
                    Else
                        Return
                    End If
                    If Not dateTimeCustom = Nothing Then
                        ' Builds month/day/year from the numeric parts without zero padding, so
                        ' single-digit months and days show as one digit regardless of the current
                        ' culture's date format.
                        e.DisplayText = dateTimeCustom.Month & "/" & dateTimeCustom.Day & "/" & dateTimeCustom.Year
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
