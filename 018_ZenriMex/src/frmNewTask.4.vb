' Code behind the new-task form's document and notes features: opening an attached document from
' the icon layout view, attaching vault documents through an OpenVault picker, marking task notes
' read, loading and colouring the notes grid, and flagging date edits made after load. Each
' layoutIcon row keeps a FILEPATH whose last backslash segment is an ID. FileOpen and the attach
' link both resolve .LNK rows to their CONTAINER.LINKTO target and check READ or PREVIEW rights
' before acting. blnFormLoad gates the date-change flags. All members except the two checkbox
' handlers log exceptions through WriteLog and show them only when show_error is set.
Imports System.Collections
Imports System.Data.SqlClient
Imports System.Windows.Forms.ListView
Imports System.Drawing.Printing
Imports clsProfile
Imports Microsoft.Office.Interop
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.IO
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList

Partial Public Class frmNewTask
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Holds the picker dialog built in lnkAddDoc_OpenLink. Its arrIDPath, arrNamePath, SecurityID
    ''' and OwnerID are read after ShowDialog returns.
    ''' </summary>
    Private WithEvents objOpenVault As OpenVault.frmOpenvault

    ''' <summary>
    ''' Passes the picker's request to NewCabinetFolder, always with True as the third argument.
    ''' </summary>
    Private Sub objOpenVault_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String)
        Try
            NewCabinetFolder(blnIsFolder, strpath, True)
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the focused layoutIcon document. It resolves the ID, checks rights, then picks one
    ''' route: the records form, the checked-out copy, the built-in viewer, or an external open of a
    ''' downloaded copy.
    ''' </summary>
    Private Function FileOpen(Optional ByVal blnOpenwith As Boolean = False)
        Dim strFileID As String
        Dim strFilePath As String
        Dim strFileName() As String = New String(1) {}

        Try
            ' An empty layout does nothing. No message is shown.
            If layoutIcon.RowCount > 0 Then
                strFilePath = CType(layoutIcon.GetRowCellValue(layoutIcon.FocusedRowHandle, "FILEPATH"), String)
                ' The ID is the text after the last backslash, so a FILEPATH of "A\B\C" gives "C".
                strFileID = strFilePath.Substring(strFilePath.LastIndexOf("\") + 1)

                ' IDs with the "FD" prefix are not opened. An ID shorter than two characters makes
                ' Substring throw, and the outer Catch logs it.
                If strFileID.Substring(0, 2) = "FD" Then
                    Exit Function
                End If
                ' For a shortcut row, the ID is replaced by its LINKTO target, so every later
                ' rights check, lookup and audit uses the target document. Single quotes are
                ' doubled before being placed in the SQL text.
                If layoutIcon.GetRowCellValue(layoutIcon.FocusedRowHandle, "FILENAME").ToString.ToUpper(Cl).EndsWith(".LNK") Then
                    strFileID = objDB.cmdExecuteScalar("SELECT LINKTO FROM CONTAINER WHERE FILEID='" & strFileID.Replace("'", "''") & "'", False)
                End If

                If IsFileFolderExist(strFileID) Then
                    ' GetPath with "N" returns "idpath>namepath". Index 0 is the ID path, used for
                    ' the folder segment and the viewer key. Index 1 is the name path, which
                    ' supplies the file name and extension.
                    strFileName = GetPath(strFileID, "N").Split(">")

                    Dim strFile As String = strFileName(1).ToString
                    Dim strTemp As String = Path.GetDirectoryName(strFileName(0))

                    ' strFile becomes the parent ID segment plus the file name. Example:
                    ' "A\B\C>Docs\report.pdf" gives strTemp "A\B", which becomes "B", so strFile
                    ' is "B\report.pdf".
                    If strTemp.Contains("\") Then
                        strTemp = Path.GetFileName(strTemp)
                    End If
                    strFile = strTemp & "\" & Path.GetFileName(strFileName(1))

                    ' Access is granted by READ alone, or by PREVIEW when the extension can be
                    ' shown by the GdPicture viewer. Otherwise message A49 is shown.
                    If FileFolderRight("", "", MainModule.RIGHT.READ, strFileID, Nothing) OrElse (CanOpenbyGDPictureViewer(Path.GetExtension(Path.GetExtension(strFileName(1).ToString))) AndAlso FileFolderRight("", "", MainModule.RIGHT.PREVIEW, strFileID, Nothing)) Then
                        ' DOCUMENTTYPE "1" documents open in the records form instead. This needs
                        ' the CREATERECORDS application right.
                        If objDB.cmdExecuteScalar("SELECT DOCUMENTTYPE FROM CONTAINER WHERE FILEID ='" & strFileID.Replace("'", "''") & "'", False) = "1" Then
                            If RTNAppRight(RTNRIGHT.CREATERECORDS) Then
                                ' The records form takes a one-row table and a one-item list, with
                                ' the index set to 0, the only position.
                                Dim liFileID As New ArrayList
                                Dim dtFiles As New DataTable
                                dtFiles.Columns.Add("FILEID", Type.GetType("System.String"))
                                Dim drow As DataRow = dtFiles.NewRow
                                drow("FILEID") = strFileID
                                dtFiles.Rows.Add(drow)
                                liFileID.Add(strFileID)
                                Dim iRow As Integer = liFileID.Count - 1
                                frmRecords.CallRecodsForm("S", 1, strFileID, dtFiles, iRow, liFileID, False)
                            Else
                                XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        Else
                            Dim strtempFile As String
                            ' For a document checked out by the current user, a CHECKOUTFILELIST
                            ' entry routes it to EditInMelranex with the parent folder name.
                            ' Without an entry, the copy under the user's temp folder path plus
                            ' strFile is opened.
                            If IsCheckoutByMe(strFileID) Then
                                If objDB.cmdExecuteScalar("SELECT COUNT(FILEID) FROM CHECKOUTFILELIST WHERE FILEID='" & strFileID.Replace("'", "''") & "'", False) > 0 Then
                                    clsFile.EditInMelranex(strFileID, Path.GetFileName(strFileName(1)), "", "", Path.GetFileName(Path.GetDirectoryName(strFileName(0))))
                                Else
                                    clsFile.FileOpen(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.TempFolderPath, Nothing) & "\" & strFile, blnOpenwith, False, strFilePath, False)
                                End If
                            Else
                                ' All other documents are downloaded into a memory stream. The
                                ' name passed is the last ID segment without an extension.
                                strtempFile = strFileName(0) & Path.GetExtension(strFileName(1))
                                Dim ms As New MemoryStream()
                                DownloadFile(strFile, Path.GetFileNameWithoutExtension(strtempFile), False, False, ms, False, False)
                                Try
                                    ' The built-in viewer is used for .PDF when IsAllowPDFViewer
                                    ' is on, or for GdPicture-viewable types when
                                    ' IsAllowImagesPDFViewer is on. Otherwise a READ right allows
                                    ' an external open. A user with only PREVIEW rights gets A49
                                    ' here.
                                    If (objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.IsAllowPDFViewer, Nothing) = True AndAlso Path.GetExtension(strFileName(1).ToString).ToUpper(Cl_En) = ".PDF") OrElse (objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.IsAllowImagesPDFViewer, Nothing) = True AndAlso
                                                CanOpenbyGDPictureViewer(Path.GetExtension(Path.GetExtension(strFileName(1).ToString)))) Then
                                        ' Viewers are keyed by the last ID segment, so opening the
                                        ' same document again activates its existing window
                                        ' instead of creating a second one.
                                        If Not hstfrmPdfviewer.Contains(Path.GetFileName(strFileName(0))) Then
                                            frmobjpdfviewer = New FrmPDFViewer_new(strFile, Path.GetFileName(strFileName(0)), ms, True, True)
                                            frmobjpdfviewer.IsOpenFromExplorer = False
                                            hstfrmPdfviewer.Add(Path.GetFileName(strFileName(0)), frmobjpdfviewer)
                                            frmobjpdfviewer.Show()
                                        Else
                                            hstfrmPdfviewer(Path.GetFileName(strFileName(0))).ACTIVATE()
                                        End If
                                    ElseIf FileFolderRight("", "", MainModule.RIGHT.READ, strFileID, Nothing) Then
                                        ' An external open logs the view to XML, opens the file
                                        ' from strDownloadPath\strFile, and records the path and
                                        ' ID in HashOpenDocuments.
                                        AddViewFileXML(strDownloadPath.ToString & "\" & RemovePeriodFromFolderName(strFile), strFileID)
                                        clsFile.FileOpen(strDownloadPath.ToString & "\" & strFile, blnOpenwith, True, "", True)
                                        AddHashTableData(HashOpenDocuments, strDownloadPath.ToString & "\" & strFile, strFileID)
                                    Else
                                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    End If
                                Catch ex As Exception
                                    ' Any exception from the viewer branch falls back to the same
                                    ' external-open-or-A49 logic.
                                    If FileFolderRight("", "", MainModule.RIGHT.READ, strFileID, Nothing) Then
                                        AddViewFileXML(strDownloadPath.ToString & "\" & RemovePeriodFromFolderName(strFile), strFileID)
                                        clsFile.FileOpen(strDownloadPath.ToString & "\" & strFile, blnOpenwith, True, "", True)
                                        AddHashTableData(HashOpenDocuments, strDownloadPath.ToString & "\" & strFile, strFileID)
                                    Else
                                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    End If
                                End Try
                            End If
                            ' A Viewed audit event is written for both the checked-out and
                            ' downloaded routes. It is not written for the records-form route.
                            AddEvent(strFileID, AuditEvent.Viewed, "", AuditAccess.Access, 2)
                        End If
                    Else
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    XtraMessageBox.Show(Message("A156"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Only edits made while blnFormLoad is False count, so values filled in during loading do not
    ''' set the flag.
    ''' </summary>
    Private Sub dtpDueDate_EditValueChanged(sender As Object, e As EventArgs) Handles dtpDueDate.EditValueChanged
        Try
            If blnFormLoad = False Then
                blnDueDateChanged = True
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The reminder date and the reminder time handler below both feed the single
    ''' blnReminderChanged flag.
    ''' </summary>
    Private Sub dtpReminderDate_EditValueChanged(sender As Object, e As EventArgs) Handles dtpReminderDate.EditValueChanged
        Try
            If blnFormLoad = False Then
                blnReminderChanged = True
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub dtpReminderTime_EditValueChanged(sender As Object, e As EventArgs) Handles dtpReminderTime.EditValueChanged
        Try
            If blnFormLoad = False Then
                blnReminderChanged = True
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' For each GridControl on the main window's selected tab page, a new clsTaskManipulation with
    ''' Nothing arguments refreshes data. Nothing is refreshed if that page has no grid.
    ''' </summary>
    Private Sub refreshDataSource()
        Dim ctrl As Control
        Try
            For Each ctrl In objMain.tcmain.SelectedTabPage.Controls
                If TypeOf ctrl Is GridControl Then
                    Dim clsTaskManip As New clsTaskManipulation(Nothing, Nothing)
                    clsTaskManip.RefreshDataSource()
                End If
            Next
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Shows the vault picker modally, filtered to "*.msg", with the button captioned Add. It is
    ''' kept on top when the form was opened from a task reminder. Each picked item is then checked
    ''' and added.
    ''' </summary>
    Private Sub lnkAddDoc_OpenLink(ByVal sender As Object, ByVal e As OpenLinkEventArgs) Handles lnkAddDoc.OpenLink
        Dim strID As String
        Dim strRtnPath As String
        Dim blnRight As Boolean = True
        Dim blnFile As Boolean
        Try
            objOpenVault = New OpenVault.frmOpenvault(strUserId, "RELATION", "", False, "*.msg", "DV", False, OpenVault.frmOpenvault.OpenVaultCallFrom.None)
            If fromTaskReminder Then
                objOpenVault.TopMost = True
            End If
            objOpenVault.blnfile = True
            objOpenVault.Text = strDVTitleClient & " - " & My.Resources.frmNewTask_Cap5
            objOpenVault.btnOk.Text = My.Resources.ButtonCaptionAdd
            objOpenVault.ShowDialog()
            Dim j As Int16
            For j = 0 To objOpenVault.arrIDPath.Count - 1
                ' Each picked item's ID is the text after the last backslash of its ID path.
                strID = objOpenVault.arrIDPath.Item(j).ToString.Substring(objOpenVault.arrIDPath.Item(j).ToString.LastIndexOf("\") + 1)
                ' For a shortcut, both array entries are rewritten in place to the target. The
                ' name path becomes the text after ">", and the ID path becomes "\" plus the text
                ' before ">".
                If objOpenVault.arrNamePath.Item(j).ToString.ToUpper(Cl).EndsWith(".LNK") Then
                    strID = objDB.cmdExecuteScalar("SELECT LINKTO FROM CONTAINER WHERE FILEID='" & strID.Replace("'", "''") & "'", False)
                    strRtnPath = GetPath(strID, "N")
                    objOpenVault.arrNamePath.Item(j) = strRtnPath.Substring(strRtnPath.IndexOf(">") + 1)
                    objOpenVault.arrIDPath.Item(j) = "\" & strRtnPath.Substring(0, strRtnPath.IndexOf(">"))
                End If

                Dim blnEx As Boolean = False
                ' Rights are checked against the picker's SecurityID and OwnerID. The extension
                ' test still uses each item's own name.
                If FileFolderRight(objOpenVault.SecurityID, objOpenVault.OwnerID, MainModule.RIGHT.READ, Nothing, Nothing) OrElse (CanOpenbyGDPictureViewer(Path.GetExtension(objOpenVault.arrNamePath.Item(j))) AndAlso FileFolderRight(objOpenVault.SecurityID, objOpenVault.OwnerID, MainModule.RIGHT.PREVIEW, Nothing, Nothing)) Then

                    Dim i As Short
                    Dim FileID As String
                    ' The duplicate test matches a layout FILEPATH with or without the leading
                    ' backslash. Example: "\A\B" matches a row holding "\A\B" or "A\B".
                    For i = 0 To layoutIcon.RowCount - 1
                        FileID = layoutIcon.GetRowCellValue(i, "FILEPATH").ToString
                        If FileID = objOpenVault.arrIDPath.Item(j) Or FileID = objOpenVault.arrIDPath.Item(j).ToString.Substring(1) Then
                            blnEx = True
                        End If
                    Next
                    ' Only new documents go to AddDocs. Duplicates and denied items are counted
                    ' and reported once after the loop, with A141 and A135 respectively, and both
                    ' messages can appear.
                    If blnEx = False Then
                        AddDocs(objOpenVault.arrNamePath.Item(j), objOpenVault.arrIDPath.Item(j), True)
                    Else
                        blnFile = True
                    End If
                Else
                    blnRight = False
                End If
            Next
            If blnRight = False Then
                XtraMessageBox.Show(Message("A135"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If blnFile Then
                XtraMessageBox.Show(Message("A141"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Marks the task's notes read through MARK_READ_TASK_NOTE. Afterwards it refreshes the grids,
    ''' task indicators, notify icon and task tree so the unread state disappears.
    ''' </summary>
    Private Sub SetTaskAsRead()
        Try
            Dim Params As New ArrayList
            Dim Values As New ArrayList
            ' "Task In" tasks use TASKTYPE "TASK IN" gated by chUserNoteFlag. Every other task
            ' type uses "TASK OUT" gated by chOwnerNoteFlag. A flag other than "Y" skips the call
            ' and the refresh.
            If strTaskType = "Task In" Then
                If chUserNoteFlag = "Y" Then
                    Params.Add("TASKTYPE")
                    Params.Add("TASKID")

                    Values.Add("TASK IN")
                    Values.Add(strTaskId)

                    objDB.storeProcedureNonQuery("MARK_READ_TASK_NOTE", Params, Values)
                    refreshDataSource()
                    GetTaskIndicators()
                    CheckNotifyIcon()
                    objMain.trvTask.Refresh()
                End If
            Else
                If chOwnerNoteFlag = "Y" Then
                    Params.Clear()
                    Values.Clear()

                    Params.Add("TASKTYPE")
                    Params.Add("TASKID")

                    Values.Add("TASK OUT")
                    Values.Add(strTaskId)

                    objDB.storeProcedureNonQuery("MARK_READ_TASK_NOTE", Params, Values)
                    refreshDataSource()
                    GetTaskIndicators()
                    CheckNotifyIcon()
                    objMain.trvTask.Refresh()
                End If
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checking Mark Done clears Forward To, so the two options cannot both stay checked.
    ''' </summary>
    Private Sub chkMarkDone_CheckedChanged(sender As Object, e As EventArgs)
        If chkMarkDone.Checked Then
            chkForwardTo.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The forward recipient and note can be edited only while Forward To is checked. Checking it
    ''' also clears Mark Done.
    ''' </summary>
    Private Sub chkForwardTo_CheckedChanged(sender As Object, e As EventArgs)
        If chkForwardTo.Checked Then
            chkMarkDone.Checked = False
            cmbForwardUser.Enabled = True
            txtForwardedNote.Enabled = True
        Else
            cmbForwardUser.Enabled = False
            txtForwardedNote.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Loads every note of strTaskId, with ALL passed as 0, into gdNotes. Columns are generated
    ''' from the returned table and then adjusted.
    ''' </summary>
    Private Sub FillNotesEvents()
        Try
            Dim dt As New DataTable
            arrParam = New ArrayList
            arrValue = New ArrayList
            arrParam.Add("TASKID")
            arrValue.Add(strTaskId)

            arrParam.Add("ALL")
            arrValue.Add(0)

            objDB.storeProcedureDataTable("GETTASKNOTES", dt, arrParam, arrValue, Nothing)
            gdNotes.DataSource = dt
            gvNotes.PopulateColumns()
            ' NOTE is shown as preview text under each row rather than as a column, and USERTYPE
            ' stays hidden because it only drives row colouring.
            gvNotes.OptionsView.ShowPreview = True
            gvNotes.PreviewFieldName = "NOTE"

            gvNotes.Columns("USERTYPE").VisibleIndex = -1
            gvNotes.Columns("NOTE").VisibleIndex = -1
            gvNotes.Columns("NOTETIMESTAMP").Width = 130
            gvNotes.Columns("NOTETIMESTAMP").OptionsColumn.FixedWidth = True
            gvNotes.Columns("NOTETIMESTAMP").DisplayFormat.FormatType = FormatType.DateTime
            ' The timestamp column has a fixed 130-pixel width and uses the "g" format, short date
            ' plus short time.
            gvNotes.Columns("NOTETIMESTAMP").DisplayFormat.FormatString = "g"

        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Colours note rows by USERTYPE. M is light gray, O is light blue and S is light yellow. Any
    ''' other value keeps the default look.
    ''' </summary>
    Private Sub gvNotes_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs)
        Try
            If gvNotes.GetRowCellValue(e.RowHandle, "USERTYPE") = "M" Then
                e.Appearance.BackColor = Color.LightGray
            ElseIf gvNotes.GetRowCellValue(e.RowHandle, "USERTYPE") = "O" Then
                e.Appearance.BackColor = Color.LightBlue
            ElseIf gvNotes.GetRowCellValue(e.RowHandle, "USERTYPE") = "S" Then
                e.Appearance.BackColor = Color.LightYellow
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Selected cards get a blue rectangle drawn one pixel outside their field bounds.
    ''' </summary>
    Private Sub layoutIcon_CustomDrawCardFieldValue(ByVal sender As Object, ByVal e As RowCellCustomDrawEventArgs)
        Try
            If layoutIcon.IsRowSelected(e.RowHandle) Then
                e.Graphics.DrawRectangle(New System.Drawing.Pen(System.Drawing.Color.Blue), New Rectangle(e.Bounds.X - 1, e.Bounds.Y - 1, e.Bounds.Width + 1, e.Bounds.Height + 2))
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' IDs with the "FL" prefix open through FileOpen without Open With. Any other ID goes to
    ''' OpenLocation.
    ''' </summary>
    Private Sub layoutIcon_DoubleClick(sender As Object, e As EventArgs)
        Try
            WaitCursor()
            Dim strFilepath As String
            strFilepath = layoutIcon.GetRowCellValue(layoutIcon.FocusedRowHandle, "FILEPATH").ToString
            strFilepath = strFilepath.Substring(strFilepath.LastIndexOf("\") + 1)
            If strFilepath.StartsWith("FL") Then
                FileOpen(False)
            Else
                OpenLocation(strFilepath)
            End If
            DefaultCursorSB()
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
