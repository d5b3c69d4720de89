' Handles clicks and events on the main window for the document explorer: showing or hiding the
' preview pane, jumping to the workflow tabs, task-out and personal lists, workflow filters on the
' active grid, splitter persistence, the new-folder popup caption and public share links. Many
' handlers read the focused node of trvExplorer or the rows of the shared grid view gvActiveView,
' then save the user's choice through objUserDefaults so it is restored later. The share-link
' handlers depend on ValidateShareLink running first, because it fills the shared hostName field
' they use. Errors are caught in each handler and logged, or shown when show_error is set.
#Region "Imports"

Imports Microsoft.Win32
Imports System.IO
Imports System.Text
Imports System.Drawing

Imports System.Windows.Forms
Imports System.Reflection
Imports System.Linq
Imports System.Drawing.Printing
Imports DevExpress.XtraEditors

Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTabbedMdi
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking2010.Views.Tabbed
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraTab
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraSpellChecker
Imports DVCommon
Imports DVCommon.clsCommon
Imports MelranexBL.MelranexUserSettings

Imports Microsoft.Win32.TaskScheduler
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraRichEdit
Imports MelranexBL
Imports DevExpress.XtraCharts

#End Region

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Two toolbar buttons control the same preview pane. Each handler copies its own checked state
    ''' to the splitter, the panel, the menu item and the other button, so all four stay in step
    ''' whichever one the user clicks.
    ''' </summary>
    Private Sub tbtnShowHidePreview_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnShowHidePreview.ItemClick
        Try
            ' The toggle only takes effect under the DV, MW and WORKFLOW roots of the explorer
            ' tree. Under any other root the click changes only the button's own checked state,
            ' and nothing is saved.
            If trvExplorer.FocusedNode.RootNode.Tag = "DV" Or trvExplorer.FocusedNode.RootNode.Tag = "MW" Or trvExplorer.FocusedNode.RootNode.Tag = "WORKFLOW" Then
                splitDocPrev.Visible = tbtnShowHidePreview.Checked
                pnlDocView.Visible = tbtnShowHidePreview.Checked
                mnuShowDocViewer.Checked = tbtnShowHidePreview.Checked
                tbtnShowHidePreviewWF.Checked = tbtnShowHidePreview.Checked
                'UserSetting
                objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.DocsviewerVisibilty, tbtnShowHidePreview.Checked)
            End If
        Catch ex As Exception
            WriteLogError(, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of tbtnShowHidePreview_ItemClick for the workflow toolbar. It writes to the same
    ''' DocsviewerVisibilty setting, so the last button clicked decides the saved state.
    ''' </summary>
    Private Sub tbtnShowHidePreviewWF_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnShowHidePreviewWF.ItemClick
        Try
            If trvExplorer.FocusedNode.RootNode.Tag = "DV" Or trvExplorer.FocusedNode.RootNode.Tag = "MW" Or trvExplorer.FocusedNode.RootNode.Tag = "WORKFLOW" Then
                splitDocPrev.Visible = tbtnShowHidePreviewWF.Checked
                pnlDocView.Visible = tbtnShowHidePreviewWF.Checked
                mnuShowDocViewer.Checked = tbtnShowHidePreviewWF.Checked
                tbtnShowHidePreview.Checked = tbtnShowHidePreviewWF.Checked
                'UserSetting
                objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.DocsviewerVisibilty, tbtnShowHidePreviewWF.Checked)

            End If

        Catch ex As Exception
            WriteLogError(, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Brings the main window forward and opens the workflow view. It picks a workflow tab, marks
    ''' the user's workflow notifications as read, focuses the matching tree node and refreshes the
    ''' tab and the indicators.
    ''' </summary>
    Private Sub mnuWFCounts_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuWFCounts.ItemClick
        Dim tabPage1 As XtraTabPage
        Try
            ' Nothing happens until blnSearchThread is True.
            If blnSearchThread = False Then Exit Sub
            If Me.Visible Then
                Me.Activate()
                If Me.WindowState = FormWindowState.Minimized Then
                    Me.WindowState = FormWindowState.Normal
                End If
            Else
                Me.Visible = True
            End If
            ' Tab choice: a WFLOWATM tab is selected at once and ends the loop. Otherwise the
            ' first WFLOWPBM or WFLOWMW tab met is remembered. For tabs [Home, WFLOWPBM, WFLOWMW],
            ' tabPage1 ends as WFLOWPBM.
            For Each tbp As XtraTabPage In tcmain.TabPages
                If tbp.Tag.ToString = "WFLOWATM" Or tbp.Tag.ToString = "WFLOWPBM" Or tbp.Tag.ToString = "WFLOWMW" Then
                    If tbp.Tag.ToString = "WFLOWATM" Then
                        tcmain.SelectedTabPage = tbp
                        tabPage1 = tbp
                        Exit For
                    Else
                        If tabPage1 Is Nothing Then tabPage1 = tbp
                    End If
                End If
            Next

            ' When no workflow tab exists, the last tab in tcmain is selected instead.
            If Not tabPage1 Is Nothing Then
                tcmain.SelectedTabPage = tabPage1
            Else
                tcmain.SelectedTabPage = tcmain.TabPages(tcmain.TabPages.Count - 1)
            End If

            ' Sets every WFTASKS, WFOVERDUE and WFOTHERS notification of the current user to
            ' status R. Single quotes in the user id are doubled so they stay inside the SQL
            ' literal.
            objDB.cmdExecuteNonQuery("UPDATE EVENTNOTIFICATION SET EVENTSTATUS='R' WHERE EVENTTYPE IN ('WFTASKS','WFOVERDUE','WFOTHERS') AND  USERID='" & Replace(strUserId, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
            If trvExplorer.FindNodeByFieldValue("PATH", "WFLOWATM") IsNot Nothing Then
                trvExplorer.SetFocusedNode(trvExplorer.FindNodeByFieldValue("PATH", "WFLOWATM"))
            End If
            ' These refresh calls run after the UPDATE, so anything they read from
            ' EVENTNOTIFICATION already sees the new status.
            setModuleContext("Explorer")
            FillTabPage()
            GetWorkflowIndicators()
            Me.trvExplorer.Refresh()
        Catch ex As Exception
            WriteLog(ex.ToString)

            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub popSignatureLogGrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popSignatureLogGrid.ItemClick
        ' Gets the newest signing token for the focused file. Appending "" turns a Nothing result
        ' into an empty string, so when the file has no history no dialog opens.
        Dim strToken As String = CStr(DbScalarOrNothing("SELECT FIRST 1 TOKENID FROM SIGNREQHISTORY_FILEINFO WHERE FILEID=@P0 ORDER BY TOKENID DESC", GridRowId(gvActiveView.GetFocusedDataRow())) & "")
        If strToken <> "" Then Call New frmSignRequest_history(strToken, 1).ShowDialog(Me)
    End Sub
    Private Sub popDigitalSignGrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popDigitalSignGrid.ItemClick
        ' Signing runs only when a real data row has focus; negative handles are group or new-item
        ' rows.
        If gvActiveView IsNot Nothing AndAlso gvActiveView.FocusedRowHandle >= 0 Then SignDocument(GridRowId(gvActiveView.GetFocusedDataRow()), True)
    End Sub
    ''' <summary>
    ''' SplitterPosition is stored as two comma-separated numbers. This handler replaces the first
    ''' one with the notes splitter's Y position and keeps the second. For a stored "320,180" and a
    ''' new Y of 400, the result is "400,180". A stored value without a comma raises an exception,
    ''' which is logged, and nothing is saved.
    ''' </summary>
    Private Sub SpiltpropertyNotes_SplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs) Handles SpiltpropertyNotes.SplitterMoved
        Try
            Dim strValues As String()
            strValues = objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.SplitterPosition, Nothing).Split(",")

            objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.SplitterPosition, SpiltpropertyNotes.Location.Y & "," & strValues(1))
        Catch ex As Exception
            WriteLogError(, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces only the second number of SplitterPosition with the task panel height and keeps the
    ''' first, the counterpart of SpiltpropertyNotes_SplitterMoved.
    ''' </summary>
    Private Sub spiltNotesTasks_SplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs) Handles spiltNotesTasks.SplitterMoved
        Try
            Dim strValues As String()
            strValues = objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.SplitterPosition, Nothing).Split(",")
            objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.SplitterPosition, strValues(0) & "," & pnlTask.Height)
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Used for taskout the files.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuTaskOutFile_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuTaskOut.ItemClick, mnuTaskOutFile.ItemClick, miTaskOut.ItemClick
        Dim taskOutdata As String
        Dim intRow, i As Integer
        Dim rows As Integer()
        Dim blnHavingRight As Boolean = True

        Try
            rows = gvActiveView.GetSelectedRows()
            ' Builds a comma-separated id list from the selected rows. Rows whose ID is DBNull are
            ' skipped. Rows the user lacks READ rights on are left out, and the others still go
            ' through.
            For i = 0 To rows.Length - 1
                intRow = rows(i)
                If gvActiveView.GetRowCellValue(intRow, "ID") IsNot DBNull.Value Then
                    Dim fileId As String
                    ' A .lnk entry stands for a shortcut, so the id of its LINKTO target is used
                    ' in place of its own ID.
                    If gvActiveView.GetRowCellValue(intRow, "NAME").ToString.ToUpper(Cl).EndsWith(".LNK") Then
                        fileId = gvActiveView.GetRowCellValue(intRow, "LINKTO")
                    Else
                        fileId = gvActiveView.GetRowCellValue(intRow, "ID")
                    End If
                    If FileFolderRight(objMain.gvActiveView.GetRowCellValue(intRow, "SEID"), objMain.gvActiveView.GetRowCellValue(intRow, "OWNERID"), MainModule.RIGHT.READ, Nothing, Nothing) = True Then
                        taskOutdata = taskOutdata & fileId & ","
                    Else
                        blnHavingRight = False
                    End If
                End If
            Next
            ' One warning is shown however many rows were refused, and the allowed rows are still
            ' processed.
            If blnHavingRight = False Then
                XtraMessageBox.Show(Message("A135"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' taskOutdata stays Nothing when no row qualified, so no task is created. Otherwise
            ' the trailing comma is removed: "12,15," becomes "12,15".
            If Not taskOutdata Is Nothing Then
                taskOutdata = taskOutdata.Remove(taskOutdata.Length - 1, 1)
                Dim objClsManipulate As New clsTaskManipulation("Task Out", taskOutdata)
                objClsManipulate.AddTask()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)

            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Used for personal the files.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mnuPersonalFile_ItemClick(sender As Object, e As ItemClickEventArgs) Handles mnuPersonal.ItemClick, mnuPersonalFile.ItemClick, miPersonal.ItemClick
        Dim intRow As Integer
        Dim rows As Integer()
        Dim blnHavingRight As Boolean = True
        Dim i As Short
        Dim strPersonal As String

        Try
            ' Stores the focused task id in the shared strTaskId before the list is built, and
            ' only when the task grid has rows.
            If gvTasks.RowCount <> 0 Then
                strTaskId = CStr(gvTasks.GetFocusedRowCellValue("TASKID"))
            End If

            rows = gvActiveView.GetSelectedRows()
            For i = 0 To rows.Length - 1
                intRow = rows(i)
                If gvActiveView.GetRowCellValue(intRow, "ID") IsNot DBNull.Value Then
                    Dim fileId As String
                    If gvActiveView.GetRowCellValue(intRow, "NAME").ToString.ToUpper(Cl).EndsWith(".LNK") Then
                        fileId = gvActiveView.GetRowCellValue(intRow, "LINKTO")
                    Else
                        fileId = gvActiveView.GetRowCellValue(intRow, "ID")
                    End If
                    ' A row is accepted with READ rights, or with PREVIEW rights when the built-in
                    ' viewer can open its file extension. So a preview-only user can still add
                    ' viewable files.
                    If FileFolderRight(objMain.gvActiveView.GetRowCellValue(intRow, "SEID"), objMain.gvActiveView.GetRowCellValue(intRow, "OWNERID"), MainModule.RIGHT.READ, Nothing, Nothing) = True Or (CanOpenbyGDPictureViewer(System.IO.Path.GetExtension(gvActiveView.GetRowCellValue(intRow, "NAME").ToString())) AndAlso FileFolderRight(objMain.gvActiveView.GetRowCellValue(intRow, "SEID"), objMain.gvActiveView.GetRowCellValue(intRow, "OWNERID"), MainModule.RIGHT.PREVIEW, Nothing, Nothing) = True) Then
                        strPersonal = strPersonal & fileId & ","
                    Else
                        blnHavingRight = False
                    End If
                End If
            Next
            If blnHavingRight = False Then
                XtraMessageBox.Show(Message("A135"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Same trailing-comma trim as in the task-out handler, followed by setFocus once the
            ' task has been added.
            If Not strPersonal Is Nothing Then
                strPersonal = strPersonal.Remove(strPersonal.Length - 1, 1)
                Dim objClsManipulate As New clsTaskManipulation("Personal", strPersonal)
                objClsManipulate.AddTask()
                setFocus()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)

            If show_error Then MessageBox.Show(ex.ToString)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Filters the first grid on the selected tab down to rows whose WFID equals the chosen
    ''' workflow. It then updates the selection and total counts in the status bar and shows the
    ''' bottom detail panel.
    ''' </summary>
    Private Sub ctlWFTop_WFValueChanged(wfid As String) Handles ctlWFTop.WFValueChanged
        Try
            For Each objControl As Control In Me.tcmain.SelectedTabPage.Controls
                If TypeOf objControl Is DevExpress.XtraGrid.GridControl Then
                    ' Errors are swallowed here, so a grid whose DataSource is not a DataTable
                    ' does not stop the loop. The next grid control on the page is tried, because
                    ' Exit For is only reached on success.
                    Try
                        CType(CType(objControl, DevExpress.XtraGrid.GridControl).DataSource, DataTable).DefaultView.RowFilter = "WFID='" & wfid & "'"
                        If Not gvActiveView Is Nothing And gvActiveView.RowCount > 0 Then
                            Dim selected As Integer
                            selected = Me.gvActiveView.SelectedRowsCount
                            Me.BarStaticLeftPane.Caption = selected & " " & My.Resources.App_Total_ObjSelected
                            Me.barStaticTotal.Caption = My.Resources.App_Total_Objects & " " & objMain.gvActiveView.DataRowCount
                        End If
                        ' The saved filter is "1" followed by the workflow id.
                        ' ctlWFTop_ShowAllRecords saves "0", so the first character marks whether
                        ' a filter is on.
                        objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.FoldersGrpFilter, "1" & ctlWFTop.lkupWF.EditValue.ToString)
                        '*****Display Details grid*****
                        ShowHideBottomPanel(True, True)
                        Exit For
                    Catch ex As Exception
                    End Try

                End If
            Next
        Catch ex As Exception
            WriteLogError(, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Clears the workflow filter on the first grid of the selected tab, using the same counting,
    ''' saving and panel steps as ctlWFTop_WFValueChanged.
    ''' </summary>
    Private Sub ctlWFTop_ShowAllRecords() Handles ctlWFTop.ShowAllRecords
        Try
            For Each objControl As Control In Me.tcmain.SelectedTabPage.Controls
                If TypeOf objControl Is DevExpress.XtraGrid.GridControl Then
                    Try
                        ' The filter keeps every row whose WFID is not the literal text '???'.
                        CType(CType(objControl, DevExpress.XtraGrid.GridControl).DataSource, DataTable).DefaultView.RowFilter = "WFID<>'???'"
                        If Not gvActiveView Is Nothing And gvActiveView.RowCount > 0 Then
                            Dim selected As Integer
                            selected = Me.gvActiveView.SelectedRowsCount
                            Me.BarStaticLeftPane.Caption = selected & " " & My.Resources.App_Total_ObjSelected
                            Me.barStaticTotal.Caption = My.Resources.App_Total_Objects & " " & objMain.gvActiveView.DataRowCount
                        End If
                        objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.FoldersGrpFilter, "0")

                        '*****Display Details grid*****
                        ShowHideBottomPanel(True, True)
                        Exit For
                    Catch ex As Exception
                    End Try

                End If
            Next
        Catch ex As Exception
            WriteLogError(, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Writes a startup script that loads the plug-in DLL from this program's folder, then copies
    ''' it into a Support folder found under the vendor's install directory in Program Files.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim autoCADfolder As String
        Try
            Dim strAutocadPluginPath As String = System.IO.Path.GetDirectoryName(StrConv(System.Reflection.Assembly.GetExecutingAssembly.Location, VbStrConv.ProperCase))
            strAutocadPluginPath &= "\"
            ' Backslashes are doubled because the path is written inside a quoted string in the
            ' LISP script, where a single backslash would be read as an escape.
            strAutocadPluginPath = strAutocadPluginPath.Replace("\", "\\")
            Dim mainLSP As String = strAutocadPluginPath & "acaddoc.lsp"

            Dim dirs = Directory.GetDirectories("C:\Program Files\Autodesk", "Support", SearchOption.AllDirectories)
            For I As Integer = 0 To dirs.Length - 1

                ' Only folders exactly four levels below the drive match. "C:\Program
                ' Files\X\Y\Support" splits into 5 parts. When several match, the last one found
                ' wins.
                If dirs(I).Split("\").Length = 5 Then
                    autoCADfolder = dirs(I)
                End If
            Next
            Dim strLSP As String = If(autoCADfolder Is Nothing, Nothing, System.IO.Path.Combine(autoCADfolder, "acaddoc.lsp"))

            ' Opening with FileMode.Create empties an existing script before the new one is copied
            ' over it.
            If File.Exists(strLSP) Then
                Dim fsLSP As FileStream
                fsLSP = File.Open(strLSP, FileMode.Create)
                fsLSP.Flush()
                fsLSP.Close()
            End If
            If Not String.IsNullOrEmpty(autoCADfolder) Then
                Dim lsp As New StringBuilder
                ' The script turns FILEDIA off, runs netload on the DLL, turns FILEDIA back on and
                ' ends with (princ). The first line has an extra blank line after it.
                Dim Text1 As String = "(setvar " & Chr(34) & "FILEDIA" & Chr(34) & " " & "0)"
                Dim Text2 As String = "(command " & Chr(34) & "netload" & Chr(34) & "  " & Chr(34) & strAutocadPluginPath & "DocsvaultAutocadPlugin.dll" & Chr(34) & ")"
                Dim Text3 As String = "(setvar " & Chr(34) & "FILEDIA" & Chr(34) & " " & "1)"
                Dim Text4 As String = "(princ)"
                lsp.AppendLine(Text1 + Environment.NewLine)
                lsp.AppendLine(Text2)
                lsp.AppendLine(Text3)
                lsp.AppendLine(Text4)
                lsp.AppendLine("")
                ' The script is first written to the program folder as acaddoc.lsp and then
                ' copied, with overwrite, to the found Support folder.
                Dim writer As New StreamWriter(mainLSP, False)
                writer.Write(lsp.ToString())
                writer.Close()
                File.Copy(mainLSP, strLSP, True)
            End If
        Catch ex As Exception
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub popWFDocListGrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popWFDocListGrid.ItemClick
        Try
            ' Opens the workflow document list for the focused row's ID, modally, and disposes it
            ' once it closes.
            Dim frm As New frmWFDocsList(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID"), -1)
            frm.ShowDialog()
            frm.Dispose()
        Catch ex As Exception
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub tbtnNew_ItemPress(sender As Object, e As ItemClickEventArgs) Handles tbtnNew.ItemPress
        Try
            AlterNewFolderMenu()
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Under the DV root, if the focused folder's last path segment names a restricted cabinet, the
    ''' new-folder popup's caption is set to the first template name linked to that cabinet.
    ''' Otherwise the caption is left as it is.
    ''' </summary>
    Private Sub AlterNewFolderMenu()
        Try
            If trvExplorer.FocusedNode.RootNode.Tag = "DV" Then
                Dim fileName As String = System.IO.Path.GetFileName(trvExplorer.FocusedNode("PATH"))
                If IsCabinetRestricted(fileName) Then
                    Dim dtCab As DataTable
                    ' The folder name is quote-doubled before it goes into the SQL text.
                    dtCab = objDB.cmdDataTable("SELECT FT.TEMPLATEID,FT.TEMPLATENAME,C.ICONID FROM CABINETRESTRICTION C INNER JOIN FOLDERTEMPLATEMASTER FT ON C.TEMPLATEID=FT.TEMPLATEID WHERE C.FOLDERID='" & Replace(fileName, "'", "''") & "'")
                    If dtCab.Rows.Count > 0 Then
                        popupNewCabFolder.Caption = dtCab.Rows(0).Item("TEMPLATENAME").ToString()
                    End If
                    dtCab.Dispose()
                End If
            End If

        Catch ex As Exception
            WriteLogError(, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Re-applies the caption each time the blank-area popup opens, so it matches the folder
    ''' focused at that moment.
    ''' </summary>
    Private Sub popNewcabFolGridBlank_Popup(sender As Object, e As System.EventArgs) Handles popNewcabFolGridBlank.Popup
        Try
            AlterNewFolderMenu()
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Also re-applies the new-folder popup caption whenever an alert window closes.
    ''' </summary>
    Private Sub AlertControl1_FormClosing(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Alerter.AlertFormClosingEventArgs) Handles AlertControl1.FormClosing
        Try
            AlterNewFolderMenu()
        Catch ex As Exception
            WriteLogError(, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns False, after showing a message, when the user lacks the create-public-links right or
    ''' no web host is set. On success the WEBHOST value is left in the shared hostName field for
    ''' the share-link handlers.
    ''' </summary>
    Private Function ValidateShareLink() As Boolean

        Try
            If Applicationright(APPRIGHT.CREATEPUBLICLINKS) = False Then
                XtraMessageBox.Show(Message("A135"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            hostName = objDB.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='WEBHOST'", False)

            ' A scalar result of "-1" is treated as no web host set, and message A363 is shown.
            If hostName = "-1" Then
                XtraMessageBox.Show(Message("A363"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            Return True

        Catch ex As Exception
            Call WriteLogError(, ex)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Works only on the Version tab with at least one selected version. The link is created for
    ''' the focused version's FILEID, with the host from ValidateShareLink.
    ''' </summary>
    Private Sub popbtmCreateLink_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popbtmCreateLink.ItemClick, mnubtmPublicSharelink.ItemClick
        Try
            If TabInfo.SelectedTabPage.Name.ToUpper(Cl_En) = "TPVERSION" And gvVersion.SelectedRowsCount > 0 Then
                If ValidateShareLink() = False Then
                    Exit Sub
                End If
                Dim versionPath As String
                ' Keeps the last ">" separated segment of the path. "Cabinet>Folder>file.pdf"
                ' gives "file.pdf".
                versionPath = GetPath(gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, "FILEID"), "N").Split(">").Last
                Dim frmshare As New frmCreateShare("NEW", gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("FILEID")), hostName, "", versionPath)
                If frmshare.ShowDialog() = DialogResult.OK Then
                    ' After the dialog returns OK, the cached info tables are cleared so
                    ' TabInformation reloads the tab from the database and the new link appears.
                    dsInfo.Tables.Clear()
                    TabInformation(TabInfo.SelectedTabPage.Name, "")
                End If
                frmshare.Dispose()
            End If

        Catch ex As Exception
            Call WriteLogError(, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Copies the focused row's share URL to the clipboard after checking rights and reading the
    ''' host. The token is read back from SHARELINK rather than taken straight from the grid.
    ''' </summary>
    Private Sub popbtmCopyLink_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popbtmCopyLink.ItemClick
        Try

            If ValidateShareLink() = False Then
                Exit Sub
            End If
            Dim StrTokenId As String = objDB.cmdExecuteScalar("SELECT TOKENID FROM SHARELINK WHERE TOKENID='" + Replace(Convert.ToString(gvVersion.GetFocusedRowCellValue("TOKENID")), "'", "''") + "'", False)

            ' Puts a slash between host and page name only when the host does not already end with
            ' one, so the URL never gets a double slash.
            If hostName.EndsWith("/") Then
                Clipboard.SetText(hostName & "SharedLink.aspx?tokenid=" & StrTokenId)

            Else
                Clipboard.SetText(hostName & "/SharedLink.aspx?tokenid=" & StrTokenId)

            End If
            XtraMessageBox.Show(Message("A362"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            Call WriteLogError(, ex)

        End Try
    End Sub
End Class
