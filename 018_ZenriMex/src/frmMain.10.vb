' Handles three main-form actions: opening a properties editor for the focused grid row or tree
' node, running a saved search chosen in the search tree, and preparing a search form for built-in
' searches. The properties handler resolves an ID, accepts only FD or FL IDs, and checks that the
' item exists and that the user has the preview right. It then opens one frmEditCabinetFolder per
' ID, tracked in hstfrmedit. Saved searches load SAVESEARCH and SAVESEARCHPROFILE rows into one
' DataSet, pass it to SetSearchCriteria, then either run the search or call RefineSearch.
' DefaultSaveSearch hands its new frmSearch back through a ByRef parameter.
Imports System
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraBars
Imports DevExpress.XtraTab
Imports ZenriMex.MainModule
Imports DVCommon
Imports System.IO
Imports System.Collections.Generic

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' One handler serves the tree popup, the grid popup and the main menu; blnClickOnGrid decides
    ''' whether the ID and rights columns come from the focused grid row or the focused tree node.
    ''' </summary>
    Private Sub popPropertiesGrid_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPropertiesTree.ItemClick, popPropertiesGrid.ItemClick, mnuProperties.ItemClick
        Dim strValue As String
        Try
            If blnClickOnGrid = True Then
                ' Rows whose ID is "DR" keep their usable identifier in the PATH column, so that
                ' value replaces the ID.
                Dim strSelectedID As String = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID")
                If strSelectedID.Trim() = "DR" Then
                    strSelectedID = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "PATH")
                End If
                ' Only IDs starting with FD or FL go on; for example "FD00000012" passes, while
                ' any other prefix returns silently.
                If strSelectedID.StartsWith("FD") = False AndAlso strSelectedID.StartsWith("FL") = False Then
                    Return
                End If
                ' This one fixed folder ID never opens a properties window.
                If strSelectedID = "FD99999998" Then Exit Sub
                ' Warns with message A44 and stops if the item no longer exists.
                If IsFileFolderExist(strSelectedID) = False Then
                    XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                ' The preview right is checked from the row's SEID and OWNERID; without it,
                ' message A49 is shown instead.
                If FileFolderRight(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"), MainModule.RIGHT.PREVIEW, Nothing, Nothing) Then
                    strValue = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "NAME")
                    strValue = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "PATH")
                    ' hstfrmedit is keyed by the selected ID, so a second request for the same
                    ' item activates the existing window rather than opening another one.
                    If hstfrmedit.Contains(strSelectedID) = False Then
                        ' The grid path passes the grid's own DataRow straight to the editor.
                        Dim objEdit As New frmEditCabinetFolder(gvActiveView.GetDataRow(gvActiveView.FocusedRowHandle), False)
                        hstfrmedit.Add(strSelectedID, objEdit)
                        ' Rows with a non-null LINKTO get a read-only name box in the editor.
                        If IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "LINKTO")) = False Then
                            objEdit.txtName.Properties.ReadOnly() = True
                        End If
                        objEdit.Show()
                    Else
                        hstfrmedit.Item(strSelectedID).activate
                    End If
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                ' The node Tag holds the ID, and DR nodes use PATH instead. IIf evaluates both
                ' branches, so Item("PATH") is read for every node.
                Dim strSelectedID As String = IIf(trvExplorer.FocusedNode.Tag.trim = "DR", trvExplorer.FocusedNode.Item("PATH"), trvExplorer.FocusedNode.Tag)
                If strSelectedID.StartsWith("FD") = False AndAlso strSelectedID.StartsWith("FL") = False Then
                    Return
                End If
                If strSelectedID = "FD99999998" Then Exit Sub
                If IsFileFolderExist(strSelectedID) = False Then
                    XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                If FileFolderRight(trvExplorer.FocusedNode.Item("SEID"), trvExplorer.FocusedNode.Item("OWNERID"), MainModule.RIGHT.PREVIEW, Nothing, Nothing) Then
                    If hstfrmedit.Contains(strSelectedID) = False Then
                        ' Tree nodes have no DataRow, so a ten-column table is built to give the
                        ' editor a row in the same form.
                        Dim dt As DataTable = New DataTable()
                        Dim dc(9) As DataColumn, row As DataRow
                        dc(0) = New DataColumn("NAME", Type.GetType("System.String"))
                        dc(1) = New DataColumn("DESCRIPTION", Type.GetType("System.String"))
                        dc(2) = New DataColumn("CREATED DATE", Type.GetType("System.DateTime"))
                        dc(3) = New DataColumn("MODIFIED DATE", Type.GetType("System.DateTime"))
                        dc(4) = New DataColumn("ACCESSED DATE", Type.GetType("System.DateTime"))
                        dc(5) = New DataColumn("PATH", Type.GetType("System.String"))
                        dc(6) = New DataColumn("OUT BY", Type.GetType("System.String"))
                        dc(7) = New DataColumn("TAG", Type.GetType("System.String"))
                        dc(8) = New DataColumn("ID", Type.GetType("System.String"))
                        dc(9) = New DataColumn("SECTIONID", Type.GetType("System.String"))
                        dt.Columns.AddRange(dc)
                        Dim dtData As DataTable
                        Dim strOriSelID As String = strSelectedID
                        'Added for drawer property
                        If strSelectedID.Substring(0, 2) = "DR" Then
                            strSelectedID = objDB.cmdExecuteScalar("SELECT FOLDERID FROM DRAWER WHERE DRAWERID='" & Replace(strSelectedID, "'", "''") & "'", False)
                        End If
                        ' The LEFT JOIN supplies the checkout user's name, and ISNULL turns a
                        ' missing user or section into an empty string; single quotes are doubled
                        ' inside the ID literal.
                        dtData = objDB.cmdDataTable("SELECT FOLDERID, FOLDERNAME,FOLDERDESC,FOLDERCREATEDATE,FOLDERMODIFIEDDATE,FOLDERACCESSEDDATE,ISNULL(U.USERNAME,'') AS OUTBY,ISNULL(SECTIONID,'') AS SECTIONID FROM FOLDERSTRUCTURE F LEFT OUTER JOIN USERMASTER U ON U.USERID=F.CHECKOUTBY WHERE FOLDERID='" & Replace(strSelectedID, "'", "''") & "'")
                        ' Each folder row is copied with a fixed TAG of "B" and a PATH taken from
                        ' column 1 of the focused node; DR nodes keep "DR" as their ID.
                        For i = 0 To dtData.Rows.Count - 1
                            row = dt.NewRow()
                            row("NAME") = dtData.Rows(i)("FOLDERNAME")
                            row("DESCRIPTION") = dtData.Rows(i)("FOLDERDESC")
                            row("CREATED DATE") = dtData.Rows(i)("FOLDERCREATEDATE")
                            row("MODIFIED DATE") = dtData.Rows(i)("FOLDERMODIFIEDDATE")
                            row("ACCESSED DATE") = dtData.Rows(i)("FOLDERACCESSEDDATE")
                            row("PATH") = trvExplorer.FocusedNode.Item(1)
                            row("OUT BY") = dtData.Rows(i)("OUTBY")
                            row("TAG") = "B"
                            row("SECTIONID") = dtData.Rows(i)("SECTIONID")
                            If trvExplorer.FocusedNode.Tag.TRIM = "DR" Then
                                row("ID") = "DR"
                            Else
                                row("ID") = strSelectedID
                            End If
                            dt.Rows.Add(row)
                        Next
                        dtData.Dispose()
                        ' If the folder query returned no rows, dt.Rows(0) throws and the Catch
                        ' block logs the error.
                        Dim objEdit As frmEditCabinetFolder = New frmEditCabinetFolder(dt.Rows(0), False)
                        If strOriSelID.Substring(0, 2) = "DR" Then
                            hstfrmedit.Add(strOriSelID, objEdit)
                        Else
                            hstfrmedit.Add(strSelectedID, objEdit)
                        End If
                        objEdit.Show()
                        ' Opening the editor can move tree focus, so focus is put back on preNode.
                        trvExplorer.SetFocusedNode(preNode)
                    Else
                        hstfrmedit.Item(strSelectedID).activate
                    End If
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Catch ex As Exception
            ' Errors are always logged and are shown to the user only when show_error is set.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Runs on every tree-path exit, including the early returns, so the tree focus is
            ' always restored to preNode.
            If blnClickOnGrid = False Then
                trvExplorer.SetFocusedNode(preNode)
            End If
        End Try
    End Sub

