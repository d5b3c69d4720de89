' Runs the search dialog's Search command from start to finish. It first checks the
' profile-property criteria. It then readies a "<Search>" tab on objMain, unless blnFromReport is
' set, and awaits SearchFromDB. Afterwards it either sets up the result grid on that tab or passes
' the rows to a custom report. All coordination goes through shared flags (blnFromReport,
' blnrefine, blnthumbnail, blnFreeSearch and others) and objMain. The order matters: flags are
' reset and SetSearchProps runs before the query, and the main grid is styled only after the
' await.
Imports ZenriMex.clsMain
Imports ZenriMex.ClsUserRight
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors
Imports Microsoft.Office.Interop
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors.Repository
Imports DVCommon

Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    Public Async Sub cmdSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSearch.Click
        Try
            If gdProfilePropSearch.DataSource IsNot Nothing Then
                ' The query is deferred, so it is evaluated again by Count and by each Contains
                ' call in the loop below.
                Dim result = From row In DirectCast(gdProfilePropSearch.DataSource, DataTable)
                             Where row("PROPERTYVALUE").ToString = My.Resources.strEmpty
                             Select PropName = row("PROPERTYNAME").ToString
                If result.Count > 0 Then
                    ' The last visible row index, so an empty view (RowCount 0) gives -1 and the
                    ' loop does not run.
                    Dim rowcount As Integer = gvProfPropSearch.RowCount - 1
                    For index As Integer = 0 To rowcount
                        ' A property may not be both "Empty" and given a value, so any other row
                        ' with the same name and a real value stops the search. The focused row is
                        ' included in this check.
                        If (Not (gvProfPropSearch.GetRowCellValue(index, "PROPERTYVALUE").ToString = My.Resources.strEmpty) And _
                        result.Contains(gvProfPropSearch.GetRowCellValue(index, "PROPERTYNAME").ToString)) Then
                            ' Returning here leaves every flag and tab untouched and the dialog
                            ' open, but the Finally block still runs.
                            XtraMessageBox.Show(Me, MainModule.Message("A468"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return
                        End If
                    Next
                End If
            End If
            Dim isTabExist As Boolean = False
            objMain.Enabled = True
            blnthumbnail = False
            blnFreeSearch = False
            blnLinqProfile = False
            If Not blnFromReport Then
                ' Three cases: the selected tab is already a search tab and is reused; another
                ' "<Search>" tab exists and is selected and reused; otherwise a new one is added.
                If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                    If blnrefine = True Or objMain.tcmain.SelectedTabPage.Controls.ContainsKey("gdExplorer") Then
                        ' DisposePicture runs before Controls.Clear while the page's controls are
                        ' still attached, and only on a refine or when the page holds the explorer
                        ' grid.
                        objMain.DisposePicture(objMain.tcmain.SelectedTabPage)
                    End If
                    objMain.tcmain.SelectedTabPage.Controls.Clear()
                ElseIf objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then
                    For Each xTagName As XtraTabPage In objMain.tcmain.TabPages
                        If xTagName.Tag = "<Search>" Then
                            isTabExist = True
                            objMain.tcmain.SelectedTabPage = xTagName
                            If blnrefine = True Or objMain.tcmain.SelectedTabPage.Controls.ContainsKey("gdExplorer") Then
                                objMain.DisposePicture(objMain.tcmain.SelectedTabPage)
                            End If
                            objMain.tcmain.SelectedTabPage.Controls.Clear()
                            Exit For
                        End If
                    Next
                    If isTabExist = False Then
                        objMain.AddTabPage()
                        ' Selects the second-to-last page. For example, with 5 pages index 3 is
                        ' selected, and the next line names it "3".
                        objMain.tcmain.SelectedTabPageIndex = objMain.tcmain.TabPages.Count - 2
                        objMain.tcmain.SelectedTabPage.Text = My.Resources.App_SeachTabText
                        objMain.tcmain.SelectedTabPage.Name = CStr(objMain.tcmain.SelectedTabPageIndex)
                        objMain.tcmain.SelectedTabPage.Tag = "<Search>"
                        If blnrefine = True Or objMain.tcmain.SelectedTabPage.Controls.ContainsKey("gdExplorer") Then
                            objMain.DisposePicture(objMain.tcmain.SelectedTabPage)
                        End If
                        objMain.tcmain.SelectedTabPage.Controls.Clear()
                        objMain.setTabPageImage()
                    End If
                End If
                strsearchText = ""
                objMain.Select()
                objMain.Activate()
                ' The dialog is hidden before the await, so objMain stays active and usable while
                ' the query runs.
                Me.Visible = False
                blnthumbnail = False
            End If
            myClsGrid = New clsGrid
            dtSearchTab = myClsGrid.GridTable
            If Not blnFromReport Then
                ' blnSearchThread is True only for searches started from a report.
                blnSearchThread = False
            Else
                blnSearchThread = True
            End If
            blnthumbnail = False
            blnFilePropVal = False
            blnProfProp = False
            blnFileVer = False
            SetSearchProps()
            blnabortsrch = False
            ' Everything after this line needs the finished results in dtSearchTab and
            ' gvActiveView.
            Await SearchFromDB()
            If Not blnFromReport Then
                SetMainForm()
                objMain.SetRightPanel()
                If CBool(strSaveSearchNo <> "") Then
                    ' Image 53 marks a tab showing a saved search (strSaveSearchNo set), and image
                    ' 16 marks an ad-hoc search.
                    objMain.tcmain.SelectedTabPage.Image = objMain.imgMenu.Images(53)
                Else
                    objMain.tcmain.SelectedTabPage.Image = objMain.imgMenu.Images(16)

                End If
                If dtdate.Rows.Count = 0 Then
                    FilldtDate()
                End If
                ' The tab's search is kept (dsSaveSearch) for its title and tip, and for Save Search.
                FillSaveSearch()
                objMain.SetSearchTabText(dtdate)
                ' The image group's visibility is saved in blnImgShow before it is hidden. The
                ' Finally block makes the group visible again.
                blnImgShow = objMain.grpImage.Visible
                objMain.grpImage.Visible = False
                objMain.pnlsearchBottom.Visible = True
                objMain.pnlSpiltSearchBottom.Visible = True
                objMain.grpAfterSearch.Visible = True
                ' Lets the newly shown panels paint before the grid is sorted and grouped.
                Application.DoEvents()

                objMain.tbtnExplorer.Enabled = False
                objMain.tbtnForward.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                objMain.tbtnBack.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                objMain.trvSearch.Enabled = False
                objMain.BarStaticLeftPane.Caption = objMain.gvActiveView.SelectedRowsCount & " " & My.Resources.App_Total_ObjSelected

                SearchMenuDisable()
                ' Default order is TAG ascending, then newest MODIFIED DATE first.
                objMain.gvActiveView.Columns("TAG").SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
                objMain.gvActiveView.Columns("MODIFIED DATE").SortOrder = DevExpress.Data.ColumnSortOrder.Descending
                If AllowDateGrouping Then
                    For Each column As DevExpress.XtraGrid.Columns.GridColumn In objMain.gvActiveView.Columns
                        If column.ColumnType.ToString = "System.DateTime" And column.FieldName = "MODIFIED DATE" Then
                            ' Grouping is applied only if the date column is not already grouped.
                            ' A single existing grouping is cleared first, so the date ranges
                            ' become the only grouping.
                            If column.GroupIndex = -1 Then
                                If objMain.gvActiveView.GroupCount = 1 Then
                                    objMain.gvActiveView.ClearGrouping()
                                End If
                                column.Group()
                                column.GroupInterval = DevExpress.XtraGrid.ColumnGroupInterval.DateRange
                                objMain.gvActiveView.ExpandAllGroups()
                                ' The underlying DataView gets the matching sort "TAG,MODIFIED
                                ' DATE desc" so the data order agrees with the grid.
                                CType(objMain.gvActiveView.DataSource, DataView).Table.DefaultView.Sort = "TAG," & column.FieldName & " desc"
                                objMain.gvActiveView.TopRowIndex = 0
                            End If
                        End If
                    Next
                End If
                objMain.tbtnExtFilter.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                Me.Visible = False
                blnFreeSearch = True
                blnSaveSearchEnable = True
                SetMainForm()
                blnClickOnGrid = True
                If objMain.gvActiveView.RowCount > 0 Then
                    Dim nodeValue As String = CStr(objMain.gvActiveView.GetRowCellValue(0, objMain.gvActiveView.Columns(0)))
                    Dim totObj As Integer = objMain.gvActiveView.SelectedRowsCount
                    If nodeValue = ".." And objMain.gvActiveView.IsRowSelected(0) Then
                        totObj = totObj - 1
                    End If
                    ' DataRowCount counts data rows only, so group rows from the date grouping are
                    ' not included in the total.
                    objMain.barStaticTotal.Caption = My.Resources.App_Total_Objects & " " & CStr(objMain.gvActiveView.DataRowCount)
                    objMain.ShowRightPanelProfile()
                    objMain.ShowDocumentViewer("")
                End If
                objMain.dsInfo.Tables.Clear()
                If Not blnFromReport Then
                    objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, "")
                    ' The focused row's THUMBNAIL cell has three outcomes: a Bitmap is shown as it
                    ' is, any other non-null value goes through ShowThumbnails, and DBNull shows
                    ' the no-preview image and hides the preview navigation and open button.
                    If Not IsDBNull(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("THUMBNAIL"))) Then
                        If TypeOf (objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("THUMBNAIL"))) Is Bitmap Then
                            If blnthumbnail = False Then
                                objMain.pictbtmpanel.Image = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("THUMBNAIL"))
                            End If
                        Else
                            If blnthumbnail = False Then
                                objMain.pictbtmpanel.Image = ShowThumbnails(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("THUMBNAIL")))
                            End If
                        End If
                    Else
                        objMain.pictbtmpanel.Image = SetNoPreviewImage()
                        objMain.pnlPrevNext.Visible = False
                        objMain.cmdOpenFile.Visible = False
                    End If
                Else
                    objMain.barStaticTotal.Caption = My.Resources.App_Total_Objects & " " & CStr(objMain.gvActiveView.DataRowCount)
                End If
                Cursor.Current = Cursors.AppStarting
                objMain.pnlsearchBottom.Visible = True
                objMain.pnlSpiltSearchBottom.Visible = True
                ' Closing the dialog ends the non-report path once the tab, grid and preview are
                ' ready.
                Me.Close()
            Else
                ' A custom report's search (strreportid): the rows found, in the report's layout.
                objMain.ShowCustomReport(strreportid, dtSearchTab)
                Me.Close()
            End If
            ' Cleared only when the whole search succeeds. An exception skips this line and leaves
            ' the flag as it was.
            blnSaveSearchExecute = False
        Catch ex As Exception
            ' Exceptions are always logged. The full text is shown to the user only when
            ' show_error is set.
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' This also runs after the validation Return above, so the image group is made visible
            ' even when no search took place.
            If Not blnFromReport Then
                objMain.grpImage.Visible = True
                ' The find panel is shown again only if gvActiveView already had it visible.
                If objMain.gvActiveView.IsFindPanelVisible Then
                    objMain.gvActiveView.ShowFindPanel()
                End If
            End If
        End Try
    End Sub

End Class
