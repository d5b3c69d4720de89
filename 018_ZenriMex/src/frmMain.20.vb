' Opens file versions and runs the check-out, undo check-out, check-in and shortcut-delete actions
' behind the main form's tabs. Each action reads the focused row of a grid, then passes the work
' to a helper, a dialog or CLSCHECKINCHECKOUT. The three relation-tab actions then patch that
' row's CHECKOUTBY and ICON cells so the grid matches without a reload. Version viewing downloads
' into a memory stream and uses the user settings to choose between the external opener and an
' in-app PDF viewer. Every handler logs its exceptions and shows them only when show_error is set.
Imports DevExpress.XtraEditors
Imports DVCommon.ModMain
Imports DVCommon.ModNotifications
Imports System.IO
Imports System.Data.SqlClient
Imports DevExpress.Docs
Imports MelranexBL.TWO_FA
Imports DevExpress.XtraCharts
Imports DevExpress.Export
Imports DevExpress.Pdf
Imports DevExpress.Drawing
Imports DevExpress.XtraRichEdit

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Define All Variables"
#End Region

    ''' <summary>
    ''' Opens the version focused in gvVersion. GetPath gives the location, DownloadFile fetches the
    ''' content, and user settings choose the viewer; audit and access-date updates follow only for
    ''' ten-character IDs.
    ''' </summary>
    Private Sub ViewVersionFile()
        Try
            Dim strViewFileID As String = gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("FILEID")).ToString.Trim
            Dim strExt As String = System.IO.Path.GetExtension(gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("SAVEASEXTNAME")))
            Dim strSelectedFileid As String = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("SEID"))
            Dim intCheckOut As Integer = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("CHECKOUT"))
            ' Only the focused row is used, so an empty version grid or a multi-row selection
            ' opens nothing.
            If gvVersion.RowCount <= 0 Then
                Exit Sub
            End If
            If gvVersion.SelectedRowsCount > 1 Then
                Exit Sub
            End If
            Dim spath() As String
            Dim strdoweldedFileName As String
            Dim strLocalfileName As String

            ' GetPath returns a '>'-separated string; the first segment is a path and the second
            ' is read into strdoweldedFileName.
            Dim strrootFolderName As String = System.IO.Path.GetDirectoryName(GetPath(strViewFileID, "N").Split(">")(0))

            spath = GetPath(strViewFileID, "N").Split(">")
            'View file from Version tab 
            strdoweldedFileName = spath(1).ToString
            strLocalfileName = System.IO.Path.GetDirectoryName(spath(0))

            ' Reduces the directory of the first segment to its last folder name: for
            ' 'A\B\report.docx' the directory 'A\B' becomes 'B'.
            If strLocalfileName.Contains("\") Then
                strLocalfileName = System.IO.Path.GetFileName(strLocalfileName)
            End If

            ' Continuing the example with a saved name 'report_v2.docx', this gives
            ' 'B\report_v2.docx'. The same relative name serves as the download target and as the
            ' local path under strDownloadPath.
            Dim strdownloadfilename As String = strLocalfileName & "\" & gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("SAVEASEXTNAME"))
            ' A second GetExtension leaves a value such as '.pdf' unchanged; strExt only decides
            ' the PDF-viewer branch below.
            strExt = System.IO.Path.GetExtension(strExt)
            ' The CHECKOUT value is compared with strings, so VB converts it. A checked-out item
            ' is eligible only when its ID is longer than ten characters, an item with 0 always
            ' is, and any other value opens nothing.
            If (intCheckOut = "1" And strViewFileID.Length > 10) Or intCheckOut = "0" Then

                ' Passed to DownloadFile and then handed to FrmPDFViewer_new, so the in-app viewer
                ' reads the content from memory.
                Dim msFile As New System.IO.MemoryStream


                ' The second argument reduces to the file ID without extension, because
                ' GetFileNameWithoutExtension drops the folder prefix just joined on: root 'A\B'
                ' with ID 'ABC' gives 'ABC'.
                If DownloadFile(strdownloadfilename, System.IO.Path.GetFileNameWithoutExtension(strrootFolderName & "\" & strViewFileID), False, False, msFile, False, False) = True Then


                    ' The external opener is used when the GDPicture viewer cannot handle the
                    ' extension, or when both in-app viewer settings are off. With both settings
                    ' off, a PDF goes to the external program too.
                    If (CanOpenbyGDPictureViewer(System.IO.Path.GetExtension(gvVersion.GetRowCellValue(gvVersion.FocusedRowHandle, gvVersion.Columns("SAVEASEXTNAME")).ToString()).ToUpper(Cl_En)) = False) OrElse (objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.ShowPDFusingDVviewer, Nothing) = False AndAlso objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.ShowPDFusingPDFTron, Nothing) = False) Then


                        ' HashOpenDocuments and the view record are keyed by the first ten
                        ' characters of the ID, so Substring needs IDs of at least ten characters.
                        AddViewFileXML(strDownloadPath.ToString() & "\" & RemovePeriodFromFolderName(strdownloadfilename), strViewFileID.Substring(0, 10))
                        clsFile.FileOpen(strDownloadPath.ToString() & "\" & strdownloadfilename, False, True, "", False)

                        AddHashTableData(HashOpenDocuments, strDownloadPath.ToString() & "\" & strdownloadfilename, strViewFileID.Substring(0, 10))

                    ElseIf (objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.ShowPDFusingDVviewer, Nothing) = True AndAlso strExt.ToUpper(Cl_En) = ".PDF") OrElse (objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.ShowPDFusingPDFTron, Nothing) = True AndAlso strExt.ToUpper(Cl_En) <> ".PDF") Then


                        ' Reached when the DV viewer setting is on for a PDF, or the PDFTron
                        ' setting is on for a non-PDF. hstfrmPdfviewer keeps one viewer per file
                        ' name of the first path segment, so a repeat request activates the open
                        ' form instead of creating a second one.
                        If hstfrmPdfviewer.Contains(System.IO.Path.GetFileName(spath(0))) = False Then
                            frmobjpdfviewer = New FrmPDFViewer_new(strdownloadfilename, System.IO.Path.GetFileName(spath(0)), msFile, True, False)
                            hstfrmPdfviewer.Add(System.IO.Path.GetFileName(spath(0)), frmobjpdfviewer)
                            frmobjpdfviewer.Show()
                        Else
                            hstfrmPdfviewer(System.IO.Path.GetFileName(spath(0))).ACTIVATE()
                        End If
                    Else
                        ' Setting combinations that match neither test above land here. An example
                        ' is a viewer-supported non-PDF with the DV viewer on and PDFTron off; it
                        ' goes to the external opener.
                        AddViewFileXML(strDownloadPath.ToString() & "\" & RemovePeriodFromFolderName(strdownloadfilename), strViewFileID.Substring(0, 10))
                        clsFile.FileOpen(strDownloadPath.ToString() & "\" & strdownloadfilename, False, True, "", False)

                        AddHashTableData(HashOpenDocuments, strDownloadPath.ToString() & "\" & strdownloadfilename, strViewFileID.Substring(0, 10))

                    End If
                    ' Only ten-character IDs get the Viewed audit event, the FILEACCESSEDDATE
                    ' stamp and the recent-access update; longer version IDs skip all three.
                    ' Single quotes are doubled so the ID stays one SQL string literal.
                    If strViewFileID.Length = 10 Then
                        AddEvent(strViewFileID, MainModule.AuditEvent.Viewed, "", MainModule.AuditAccess.Access, 2)
                        objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET FILEACCESSEDDATE =GETDATE() WHERE FILEID ='" & Replace(strViewFileID, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                        UpdateRecentAccessed(strViewFileID)
                    End If


                Else
                    ' When DownloadFile returns False, the same relative name is opened under the
                    ' DownloadPath user setting instead of strDownloadPath.
                    clsFile.FileOpen(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.DownloadPath, Nothing) & "\" & strdownloadfilename)
                End If


            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Checks out the focused relation item. The options come from the checkout dialog or straight
    ''' from the settings, and success is mirrored in the grid row.
    ''' </summary>
    Private Sub popbtmCheckout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popbtmCheckout.ItemClick
        Dim objForm As New frmCheckOut
        Dim objClsCheckIn As New CLSCHECKINCHECKOUT(False, "", "")
        Dim blnIsLink As Boolean = False
        Dim strFFID As String
        Try
            If TabInfo.SelectedTabPage.Name.ToUpper(Cl_En) = "TPRELATION" Then
                strFFID = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, gvRelation.Columns("FFID"))
                If IsFileFolderExist(strFFID) = False Then
                    XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                ' A file-name part starting with 'FD' is handled as a link item: it gets the
                ' subfolder option and never opens a file.
                If System.IO.Path.GetFileName(strFFID).ToString.StartsWith("FD") Then
                    blnIsLink = True
                Else
                    blnIsLink = False
                End If
                ' blnClose is tested before any dialog has been shown, so this exit depends on the
                ' form's initial state; it also clears blnCheckoutScan.
                If objForm.blnClose = True Then
                    blnCheckoutScan = False
                    Exit Sub
                End If

                ' With ShowCheckoutPopup on, the dialog is pre-filled from settings and the user's
                ' choices go to SETCHECKOUTPARAMETER. Otherwise settings are used directly and
                ' blnClose is forced False so the check-out proceeds.
                If objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.ShowCheckoutPopup, Nothing) = True Then
                    If blnIsLink Then
                        'If file is check out the details from User Settings is only Considered
                        objForm.blnFileCheckout = False
                        objForm.blnSubFld = objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CheckoutOpenSubFolder, Nothing)
                        objForm.ChkSubFolders.Checked = objForm.blnSubFld
                        objForm.ChkSubFolders.Enabled = True
                        objForm.rbtnOpen.Enabled = False
                        objForm.chkOpenFile.Checked = False
                        objForm.chkOpenFile.Enabled = False
                        objForm.rbtnOpen.SelectedIndex = -1
                    Else
                        'file 
                        objForm.blnFileCheckout = True
                        objForm.blnSubFld = False
                        objForm.ChkSubFolders.Checked = False
                        objForm.ChkSubFolders.Enabled = False
                        objForm.rbtnOpen.Enabled = True
                        ' OpenWhileCheckout 0 selects the first open option; any other value
                        ' selects the second.
                        If objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.OpenWhileCheckout, Nothing) = 0 Then

                            objForm.rbtnOpen.SelectedIndex = 0
                        Else
                            objForm.rbtnOpen.SelectedIndex = 1
                        End If
                    End If

                    objForm.ShowDialog()
                    objClsCheckIn.SETCHECKOUTPARAMETER(objForm.blnOpenFile, objForm.blnSubFld, False)
                Else

                    If blnIsLink Then
                        'If file is check out the details from User Settings is only Considered
                        objForm.blnOpenFile = False
                    Else
                        objForm.blnOpenFile = objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CheckoutOpenFile, Nothing)
                        If objForm.blnOpenFile Then
                            If objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.OpenWhileCheckout, Nothing) = 0 Then

                                objForm.rbtnOpen.SelectedIndex = 0
                            Else
                                objForm.rbtnOpen.SelectedIndex = 1
                            End If
                        End If
                    End If
                    objForm.blnClose = False
                    objClsCheckIn.SETCHECKOUTPARAMETER(objForm.blnOpenFile, objForm.blnSubFld, False)
                End If

                ' A blnClose left True by the dialog stops here, before any check-out call.
                If objForm.blnClose = True Then
                    Exit Sub
                End If
                ' This one-row table shape gives CHECKOUT the ID, NAME, LINKTO and PATH columns.
                ' The row is created from the table but never added to it, and LINKTO stays
                ' DBNull.
                Dim dt As New DataTable
                dt.Columns.Add("ID")
                dt.Columns.Add("NAME")
                dt.Columns.Add("LINKTO")
                dt.Columns.Add("PATH")
                Dim dr As DataRow
                'CHECKOUT
                dr = dt.NewRow
                dr("ID") = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, gvRelation.Columns("FFID"))
                dr("NAME") = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, gvRelation.Columns("NAME"))
                dr("LINKTO") = DBNull.Value
                dr("PATH") = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "PATH")
                ' An item checked out by another user gets A137, and an item already checked out
                ' by the current user gets no action; only unchecked items reach CHECKOUT.
                If IsCheckOut(strFFID) = True AndAlso IsCheckoutByMe(strFFID) = False Then
                    XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf IsCheckoutByMe(strFFID) = False Then
                    If objClsCheckIn.CHECKOUT(dr) = True Then
                        ' On success with blnGlbCheckRights set, CHECKOUTBY becomes the current
                        ' user and ICON is recomputed with state 1. Here blnIsLink is reset to
                        ' mean a '.LNK' name, not the 'FD' prefix tested earlier.
                        If blnGlbCheckRights = True Then
                            gvRelation.SetRowCellValue(gvRelation.FocusedRowHandle, "CHECKOUTBY", strUserId)

                            Dim strName As String = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "NAME").ToString()
                            blnIsLink = strName.ToUpper(Cl).EndsWith(".LNK")
                            gvRelation.SetRowCellValue(gvRelation.FocusedRowHandle, "ICON", GetIconIDX(System.IO.Path.GetExtension(gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "NAME")), 1, gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "DOCTYPE"), blnIsLink))
                        Else
                            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                End If
                dr = Nothing
                dt.Dispose()
                objClsCheckIn = Nothing
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            ' Finally disposes the dialog on every path, including the Exit Sub returns inside
            ' Try.
            objForm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the CONTAINER record behind the focused shortcut after three checks: the item
    ''' exists, the user holds OVERWRITEANDDELETE, and the user answers Yes. A missing item shows
    ''' A44 and a missing right shows A49.
    ''' </summary>
    Private Sub popbtmDelShrt_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popbtmDelShrt.ItemClick
        Try
            If TabInfo.SelectedTabPage.Name.ToUpper(Cl_En) = "TPSHORTCUTS" Then
                Dim strFFID As String
                ' COLUMN1 holds a '>'-separated value; the file-name part of its first segment is
                ' the FFID, so 'X\Y\ABC>rest' gives 'ABC'.
                strFFID = System.IO.Path.GetFileName(CStr(gvShortcuts.GetRowCellValue(gvShortcuts.FocusedRowHandle, gvShortcuts.Columns("COLUMN1"))).Split(">")(0))
                If IsFileFolderExist(strFFID) = True Then
                    If FileFolderRight("", "", MainModule.RIGHT.OVERWRITEANDDELETE, strFFID, Nothing) Then
                        If XtraMessageBox.Show(Message("A265"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            objDB.cmdExecuteNonQuery("DELETE FROM CONTAINER WHERE FILEID='" & Replace(strFFID, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                            Dim drv As DataRowView = TryCast(gvShortcuts.GetRow(gvShortcuts.FocusedRowHandle), DataRowView)
                            Dim dr As DataRow = drv.Row
                            ' Removing the bound row and accepting changes updates the grid
                            ' without a requery and leaves no pending deletion in its DataTable.
                            CType(gdShortcuts.DataSource, DataTable).Rows.Remove(dr)
                            CType(gdShortcuts.DataSource, DataTable).AcceptChanges()
                        End If
                    Else
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                Else
                    XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Undoes the check-out of the focused relation item by passing UNDOCHECKOUT a row shaped like
    ''' the one check-out builds. On success CHECKOUTBY is cleared and ICON is recomputed with state
    ''' 0.
    ''' </summary>
    Private Sub popbtmUndoCheckout_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popbtmUndoCheckout.ItemClick
        Try
            If TabInfo.SelectedTabPage.Name.ToUpper(Cl_En) = "TPRELATION" Then
                If IsFileFolderExist(gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, gvRelation.Columns("FFID"))) = False Then
                    XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                Dim objClsCheckIn As New CLSCHECKINCHECKOUT(False, "", "")
                Dim dt As New DataTable
                dt.Columns.Add("ID")
                dt.Columns.Add("NAME")
                dt.Columns.Add("LINKTO")
                dt.Columns.Add("PATH")
                Dim dr As DataRow
                'UNDOCHECKOUT
                dr = dt.NewRow
                dr("ID") = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, gvRelation.Columns("FFID"))
                dr("NAME") = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, gvRelation.Columns("NAME"))
                dr("LINKTO") = DBNull.Value
                dr("PATH") = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "PATH")
                If objClsCheckIn.UNDOCHECKOUT(dr, False) = True Then
                    gvRelation.SetRowCellValue(gvRelation.FocusedRowHandle, "CHECKOUTBY", DBNull.Value)
                    Dim strName As String = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "NAME").ToString()
                    Dim blnisLink As Boolean = strName.ToUpper(Cl).EndsWith(".LNK")
                    gvRelation.SetRowCellValue(gvRelation.FocusedRowHandle, "ICON", GetIconIDX(System.IO.Path.GetExtension(gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "NAME")), 0, gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "DOCTYPE"), blnisLink))
                End If
                objClsCheckIn = Nothing
                dt.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checks in the focused relation item through frmCheckin_new, opened in Append mode with
    ''' blnaddinCheckin set to '1'.
    ''' </summary>
    Private Sub popbtmCheckIn_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popbtmCheckIn.ItemClick
        Try
            If TabInfo.SelectedTabPage.Name.ToUpper(Cl_En) = "TPRELATION" Then
                Dim strFFID As String = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, gvRelation.Columns("FFID"))
                If IsFileFolderExist(strFFID) = False Then
                    XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                Dim objChks As New frmCheckin_new(strFFID, frmCheckin_new.OpenMode.Append, "", "")
                objChks.blnaddinCheckin = "1"
                ' Only DialogResult.OK updates the row. CHECKOUTBY is cleared and ICON is
                ' recomputed with state 0, as in the undo check-out.
                If objChks.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    gvRelation.SetRowCellValue(gvRelation.FocusedRowHandle, "CHECKOUTBY", DBNull.Value)
                    Dim strName As String = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "NAME").ToString()
                    Dim blnIsLink As Boolean = strName.ToUpper(Cl).EndsWith(".LNK")
                    gvRelation.SetRowCellValue(gvRelation.FocusedRowHandle, "ICON", GetIconIDX(System.IO.Path.GetExtension(gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "NAME")), 0, gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "DOCTYPE"), blnIsLink))
                End If
                objChks.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