#Region "Search"

    ''' <summary>
    ''' Double-clicking a saved search node either runs that search at once or opens its criteria
    ''' for refinement.
    ''' </summary>
    Private Sub trvSearch_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvSearch.DoubleClick
        Dim searchDataset As DataSet = New DataSet()

        Try
            ' Any earlier search form is disposed before a new one is created; a failure here is
            ' logged and does not stop the handler.
            If Not objSearch Is Nothing = True Then
                objSearch.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
        ' Search controls are disabled here and re-enabled in the Finally block, even when the
        ' handler exits early.
        Call enable_disableonsearch(False)

        Try
            ' Nothing runs unless blnSearchThread is set or while blnflgSSCheckRightclick is set;
            ' the Finally block still re-enables the controls.
            If blnSearchThread = False Then Exit Sub
            If blnflgSSCheckRightclick = False Then
                WaitCursor()
                trvSearch.Enabled = False

                ' Nodes without a search number in their Tag are ignored.
                If trvSearch.FocusedNode Is Nothing OrElse trvSearch.FocusedNode.Tag Is Nothing OrElse CStr(trvSearch.FocusedNode.Tag) = "" Then
                    Exit Sub
                End If

                ' strSaveSearchNo keeps the SSNO of the chosen search.
                strSaveSearchNo = trvSearch.FocusedNode.Tag.ToString()
                '         14101  3766 In the SAVESEARCH table, save retention search changes
                searchDataset = objDB.cmdDataset("SELECT SSNO,SSNAME,CONDFLG,SFNAME,SDESC,SCONT,SVERSION,SPATH,FILECREATED,CHECKEDBY,CONVERT(VARCHAR,FROM_DT,101)AS FROM_DT,CONVERT(VARCHAR,[THROUGH_DT],101) AS THROUGH_DT,FILEMODE,DAYS,SIZEMODE,FSIZE,OWNERID,SPROFILE,STEXT,VERSION,SEARCHTEXT,SNOTE,FLAGNAME,SFOLDERFILE,SOWNER,SECURITY,TYPEOFSEARCH,SHOWCRITERIA,SRCH_IN_CURNT_FOLDER,ARCHIVED,PS_CRDTCRITERIA,PS_CRDTVALUE,PS_MDDTCRITERIA,PS_MDDTVALUE,PS_TEXTINFILE, PS_DOCID FROM SAVESEARCH WHERE SSNO ='" & Replace(strSaveSearchNo, "'", "''") & "'")

                ' The profile criteria become the second table of the DataSet, so
                ' SetSearchCriteria receives both the header and the profile rows.
                Dim dtProfileSearch As DataTable = objDB.cmdDataTable("SELECT SSNO,PROFILEID, PROPERTYID, PROPERTYVALUE, CRITERIA, CONDITION, WITHABOVE FROM SAVESEARCHPROFILE WHERE SSNO='" & Replace(strSaveSearchNo, "'", "''") & "'")
                searchDataset.Tables.Add(dtProfileSearch)
                ' SS9999 turns on retention records, runs the search straight away and disables
                ' saving and refining.
                If strSaveSearchNo = "SS9999" Then
                    objSearch = New frmSearch(">", False, False)
                    objSearch.blnShowRetentionRecords = True
                    SetSearchCriteria(searchDataset, objSearch, False)
                    blnSaveSearch = False
                    ' blnFreeSearch, set by SetSearchCriteria, chooses between the free-text
                    ' search and the field search.
                    If objSearch.blnFreeSearch = False Then
                        objSearch.cmdSearch_Click(sender, e)
                    Else
                        objSearch.btnFreeTextSearch_Click(sender, e)
                    End If
                    searchDataset.Clear()
                    tbtnSaveSearch.Enabled = False
                    cmdRefineSrch.Enabled = False
                    Me.cmdSaveSearch.Enabled = False
                ElseIf searchDataset.Tables(0).Rows(0)("SHOWCRITERIA") = "N" Or strSaveSearchNo = "SS0001" Or strSaveSearchNo = "SS0005" Then
                    '29401  3834
                    objSearch = New frmSearch(">", False, False)
                    ' Reached when SHOWCRITERIA is "N" or the number is SS0001 or SS0005; the
                    ' search runs with no criteria screen. Or evaluates every operand, so Rows(0)
                    ' is read in all three cases.
                    blnSaveSearch = False
                    SetSearchCriteria(searchDataset, objSearch, False)
                    If objSearch.blnFreeSearch = False Then
                        objSearch.cmdSearch_Click(sender, e)
                    Else
                        objSearch.btnFreeTextSearch_Click(sender, e)
                    End If
                    searchDataset.Clear()
                    tbtnSaveSearch.Enabled = False
                Else
                    ' Otherwise the criteria are opened only for an admin, the search's owner, or
                    ' a search whose SECURITY is "0", and only when SHOWCRITERIA is "Y". For
                    ' example, a non-owner viewing a SECURITY "1" search sees nothing happen.
                    Dim blnflgSaveSearchVisible As Boolean = False
                    If blnIsAdmin = True Then
                        blnflgSaveSearchVisible = True
                    Else
                        If searchDataset.Tables(0).Rows(0)("SOWNER") = strUserId Then
                            blnflgSaveSearchVisible = True
                        ElseIf searchDataset.Tables(0).Rows(0)("SECURITY") = "0" Then
                            blnflgSaveSearchVisible = True
                        End If
                    End If
                    If blnflgSaveSearchVisible = True And searchDataset.Tables(0).Rows(0)("SHOWCRITERIA") = "Y" Then
                        RefineSearch(searchDataset)
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' The tree and search controls are re-enabled and the DataSet disposed, whatever path
            ' the handler took.
            trvSearch.Enabled = True
            Call enable_disableonsearch(True)
            searchDataset.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Negative intSSNo codes pick a preset; each preset is a file-name search for "*.*" under the
    ''' openVaultMainNodeName root, with no owner filter.
    ''' </summary>
    Private Sub DefaultSaveSearch(ByVal intSSNo As Integer, ByRef objSearch As frmSearch)
        Try
            objSearch = New frmSearch(">", False, False)
            objSearch.cbkFileName.Checked = True
            objSearch.cbkDescription.Checked = False
            objSearch.cbkInsideFile.Checked = False
            objSearch.cbkversionnote.Checked = False
            objSearch.chkProfileSearch.Checked = False
            objSearch.strSearchPath(0) = openVaultMainNodeName
            objSearch.strSearchPath(1) = ""
            objSearch.strOwnerID = ""
            ' -1 limits the search to files checked out by the current user; every other code
            ' leaves the checkout filter empty.
            If intSSNo = -1 Then
                objSearch.strCheckoutby = strUserId
            Else
                objSearch.strCheckoutby = ""
            End If
            If objSearch.strCheckoutby <> "" Then
                objSearch.lkupCheckout.EditValue = strUserId
            Else
                objSearch.lkupCheckout.EditValue = ""
            End If
            ' Every code except -1 turns on the date filter.
            If intSSNo <> -1 Then
                objSearch.cbkDate.Checked = True
                ' -2 and -6 filter on the modified date; -3, -4 and -5 filter on the created date.
                If intSSNo = -2 Or intSSNo = -6 Then
                    objSearch.cmdDateMode.Text = My.Resources.clsGrid_Cap_ModifiedDt
                    objSearch.strDateCond = "FILEMODIFIEDDATE"
                Else
                    objSearch.cmdDateMode.Text = My.Resources.Grid_Cap_CreatedDt
                    objSearch.strDateCond = "FILECREATEDDATE"
                End If
                objSearch.rdoDate.SelectedIndex = -1
                ' rdoDays index 0 means "within spnDays days": -2 gives 15 modified days, -5 gives
                ' 7 created days and -6 gives 7 modified days.
                objSearch.rdoDays.SelectedIndex = 0
                If intSSNo = -2 Then
                    objSearch.spnDays.Value = 15
                ElseIf intSSNo = -3 Then
                    ' -3 and -4 switch to a date range that starts and ends on the same day, today
                    ' for -3 and yesterday for -4.
                    objSearch.rdoDate.SelectedIndex = 0
                    objSearch.rdoDays.SelectedIndex = -1
                    objSearch.dtpFrom.EditValue = Date.Now
                    objSearch.dtpThrough.EditValue = Date.Now
                ElseIf intSSNo = -4 Then
                    objSearch.rdoDate.SelectedIndex = 0
                    objSearch.rdoDays.SelectedIndex = -1
                    objSearch.dtpFrom.EditValue = DateAdd(DateInterval.Day, -1, Date.Now)
                    objSearch.dtpThrough.EditValue = DateAdd(DateInterval.Day, -1, Date.Now)
                ElseIf intSSNo = -5 Or intSSNo = -6 Then
                    objSearch.spnDays.Value = 7
                End If
            End If
            objSearch.chkProfileSearch.Checked = False
            ' "*.*" matches every file name, so only the date and checkout settings narrow the
            ' results.
            objSearch.mruSearchText.Text = "*.*"
            If objSearch.rdoVersion.SelectedIndex = 0 Then
            ElseIf objSearch.rdoVersion.SelectedIndex = 1 Then
            End If
        Catch ex As Exception
            ' Errors are logged; objSearch may already be replaced when a later step fails.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
        End Try
    End Sub

#End Region
End Class
