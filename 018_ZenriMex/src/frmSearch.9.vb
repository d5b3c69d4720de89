' Implements the search form's handlers for free-text search, the advanced-search link, the flag
' filter, the profile/property condition grid and saving searches. A free-text search copies the
' typed text, prepares a search tab on objMain, runs the database search into dtSearchTab, sorts
' it by Tag and the current sort order, passes it to clsGrid and closes this form.
' SetTableSearchProfile binds the condition grid to dtSearchProfile and builds the condition,
' criteria and date lookups, each storing an English keyword and showing a localized caption. It
' then loads the profile and property lookups. Most methods log errors through WriteLog and show a
' message box only when show_error is True.
Imports DVCommon

Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Rebuilds the property lookup used as the PROPERTYNAME editor in the condition grid. It
    ''' clears old columns first so that PopulateColumns below does not add a second set.
    ''' </summary>
    Public Sub FillPropertyLukups()
        Try
            Me.replkupProperty.Columns.Clear()
            Dim dsPropList As DataSet
            ' PopulateColumns creates lookup columns in this SELECT order, so PROPERTYID,
            ' PROPERTYNAME and DATATYPE become columns 0, 1 and 2.
            dsPropList = objDB.cmdDataset("SELECT P.PROPERTYID, p.PROPERTYNAME, p.DATATYPE  FROM PROPERTIES P ORDER BY PROPERTYNAME")
            Dim dr As DataRow
            ' Adds an extra row, shown with the Search_Any resource text, whose value is "-99".
            ' This matches the "-99" that chkProfileSearch_CheckedChanged puts in a new condition
            ' row, so that row shows this caption.
            dr = dsPropList.Tables(0).NewRow
            dr("PROPERTYID") = "-99"
            dr("PROPERTYNAME") = My.Resources.Search_Any
            dr("DATATYPE") = ""
            ' InsertAt(0) puts the sentinel row first, ahead of the name-ordered rows from the
            ' query.
            dsPropList.Tables(0).Rows.InsertAt(dr, 0)
            Me.replkupProperty.DataSource = dsPropList.Tables(0)

            Me.replkupProperty.PopulateColumns()
            ' Only the name stays visible. The ID remains the stored value through ValueMember,
            ' and DATATYPE stays available in the row data.
            Me.replkupProperty.Columns("PROPERTYID").Visible = False
            Me.replkupProperty.Columns("DATATYPE").Visible = False
            Me.replkupProperty.Columns("PROPERTYNAME").Caption = ""

            Me.replkupProperty.DisplayMember = dsPropList.Tables(0).Columns("PROPERTYNAME").ColumnName
            Me.replkupProperty.ValueMember = dsPropList.Tables(0).Columns("PROPERTYID").ColumnName

            ' HideTextEditor stops free typing, so the cell can only hold a value picked from the
            ' list.
            Me.replkupProperty.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            Me.replkupProperty.HotTrackItems = True
            Me.replkupProperty.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoFilter
            Me.replkupProperty.NullText = ""
            Me.replkupProperty.ReadOnly = False

            Me.replkupProperty.ShowFooter = False
            Me.replkupProperty.ShowHeader = False

            ' Index 1 is PROPERTYNAME, given the column order fixed by the SELECT above.
            Me.replkupProperty.SortColumnIndex = 1

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub


    Private Sub cbkFlag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbkflag.CheckedChanged
        Try
            ' Checking the box enables the flag picker and selects its first entry. That fires
            ' imgCmbFlag_SelectedIndexChanged, which stores that entry's text in strFlagName.
            If Me.cbkflag.Checked = True Then
                Me.imgCmbFlag.Enabled = True
                Me.imgCmbFlag.SelectedIndex = 0
                Me.lblflag.Enabled = True
            Else
                Me.imgCmbFlag.Enabled = False
                Me.lblflag.Enabled = False
                ' A SelectedIndex of -1 leaves SelectedItem as Nothing, so the
                ' SelectedIndexChanged handler resets strFlagName to "". A cleared flag box
                ' therefore adds no flag name.
                Me.imgCmbFlag.SelectedIndex = -1
            End If
            ' Runs after the controls change, so the search button state reflects the new checkbox
            ' value.
            enable_disable_cmdsearch()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub imgCmbFlag_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgCmbFlag.EditValueChanged
    End Sub

    Private Sub imgCmbFlag_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgCmbFlag.SelectedIndexChanged
        Try
            ' Get Flag Name
            If Not Me.imgCmbFlag.SelectedItem Is Nothing Then
                ' strFlagName is shared state holding the display text of the chosen flag item,
                ' not its index.
                strFlagName = Me.imgCmbFlag.SelectedItem.ToString
            Else
                strFlagName = ""
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub HlnkAdvSearch_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles HlnkAdvSearch.KeyUp
        Try
            ' Space on the focused link does the same as clicking it (see HlnkAdvSearch_OpenLink),
            ' so the advanced view can be opened from the keyboard.
            If e.KeyCode = Keys.Space Then
                blnFreeSearch = False
                formSetting()
                Me.mruSearchText.Focus()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub HlnkAdvSearch_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles HlnkAdvSearch.OpenLink
        Try
            ' blnFreeSearch is cleared before formSetting runs, so formSetting sees advanced mode.
            ' Focus then moves to the advanced search text box.
            blnFreeSearch = False
            formSetting()
            Me.mruSearchText.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub txtFreeTextSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFreeTextSearch.KeyPress
        Try
            ' Keys.Enter has the value 13, the carriage-return character code, so pressing Enter
            ' starts the same search as the button.
            If Asc(e.KeyChar) = Keys.Enter Then
                btnFreeTextSearch_Click(sender, e)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        Finally
            ' Runs after every key press in the box, including after a search started by Enter.
            ' That search hides grpImage at its end, so it is shown again here.
            objMain.grpImage.Visible = True
        End Try
    End Sub

    Private Sub cmdGlobalClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGlobalClose.Click
        ' Delegates to cmdClose_Click so both close buttons behave the same.
        cmdClose_Click(sender, e)
    End Sub

    Public Sub btnFreeTextSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFreeTextSearch.Click
        Try
            objMain.Enabled = True
            blnthumbnail = False
            ' Copies the trimmed free text into mruSearchText before the search runs, so the free
            ' text is also in that control.
            Me.mruSearchText.Text = Me.txtFreeTextSearch.Text.Trim
            ' Reuses the current tab if it is already a search tab. Its picture is released when
            ' refining or when it holds an explorer grid, and then all its controls are removed to
            ' make room for the new result.
            If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                If blnrefine = True Or objMain.tcmain.SelectedTabPage.Controls.ContainsKey("gdExplorer") = True Then
                    objMain.DisposePicture(objMain.tcmain.SelectedTabPage)
                End If
                objMain.tcmain.SelectedTabPage.Controls.Clear()
            Else
                If objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then
                    ' Otherwise it opens a new tab and selects the page at Count - 2, so with 5
                    ' pages after adding, index 3 is selected. That page is tagged "<Search>" so
                    ' the next search can reuse it.
                    objMain.AddTabPage()
                    objMain.tcmain.SelectedTabPageIndex = objMain.tcmain.TabPages.Count - 2
                    objMain.tcmain.SelectedTabPage.Text = My.Resources.App_SeachTabText
                    ' The tab's Name is set to its index, converted to text, for example "3".
                    objMain.tcmain.SelectedTabPage.Name = objMain.tcmain.SelectedTabPageIndex
                    objMain.tcmain.SelectedTabPage.Tag = "<Search>"
                    If blnrefine = True Or objMain.tcmain.SelectedTabPage.Controls.ContainsKey("gdExplorer") = True Then
                        objMain.DisposePicture(objMain.tcmain.SelectedTabPage)
                    End If
                    objMain.tcmain.SelectedTabPage.Controls.Clear()
                    '''''Add For image
                    objMain.setTabPageImage()
                End If
            End If
            ' Validation runs after the tab has been prepared. An early exit here leaves the
            ' cleared or new search tab in place, and this form stays open.
            If Checkstring(Me.txtFreeTextSearch.Text.Trim, "[]") = True Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A360") & " " & "[] ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            objMain.Select()
            objMain.Activate()
            ' Hides this form and brings the main form forward while the search runs. Me.Close
            ' further down finishes the form once results are loaded.
            Me.Visible = False
            ' Each search gets a new clsGrid and a new result table from GridTable. dtSearchTab is
            ' the shared table that the search fills and FillSearch displays.
            myClsGrid = New clsGrid(Nothing)
            dtSearchTab = myClsGrid.GridTable()
            SetMainForm()
            blnFreeSearch = True
            objMain.SetRightPanel()

            blnSearchThread = False

            ' Saves the image group's visibility in blnImgShow before hiding it, so other code can
            ' restore the earlier state.
            blnImgShow = objMain.grpImage.Visible

            objMain.grpImage.Visible = False
            objMain.pnlsearchBottom.Visible = True
            objMain.pnlSpiltSearchBottom.Visible = True
            objMain.grpAfterSearch.Visible = False
            ' DoEvents lets the panel and visibility changes paint before the database search
            ' blocks the UI thread.
            Application.DoEvents()
            objMain.tbtnExplorer.Enabled = False
            objMain.trvSearch.Enabled = False
            objMain.BarStaticLeftPane.Caption = objMain.gvActiveView.SelectedRowsCount & " " & My.Resources.App_Total_ObjSelected
            SearchMenuDisable()
            blnthumbnail = False
            SearchFromDBforFreeSearch()
            Dim treecol As String
            ' Strips the trailing direction keyword from sortString to get the column name. For
            ' example, "NAME DESC" (9 characters) keeps 5 and "NAME ASC" (8 characters) keeps 5,
            ' and both give "NAME" after Trim. DESC is tested first.
            If sortString.ToUpper(Cl_En).Contains("DESC") Then
                treecol = sortString.Substring(0, sortString.Length - 4).ToString
            ElseIf sortString.ToUpper(Cl_En).Contains("ASC") Then
                treecol = sortString.Substring(0, sortString.Length - 3).ToString
            End If

            ' Rows are always grouped by Tag first. The user's sort is used only if its column
            ' exists in the new result table; otherwise DefaultSortString applies.
            If dtSearchTab.Columns.Contains(treecol.Trim) Then
                dtSearchTab.DefaultView.Sort = "Tag," & sortString
            Else
                dtSearchTab.DefaultView.Sort = "Tag," & DefaultSortString
            End If

            myClsGrid.FillSearch(dtSearchTab)
            ' The sort is reapplied after filling, using the same choice as above.
            If dtSearchTab.Columns.Contains(treecol.Trim) Then dtSearchTab.DefaultView.Sort = "Tag," & sortString Else dtSearchTab.DefaultView.Sort = "Tag," & DefaultSortString
            Cursor.Current = Cursors.AppStarting
            blnSaveSearchEnable = True
            ' The form closes on success and in the Catch below, so a failed search never leaves
            ' it hidden but open.
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
            Me.Close()
        End Try
    End Sub

    Private Sub chkProfileSearch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProfileSearch.CheckedChanged
        Try
            ' Turning profile search on enables the condition editors and seeds one default
            ' condition row. Turning it off disables them and empties dtSearchProfile, so no stale
            ' conditions remain for the next search.
            If chkProfileSearch.Checked = True Then
                btnAddPropCond.Enabled = True
                rdgProfileProp.Enabled = True
                gdProfilePropSearch.Enabled = True
                Me.LabelControl2.Enabled = True
                Dim drNew As DataRow = dtSearchProfile.NewRow()
                drNew("CONDITION") = ""
                ' "-99" matches the sentinel value in the property lookup, so the new row's
                ' profile and property cells start as the "any" choice. CRITERIA "IS" is one of
                ' the English keys in repCriteria.
                drNew("PROFILENAME") = "-99"
                drNew("PROPERTYNAME") = "-99"
                drNew("CRITERIA") = "IS"
                drNew("DATATYPE") = ""
                drNew("PROPERTYVALUE") = My.Resources.Search_Any
                drNew("REMOVE") = My.Resources.icon_cross
                dtSearchProfile.Rows.Add(drNew)
                ' AcceptChanges marks the seeded row as Unchanged, so it is not reported as a
                ' pending added row.
                dtSearchProfile.AcceptChanges()
            Else
                btnAddPropCond.Enabled = False
                rdgProfileProp.Enabled = False
                gdProfilePropSearch.Enabled = False
                Me.LabelControl2.Enabled = False
                dtSearchProfile.Rows.Clear()
            End If
            enable_disable_cmdsearch()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Serves both the advanced and the simple Save buttons. FillSaveSearch runs first in every
    ''' case, and the rest depends on blnrefine and blnedit.
    ''' </summary>
    Private Sub btnAdvSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdvSave.Click, btnSimSave.Click
        Try
            FillSaveSearch()
            ' Edit mode updates the saved search identified by strSaveSearchNo without showing the
            ' save dialog. Only an admin or the row's SOWNER may do this.
            If blnrefine = False And blnedit = True Then
                Dim ofrmsave As New frmSaveSearch(False, True)
                Dim dsSave As DataSet
                ' Single quotes in the number are doubled so that the value stays inside the SQL
                ' string literal.
                dsSave = objDB.cmdDataset("SELECT * FROM SAVESEARCH WHERE SSNO ='" & Replace(strSaveSearchNo, "'", "''") & "'")
                Dim blnshow As Boolean = False
                If blnIsAdmin = True Then
                    blnshow = True
                Else
                    ' For a non-admin, an SSNO with no row counts as not the owner.
                    If dsSave.Tables(0).Rows.Count > 0 AndAlso dsSave.Tables(0).Rows(0).Item("SOWNER") = strUserId Then blnshow = True
                End If
                If blnshow = False Then
                    ' A user who is not allowed gets message A49, and the unused save form is
                    ' disposed before leaving.
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ofrmsave.Dispose()
                    Exit Sub

                Else
                    ' Copies the stored name, security level and show-criteria flag into the
                    ' hidden save form so that SaveSearch keeps them. A SECURITY of "0" selects
                    ' option 0 and any other value selects option 1; only SHOWCRITERIA "Y" checks
                    ' the box.
                    If dsSave.Tables(0).Rows.Count > 0 Then
                        ofrmsave.tbxSavesearch.Text = dsSave.Tables(0).Rows(0).Item("SSNAME").ToString
                        If dsSave.Tables(0).Rows(0).Item("SECURITY") = "0" Then
                            ofrmsave.rdgSecurity.SelectedIndex = 0

                        Else
                            ofrmsave.rdgSecurity.SelectedIndex = 1
                        End If
                        If dsSave.Tables(0).Rows(0).Item("SHOWCRITERIA") = "Y" Then
                            ofrmsave.chkShowCriteria.Checked = True
                        Else
                            ofrmsave.chkShowCriteria.Checked = False
                        End If
                    Else
                        ' For an admin with no matching row nothing is saved.
                        Me.Close()
                        ofrmsave.Dispose()
                        Exit Sub
                    End If
                End If
                ' Saves under the existing name taken from the database row.
                ofrmsave.SaveSearch(ofrmsave.tbxSavesearch.Text.Trim)
                ofrmsave.Dispose()
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A292"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf blnrefine = True And blnedit = False Then
                Dim ofrmsave As New frmSaveSearch(False, False)
                If (ofrmsave.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A292"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                ofrmsave.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub txtSearchText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles mruSearchText.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Enter in the advanced search text box starts the advanced search through
                ' cmdSearch_Click.
                Me.cmdSearch_Click(sender, e)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub txtFreeTextSearch_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFreeTextSearch.KeyUp
        Try
            ' Escape in the free-text box closes the form without searching.
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Sets up the condition grid. User filtering, sorting, grouping, column moving and column
    ''' menus are turned off, so the rows stay in the order they were added. Each column gets its
    ''' lookup editor.
    ''' </summary>
    Private Sub SetTableSearchProfile()
        'SET THE DATATABLE OF SEARCHPROFILE TO DATAGRID FOR ADVANCED SEARCH
        Try
            gdProfilePropSearch.DataSource = dtSearchProfile
            gvProfPropSearch.OptionsCustomization.AllowFilter = False
            gvProfPropSearch.OptionsCustomization.AllowSort = False
            gvProfPropSearch.OptionsCustomization.AllowColumnMoving = False
            gvProfPropSearch.OptionsCustomization.AllowGroup = False
            gvProfPropSearch.OptionsCustomization.AllowQuickHideColumns = False
            gvProfPropSearch.OptionsMenu.EnableColumnMenu = False
            gvProfPropSearch.OptionsMenu.EnableGroupPanelMenu = False
            ' This requires dtSearchProfile to already contain a DATATYPE column. Otherwise the
            ' lookup fails, and the Catch logs it and skips the rest of the setup.
            gvProfPropSearch.Columns("DATATYPE").Visible = False
            repCondition.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            repCriteria.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            gvProfPropSearch.Columns("CONDITION").ColumnEdit = repCondition
            gvProfPropSearch.Columns("PROFILENAME").ColumnEdit = replkupProfile
            gvProfPropSearch.Columns("PROPERTYNAME").ColumnEdit = replkupProperty
            gvProfPropSearch.Columns("CRITERIA").ColumnEdit = repCriteria
            gvProfPropSearch.Columns("REMOVE").ColumnEdit = reppicremove
            gvProfPropSearch.Columns("REMOVE").Width = 18
            gvProfPropSearch.Columns("REMOVE").Caption = ""
            gvProfPropSearch.Columns("REMOVE").OptionsColumn.ShowCaption = False
            gvProfPropSearch.Columns("CONDITION").Caption = My.Resources.Search_GVProf_CONDITION_Cap
            gvProfPropSearch.Columns("PROFILENAME").Caption = My.Resources.Profile_Cap_Name
            gvProfPropSearch.Columns("PROPERTYNAME").Caption = My.Resources.Search_GVProf_INDEXNAME_Cap
            gvProfPropSearch.Columns("CRITERIA").Caption = My.Resources.Search_GVProf_CRITERIA_Cap
            gvProfPropSearch.Columns("PROPERTYVALUE").Caption = My.Resources.Search_GVProf_INDEXVAL_Cap

            ' The condition list stores the English keyword ("AND" or "OR") as the value and shows
            ' the localized resource. Column 0 (English) is hidden so that only the translation
            ' appears.
            Dim dtCon As New DataTable
            Dim dcCon As DataColumn
            Dim dcCon1 As DataColumn
            dcCon = New DataColumn("English", Type.GetType("System.String"))
            dcCon1 = New DataColumn("Reg_Lang", Type.GetType("System.String"))
            dtCon.Columns.Add(dcCon)
            dtCon.Columns.Add(dcCon1)
            repCondition.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            Dim dr1 As DataRow = dtCon.NewRow
            dr1(0) = "AND"
            dr1(1) = My.Resources.Search_Cond_AND
            dtCon.Rows.Add(dr1)
            Dim dr2 As DataRow = dtCon.NewRow
            dr2(0) = "OR"
            dr2(1) = My.Resources.Search_Cond_OR
            dtCon.Rows.Add(dr2)
            dtCon.AcceptChanges()
            repCondition.DataSource = dtCon
            repCondition.PopulateColumns()

            repCondition.Columns(0).Visible = False
            repCondition.DisplayMember = "Reg_Lang"
            repCondition.ValueMember = "English"
            repCondition.HotTrackItems = True
            repCondition.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.OnlyInPopup
            ' Two dropdown rows fit exactly the two conditions.
            repCondition.DropDownRows = 2
            repCondition.NullText = ""
            repCondition.ReadOnly = False
            repCondition.ShowFooter = False
            repCondition.ShowHeader = False

            ' Criteria work the same way: English keys IS, CONTAINS, =, >, <, IN and WITHIN are
            ' stored. WITHIN's caption is the literal "Within" rather than a resource.
            Dim dtCrit As New DataTable
            Dim dcCrit As DataColumn
            Dim dcCrit1 As DataColumn
            dcCrit = New DataColumn("English", Type.GetType("System.String"))
            dcCrit1 = New DataColumn("Reg_Lang", Type.GetType("System.String"))
            dtCrit.Columns.Add(dcCrit)
            dtCrit.Columns.Add(dcCrit1)
            Dim dr3 As DataRow = dtCrit.NewRow
            dr3(0) = "IS"
            dr3(1) = My.Resources.Search_Crit_IS
            dtCrit.Rows.Add(dr3)
            Dim dr4 As DataRow = dtCrit.NewRow
            dr4(0) = "CONTAINS"
            dr4(1) = My.Resources.Search_Crit_CONTAINS
            dtCrit.Rows.Add(dr4)
            Dim dr5 As DataRow = dtCrit.NewRow
            dr5(0) = "="
            dr5(1) = My.Resources.Search_Crit_Eq
            dtCrit.Rows.Add(dr5)
            Dim dr6 As DataRow = dtCrit.NewRow
            dr6(0) = ">"
            dr6(1) = My.Resources.Search_Crit_GT
            dtCrit.Rows.Add(dr6)
            Dim dr7 As DataRow = dtCrit.NewRow
            dr7(0) = "<"
            dr7(1) = My.Resources.Search_Crit_LT
            dtCrit.Rows.Add(dr7)
            Dim dr8 As DataRow = dtCrit.NewRow
            dr8(0) = "IN"
            dr8(1) = My.Resources.Search_IN
            dtCrit.Rows.Add(dr8)
            Dim dr9 As DataRow = dtCrit.NewRow
            dr9(0) = "WITHIN"
            dr9(1) = "Within"
            dtCrit.Rows.Add(dr9)

            repCriteria.DataSource = dtCrit
            repCriteria.PopulateColumns()

            repCriteria.Columns(0).Visible = False
            repCriteria.DisplayMember = "Reg_Lang"
            repCriteria.ValueMember = "English"
            repCriteria.HotTrackItems = True
            repCriteria.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.OnlyInPopup
            repCriteria.NullText = ""
            repCriteria.ReadOnly = False
            repCriteria.ShowFooter = False
            repCriteria.ShowHeader = False

            repCriteria.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor

            ' The date lookup uses the table from FilldtDate. It is set up like the other lookups,
            ' with column 0 hidden and English as the value member.
            dtdate = FilldtDate()
            repdateLookupedit.DataSource = dtdate
            repdateLookupedit.PopulateColumns()
            repdateLookupedit.Columns(0).Visible = False
            repdateLookupedit.DisplayMember = "Reg_Lang"
            repdateLookupedit.ValueMember = "English"
            repdateLookupedit.HotTrackItems = True
            repdateLookupedit.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.OnlyInPopup
            repdateLookupedit.NullText = ""
            repdateLookupedit.ReadOnly = False
            repdateLookupedit.ShowFooter = False
            repdateLookupedit.ShowHeader = False
            repdateLookupedit.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            ' The profile and property lookups are loaded last. Their editors were already
            ' assigned to the PROFILENAME and PROPERTYNAME columns above, so those cells show the
            ' loaded names.
            GetProfile() ' FILL PROFILE COMBOBOX
            FillPropertyLukups()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
