' Checks the open PDF back in and refreshes the main window's grid row for it, and connects
' toolbar buttons to the embedded PDF editor control (print options, object tools, grouping,
' z-order, go-to-page, rotate all pages). CheckInFromPDF saves pending edits, reads the page count
' and builds a thumbnail before resetting the editor, then passes a one-row DataTable to
' clsFile.CheckIn. On success it closes the form and rewrites the matching grid row's thumbnail,
' icon, dates, page count and size. Grid rows are matched by comparing their PATH cell with
' strFullParentIDPath, or strFullParentIDPathLnk when blnIsLink is set. The folder ID is the ten
' characters before the last backslash of that path, and it decides whether the visible grid is
' updated or only the hash table entry is marked.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTreeList
Imports System.Data.SqlClient
Imports DevExpress.XtraRichEdit
Imports System.Collections.Generic
Imports DevExpress.XtraBars
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports DVCommon
Imports VSPDFEditorX
Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"
#End Region
#Region "Other Methods"

    ''' <summary>
    ''' Clears the checkout markers on the open document's grid row so it no longer shows as checked
    ''' out; tabs tagged "&lt;Task Out&gt;", "&lt;Task In&gt;" or "&lt;Personal&gt;" are left alone.
    ''' </summary>
    Private Sub Undocheckouticon()
        Try
            If objMain.tcmain.SelectedTabPage.Tag = "<Task Out>" Then
                Exit Sub
            ElseIf objMain.tcmain.SelectedTabPage.Tag = "<Task In>" Then
                Exit Sub
            ElseIf objMain.tcmain.SelectedTabPage.Tag = "<Personal>" Then
                Exit Sub
            End If
            Dim ID As String
            Dim strFullIDList As String
            ' For tree nodes whose tag starts with "DR" the folder ID is read from column 1; for
            ' any other node the tag itself is the ID.
            If objMain.trvExplorer.FocusedNode.Tag.ToString().StartsWith("DR") Then
                strFullIDList = objMain.trvExplorer.FocusedNode(1)
            Else
                strFullIDList = objMain.trvExplorer.FocusedNode.Tag
            End If

            'For Link
            If blnIsLink = True Then
                ' Example: for "X\ABCDEFGHIJ\K.pdf" the last backslash precedes "K.pdf", and the
                ' ten characters before it give "ABCDEFGHIJ". If that segment is shorter than ten
                ' characters, Substring throws and the catch below logs it.
                ID = strFullParentIDPathLnk.Substring(strFullParentIDPathLnk.LastIndexOf("\") - 10, 10)
            Else
                ID = strFullParentIDPath.Substring(strFullParentIDPath.LastIndexOf("\") - 10, 10)
            End If

            ' The grid is only touched when it shows the document's own folder or search results,
            ' since otherwise the document's row isn't in the active view.
            If strFullIDList = ID Or objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                ' Every row is scanned, but only the one whose PATH equals the path this editor
                ' was opened with is changed, so a link row and its target row are told apart.
                For grdRow As Integer = 0 To objMain.gvActiveView.RowCount - 1
                    If blnIsLink = False Then  'For Link
                        If objMain.gvActiveView.GetRowCellValue(grdRow, "PATH").ToString = strFullParentIDPath Then
                        Else
                            Continue For
                        End If
                    ElseIf blnIsLink = True Then
                        If objMain.gvActiveView.GetRowCellValue(grdRow, "PATH").ToString = strFullParentIDPathLnk Then
                        Else
                            Continue For
                        End If
                    End If
                    objMain.gvActiveView.SetRowCellValue(grdRow, "CHECK OUT", DBNull.Value)
                    objMain.gvActiveView.SetRowCellValue(grdRow, "OUT BY", "")

                    If blnIsLink Then

                        ' The icon is recomputed from the local file's extension and the row's
                        ' DOCTYPE, with the link flag passed so link rows keep their own icon.
                        objMain.gvActiveView.SetRowCellValue(grdRow, "ICON", GetIconIDX(Path.GetExtension(strfladrs), 0, objMain.gvActiveView.GetRowCellValue(grdRow, "DOCTYPE"), True)) '*** V-739/V-763 1.6.2       
                    Else
                        objMain.gvActiveView.SetRowCellValue(grdRow, "ICON", GetIconIDX(Path.GetExtension(strfladrs), 0, objMain.gvActiveView.GetRowCellValue(grdRow, "DOCTYPE"), False)) '*** V-739/V-763 1.6.2
                    End If

                Next grdRow
            End If
        Catch ex As Exception
            ' Errors are always logged and shown in a message box only when show_error is True;
            ' the grid may then be left partly updated.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when the document, identified by the file-name part of
    ''' strFullParentIDPath, is checked out and that checkout belongs to the current user; any
    ''' exception is logged and gives False.
    ''' </summary>
    Private Function CanCheckIn() As Boolean

        Try
            Dim Canci As Boolean
            Canci = False
            If IsCheckOut(Path.GetFileName(strFullParentIDPath)) = True Then
                If IsCheckoutByMe(Path.GetFileName(strFullParentIDPath)) = True Then
                    Canci = True

                End If
            End If

            Return Canci
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
            Return False
        End Try
    End Function

    '***V-589
    Private Sub CheckInForTask()

        Try

            ' The editor is reset with New() before the check-in dialog is built; unlike
            ' CheckInFromPDF, pending edits are not saved here.
            AxVSPDFEdit1.New()
            Application.DoEvents()
            Dim path1 As String
            ' The dialog gets the document's file ID in Addins mode and is made TopMost so it
            ' stays above the editor window.
            Dim frmCheckin As New frmCheckin_new(Path.GetFileName(strFullParentIDPath), frmCheckin_new.OpenMode.Addins, "", "")

            Application.DoEvents()
            frmCheckin.TopMost = True
            Application.DoEvents()

            ' Only an OK result continues; cancelling leaves the editor form open.
            If frmCheckin.ShowDialog() = Windows.Forms.DialogResult.OK Then
                'For Filing History
                path1 = GetPath(Path.GetFileName(strFullParentIDPath), "N")

                ' GetPath returns text with extra data after ">"; only the part before it is a
                ' path. Example: "A\B\C.pdf>x" becomes "A\B\C.pdf" and then its directory "A\B".
                ' Without a ">" no folder is marked.
                If path1.Contains(">") Then
                    path1 = path1.Substring(0, path1.IndexOf(">"))
                    path1 = Path.GetDirectoryName(path1)
                    'Condition below checks if the file's parent folder is same as current file's parent in grid FILEID 
                    'EndsWith is used because a current folder entry whose path has " " or "/" would otherwise not appear in the grid
                    If objMain.tcmain.SelectedTabPage.Tag.ToString.EndsWith(path1) Then
                        ' When the current tab shows that folder, its hash table entry is marked
                        ' and the tab refilled; otherwise only the entry is marked.
                        EditHashTable((Path.GetFileName(path1)), True)
                        objMain.FillTabPage()
                    Else
                        EditHashTable(Path.GetFileName(path1), True)
                    End If
                End If
                ' The flag is set before Me.Close so the close handling can see the form closed
                ' because of a check-in.
                IsCloseByCheckIn = True
                Me.Close()

            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Saves edits, captures page count and thumbnail, checks the file in through clsFile.CheckIn,
    ''' then updates the main window's grid row and menus.
    ''' </summary>
    Private Sub CheckInFromPDF()

        Try
            Dim dtrESID As DataRow
            ' A row with the NAME, PATH, ID, SIZE and OCR fields is built from this table's schema
            ' and passed to clsFile.CheckIn as the description of the file.
            Dim dtPages As New DataTable
            Dim hdrCols(4) As DataColumn
            hdrCols(0) = New DataColumn("NAME", Type.GetType("System.String"))
            hdrCols(1) = New DataColumn("PATH", Type.GetType("System.String"))
            hdrCols(2) = New DataColumn("ID", Type.GetType("System.String"))
            hdrCols(3) = New DataColumn("SIZE", Type.GetType("System.Double"))
            hdrCols(4) = New DataColumn("OCR", Type.GetType("System.Double"))
            dtPages.Columns.AddRange(hdrCols)
            dtrESID = dtPages.NewRow

            Dim str() As String

            dtrESID("NAME") = Path.GetFileName(strfladrs)
            dtrESID("ID") = Path.GetFileName(strFullParentIDPath)
            ' PATH keeps only the text before the first ">" of GetPath's result, or the whole
            ' string when there is none.
            str = GetPath(dtrESID("ID"), "N").Split(">"c)
            dtrESID("PATH") = str(0)
            dtrESID("OCR") = OCR.ReOCR

            ' SIZE holds the file size stored in CONTAINER before this check-in; single quotes in
            ' the ID are doubled to keep the SQL literal intact.
            dtrESID("SIZE") = objDB.cmdExecuteScalar("SELECT FILESIZE FROM CONTAINER WHERE FILEID=" & "'" & Replace(Convert.ToString(dtrESID("ID")), "'", "''") & "'", False)

            ' Unsaved edits are written to strfladrs first, so the page count and thumbnail below
            ' reflect the edited file.
            If (AxVSPDFEdit1.Changed = True) Then
                Me.AxVSPDFEdit1.SaveEx(strfladrs, TxVSPDFSaveMode.vsSaveFree)
            End If
            Dim pgcount As Integer
            ' The page count is read before the editor is reset with New(); it later fills
            ' PAGECOUNT and enables or disables the next-page button.
            pgcount = AxVSPDFEdit1.pageCount

            AxVSPDFEdit1.New()
            Application.DoEvents()
            Dim buffer1() As Byte
            ' Password-protected files get no thumbnail (Nothing); otherwise one is built from the
            ' saved file at the WT by HT size.
            If blnPswdProt = False Then
                buffer1 = CreateThumbnailNew(strfladrs, WT, HT, pgcount, 1)
            Else
                buffer1 = Nothing
            End If

            Dim localID As String
            If objMain.trvExplorer.FocusedNode.Tag.ToString().StartsWith("DR") Then
                localID = objMain.trvExplorer.FocusedNode(1)
            Else
                localID = objMain.trvExplorer.FocusedNode.Tag
            End If

            Dim strID As String
            ' When the focused tree folder is not the document's folder, that folder's hash table
            ' entry is marked instead of updating grid rows.
            If localID <> strFullParentIDPath.Substring(strFullParentIDPath.LastIndexOf("\") - 10, 10) Then
                'For online file path
                EditHashTable(Path.GetFileName(objMain.trvExplorer.FocusedNode("PATH")), True)
            End If
            If objMain.Visible Then
                objMain.Focus()
            End If
            ' strID is the document's folder ID, taken from the link path for links so it matches
            ' the grid the link was opened from.
            If blnIsLink Then  'For Link
                strID = strFullParentIDPathLnk.Substring(strFullParentIDPathLnk.LastIndexOf("\") - 10, 10)
            Else
                strID = strFullParentIDPath.Substring(strFullParentIDPath.LastIndexOf("\") - 10, 10)
            End If

            Dim IsCheckout As Boolean
            ' CheckIn returns whether the file is still checked out through IsCheckout; a True
            ' result means the check-in went through.
            If clsFile.CheckIn(True, IsCheckout, dtrESID, clsFile.OpenMode.other, "") Then

                'Audit Trail: marks the close as caused by check-in
                IsCloseByCheckIn = True
                ' The form closes at once, but this method keeps running to update the main window
                ' below.
                Me.Close()

                ' When clsFile.blnCheckinClose is True the grid refresh is skipped entirely.
                If clsFile.blnCheckinClose <> True Then                 '*** V-773.2 2.7.2  
                    If localID = strID Or objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                        For grdRow As Integer = 0 To objMain.gvActiveView.RowCount - 1
                            If blnIsLink = False Then  'For Link
                                If objMain.gvActiveView.GetRowCellValue(grdRow, "PATH").ToString = strFullParentIDPath Then
                                Else
                                    Continue For
                                End If
                            ElseIf blnIsLink = True Then
                                If objMain.gvActiveView.GetRowCellValue(grdRow, "PATH").ToString = strFullParentIDPathLnk Then
                                Else
                                    Continue For
                                End If
                            End If

                            ' The new thumbnail bytes go into THUMBNAIL; for password-protected
                            ' files this is Nothing.
                            objMain.gvActiveView.SetRowCellValue(grdRow, "THUMBNAIL", buffer1)

                            ' Only the focused row refreshes the profile pane and the next-page
                            ' button: e.g. pgcount 3 enables it, pgcount 1 disables it.
                            If objMain.gvActiveView.FocusedRowHandle = grdRow Then
                                ShowProfile(Path.GetFileName(strFullParentIDPath))

                                If pgcount > 1 Then
                                    objMain.cmdNextPg.Enabled = True
                                Else
                                    objMain.cmdNextPg.Enabled = False
                                End If

                            End If
                            ' A missing thumbnail falls back to the large icon for the Name
                            ' extension; otherwise the bytes are decoded into a Bitmap for
                            ' PICTURE.
                            If objMain.gvActiveView.GetRowCellValue(grdRow, "THUMBNAIL") Is DBNull.Value Then
                                objMain.gvActiveView.SetRowCellValue(grdRow, "PICTURE", getLargeIcon(Path.GetExtension(objMain.gvActiveView.GetRowCellValue(grdRow, "Name"))))
                            Else
                                Dim objMemStmTmb As New MemoryStream(buffer1)
                                Dim objImgTmb As Image
                                objImgTmb = New Bitmap(objMemStmTmb)
                                objMain.gvActiveView.SetRowCellValue(grdRow, "PICTURE", objImgTmb)
                            End If
                            ' If CheckIn reports the file as still checked out, the checkout
                            ' columns and icon are left as they are.
                            If IsCheckout = False Then
                                objMain.gvActiveView.SetRowCellValue(grdRow, "CHECK OUT", DBNull.Value)
                                objMain.gvActiveView.SetRowCellValue(grdRow, "OUT BY", "")

                                If blnIsLink Then

                                    objMain.gvActiveView.SetRowCellValue(grdRow, "ICON", GetIconIDX(Path.GetExtension(strfladrs), 0, objMain.gvActiveView.GetRowCellValue(grdRow, "DOCTYPE"), True)) '*** V-739/V-763 1.6.2       
                                Else
                                    objMain.gvActiveView.SetRowCellValue(grdRow, "ICON", GetIconIDX(Path.GetExtension(strfladrs), 0, objMain.gvActiveView.GetRowCellValue(grdRow, "DOCTYPE"), False)) '*** V-739/V-763 1.6.2
                                End If

                            End If
                            ' Both dates use server time rather than the local clock, so they
                            ' agree with what other clients see.
                            objMain.gvActiveView.SetRowCellValue(grdRow, "MODIFIED DATE", GetServerDateTime())
                            objMain.gvActiveView.SetRowCellValue(grdRow, "ACCESSED DATE", GetServerDateTime())
                            objMain.gvActiveView.SetRowCellValue(grdRow, "PAGECOUNT", pgcount)
                            Dim filesize As Double
                            ' The size is read again after check-in, so it reflects the newly
                            ' stored file rather than the SIZE sent above.
                            filesize = objDB.cmdExecuteScalar("SELECT FILESIZE FROM CONTAINER WHERE FILEID ='" & Replace(Convert.ToString(objMain.gvActiveView.GetRowCellValue(grdRow, "ID")), "'", "''") & "'", False)
                            Dim displaysze As String
                            ' CInt rounds half to even: 1536 bytes gives 1.5, shown as "2 KB";
                            ' 2560 gives 2.5, shown as "2 KB"; 300 bytes gives "0 KB", which is
                            ' raised to "1 KB".
                            displaysze = CStr(CInt((filesize / 1024))) & " KB"
                            If displaysze = "0 KB" Then
                                displaysze = "1 KB"
                            End If
                            objMain.gvActiveView.SetRowCellValue(grdRow, "DISPLAY SIZE", displaysze.ToString)
                            objMain.gvActiveView.SetRowCellValue(grdRow, "SIZE", filesize.ToString)

                            If objMain.PnlBottom Is Nothing = False AndAlso objMain.PnlBottom.Visible Then
                                If blnClickOnGrid Then
                                    ' With the info panel visible and the grid as the source, the
                                    ' GENERAL and VERSION tables are dropped so TabInformation
                                    ' starts without the old copies for the selected info tab.
                                    If objMain.dsInfo.Tables.Contains("GENERAL") Then
                                        objMain.dsInfo.Tables.Remove("GENERAL")
                                    End If

                                    If objMain.dsInfo.Tables.Contains("VERSION") Then
                                        objMain.dsInfo.Tables.Remove("VERSION")
                                    End If

                                    objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, "")
                                End If
                            End If
                        Next grdRow
                    Else
                        ' The grid doesn't show this folder, so only the focused tree node's hash
                        ' table entry is marked.
                        EditHashTable(Path.GetFileName(objMain.trvExplorer.FocusedNode("PATH")), True)
                    End If

                End If  '*** V-773.2 2.7.2  
            End If

            ' Menus are refreshed whether or not the check-in succeeded: the grid menu when the
            ' action came from the grid, otherwise the tree node's menu.
            If blnClickOnGrid Then
                objMain.GridSelectionMenu(False, "E", "N", False)
            Else
                objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Control Events"

    ''' <summary>
    ''' Choice 0 prints all pages and 1 the current page; any other choice leaves printWhat
    ''' unchanged. blnPrintOptions keeps the checkbox state, and cancelling changes nothing.
    ''' </summary>
    Private Sub btnPrintOptions_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPrintOptions.ItemClick
        Dim frm As New frmpdfPrinter
        Try
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If frm.rgpPrint.SelectedIndex = 0 Then
                    Me.AxVSPDFEdit1.printer.printWhat = TxVSPDFPrintWhat.vsPrintAll
                ElseIf frm.rgpPrint.SelectedIndex = 1 Then
                    Me.AxVSPDFEdit1.printer.printWhat = TxVSPDFPrintWhat.vsPrintCurPage
                End If
                blnPrintOptions = frm.chkPrint.Checked
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Switches the viewer to the object-edit tool; this handler has no Handles clause, so it runs
    ''' only if attached elsewhere.
    ''' </summary>
    Private Sub btnGraphic_Select_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            Me.AxVSPDFEdit1.ViewerTool = CType(TxVSViewerTool.vsToolObjectEdit, VSPDFEditorX.TxVSViewerTool)  ' rev 706.3
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    '*** V-694.1 V-769.2 ADD New option to select and move a snap shot of a selected 
    '*** area of a PDF, this way you can control the screen print option even if it is off.
    Private Sub tbtnsnapshot_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSnapshot.ItemClick, tbtnsnapshot.ItemClick
        Try
            ' Snapshot uses the same object-edit tool as selection; the only difference is
            ' blnCamera being set to True first.
            blnCamera = True
            Me.AxVSPDFEdit1.ViewerTool = CType(TxVSViewerTool.vsToolObjectEdit, VSPDFEditorX.TxVSViewerTool)  '*** V-694.1
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub btnGrpSelection_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnGroup.ItemClick, btnGrpSelection.ItemClick
        Try '*** V-671 13.8
            ' Grouping runs only when objpdf is set; otherwise the click does nothing.
            If objpdf IsNot Nothing Then
                AxVSPDFEdit1.GroupSelection()
            End If
            '*** V-671 13.8
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub btnuUnGrpSelection_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnUnGroup.ItemClick, btnuUnGrpSelection.ItemClick
        Try
            '*** V-671 13.8
            If objpdf IsNot Nothing Then
                ' Like grouping, ungrouping is skipped while objpdf is Nothing.
                AxVSPDFEdit1.UnGroupSelection()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub tbtnFront_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnBringFront.ItemClick, tbtnFront.ItemClick
        Try
            ' The z-order change applies to the editor's current selection object.
            If objpdf IsNot Nothing Then  '*** V-671 13.8

                '*** V-671 13.6
                Me.AxVSPDFEdit1.getSelectionObject.BringToFront()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub tbtnsendback_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSendBack.ItemClick, tbtnsendback.ItemClick
        Try
            '*** V-671 13.6
            If objpdf IsNot Nothing Then
                ' Sending to back likewise acts on the current selection and is skipped while
                ' objpdf is Nothing.
                Me.AxVSPDFEdit1.getSelectionObject.SendToBack()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmPdfEditor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub btnGotoPage_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnGotoPage.ItemClick
        Try
            ' A new go-to dialog sized to the current page count is created only while blnfrmGoto
            ' is False; otherwise the existing objfrmPdfGoto is shown again. OK moves to the spin
            ' editor's page number.
            If blnfrmGoto = False Then
                objfrmPdfGoto = New FrmPDFGoTo(Me.AxVSPDFEdit1.pageCount)
            End If

            If objfrmPdfGoto.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.AxVSPDFEdit1.CurrentPage = objfrmPdfGoto.spnpgno.EditValue
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    '*** V-718 2.6
    Private Sub mnuAllPages_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuAllPages.ItemClick, btnrotaterightall.ItemClick
        ' Rotates every page right by making each page current in turn and calling
        ' rotatePage(True), inside beginUpdate/endUpdate, then returns to the page that was
        ' current before.
        Dim wh As Integer
        Dim i As Integer
        Try
            ' The viewer tool is cleared before the pages are changed.
            setViewTool_None()  '*** V-718 2.6
            WaitCursor()  ' rev 631.2
            ' The current page goes through Short, so a page number above 32767 throws and is
            ' caught below.
            wh = CType(Me.AxVSPDFEdit1.CurrentPage, Short)

            Me.AxVSPDFEdit1.beginUpdate()
            For i = 1 To Me.AxVSPDFEdit1.pageCount
                Me.AxVSPDFEdit1.CurrentPage = i
                Me.AxVSPDFEdit1.rotatePage(True) 'Rev#24.0
            Next
            Me.AxVSPDFEdit1.endUpdate()
            DefaultCursorSB()  ' rev 631.2
            Me.AxVSPDFEdit1.CurrentPage = wh
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    '*** V-718 2.6
    Private Sub mnuAllPagesL_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuAllPagesL.ItemClick, btnrotateleftAll.ItemClick
        ' Same as the right rotation, but rotatePage(False) turns each page left.
        Dim wh As Integer
        Dim i As Integer
        Try
            setViewTool_None()  '*** V-718 2.6
            WaitCursor()  ' rev 631.2
            wh = CType(Me.AxVSPDFEdit1.CurrentPage, Short)
            Me.AxVSPDFEdit1.beginUpdate()
            For i = 1 To Me.AxVSPDFEdit1.pageCount
                Me.AxVSPDFEdit1.CurrentPage = i
                Me.AxVSPDFEdit1.rotatePage(False) 'Rev#24.0
            Next
            Me.AxVSPDFEdit1.endUpdate()
            DefaultCursorSB()  ' rev 631.2
            Me.AxVSPDFEdit1.CurrentPage = wh
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub AxVSPDFEdit1_OnObjectCreated(sender As System.Object, e As AxVSPDFEditorX.IVSPDFEditEvents_OnObjectCreatedEvent) Handles AxVSPDFEdit1.OnObjectCreated '*** V794.1
        ' Link annotations are tested first, so they return here and never reach the annotation
        ' branch, even if they also count as annotation objects.
        If (TypeOf e.obj Is VSPDFEditorX.VSPDFLinkAnnotationObj) Then

            Exit Sub
        End If
        If (TypeOf e.obj Is VSPDFEditorX.VSPDFAnnotationObj) Then

            ' Any other new annotation switches the viewer tool to value 1 and sets blnNewStamp
            ' for code elsewhere in the form.
            Me.AxVSPDFEdit1.ViewerTool = CType(1, VSPDFEditorX.TxVSViewerTool)
            blnNewStamp = True
        End If
    End Sub

#End Region

End Class
