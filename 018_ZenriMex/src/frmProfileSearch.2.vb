' Prepares the profile search screen when the form loads. It sets up spell checking and makes sure
' the main window has a search tab selected, adding one if needed. It then resets the main
' window's toolbar and side panels, fills the profile lookup (with a leading "any" entry) and the
' flag image combo, and builds the content-search grid. When a saved search dataset (dssavesearch)
' is present, its first table's first row fills the content-search rows by ID. Its second table
' fills the profile-property grid, inserting extra rows for consecutive repeats of a property.
' Errors are logged and shown in a message box only when show_error is set.
#Region "Imports"

Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports System.ComponentModel
Imports DVCommon.ModMain
Imports MelranexBL
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.Data
#End Region
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class frmProfileSearch
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs top to bottom once. blnload becomes True only if no exception reaches the outer Catch;
    ''' failures in the inner tab and toolbar block are swallowed and do not stop it.
    ''' </summary>
    Private Sub frmProfileSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' When spell checking is on, the checker is attached to this form and given the shared
            ' settings; otherwise it is detached and told not to check the form's controls as the
            ' user types.
            If blnIsSpellCheckEnabled Then
                SpellChecker1.ParentContainer = Me
                setSpellCheckProperties(SpellChecker1)
            Else
                SpellChecker1.ParentContainer = Nothing
                SpellChecker1.CheckAsYouTypeOptions.CheckControlsInParentContainer = False
            End If
            Try
                ' Every tab tagged "<Search>" is selected in turn, so the last such tab ends up
                ' selected; with none, the selection is left unchanged.
                For Each tb As DevExpress.XtraTab.XtraTabPage In objMain.tcmain.TabPages
                    If tb.Tag = "<Search>" Then
                        objMain.tcmain.SelectedTabPage = tb
                    End If
                Next
                ' A new tab is added only when the selected tab is neither a search tab nor the
                ' "<New Tab>" tab. The new tab is addressed at Count - 2, i.e. second to last;
                ' e.g. with 5 tabs after adding, index 3 is tagged, cleared and selected.
                If objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then
                    If objMain.tcmain.SelectedTabPage.Tag <> "<New Tab>" Then
                        objMain.AddTabPage()
                        objMain.tcmain.TabPages(objMain.tcmain.TabPages.Count - 2).Tag = "<Search>"
                        objMain.tcmain.TabPages(objMain.tcmain.TabPages.Count - 2).Controls.Clear()
                        objMain.tcmain.SelectedTabPageIndex = objMain.tcmain.TabPages.Count - 2
                        objMain.tcmain.SelectedTabPage.Text = My.Resources.App_SeachTabText
                        ' The tab's Name is set to its index, converted implicitly to a string.
                        objMain.tcmain.SelectedTabPage.Name = objMain.tcmain.SelectedTabPageIndex
                        objMain.setTabPageImage()
                    End If
                End If

                ' Resets the main window's search state: saving is disabled, the search box is
                ' emptied and drawn in light gray italic, and the search and grid flags are
                ' cleared.
                objMain.tbtnSaveSearch.Enabled = False
                LoadApplicationIcon(Me)
                strsearchText = ""
                objMain.repbtnSearch.Appearance.Font = New Font("Verdana", 8.25, FontStyle.Italic, GraphicsUnit.Point, CType(0, Byte))
                objMain.repbtnSearch.Appearance.ForeColor = Color.LightGray
                objMain.tbtnSearchMain.EditValue = ""
                blnSaveSearch = False
                objMain.ClearBottomTabs()
                blnthumbnail = False
                blnClickOnGrid = False

                ' The right-hand property panel is emptied and made read-only, and the profile
                ' edit, note edit and new-task controls are switched to their non-editing state.
                objMain.visibility_GnrlTb_Bottom()
                objMain.ProfPropRightPanel.clear_PropGrid()
                objMain.ProfPropRightPanel.clear_lkpProfile(strUserId, connectionString)
                objMain.ProfPropRightPanel.AllowEdit = False
                objMain.ProfPropRightPanel.Show_lkpProfile = False
                objMain.cmdEditProfile.Image = My.Resources.editProfile
                objMain.cmdEditProfile.ToolTip = My.Resources.Profile_Hint
                objMain.DocNoteWindow.EnableEditButton = False
                objMain.picNewTask.Enabled = False
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then
                    MsgBox(ex.ToString)
                End If
            End Try
            'Show DateEdit
            reppopContainerDate.Buttons.Add(New EditorButton(ButtonPredefines.Combo))
            ' The date popup editor gets a dropdown button and its popup control, then is
            ' registered with the profile grid; the same is done below for the content-search grid
            ' with its own popup.
            reppopContainerDate.PopupControl = objpopupcontainercontrol
            gdProfile.RepositoryItems.Add(reppopContainerDate)


            reppopContainerDate_srch.Buttons.Add(New EditorButton(ButtonPredefines.Combo))
            reppopContainerDate_srch.PopupControl = objpopupcontainercontrol_srch
            gdContentSearch.RepositoryItems.Add(reppopContainerDate_srch)


            ' Choices for joining property conditions.
            repcmbProfCond.Items.Add("And")
            repcmbProfCond.Items.Add("Or")


            Dim strSql As String, dt As DataTable
            ' Loads every profile; the default view is sorted by name.
            strSql = "SELECT PROFILEID, PROFILENAME, PROFILEDESC, ISLIVE, ISEXTERNAL FROM PROFILE"
            dt = objDB.cmdDataTable(strSql)
            dt.DefaultView.Sort = "PROFILENAME"

            Dim dtr As DataRow
            ' A synthetic first row with ID "PF-999" and the localized "any" label is inserted at
            ' position 0; its other columns stay null. AcceptChanges keeps it from being marked as
            ' an added row.
            dtr = dt.NewRow
            dtr.Item("PROFILENAME") = My.Resources.Search_Any
            dtr.Item("PROFILEID") = "PF-999"
            dt.Rows.InsertAt(dtr, 0)
            dt.AcceptChanges()

            lkpProfile.Properties.DataSource = dt

            ' Both ID and name columns are added so the ID can serve as ValueMember, but only the
            ' name is shown, sorted ascending.
            lkpProfile.Properties.Columns.Add(New LookUpColumnInfo(dt.Columns("PROFILEID").ToString))
            lkpProfile.Properties.Columns.Add(New LookUpColumnInfo(dt.Columns("PROFILENAME").ToString))

            lkpProfile.Properties.DisplayMember = dt.Columns("PROFILENAME").ToString
            lkpProfile.Properties.ValueMember = dt.Columns("PROFILEID").ToString

            lkpProfile.Properties.Columns("PROFILENAME").SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            lkpProfile.Properties.Columns(dt.Columns("PROFILEID").ToString).Visible = False

            ' Dropdown height is the row count capped at 7. Because of the synthetic row, there is
            ' at least one row: e.g. 3 profiles give 4 rows, 10 profiles give 7.
            If dt.Rows.Count > 0 Then
                If dt.Rows.Count < 7 Then
                    lkpProfile.Properties.DropDownRows = dt.Rows.Count
                Else
                    lkpProfile.Properties.DropDownRows = 7
                End If
            End If


            CreateDateTable()

            ' In the content-search grid, ID, CRITERIA and VALUE1 are hidden. As the restore code
            ' below shows, CRITERIA and VALUE1 keep the raw criterion and value, while VALUE holds
            ' the readable text.
            gdContentSearch.DataSource = CreateContentSearchTable()

            gvContentSearch.Columns("ID").Visible = False
            gvContentSearch.Columns("CRITERIA").Visible = False
            gvContentSearch.Columns("VALUE1").Visible = False
            gvContentSearch.Columns("NAME").OptionsColumn.AllowEdit = False
            gvContentSearch.Columns("NAME").OptionsColumn.AllowSize = True
            gvContentSearch.Columns("NAME").OptionsColumn.AllowFocus = False
            ' NAME width scales with the horizontal DPI factor; e.g. a factor of 1.5 gives 52.5,
            ' which becomes 52 once stored as an integer width.
            gvContentSearch.Columns("NAME").Width = 35 * ScaleDPI.ScaleFactorHorz

            gvContentSearch.Columns("VALUE").OptionsColumn.AllowEdit = True
            gvContentSearch.Columns("VALUE").OptionsColumn.AllowFocus = True
            Dim dsFlag As New DataSet
            ' Each flag becomes an image combo item whose value is FLGNAME and whose image index
            ' is FLAGIMAGEID into the main window's flag image list.
            dsFlag = objDB.cmdDataset("SELECT FLGNAME,FLAGIMAGEID FROM FLAGMASTER ORDER BY FLGNAME")
            repimagecombo.SmallImages = objMain.ImgFlag
            For i = 0 To dsFlag.Tables(0).Rows.Count - 1
                repimagecombo.Items.AddRange(New Object() {New ImageComboBoxItem("", dsFlag.Tables(0).Rows(i)("FLGNAME"), dsFlag.Tables(0).Rows(i)("FLAGIMAGEID"))})

                ' Items(i) is the item just added only if the combo was empty before the loop; its
                ' description is set to the flag name (column 0) so text shows beside the icon.
                repimagecombo.Items(i).Description = dsFlag.Tables(0).Rows(i)(0)
            Next

            ' With no saved search, the lookup defaults to "PF-999" on both branches of the
            ' last-property check, and the refine-save button is hidden.
            If dssavesearch Is Nothing Then
                If objUserDefaults.GetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.LastProperty, "").ToString = "" Then

                    lkpProfile.EditValue = "PF-999"
                Else
                    lkpProfile.EditValue = "PF-999"
                End If
                btnSaveRefineSearch.Visible = False
            Else
                ' Restores content criteria from the first row of table 0, which must exist. Each
                ' grid row is found by its ID (DV0001, DV0008, DV0004, DV0005, DV0006, DV0007); an
                ' ID missing from the grid table is skipped.
                If dssavesearch.Tables.Count > 0 Then
                    Dim dtSearchContent As DataTable
                    Dim drSearchContent() As DataRow
                    dtSearchContent = gdContentSearch.DataSource


                    drSearchContent = dtSearchContent.Select("ID='DV0001'")
                    If drSearchContent.Length > 0 Then
                        ' The blank test trims the saved text, but a non-blank value is stored
                        ' untrimmed.
                        If dssavesearch.Tables(0).Rows(0)("SEARCHTEXT").ToString.Trim = "" Then
                            drSearchContent(0)("VALUE") = ""
                        Else
                            drSearchContent(0)("VALUE") = dssavesearch.Tables(0).Rows(0)("SEARCHTEXT").ToString
                        End If
                    End If

                    drSearchContent = dtSearchContent.Select("ID='DV0008'")
                    If drSearchContent.Length > 0 Then
                        If dssavesearch.Tables(0).Rows(0)("PS_DOCID").ToString.Trim = "" Then
                            drSearchContent(0)("VALUE") = ""
                        Else
                            drSearchContent(0)("VALUE") = dssavesearch.Tables(0).Rows(0)("PS_DOCID").ToString
                        End If
                    End If

                    drSearchContent = dtSearchContent.Select("ID='DV0004'")
                    If drSearchContent.Length > 0 Then
                        If dssavesearch.Tables(0).Rows(0)("PS_TEXTINFILE").ToString = "" Then
                            drSearchContent(0)("VALUE") = ""
                        Else
                            drSearchContent(0)("VALUE") = dssavesearch.Tables(0).Rows(0)("PS_TEXTINFILE").ToString
                        End If
                    End If

                    drSearchContent = dtSearchContent.Select("ID='DV0005'")
                    If drSearchContent.Length > 0 Then
                        ' Date criteria keep the raw saved criterion and value in CRITERIA and
                        ' VALUE1 and build VALUE for display. The match ignores case but keeps the
                        ' saved spelling: "Within" with "30" shows "Within 30 days"; "Is" resolves
                        ' the value through EvaluateFromDateTable against dtdate; any other
                        ' criterion is joined to its value by a space.
                        If dssavesearch.Tables(0).Rows(0)("PS_CRDTCRITERIA").ToString = "" Then
                            drSearchContent(0)("CRITERIA") = ""
                            drSearchContent(0)("VALUE1") = ""
                            drSearchContent(0)("VALUE") = ""
                        Else
                            drSearchContent(0)("CRITERIA") = dssavesearch.Tables(0).Rows(0)("PS_CRDTCRITERIA").ToString
                            drSearchContent(0)("VALUE1") = dssavesearch.Tables(0).Rows(0)("PS_CRDTVALUE").ToString
                            If drSearchContent(0)("CRITERIA").ToString.ToUpperInvariant = "IN" Or drSearchContent(0)("CRITERIA").ToString.ToUpperInvariant = "WITHIN" Then
                                drSearchContent(0)("VALUE") = dssavesearch.Tables(0).Rows(0)("PS_CRDTCRITERIA").ToString & " " & dssavesearch.Tables(0).Rows(0)("PS_CRDTVALUE").ToString & " days"
                            ElseIf drSearchContent(0)("CRITERIA").ToString.ToUpperInvariant = "IS" Then
                                drSearchContent(0)("VALUE") = dssavesearch.Tables(0).Rows(0)("PS_CRDTCRITERIA").ToString & " " & EvaluateFromDateTable(dssavesearch.Tables(0).Rows(0)("PS_CRDTVALUE").ToString, dtdate)
                            ElseIf drSearchContent(0)("CRITERIA").ToString.ToUpperInvariant = "BETWEEN" Then
                                drSearchContent(0)("VALUE") = dssavesearch.Tables(0).Rows(0)("PS_CRDTCRITERIA").ToString & " " & dssavesearch.Tables(0).Rows(0)("PS_CRDTVALUE").ToString.Split("♠")(0) & "-" & dssavesearch.Tables(0).Rows(0)("PS_CRDTVALUE").ToString.Split("♠")(1)
                            Else
                                drSearchContent(0)("VALUE") = dssavesearch.Tables(0).Rows(0)("PS_CRDTCRITERIA").ToString & " " & dssavesearch.Tables(0).Rows(0)("PS_CRDTVALUE").ToString
                            End If
                        End If
                    End If

                    ' Same display rules as the created-date row above, applied to the
                    ' modified-date fields.
                    drSearchContent = dtSearchContent.Select("ID='DV0006'")
                    If drSearchContent.Length > 0 Then
                        If dssavesearch.Tables(0).Rows(0)("PS_MDDTCRITERIA").ToString = "" Then
                            drSearchContent(0)("CRITERIA") = ""
                            drSearchContent(0)("VALUE1") = ""
                            drSearchContent(0)("VALUE") = ""
                        Else
                            drSearchContent(0)("CRITERIA") = dssavesearch.Tables(0).Rows(0)("PS_MDDTCRITERIA").ToString
                            drSearchContent(0)("VALUE1") = dssavesearch.Tables(0).Rows(0)("PS_MDDTVALUE").ToString


                            If drSearchContent(0)("CRITERIA").ToString.ToUpperInvariant = "IN" Or drSearchContent(0)("CRITERIA").ToString.ToUpperInvariant = "WITHIN" Then
                                drSearchContent(0)("VALUE") = dssavesearch.Tables(0).Rows(0)("PS_MDDTCRITERIA").ToString & " " & dssavesearch.Tables(0).Rows(0)("PS_MDDTVALUE").ToString & " days"
                            ElseIf drSearchContent(0)("CRITERIA").ToString.ToUpperInvariant = "IS" Then
                                drSearchContent(0)("VALUE") = dssavesearch.Tables(0).Rows(0)("PS_MDDTCRITERIA").ToString & " " & EvaluateFromDateTable(dssavesearch.Tables(0).Rows(0)("PS_MDDTVALUE").ToString, dtdate)
                            ElseIf drSearchContent(0)("CRITERIA").ToString.ToUpperInvariant = "BETWEEN" Then
                                drSearchContent(0)("VALUE") = dssavesearch.Tables(0).Rows(0)("PS_MDDTCRITERIA").ToString & " " & dssavesearch.Tables(0).Rows(0)("PS_MDDTVALUE").ToString.Split("♠")(0) & "-" & dssavesearch.Tables(0).Rows(0)("PS_MDDTVALUE").ToString.Split("♠")(1)
                            Else
                                drSearchContent(0)("VALUE") = dssavesearch.Tables(0).Rows(0)("PS_MDDTCRITERIA").ToString & " " & dssavesearch.Tables(0).Rows(0)("PS_MDDTVALUE").ToString
                            End If
                        End If
                    End If
                    drSearchContent = dtSearchContent.Select("ID='DV0007'")
                    If drSearchContent.Length > 0 Then
                        ' The saved flag name is copied as-is; an empty name clears the row.
                        If dssavesearch.Tables(0).Rows(0)("FLAGNAME").ToString <> "" Then
                            drSearchContent(0)("VALUE") = dssavesearch.Tables(0).Rows(0)("FLAGNAME").ToString
                        Else
                            drSearchContent(0)("VALUE") = ""
                        End If
                    End If
                End If

                ' Table 1 holds the saved property criteria. The first row's PROFILEID selects the
                ' profile, and the loop then expects gdProfile.DataSource to be a DataTable with
                ' PROPERTYID, DATATYPE, CRITERIA, PROPERTYVALUE and PROPERTYVALUE1 columns.
                If dssavesearch.Tables.Count > 1 Then
                    If dssavesearch.Tables(1).Rows.Count > 0 Then
                        lkpProfile.EditValue = dssavesearch.Tables(1).Rows(0)("PROFILEID")
                        '*************** Get profile properties used from saved search
                        Dim strprop As String = ""
                        For Each dwr As DataRow In dssavesearch.Tables(1).Rows
                            ' Saved rows with a null value are skipped and do not update strprop.
                            If Not dwr("PROPERTYVALUE") Is DBNull.Value Then
                                Dim dtProp As DataTable
                                dtProp = gdProfile.DataSource

                                ' Single quotes in the ID are doubled so the Select filter string
                                ' stays valid.
                                Dim dtselect() As DataRow = dtProp.Select("PROPERTYID='" & dwr("PROPERTYID").ToString.Replace("'", "''") & "'")
                                If dtselect.Count > 0 Then
                                    If strprop = "" Or strprop <> dtselect(0).Item("PROPERTYID").ToString Then
                                        ' For date properties, PROPERTYVALUE gets display text.
                                        ' PROPERTYVALUE1 gets the value, passed through formatdate
                                        ' for "=", ">" and "<". CRITERIA keeps the saved
                                        ' criterion. BETWEEN formats both "♠"-separated halves as
                                        ' short dates.
                                        If dtselect(0).Item("DATATYPE").ToString.ToUpperInvariant = "DATE" Then
                                            If dwr("CRITERIA").ToString.ToUpperInvariant = "IN" Or dwr("CRITERIA").ToString.ToUpperInvariant = "WITHIN" Then
                                                dtselect(0).Item("PROPERTYVALUE") = dwr("CRITERIA") & " " & dwr("PROPERTYVALUE").ToString & " days"
                                            ElseIf dwr("CRITERIA").ToString.ToUpperInvariant = "IS" Then
                                                dtselect(0).Item("PROPERTYVALUE") = dwr("CRITERIA") & " " & EvaluateFromDateTable(dwr("PROPERTYVALUE").ToString, dtdateProf)
                                            ElseIf dwr("CRITERIA").ToString.ToUpperInvariant = "BETWEEN" Then
                                                dtselect(0).Item("PROPERTYVALUE") = dwr("CRITERIA") & " " & formatdate((dwr("PROPERTYVALUE").ToString.Split("♠"))(0)).ToShortDateString & "-" & formatdate((dwr("PROPERTYVALUE").ToString.Split("♠"))(1)).ToShortDateString
                                            Else
                                                If dwr("CRITERIA").ToString = "=" Or dwr("CRITERIA").ToString = ">" Or dwr("CRITERIA").ToString = "<" Then
                                                    dtselect(0).Item("PROPERTYVALUE") = dwr("CRITERIA") & " " & formatdate(dwr("PROPERTYVALUE").ToString)
                                                Else
                                                    dtselect(0).Item("PROPERTYVALUE") = dwr("CRITERIA") & " " & dwr("PROPERTYVALUE").ToString
                                                End If
                                            End If
                                            If dwr("CRITERIA").ToString = "=" Or dwr("CRITERIA").ToString = ">" Or dwr("CRITERIA").ToString = "<" Then
                                                dtselect(0).Item("PROPERTYVALUE1") = formatdate(dwr("PROPERTYVALUE").ToString)
                                            Else
                                                dtselect(0).Item("PROPERTYVALUE1") = dwr("PROPERTYVALUE").ToString
                                            End If
                                            dtselect(0).Item("CRITERIA") = dwr("CRITERIA").ToString
                                        Else
                                            dtselect(0).Item("PROPERTYVALUE") = dwr("PROPERTYVALUE").ToString
                                            dtselect(0).Item("CRITERIA") = dwr("CRITERIA").ToString
                                        End If
                                    Else
                                        ' A repeated property gets a new row placed right after
                                        ' the last grid row already matching it, so its conditions
                                        ' stay together; e.g. a match at index 4 puts the new row
                                        ' at index 5.
                                        Dim dr As DataRow = dtselect(dtselect.Count - 1)
                                        Dim i As Integer = dtProp.Rows.IndexOf(dr)

                                        Dim dra As DataRow = dtProp.NewRow
                                        ' The new row leaves PROPERTYNAME and ADD null and shows
                                        ' the cross icon in MINUS. PROPERTYVALUE is built with the
                                        ' same date rules as above and also sets DATATYPE and
                                        ' CRITERIA. Any other column is copied from the saved row
                                        ' when table 1 has a column of that name.
                                        For Each col As DataColumn In dtProp.Columns
                                            If col.ColumnName = "PROPERTYNAME" Then
                                                dra(col) = DBNull.Value
                                            ElseIf col.ColumnName = "MINUS" Then
                                                dra(col) = My.Resources.icon_cross
                                            ElseIf col.ColumnName = "ADD" Then
                                                dra(col) = DBNull.Value
                                            ElseIf col.ColumnName = "PROPERTYVALUE" Then
                                                If dtselect(0).Item("DATATYPE").ToString.ToUpperInvariant = "DATE" Then
                                                    If dwr("CRITERIA").ToString.ToUpperInvariant = "IN" Or dwr("CRITERIA").ToString.ToUpperInvariant = "WITHIN" Then
                                                        dra("PROPERTYVALUE") = dwr("CRITERIA") & " " & dwr("PROPERTYVALUE").ToString & " days"
                                                    ElseIf dwr("CRITERIA").ToString.ToUpperInvariant = "IS" Then
                                                        dra("PROPERTYVALUE") = dwr("CRITERIA") & " " & EvaluateFromDateTable(dwr("PROPERTYVALUE").ToString, dtdateProf)
                                                    ElseIf dwr("CRITERIA").ToString.ToUpperInvariant = "BETWEEN" Then
                                                        dra("PROPERTYVALUE") = dwr("CRITERIA") & " " & formatdate((dwr("PROPERTYVALUE").ToString.Split("♠"))(0)).ToShortDateString & "-" & formatdate((dwr("PROPERTYVALUE").ToString.Split("♠"))(1)).ToShortDateString
                                                    Else
                                                        If dwr("CRITERIA").ToString = "=" Or dwr("CRITERIA").ToString = ">" Or dwr("CRITERIA").ToString = "<" Then
                                                            dra("PROPERTYVALUE") = dwr("CRITERIA") & " " & formatdate(dwr("PROPERTYVALUE").ToString)
                                                        Else
                                                            dra("PROPERTYVALUE") = dwr("CRITERIA") & " " & dwr("PROPERTYVALUE").ToString
                                                        End If
                                                    End If
                                                    dra("DATATYPE") = dtselect(0).Item("DATATYPE").ToString
                                                    If dwr("CRITERIA").ToString = "=" Or dwr("CRITERIA").ToString = ">" Or dwr("CRITERIA").ToString = "<" Then
                                                        dra("PROPERTYVALUE1") = formatdate(dwr("PROPERTYVALUE").ToString)
                                                    Else
                                                        dra("PROPERTYVALUE1") = dwr("PROPERTYVALUE").ToString
                                                    End If
                                                    dra("CRITERIA") = dwr("CRITERIA").ToString
                                                Else
                                                    dra("PROPERTYVALUE") = dwr("PROPERTYVALUE").ToString
                                                    dra("DATATYPE") = dtselect(0).Item("DATATYPE").ToString
                                                    dra("CRITERIA") = dwr("CRITERIA").ToString
                                                End If
                                            ElseIf dssavesearch.Tables(1).Columns.Contains(col.ColumnName) Then
                                                dra(col.ColumnName) = dwr(col.ColumnName)
                                            End If
                                        Next
                                        dtProp.Rows.InsertAt(dra, i + 1)
                                        ' AcceptChanges leaves the inserted row unmarked as added,
                                        ' matching the rest of the grid table.
                                        dtProp.AcceptChanges()
                                    End If
                                    ' Recorded after either branch, so the next saved row can be
                                    ' compared with this property.
                                    strprop = dtselect(0).Item("PROPERTYID").ToString
                                End If
                            End If
                        Next
                    Else
                        ' A saved search with no property rows falls back to "PF-999" on both
                        ' branches, as in the no-search case.
                        If objUserDefaults.GetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.LastProperty, "").ToString = "" Then

                            lkpProfile.EditValue = "PF-999"
                        Else
                            lkpProfile.EditValue = "PF-999"
                        End If
                    End If
                End If
                ' With a saved search loaded, searching is enabled and the refine-save button is
                ' shown.
                btnSearch.Enabled = True
                btnSaveRefineSearch.Visible = True

            End If
            blnload = True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


End Class
