' Supplies the per-row editors for the property search grid gvProfPropSearch. CustomRowCellEdit
' picks the editor for a PROPERTYVALUE cell from the row's DATATYPE and CRITERIA, building a
' USERGROUP picker table once per property and caching it in dsusergroup.
' CustomRowCellEditForEditing picks the editor used while a cell is edited: an AND/OR list for
' CONDITION and, for other data types, a lookup of values already stored for the property in
' FILEPROPERTIES and FOLDERPROPERTIES. ShowingEditor stops the CONDITION editor from opening on
' the first row. Every handler logs its exceptions with WriteLog and shows them only when
' show_error is set.
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DVCommon.ModMain
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' replkupPropVal is one shared lookup editor; CustomRowCellEditForEditing rebinds it to the
    ''' focused row's property values each time a value cell is edited, so it never holds more than
    ''' one property's list.
    ''' </summary>
    Private WithEvents replkupProperty As New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit, replkupPropVal As New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit

    ''' <summary>
    ''' Chooses the editor shown for each PROPERTYVALUE cell; cells in other columns, and data types
    ''' other than USERGROUP and DATE, keep the column's default editor because e.RepositoryItem is
    ''' left untouched.
    ''' </summary>
    Private Sub gvProfPropSearch_CustomRowCellEdit(sender As Object, e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvProfPropSearch.CustomRowCellEdit
        Try
            Dim gridview As DevExpress.XtraGrid.Views.Grid.GridView = sender
            Dim strprop As String
            Dim strdatatype As String
            Dim strcriteria As String

            If e.Column Is CType(sender, DevExpress.XtraGrid.Views.Grid.GridView).Columns("PROPERTYVALUE") Then

                strprop = gridview.GetRowCellValue(e.RowHandle, "PROPERTYNAME").ToString
                strdatatype = gridview.GetRowCellValue(e.RowHandle, "DATATYPE").ToString
                strcriteria = gridview.GetRowCellValue(e.RowHandle, "CRITERIA").ToString

                ' A PROPERTYNAME of "-99" or empty skips all editor selection for the row.
                If strprop <> "-99" And strprop <> "" Then
                    If strdatatype.ToUpper(Cl_En) = "USERGROUP" Then
                        Dim lkupusergroup As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
                        Dim dtUser As DataTable

                        ' The picker table is named after the property value, so the database is
                        ' queried only the first time a property is seen; later calls for the same
                        ' property reuse the table held in dsusergroup.
                        If Not dsusergroup.Tables.Contains(strprop) Then
                            dtUser = New DataTable(strprop)
                            dtUser.Columns.Add("UIMG", Type.GetType("System.Byte[]"))
                            dtUser.Columns.Add("UID", Type.GetType("System.String"))
                            dtUser.Columns.Add("UNAME", Type.GetType("System.String"))

                            Dim strtags As String
                            ' The property value is placed inside a quoted SQL literal with each
                            ' single quote doubled, so a value like O'Neil becomes 'O''Neil'.
                            strtags = objDB.cmdExecuteScalar("SELECT DYNAMIC_TAGS FROM PROPERTIES WHERE PROPERTYID='" & Replace(strprop, "'", "''") & "'", False)

                            Dim dtusergroup As DataTable
                            ' The property's DYNAMIC_TAGS text goes to the table-valued function
                            ' IDX_USERGROUP_STRING as an N-prefixed literal, and each returned row
                            ' supplies ID and NAME.
                            dtusergroup = objDB.cmdDataTable("SELECT * FROM DBO.IDX_USERGROUP_STRING(N'" & Replace(strtags, "'", "''") & "')")
                            For Each drusergroup As DataRow In dtusergroup.Rows
                                Dim ic As New ImageConverter
                                Dim dr As DataRow
                                ' Rows whose ID starts with "UR" get image 1 and rows starting
                                ' with "GR" get image 0; IDs with any other prefix are dropped
                                ' from the picker.
                                If drusergroup("ID").ToString.StartsWith("UR") Then
                                    dr = dtUser.NewRow()
                                    ' ImageConverter turns the image into a byte array because the
                                    ' UIMG column is typed Byte[], which the picture editor set up
                                    ' below can display.
                                    dr("UIMG") = CType(ic.ConvertTo(imgColUserGroup.Images(1), GetType(Byte())), Byte())
                                    dr("UID") = drusergroup("ID").ToString.Trim
                                    dr("UNAME") = drusergroup("NAME").ToString.Trim
                                    dtUser.Rows.Add(dr)
                                ElseIf drusergroup("ID").ToString.StartsWith("GR") Then
                                    dr = dtUser.NewRow()
                                    dr("UIMG") = CType(ic.ConvertTo(imgColUserGroup.Images(0), GetType(Byte())), Byte())
                                    dr("UID") = drusergroup("ID").ToString.Trim
                                    dr("UNAME") = drusergroup("NAME").ToString.Trim
                                    dtUser.Rows.Add(dr)
                                End If
                            Next

                            ' The Search_Any row stores the same resource text as both UID and
                            ' UNAME, so choosing it writes that text into the cell as the value;
                            ' it has no image.
                            Dim dr1 As DataRow
                            dr1 = dtUser.NewRow()
                            dr1("UIMG") = System.DBNull.Value
                            dr1("UID") = My.Resources.Search_Any
                            dr1("UNAME") = My.Resources.Search_Any
                            dtUser.Rows.InsertAt(dr1, 0)
                            ' The default view is sorted by UNAME, so the rows are ordered by
                            ' their names rather than by the order in which they were inserted.
                            dtUser.DefaultView.Sort = "UNAME ASC"
                            dsusergroup.Tables.Add(dtUser)
                        End If

                        ' The grid lookup editor and its columns are rebuilt on every call; only
                        ' the data table is cached.
                        lkupusergroup = New DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
                        Dim lkupUimg As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
                        lkupUimg = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
                        lkupUimg.ReadOnly = True
                        lkupUimg.NullText = " "
                        With lkupusergroup
                            With .View
                                Dim colUIMG As New DevExpress.XtraGrid.Columns.GridColumn
                                With colUIMG
                                    .FieldName = "UIMG"
                                    .Caption = "UIMG"
                                    .VisibleIndex = 0
                                End With

                                Dim colUID As New DevExpress.XtraGrid.Columns.GridColumn
                                With colUID
                                    .FieldName = "UID"
                                    .Caption = "UID"
                                    .VisibleIndex = 1
                                End With

                                Dim colUNAME As New DevExpress.XtraGrid.Columns.GridColumn
                                With colUNAME
                                    .FieldName = "UNAME"
                                    .Caption = "UNAME"
                                    .VisibleIndex = 2
                                End With
                                ' Columns are cleared first so that the three columns defined
                                ' above are the only ones in the popup view.
                                .Columns.Clear()
                                .Columns.Add(colUID)
                                .Columns.Add(colUNAME)
                                .Columns.Add(colUIMG)
                                .OptionsView.ShowGroupPanel = False
                            End With

                            .DisplayMember = "UNAME"
                            .ValueMember = "UID"
                            .DataSource = dsusergroup.Tables(strprop)
                            .View.OptionsView.ShowColumnHeaders = False
                            ' HideTextEditor stops free typing, so the cell can only take a value
                            ' chosen from the popup.
                            .TextEditStyle = TextEditStyles.HideTextEditor
                            .PopupFormMinSize = New Size(200, 100)
                            .PopupFormSize = New Size(200, 100)
                            .ShowFooter = False
                            .View.OptionsView.ShowIndicator = False
                            .View.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.False
                            .View.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.False
                            .View.BestFitColumns()
                            .BestFitMode = BestFitMode.BestFitResizePopup
                            ' The image column is kept 20 pixels wide and drawn through the
                            ' read-only picture editor, whose blank NullText covers the Search_Any
                            ' row's null image.
                            .View.Columns.Item("UIMG").Width = 20
                            .View.Columns.Item("UIMG").ColumnEdit = lkupUimg
                            .NullText = " "
                            ' UID stays the value member but is hidden, so the popup shows only
                            ' the icon and the name.
                            .View.Columns.Item("UID").Visible = False
                        End With
                        e.RepositoryItem = lkupusergroup
                    ElseIf strdatatype.ToUpper(Cl_En) = "DATE" Then
                        ' For DATE rows the criterion decides the editor: IS uses
                        ' repdateLookupedit, IN or WITHIN use repdatespinedit, and any other
                        ' criterion gets the masked date editor.
                        If strcriteria <> "IN" And strcriteria <> "IS" And strcriteria <> "WITHIN" Then
                            ' The en-US culture and the MM/dd/yyyy mask fix the entry order to
                            ' month, day, year whatever the machine's regional settings are.
                            repdateedit.Mask.Culture = New Globalization.CultureInfo("en-US")
                            repdateedit.Mask.EditMask = "MM/dd/yyyy"
                            repdateedit.DisplayFormat.FormatString = "MM/dd/yyyy"
                            repdateedit.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                            repdateedit.EditFormat.FormatString = "MM/dd/yyyy"
                            repdateedit.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                            repdateedit.Mask.UseMaskAsDisplayFormat = True
                            repdateedit.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
                            e.RepositoryItem = Me.repdateedit
                        ElseIf strcriteria = "IS" Then
                            e.RepositoryItem = Me.repdateLookupedit
                        ElseIf strcriteria = "IN" Or strcriteria = "WITHIN" Then
                            e.RepositoryItem = Me.repdatespinedit
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Both branches end the handler, so a failure leaves e.RepositoryItem as it was and
            ' the column's default editor is used for that cell.
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            Else
                Exit Sub
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Chooses the editor used while a cell is being edited, and runs for the CONDITION and
    ''' PROPERTYVALUE columns by the focused column's field name.
    ''' </summary>
    Private Sub gvProfPropSearch_CustomRowCellEditForEditing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvProfPropSearch.CustomRowCellEditForEditing
        Try
            Dim gridview As DevExpress.XtraGrid.Views.Grid.GridView = sender
            Dim dt As DataTable
            Dim dc As DataColumn
            Dim dc1 As DataColumn
            If gridview.FocusedColumn.FieldName = "CONDITION" Then
                dt = New DataTable
                dc = New DataColumn("English", Type.GetType("System.String"))
                dc1 = New DataColumn("Reg_Lang", Type.GetType("System.String"))
                dt.Columns.Add(dc)
                dt.Columns.Add(dc1)

                ' Rows after the first get AND and OR; the English column is the stored value and
                ' Reg_Lang is the localized text that is shown.
                If e.RowHandle <> 0 Then
                    ' repCondition is a shared field, so this HideTextEditor setting stays in
                    ' place when the first row's branch later binds the same editor.
                    repCondition.TextEditStyle = TextEditStyles.HideTextEditor
                    Dim dr1 As DataRow
                    dr1 = dt.NewRow
                    dr1(0) = "AND"
                    dr1(1) = My.Resources.Search_Cond_AND
                    dt.Rows.Add(dr1)
                    Dim dr2 As DataRow
                    dr2 = dt.NewRow
                    dr2(0) = "OR"
                    dr2(1) = My.Resources.Search_Cond_OR
                    dt.Rows.Add(dr2)
                    dt.AcceptChanges()
                    repCondition.DataSource = dt
                    repCondition.PopulateColumns()
                    ' PopulateColumns makes English the first column, and hiding it leaves only
                    ' the localized text in the popup.
                    repCondition.Columns(0).Visible = False
                    repCondition.DisplayMember = "Reg_Lang"
                    repCondition.ValueMember = "English"
                    repCondition.HotTrackItems = True
                    repCondition.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.OnlyInPopup
                    ' Two dropdown rows fit the AND and OR entries exactly, so the list opens
                    ' without scrolling.
                    repCondition.DropDownRows = 2
                    repCondition.NullText = ""
                    repCondition.ReadOnly = False
                    repCondition.ShowFooter = False
                    repCondition.ShowHeader = False
                    e.RepositoryItem = Me.repCondition
                Else
                    ' Row 0 is bound to a single blank choice; ShowingEditor also cancels editing
                    ' of this cell, so the first row never gets AND or OR.
                    Dim dr1 As DataRow
                    dr1 = dt.NewRow
                    dr1(0) = ""
                    dr1(1) = ""
                    dt.Rows.Add(dr1)
                    dt.AcceptChanges()
                    repCondition.DataSource = dt
                    repCondition.PopulateColumns()
                    repCondition.Columns(0).Visible = False
                    repCondition.DisplayMember = "Reg_Lang"
                    repCondition.ValueMember = "English"
                    repCondition.HotTrackItems = True
                    repCondition.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.OnlyInPopup
                    repCondition.NullText = ""
                    repCondition.ReadOnly = False
                    repCondition.ShowFooter = False
                    repCondition.ShowHeader = False
                    e.RepositoryItem = Me.repCondition
                End If
            End If

            ' Builds the value lookup for every data type except DATE and USERGROUP, which take
            ' the editors chosen in CustomRowCellEdit.
            If gridview.FocusedColumn.FieldName = "PROPERTYVALUE" Then

                ' The PROPERTYNAME cell value is what the query below compares against PROPERTYID.
                Dim strprop As String = gridview.GetRowCellValue(gridview.FocusedRowHandle, "PROPERTYNAME")
                Dim strdatatype As String = gridview.GetRowCellValue(e.RowHandle, "DATATYPE").ToString
                Dim strcriteria As String = gridview.GetRowCellValue(e.RowHandle, "CRITERIA").ToString

                If strprop <> "-99" And strprop <> "" Then
                    If strdatatype.ToUpper(Cl_En) <> "DATE" AndAlso strdatatype.ToUpper(Cl_En) <> "USERGROUP" Then
                        ' The focused row's PROPERTYID is saved in the form field strpropID.
                        strpropID = gridview.GetRowCellValue(gridview.FocusedRowHandle, "PROPERTYID")
                        Dim ds As New DataSet()
                        ' UNION removes duplicates across the file and folder tables, so each
                        ' stored value is listed once; the table PROPVAL1 has PROPERTYVALUE first
                        ' and PROPVAL second, both holding the same text.
                        objDB.cmdDataset("SELECT DISTINCT(PROPERTYVALUE),PROPERTYVALUE PROPVAL FROM FILEPROPERTIES WHERE PROPERTYID ='" & Replace(strprop.Trim(), "'", "''") & "' UNION SELECT DISTINCT(PROPERTYVALUE),PROPERTYVALUE PROPVAL FROM FOLDERPROPERTIES WHERE PROPERTYID ='" & Replace(strprop.Trim(), "'", "''") & "' ORDER BY PROPERTYVALUE", ds, "PROPVAL1")

                        Dim dr1 As DataRow
                        dr1 = ds.Tables(0).NewRow
                        dr1("PROPVAL") = My.Resources.Search_Any
                        dr1("PROPERTYVALUE") = My.Resources.Search_Any
                        ' Search_Any is inserted at index 0 and, when show_emptycondition()
                        ' returns True, the strEmpty row goes to index 1.
                        ds.Tables("PROPVAL1").Rows.InsertAt(dr1, 0)
                        If strprop <> "-99" And show_emptycondition() Then
                            Dim dr2 As DataRow
                            dr2 = ds.Tables(0).NewRow
                            dr2("PROPVAL") = My.Resources.strEmpty
                            dr2("PROPERTYVALUE") = My.Resources.strEmpty
                            ds.Tables("PROPVAL1").Rows.InsertAt(dr2, 1)
                        End If

                        ' If the cell's current value is not among the stored values, it is
                        ' inserted at index 1 so it stays selectable; with the strEmpty row
                        ' present, the list then reads Search_Any, current value, strEmpty, stored
                        ' values.
                        Dim strval As String = gvProfPropSearch.GetRowCellValue(e.RowHandle, e.Column)
                        If strval <> My.Resources.Search_Any And strval <> My.Resources.strEmpty Then
                            ' Quotes are doubled inside the Select filter too, so a value
                            ' containing an apostrophe does not break the filter expression.
                            If ds.Tables("PROPVAL1").Select("PROPVAL='" & Replace(strval, "'", "''") & "'").Count = 0 Then
                                Dim dr2 As DataRow
                                dr2 = ds.Tables(0).NewRow
                                dr2("PROPVAL") = strval
                                dr2("PROPERTYVALUE") = strval
                                ds.Tables("PROPVAL1").Rows.InsertAt(dr2, 1)
                            End If
                        End If
                        ds.Tables("PROPVAL1").AcceptChanges()

                        ' Setting DataSource to Nothing first drops the previous property's list,
                        ' and PopulateColumns then rebuilds the columns from the new table.
                        replkupPropVal.DataSource = Nothing
                        replkupPropVal.DataSource = ds.Tables("PROPVAL1")
                        replkupPropVal.PopulateColumns()
                        replkupPropVal.Columns("PROPVAL").Visible = False
                        replkupPropVal.Columns("PROPERTYVALUE").Caption = My.Resources.Property_Value
                        ' Value and display members both hold the same text, so the cell stores
                        ' exactly what the user picks or types.
                        replkupPropVal.ValueMember = ds.Tables(0).Columns("PROPVAL").ColumnName
                        replkupPropVal.DisplayMember = ds.Tables(0).Columns("PROPERTYVALUE").ColumnName
                        replkupPropVal.TextEditStyle = TextEditStyles.Standard
                        replkupPropVal.ImmediatePopup = False
                        replkupPropVal.AutoHeight = False
                        replkupPropVal.CaseSensitiveSearch = False
                        replkupPropVal.HotTrackItems = True
                        replkupPropVal.NullText = ""
                        ' AutoFilter narrows the list as text is typed, matching without regard to
                        ' case because CaseSensitiveSearch is off.
                        replkupPropVal.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoFilter
                        replkupPropVal.ReadOnly = False
                        replkupPropVal.ShowFooter = False
                        replkupPropVal.ShowHeader = False
                        ' Index 1 is PROPVAL, the second column produced by PopulateColumns for
                        ' this query.
                        replkupPropVal.SortColumnIndex = 1
                        e.RepositoryItem = Me.replkupPropVal
                    End If
                Else
                    ' When the property is "-99" or empty, the focused row's DATATYPE cell is
                    ' cleared.
                    gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "DATATYPE", "")
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            Else
                Exit Sub
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Cancels the editor for the CONDITION cell of row 0, so that cell can never be edited.
    ''' </summary>
    Private Sub gvProfPropSearch_ShowingEditor(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles gvProfPropSearch.ShowingEditor
        Try
            Dim gridview As DevExpress.XtraGrid.Views.Grid.GridView = sender
            ' The And here evaluates both sides; it does not short-circuit.
            If gridview.FocusedColumn.FieldName = "CONDITION" And gridview.FocusedRowHandle = 0 Then
                e.Cancel = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            Else
                Exit Sub
            End If
        End Try
    End Sub
End Class
