' Event handlers for part of the report wizard form. They switch the date filter controls on and
' off, keep the date-range and day-count modes mutually exclusive, close the form on Escape,
' remove search criteria rows and blank a date value when its criteria operator changes. They also
' give user/group properties a lookup editor in the value cell. Shared state includes strDateCond,
' the dtSearchProfile criteria table and the dsusergroup cache of lookup tables keyed by property
' id. Every handler writes exceptions to WriteLog and shows them in a message box only when
' show_error is set.
Imports DVCommon
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls

Partial Public Class frmReportWizard
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Checking the box enables the mode controls and puts the form in date-range mode with both
    ''' pickers set to now. Unchecking disables every date control and clears the pickers and
    ''' strDateCond.
    ''' </summary>
    Private Sub cbkDate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbkDate.CheckedChanged
        Try

            If cbkDate.Checked = True Then
                cmdDateMode.Enabled = True
                rdoDate.Enabled = True
                rdoDays.Enabled = True

                ' These assignments can raise the two radio groups' SelectedIndexChanged handlers,
                ' which set the matching enabled states as well.
                rdoDate.SelectedIndex = 0
                rdoDays.SelectedIndex = -1

                ' With the indexes just set, this test passes and the rdoDays test below does not,
                ' so checking the box always starts in date-range mode.
                If rdoDate.SelectedIndex = 0 Then
                    dtpFrom.Enabled = True
                    dtpThrough.Enabled = True
                    lblthru.Enabled = True
                    lblFrom.Enabled = True
                End If
                If rdoDays.SelectedIndex = 0 Then
                    spnDays.Enabled = True
                    lblDaysTitle.Enabled = True
                    lbldays.Enabled = True
                End If

                ' The mode button starts with the created-date caption from the resources.
                cmdDateMode.Text = My.Resources.Resources.Grid_Cap_CreatedDt
                dtpFrom.DateTime = Date.Now
                dtpThrough.DateTime = Date.Now

            Else
                ' Clearing strDateCond leaves no date condition in the form state while the filter
                ' is off.
                strDateCond = ""
                cmdDateMode.Enabled = False
                rdoDate.Enabled = False
                lbldays.Enabled = False
                rdoDays.Enabled = False
                dtpFrom.Enabled = False
                dtpThrough.Enabled = False
                spnDays.Enabled = False
                lblDaysTitle.Enabled = False
                lblthru.Enabled = False
                lblFrom.Enabled = False
                cmdDateMode.Text = ""
                ' In VB, Nothing assigned to a Date yields Date's default value rather than a
                ' null.
                dtpFrom.DateTime = Nothing
                dtpThrough.DateTime = Nothing
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Index 0 is date-range mode. Any other index, including the -1 set by
    ''' rdoDays_SelectedIndexChanged, disables the pickers. The From/Through labels are not changed
    ''' here.
    ''' </summary>
    Private Sub rdoDate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoDate.SelectedIndexChanged
        Try
            If rdoDate.SelectedIndex = 0 Then
                ' Deselecting the days option keeps only one mode selected; its handler then
                ' disables the spinner.
                rdoDays.SelectedIndex = -1
                dtpFrom.Enabled = True
                dtpThrough.Enabled = True
            Else
                dtpFrom.Enabled = False
                dtpThrough.Enabled = False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors rdoDate_SelectedIndexChanged for the relative day-count mode.
    ''' </summary>
    Private Sub rdoDays_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoDays.SelectedIndexChanged
        Try
            If rdoDays.SelectedIndex = 0 Then
                ' This raises rdoDate_SelectedIndexChanged, whose else branch disables the
                ' pickers. Because -1 makes neither handler clear the other group, the chain stops
                ' there.
                rdoDate.SelectedIndex = -1
                spnDays.Enabled = True
            Else
                spnDays.Enabled = False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmReportWizard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Removes the focused criteria row, then blanks CONDITION on whichever row is now first.
    ''' </summary>
    Private Sub reppicremove_Click(sender As Object, e As EventArgs) Handles reppicremove.Click
        Try
            Dim dr As DataRow = gvProfPropSearch.GetFocusedDataRow
            If dr Is Nothing = False Then
                dtSearchProfile.Rows.Remove(dr)
                ' AcceptChanges commits the removal and any other pending edits in the table, so
                ' no row is left in a changed state.
                dtSearchProfile.AcceptChanges()
                ' The count check keeps an empty table from throwing on Rows(0). For example,
                ' removing row 0 of three makes the old row 1 the first row, and its CONDITION is
                ' cleared.
                If dtSearchProfile.Rows.Count >= 1 Then
                    dtSearchProfile.Rows(0).Item("CONDITION") = ""
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs before the criteria operator changes on the focused row. When a date property had an
    ''' IS, IN or WITHIN operator, the typed value is cleared so it does not carry over to the new
    ''' operator.
    ''' </summary>
    Private Sub repCriteria_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles repCriteria.EditValueChanging
        Try
            Dim strIndexValue As String = gvProfPropSearch.GetRowCellValue(gvProfPropSearch.FocusedRowHandle, "PROPERTYVALUE")
            Dim strDataType As String
            ' For the ANY property the row's DATATYPE is not used; the type comes from
            ' finddatatype applied to the entered value.
            If gvProfPropSearch.GetRowCellValue(gvProfPropSearch.FocusedRowHandle, "PROPERTYNAME").ToString.ToUpper(Cl_En) <> "ANY" Then
                strDataType = gvProfPropSearch.GetRowCellValue(gvProfPropSearch.FocusedRowHandle, "DATATYPE").ToString.ToUpper(Cl_En)
            Else
                strDataType = Me.finddatatype(strIndexValue).ToUpper(Cl_En)
            End If

            Dim strCriteria As String = gvProfPropSearch.GetRowCellValue(gvProfPropSearch.FocusedRowHandle, "CRITERIA").ToString.ToUpper(Cl_En)
            ' Blank values and the localized "any" value are left alone.
            If strIndexValue <> My.Resources.Search_Any And strIndexValue <> "" Then
                'DATE CONDITION
                If strDataType = "DATE" Then
                    If e.OldValue = "IS" Or e.OldValue = "IN" Or e.OldValue = "WITHIN" Then
                        gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "PROPERTYVALUE", "")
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

    ''' <summary>
    ''' Gives the PROPERTYVALUE cell a user/group lookup when the row's DATATYPE is USERGROUP. Other
    ''' rows keep the column's default editor.
    ''' </summary>
    Private Sub gvProfPropSearch_CustomRowCellEdit(sender As Object, e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvProfPropSearch.CustomRowCellEdit
        Try
            Dim gv As GridView = CType(sender, GridView)
            If e.Column Is CType(sender, GridView).Columns.Item("PROPERTYVALUE") Then
                Dim strPropertyId As String = gv.GetRowCellValue(e.RowHandle, "PROPERTYNAME").ToString
                Dim strDataType As String = gv.GetRowCellValue(e.RowHandle, "DATATYPE").ToString
                ' "-99" is the id this form uses for the Any entry (see the Any row built below).
                If strPropertyId <> "-99" And strPropertyId <> "" Then
                    If strDataType.ToUpper(Cl_En) = "USERGROUP" Then
                        ' The lookup table is built once per property id and cached in dsusergroup
                        ' under that id as its table name; the DataSource assignment below looks
                        ' it up by that name.
                        If dsusergroup.Tables.Contains(strPropertyId) = False Then
                            Dim dtUserGroup As New DataTable(strPropertyId)
                            dtUserGroup.Columns.Add("UIMG", Type.GetType("System.Byte[]"))
                            dtUserGroup.Columns.Add("UID", Type.GetType("System.String"))
                            dtUserGroup.Columns.Add("UNAME", Type.GetType("System.String"))
                            ' Single quotes are doubled so the property id stays inside the SQL
                            ' string literal. The property's DYNAMIC_TAGS text is then passed to
                            ' IDX_USERGROUP_STRING.
                            Dim strCondition As String = objDB.cmdExecuteScalar("SELECT DYNAMIC_TAGS FROM PROPERTIES WHERE PROPERTYID='" & strPropertyId.Replace("'", "''") & "'", False)
                            ' The N prefix makes the condition a Unicode literal.
                            Dim dtTemp As DataTable = objDB.cmdDataTable("SELECT * FROM DBO.IDX_USERGROUP_STRING(N'" & strCondition.Replace("'", "''") & "')")
                            For Each dr As DataRow In dtTemp.Rows
                                Dim imgConverter As New ImageConverter
                                ' IDs starting with UR get image 1 and those starting with GR get
                                ' image 0. Rows with any other prefix are skipped. Images are
                                ' stored as bytes because the UIMG column is Byte().
                                If dr.Item("ID").ToString.StartsWith("UR") Then
                                    Dim drTemp As DataRow = dtUserGroup.NewRow()
                                    'Drag Item Icon
                                    drTemp.Item("UIMG") = CType(imgConverter.ConvertTo(imgColUserGroup.Images.Item(1), GetType(Byte())), Byte())
                                    drTemp.Item("UID") = dr.Item("ID").ToString.Trim
                                    drTemp.Item("UNAME") = dr.Item("NAME").ToString.Trim
                                    dtUserGroup.Rows.Add(drTemp)

                                ElseIf dr.Item("ID").ToString.StartsWith("GR") Then
                                    Dim drTemp As DataRow = dtUserGroup.NewRow()
                                    'Drag Item Icon
                                    drTemp.Item("UIMG") = CType(imgConverter.ConvertTo(imgColUserGroup.Images.Item(0), GetType(Byte())), Byte())
                                    drTemp.Item("UID") = dr.Item("ID").ToString.Trim
                                    drTemp.Item("UNAME") = dr.Item("NAME").ToString.Trim
                                    dtUserGroup.Rows.Add(drTemp)
                                End If
                            Next
                            ' The Any row has id -99 and no icon.
                            Dim drANY As DataRow = dtUserGroup.NewRow()
                            drANY.Item("UIMG") = DBNull.Value
                            drANY.Item("UID") = "-99"
                            drANY.Item("UNAME") = "Any"
                            dtUserGroup.Rows.InsertAt(drANY, 0)
                            ' The lookup binds through DefaultView, so this sort by name decides
                            ' where Any appears, not its insert position.
                            dtUserGroup.DefaultView.Sort = "UNAME ASC"
                            dsusergroup.Tables.Add(dtUserGroup)
                        End If
                        ' A new editor is built on every CustomRowCellEdit call; only the data
                        ' table is cached.
                        Dim repUserGroup As New RepositoryItemGridLookUpEdit
                        Dim repDrgIcon As New RepositoryItemPictureEdit

                        With repDrgIcon
                            .ReadOnly = True
                            .NullText = " "
                            'Item Icon Column
                            Dim gridImgColToLookUp As New DevExpress.XtraGrid.Columns.GridColumn
                            With gridImgColToLookUp
                                .FieldName = "UIMG"
                                .Caption = "UIMG"
                                .VisibleIndex = 0
                            End With
                            'ID Columun
                            Dim gridIDColToLookUp As New DevExpress.XtraGrid.Columns.GridColumn
                            With gridIDColToLookUp
                                .FieldName = "UID"
                                .Caption = "UID"
                                .VisibleIndex = 1
                            End With
                            'Name Column
                            Dim gridNameColToLookUp As New DevExpress.XtraGrid.Columns.GridColumn
                            With gridNameColToLookUp
                                .FieldName = "UNAME"
                                .Caption = "UNAME"
                                .VisibleIndex = 2
                            End With
                            ' The popup view gets exactly the three columns defined above,
                            ' replacing any defaults.
                            With repUserGroup.View
                                .Columns.Clear()
                                .Columns.Add(gridIDColToLookUp)
                                .Columns.Add(gridNameColToLookUp)
                                .Columns.Add(gridImgColToLookUp)
                                .OptionsView.ShowGroupPanel = False
                            End With
                            'Lookup settings
                            With repUserGroup
                                ' The cell stores UID and shows UNAME; UID is hidden in the popup
                                ' below.
                                .DisplayMember = "UNAME"
                                .ValueMember = "UID"
                                .DataSource = dsusergroup.Tables(strPropertyId)
                                .View.OptionsView.ShowColumnHeaders = False
                                ' The text box is hidden, so a value can only be picked from the
                                ' popup.
                                .TextEditStyle = TextEditStyles.HideTextEditor
                                .PopupFormMinSize = New Size(200, 100)
                                .PopupFormSize = New Size(200, 100)
                                .ShowFooter = False
                                .View.OptionsView.ShowIndicator = False
                                'Horizontal and Vertical grid lines
                                .View.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.False
                                .View.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.False
                                'Size of popup
                                .View.BestFitColumns()
                                .BestFitMode = BestFitMode.BestFitResizePopup
                                'Width of Drag Picture column
                                .View.Columns.Item("UIMG").Width = 20
                                .View.Columns.Item("UIMG").ColumnEdit = repDrgIcon
                                .NullText = " "
                                .View.Columns.Item("UID").Visible = False
                            End With
                            ' Assigning RepositoryItem applies this lookup to this row's cell
                            ' only.
                            e.RepositoryItem = repUserGroup
                        End With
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
