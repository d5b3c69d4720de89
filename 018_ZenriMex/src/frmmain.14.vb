' Keeps the main form's document side in step with the user's selection. ShowRightPanelProfile
' matches the right-hand profile panel, status-bar path, preview image and task buttons to the
' single row selected in gvActiveView. PendingReminder opens reminder windows for personal tasks
' whose reminder time lies between a stored client timestamp and now. The check-out menu handler
' checks out the document selected in lbDocuments. Both grid-facing methods read shared form state
' such as gvActiveView, the trvExplorer focus, blnthumbnail and blnSearchThread, and use the ID
' prefixes FD and FL to tell the two kinds of items apart. Each method catches any exception, logs
' it with WriteLog and shows it only when show_error is set.
Imports System.ComponentModel
Imports System.IO
Imports System.Security.Cryptography
Imports System.Windows.Forms.ListBox
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports CustomEditor
Imports DevExpress.XtraGrid.Views.Base
Imports System.Drawing.Drawing2D
Imports MelranexBL
Imports MelranexBL.MelranexUserSettings
Imports DVCommon

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "NEW DECLARATION"


#End Region

    ''' <summary>
    ''' Refreshes the right panel for the current selection. The order of the early exits matters:
    ''' the hidden-panel case only updates the status-bar path, and the SHAREDSPACE and MWFD checks
    ''' run before the null checks. intNoOfPages is reset to 1 only when the method runs to its end
    ''' without hitting an Exit Sub.
    ''' </summary>
    Sub ShowRightPanelProfile()
        Try

            ' While the profile dock panel is hidden, only the status-bar path is refreshed. The
            ' GetPath result with "N" is split on ">" and its second piece is shown, so a result
            ' with no ">" makes pth(1) throw and lands in the Catch.
            If objMain.DockPanelProfile.Visible = False Then

                If gvActiveView.SelectedRowsCount <= 0 Then Exit Sub
                If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), gvActiveView.Columns("ID")).ToString().StartsWith("FD") Or gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), gvActiveView.Columns("ID")).ToString().StartsWith("FL") Then
                    Dim pth As String() = GetPath(CStr(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), gvActiveView.Columns("ID"))), "N").Split(">")
                    BarStaticItemPath.Caption = pth(1)
                    BarStaticItemPath.Hint = pth(1)
                End If

                Exit Sub
            End If

            ' For an FD row under a SHAREDSPACE node, a header ID of "-1" from GetHeaderID resets
            ' the form through SetMainForm with new tasks disabled and skips all profile loading.
            ' The MWFD block below does the same for that node tag.
            If objMain.trvExplorer.FocusedNode IsNot Nothing AndAlso objMain.trvExplorer.FocusedNode.Tag = "SHAREDSPACE" AndAlso gvActiveView.SelectedRowsCount > 0 AndAlso gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "ID").ToString.StartsWith("FD") Then
                If GetHeaderID(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "ID").ToString()) = "-1" Then
                    picNewTask.Enabled = False
                    SetMainForm()
                    Exit Sub
                End If
            End If

            If objMain.trvExplorer.FocusedNode IsNot Nothing AndAlso objMain.trvExplorer.FocusedNode.Tag = "MWFD" AndAlso gvActiveView.SelectedRowsCount > 0 AndAlso gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "ID").ToString.StartsWith("FD") Then
                If GetHeaderID(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "ID").ToString()) = "-1" Then
                    picNewTask.Enabled = False
                    SetMainForm()
                    Exit Sub
                End If
            End If


            ' Code past this point dereferences FocusedNode and gvActiveView directly, so both
            ' must be set.
            If objMain.trvExplorer.FocusedNode Is Nothing Then Exit Sub
            If gvActiveView Is Nothing Then Exit Sub

            ' Workflow roots and MWSR nodes show no profile except on the search tab, whose page
            ' Tag is "<Search>".
            If objMain.trvExplorer.FocusedNode.RootNode.Tag.ToString() = "WORKFLOW" And objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then Exit Sub
            If objMain.trvExplorer.FocusedNode.Tag.ToString() = "MWSR" And objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then Exit Sub

            ' Profile data is shown only for exactly one selected row; zero or several rows fall
            ' to the final Else and SetMainForm.
            If gvActiveView.SelectedRowsCount = 1 Then
                blnRename = False
                gvActiveView.OptionsBehavior.Editable = False
                ' An ID of exactly "DR" gets no profile; the form is reset with new tasks
                ' disabled.
                If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "ID").ToString() = "DR" Then
                    picNewTask.Enabled = False
                    SetMainForm()
                    Exit Sub
                End If


                ' Outside thumbnail mode the view is cast to GridView to clear InvertSelection; in
                ' thumbnail mode the view is left unchanged.
                If blnthumbnail = False Then
                    DirectCast(gvActiveView, GridView).OptionsSelection.InvertSelection = False
                End If

                ' These roots and tabs take the profile path below. Every other tree root goes to
                ' the Else branch, which only shows a preview image.
                If trvExplorer.FocusedNode.RootNode.Tag = "DV" OrElse trvExplorer.FocusedNode.RootNode.Tag = "MW" OrElse tcmain.SelectedTabPage.Tag = "<Search>" OrElse tcmain.SelectedTabPage.Tag = "SHAREDSPACE" OrElse trvExplorer.FocusedNode.RootNode.Tag = "SHAREDSPACE" OrElse trvExplorer.FocusedNode.RootNode.Tag.ToString() = "WORKFLOW" Then

                    ' These MW node tags leave the panel untouched unless the search tab is
                    ' active.
                    If (trvExplorer.FocusedNode.Tag = "MWRA" Or trvExplorer.FocusedNode.Tag = "MW" Or trvExplorer.FocusedNode.Tag = "MWPS" Or trvExplorer.FocusedNode.Tag = "MWRL" Or trvExplorer.FocusedNode.Tag = "MWPSL" Or trvExplorer.FocusedNode.Tag = "MWFLFD") And objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then Exit Sub

                    If IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "PATH")) = False Then

                        If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "PATH") IsNot Nothing Then

                            ' strDvPath is the item's own ID: LINKTO when set, otherwise the text
                            ' after the last backslash of PATH. For example, a PATH ending in
                            ' "\FL0001" gives "FL0001". A PATH with no backslash is used whole,
                            ' because LastIndexOf returns -1.
                            Dim strDvPath As String
                            If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), gvActiveView.Columns("LINKTO")) IsNot DBNull.Value Then
                                strDvPath = gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "LINKTO").ToString()
                            Else
                                strDvPath = gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "PATH").ToString()
                                strDvPath = strDvPath.Substring(strDvPath.LastIndexOf("\") + 1)
                            End If

                            ' The LIST right is checked against the focused row's SEID and
                            ' OWNERID, while the rest of the method reads the first selected row.
                            ' Without that right, SetMainForm resets the panel.
                            If FileFolderRight(CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID")), CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID")), MainModule.RIGHT.LIST, vbNullString, Nothing) Then

                                ' Only FL and FD IDs get a profile. Any other ID clears the
                                ' profile lookup, property grid and notes, and sets the note
                                ' window's FileFolderId to "-1".
                                If strDvPath.StartsWith("FL") OrElse strDvPath.StartsWith("FD") Then

                                    cmdOpenFile.Visible = True
                                    ' Linked rows show the profile of the LINKTO target rather
                                    ' than of the link row itself.
                                    If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), gvActiveView.Columns("LINKTO")) IsNot DBNull.Value Then

                                        Dim pth As String() = GetPath(CStr(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), gvActiveView.Columns("ID"))), "N").Split(">")
                                        ShowProfile(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), gvActiveView.Columns("LINKTO")))

                                    Else
                                        ShowProfile(strDvPath)
                                    End If

                                    ' The page navigation panel appears only outside thumbnail
                                    ' mode, for PDF, TIF or TIFF names that have a stored
                                    ' thumbnail. Navigation always starts on the first page, so
                                    ' Previous is disabled and Next is enabled.
                                    If blnthumbnail = False Then

                                        If (gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "NAME").ToString().ToUpper(Cl_En).EndsWith(".PDF") Or gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "NAME").ToString().ToUpper(Cl_En).EndsWith(".TIF") Or gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "NAME").ToString().ToUpper(Cl_En).EndsWith(".TIFF")) And gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "THUMBNAIL") IsNot DBNull.Value Then

                                            If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "NAME").ToString().ToUpper(Cl_En).EndsWith(".PDF") Then


                                                ' An empty PAGECOUNT counts as one page. For
                                                ' example, PAGECOUNT "3" gives noOfPg 3 and shows
                                                ' the panel, while "" or "1" hides it. TIF and TIFF
                                                ' names show the panel without any page count check.
                                                Dim noOfPg As Integer = CInt(IIf(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "PAGECOUNT").ToString() = "", 1, gvActiveView.GetRowCellValue(CInt(gvActiveView.GetSelectedRows(0).ToString()), "PAGECOUNT")))


                                                If noOfPg > 1 Then
                                                    pnlPrevNext.Visible = True
                                                    cmdPrevPg.Enabled = False
                                                    cmdNextPg.Enabled = True
                                                Else
                                                    pnlPrevNext.Visible = False
                                                End If

                                            Else
                                                pnlPrevNext.Visible = True
                                                cmdPrevPg.Enabled = False
                                                cmdNextPg.Enabled = True
                                            End If

                                        Else
                                            pnlPrevNext.Visible = False
                                        End If
                                    Else
                                        pnlPrevNext.Visible = False
                                    End If


                                    ' For FD items the row's ICON column picks the preview image
                                    ' from imglstmain, but only while blnSearchThread is set; the
                                    ' task menu is then disabled.
                                    If strDvPath.StartsWith("FD") Then

                                        If blnSearchThread = True Then
                                            pictbtmpanel.Image = objMain.imglstmain.Images(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ICON"))
                                        End If

                                        DisableTaskMenu()
                                    End If

                                Else

                                    ProfPropRightPanel.clear_lkpProfile(strUserId, connectionString)
                                    ProfPropRightPanel.clear_PropGrid()
                                    ProfPropRightPanel.AllowEdit = False
                                    cmdEditProfile.Image = My.Resources.editProfile
                                    cmdEditProfile.ToolTip = My.Resources.Profile_Hint
                                    grpProfile.Text = My.Resources.Profile_Text

                                    ToolTipCtlProfile.SetToolTip(grpProfile, "Profile")
                                    DocNoteWindow.Notes = ""
                                    DocNoteWindow.FileFolderId = "-1"
                                End If

                                ' A negative handle means no real data row is selected, so the
                                ' status-bar path is left as it was.
                                If gvActiveView.GetSelectedRows(0) < 0 Then Exit Sub

                                ' Same path update as in the hidden-panel branch, done here after
                                ' the profile has been loaded.
                                If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), gvActiveView.Columns("ID")).ToString().StartsWith("FD") Or gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), gvActiveView.Columns("ID")).ToString().StartsWith("FL") Then
                                    Dim pth As String() = GetPath(CStr(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), gvActiveView.Columns("ID"))), "N").Split(">")
                                    BarStaticItemPath.Caption = pth(1)
                                    BarStaticItemPath.Hint = pth(1)
                                End If
                            Else
                                SetMainForm()
                            End If

                        Else
                            SetMainForm()
                        End If
                    Else
                        SetMainForm()
                    End If


                    ' IDs longer than ten characters lock note editing, profile editing and new
                    ' tasks, and reset the form. Shorter IDs re-enable note editing. This block
                    ' runs even when SetMainForm was already called above.
                    If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "ID").ToString.Length > 10 Then
                        DocNoteWindow.EnableEditButton = False
                        cmdEditProfile.Enabled = False
                        picNewTask.Enabled = False
                        SetMainForm()
                    Else
                        DocNoteWindow.EnableEditButton = True
                        If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "ID").ToString.StartsWith("FD") Then
                            ' An FD profile stays read-only while IsAutoFillingApplied returns
                            ' True for its ID.
                            If IsAutoFillingApplied(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "ID").ToString) Then
                                cmdEditProfile.Enabled = False
                            Else
                                cmdEditProfile.Enabled = True
                            End If
                        Else
                            cmdEditProfile.Enabled = True
                        End If

                        ' picNewTask is only set to True here; for non-FL IDs this branch leaves
                        ' it in whatever state it already had.
                        If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "ID").ToString.StartsWith("FL") Then
                            picNewTask.Enabled = True
                        End If

                    End If

                Else
                    ' For other tree roots only a preview is shown. A stored THUMBNAIL is decoded
                    ' by ShowThumbnails; otherwise, while blnSearchThread is set and PATH has a
                    ' value, a thumbnail is built from the file at WT by HT.
                    If IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), gvActiveView.Columns("THUMBNAIL"))) = False Then
                        pictbtmpanel.Image = ShowThumbnails(CType(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), gvActiveView.Columns("THUMBNAIL")), Byte()))
                    Else
                        If IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "PATH")) = False AndAlso blnSearchThread = True Then
                            Dim pagecount As Integer
                            ' The last argument asks for page 1. The pagecount variable passed in
                            ' is what gets stored for PDFs below.
                            Dim mthumbnaild As Byte() = createthumbnailDevexpress(CStr(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "PATH")), WT, HT, pagecount, 1)
                            If mthumbnaild IsNot Nothing Then
                                pictbtmpanel.Image = ShowThumbnails(mthumbnaild)
                                ' The data row behind the selected row handle is looked up
                                ' through the view.
                                Dim dr As DataRow = gvActiveView.GetDataRow(gvActiveView.GetSelectedRows(0))
                                ' The generated thumbnail, and the page count for PDFs, is cached
                                ' in the data row so the next selection of this row takes the
                                ' stored-thumbnail branch. AcceptChanges marks the row unchanged,
                                ' so the cached values do not show up as pending edits.
                                dr("THUMBNAIL") = mthumbnaild
                                If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "PATH").ToString().ToUpper(Cl_En).EndsWith(".PDF") Then
                                    dr("PAGECOUNT") = pagecount
                                End If
                                dr.AcceptChanges()
                            Else
                                ' A failed render falls back to the no-preview image without
                                ' caching anything.
                                pictbtmpanel.Image = SetNoPreviewImage()
                            End If

                        Else
                            pictbtmpanel.Image = SetNoPreviewImage()
                        End If
                    End If
                End If
            Else
                SetMainForm()
            End If
            ' Reached only when no early Exit Sub ran.
            intNoOfPages = 1

        Catch ex As Exception
            ' Errors are always logged; the full exception text is shown to the user only when
            ' show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Opens a reminder window for each personal task whose reminder falls between the client
    ''' timestamp stored in user settings and the current time. It loops over a copy of
    ''' dtPersonalTask, so the rows it walks form a fixed snapshot.
    ''' </summary>
    Sub PendingReminder()
        Try
            Dim dt As DataTable = New DataTable()
            Dim reminderDate As DateTime
            Dim objDat As DateTime
            Dim mmonth As Byte
            Dim mday As Byte
            Dim myear As Int16
            Dim mHour As Byte
            Dim mMinute As Byte

            Dim objDate As String = CStr(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.DATETIMEONCLIENTPC, Nothing))

            ' Without a stored timestamp there is no lower bound, and no reminders are shown.
            If IsNothing(objDate) OrElse objDate = "" Then Exit Sub


            ' The timestamp is read by fixed positions: month at 0-1, day at 3-4, year at 6-9,
            ' hour at 11-12 and minute at 14-15, with single separator characters between them.
            ' The pieces are converted to the numeric variables implicitly, so a shorter string or
            ' a different layout throws into the Catch.
            mmonth = objDate.Substring(0, 2)
            mday = objDate.Substring(3, 2)
            myear = objDate.Substring(6, 4)
            mHour = objDate.Substring(11, 2)
            mMinute = objDate.Substring(14, 2)
            ' The lower bound always has zero seconds.
            objDat = New Date(myear, mmonth, mday, mHour, mMinute, 0)


            Dim tbl As DataTable = dtPersonalTask.Copy()
            For i = 0 To tbl.Rows.Count - 1

                If tbl.Rows(i)("REMINDERDATE") IsNot DBNull.Value Then
                    ' The reminder date and time columns are joined with a space and converted to
                    ' DateTime implicitly.
                    reminderDate = CStr(tbl.Rows(i)("REMINDERDATE") & " " & tbl.Rows(i)("REMINDERTIME"))

                    ' Both bounds are inclusive; a reminder before the stored timestamp or after
                    ' Now is skipped.
                    If reminderDate >= objDat And reminderDate <= Now Then

                        ' Without a DUEDATE, DateTime.MinValue is passed as the due date. TASKIDs
                        ' starting with "TR" or "RS" also pass MEMBERID and MEMBERNAME, while
                        ' other tasks pass Nothing for both. Substring(0, 2) throws on a TASKID
                        ' shorter than two characters, and the Catch then ends the loop for all
                        ' remaining rows.
                        If tbl.Rows(i)("DUEDATE") Is DBNull.Value Then
                            If tbl.Rows(i)("TASKID").ToString().Substring(0, 2) = "TR" Or tbl.Rows(i)("TASKID").ToString().Substring(0, 2) = "RS" Then
                                Dim objfrmr As New frmReminder(tbl.Rows(i)("TASKID"), tbl.Rows(i)("TASKTITLE"), DateTime.MinValue, tbl.Rows(i)("MEMBERID"), tbl.Rows(i)("MEMBERNAME"))
                                ' Show is modeless, so each matching task opens its own window and
                                ' the loop does not wait.
                                objfrmr.Show()
                            Else
                                Dim objfrmr As New frmReminder(tbl.Rows(i)("TASKID"), tbl.Rows(i)("TASKTITLE"), DateTime.MinValue, Nothing, Nothing)
                                objfrmr.Show()
                            End If

                        Else
                            If tbl.Rows(i)("TASKID").ToString().Substring(0, 2) = "TR" Or tbl.Rows(i)("TASKID").ToString().Substring(0, 2) = "RS" Then
                                Dim objfrmr As New frmReminder(tbl.Rows(i)("TASKID"), tbl.Rows(i)("TASKTITLE"), tbl.Rows(i)("DUEDATE"), tbl.Rows(i)("MEMBERID"), tbl.Rows(i)("MEMBERNAME"))
                                objfrmr.Show()
                            Else
                                Dim objfrmr As New frmReminder(tbl.Rows(i)("TASKID"), tbl.Rows(i)("TASKTITLE"), tbl.Rows(i)("DUEDATE"), Nothing, Nothing)
                                objfrmr.Show()
                            End If

                        End If

                    End If
                End If

            Next
            tbl = Nothing
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub lbDocuments_MouseUp(sender As Object, e As MouseEventArgs)


    End Sub

    ''' <summary>
    ''' Checks out the document selected in lbDocuments. Check-out options come from frmCheckOut
    ''' when the user setting asks for that dialog, and otherwise from the open-after-checkout
    ''' default. The document must then exist, the focused grid row must grant overwrite-and-delete
    ''' or create-version, and the document must not already be checked out.
    ''' </summary>
    Private Sub miCheckOut_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles miCheckOut.ItemClick
        Try

            Dim objCheckIn As CLSCHECKINCHECKOUT
            objCheckIn = New CLSCHECKINCHECKOUT(False, "", "")
            ' In the dialog branch, subfolders are forced off and blnClose is checked both before
            ' and after ShowDialog. blnClose being set at either point ends the handler with
            ' nothing checked out.
            If objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.USERDEFOPTSHOWCHECKOUTDIA, Nothing) = True Then
                Using FRMchk As New frmCheckOut
                FRMchk.blnSubFld = False
                FRMchk.blnFileCheckout = True
                FRMchk.rbtnOpen.Enabled = True
                FRMchk.ChkSubFolders.Checked = False
                FRMchk.ChkSubFolders.Enabled = False
                If FRMchk.blnClose = True Then Exit Sub
                FRMchk.ShowDialog()
                If FRMchk.blnClose = True Then Exit Sub

                ' The first rbtnOpen choice passes False as the third SETCHECKOUTPARAMETER
                ' argument; any other choice passes True.
                If FRMchk.rbtnOpen.SelectedIndex = 0 Then
                    objCheckIn.SETCHECKOUTPARAMETER(FRMchk.blnOpenFile, FRMchk.blnSubFld, False)
                Else
                    objCheckIn.SETCHECKOUTPARAMETER(FRMchk.blnOpenFile, FRMchk.blnSubFld, True)
                End If
                End Using
            Else
                ' Without the dialog, the user default decides whether the file opens after
                ' check-out, and the subfolder and third flags are both False.
                objCheckIn.SETCHECKOUTPARAMETER(CBool(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.USERDEFOPTOPENFILEAFTERCHECKOUT, Nothing)), False, False)
            End If


            ' The table only supplies the ID, NAME and LINKTO schema for the row handed to
            ' CHECKOUT; that row is never added to the table.
            Dim dtDocLimitExceed As DataTable = New DataTable()
            dtDocLimitExceed.Columns.Add(New DataColumn("ID"))
            dtDocLimitExceed.Columns.Add(New DataColumn("NAME"))
            dtDocLimitExceed.Columns.Add(New DataColumn("LINKTO"))

            ' documents is indexed by the list box's SelectedIndex, so the two must stay in the
            ' same order. The ID is the text after the last backslash.
            Dim docPath As String = documents(lbDocuments.SelectedIndex).ToString.Substring(documents(lbDocuments.SelectedIndex).ToString.LastIndexOf("\") + 1)

            ' For .LNK entries the ID is replaced by the LINKTO value of the CONTAINER row whose
            ' FILEID matches. Single quotes are doubled so the value stays inside the SQL literal.
            If lbDocuments.SelectedItem.ToString.ToUpper(Cl).EndsWith(".LNK") Then
                docPath = CStr(objDB.cmdExecuteScalar("SELECT LINKTO FROM CONTAINER WHERE FILEID='" & docPath.Replace("'", "''") & "'", False))
            End If

            ' Each failed check ends with its own message: A156 when IsFileFolderExist fails, A49
            ' when neither right is granted, and A137 when IsCheckOut reports the document.
            If IsFileFolderExist(docPath) Then

                ' Rights are checked against the SEID and OWNERID of the focused grid row, not the
                ' list item, with docPath passed as the target; either OVERWRITEANDDELETE or
                ' CREATEVERSION is enough.
                If FileFolderRight(CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID")), CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID")), MainModule.RIGHT.OVERWRITEANDDELETE, docPath, Nothing) OrElse FileFolderRight(CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID")), CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID")), MainModule.RIGHT.CREATEVERSION, docPath, Nothing) Then
                    If IsCheckOut(docPath) = False Then
                        Dim dr As DataRow
                        dr = dtDocLimitExceed.NewRow
                        ' ID and LINKTO both hold the resolved docPath, so a .LNK entry checks out
                        ' its target.
                        dr("ID") = docPath
                        dr("NAME") = lbDocuments.SelectedItem
                        dr("LINKTO") = docPath
                        Dim res As Boolean = objCheckIn.CHECKOUT(dr)
                        If res = True Then
                            ' On success the list icon is refreshed from the file extension, the
                            ' focused grid row's DOCTYPE and the argument 1.
                            lbDocuments.SelectedItem.ImageIndex = GetIconIDX(System.IO.Path.GetExtension(lbDocuments.SelectedItem.ToString()), 1, CShort(objMain.gvActiveView.GetFocusedRowCellValue("DOCTYPE")), False)

                        End If

                    Else
                        XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                Else

                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                End If
            Else

                XtraMessageBox.Show(Message("A156"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


End Class
