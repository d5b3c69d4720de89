' Handles the scanner form's image editing, zone OCR and option panels. GdViewer1_MouseUp ends a
' drag on the viewer: it paints highlight or white-out rectangles on the page held in
' Main_image_id, adds a row to dtChanges for each edit and refreshes the page through dvScan, or
' runs Tesseract OCR on the selected zone and fills the focused field. Toolbar handlers choose the
' mode by setting the shared flags blnhighlight, blnerase and blnstamp, which the mouse-up handler
' reads. The remaining handlers set the highlight colour, hide grpAdvancedOptions on dock panel
' events, match the scan-mode controls to the chosen file format, and reset the scanning session
' on cancel.
Imports System.Data
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DVCommon.ModMain
Imports DVImageViewer.DVViewer
Imports GdPicture
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports System.Drawing

Imports DevExpress.XtraBars.Docking
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Three independent checks run in order. First, highlight or erase is processed only when
    ''' blnmousedown was set by a preceding mouse-down. Then the selection erase runs and, after it,
    ''' zone OCR; both depend only on their own flag and on a rectangle being present. Every
    ''' exception is logged and, when show_error is set, shown.
    ''' </summary>
    Private Sub GdViewer1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GdViewer1.MouseUp
        Try
            If blnmousedown Then
                If blnhighlight Then
                    If GdViewer1.IsRect Then
                        ' A bitonal page can't hold the translucent colour fill, so it is first
                        ' converted to 24 bpp RGB. If that conversion fails, highlight mode is
                        ' switched off and the handler returns before blnmousedown is reset below.
                        If oGdPictureImaging.IsBitonal(Main_image_id) Then
                            If oGdPictureImaging.ConvertTo24BppRGB(Main_image_id) <> GdPicture.GdPictureStatus.OK Then
                                blnhighlight = False
                                Return
                            End If
                        End If
                        ' The rectangle is read in document (image) coordinates, not screen
                        ' pixels. clr has alpha 100 from tbClrHigh_EditValueChanged, so the fill
                        ' tints the page without hiding it.
                        GdViewer1.GetRectCoordinatesOnDocument(x1, y1, wd, ht1)
                        oGdPictureImaging.DrawFilledRectangle(Main_image_id, x1, y1, wd, ht1, clr, True)
                        GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                        GdViewer1.ClearRect()
                        Dim objRow As DataRow
                        ' Logs the edit in dtChanges. PKID comes from the shared counter: if
                        ' pkChangeid is 4, the row gets 5 and the counter becomes 5, so keys stay
                        ' sequential. DSNAME embeds dscounter: with dscounter 3 it is
                        ' "Scannerxml_3.xml".
                        objRow = dtChanges.NewRow()
                        objRow("PKID") = pkChangeid + 1
                        pkChangeid = pkChangeid + 1
                        objRow("ACTIONID") = ActionId.Highlight
                        objRow("VIEWMODE") = 1
                        objRow("DSNAME") = "Scannerxml_" & dscounter & ".xml"
                        objRow("UNDOFLAG") = 0
                        objRow("CURRENT_PAGENAME") = strCurrentfilename
                        objRow("PAGEID") = iCurrtentPageID
                        objRow("ACTION NAME") = My.Resources.Scanner_dtchanges_act_highlight
                        dtChanges.Rows.Add(objRow)
                        ShowPageAfterChanges()
                        ' dvScan.UpdateImage receives a one-element list holding only the current
                        ' page ID.
                        Dim arrImgIds As New ArrayList
                        arrImgIds.Add(iCurrtentPageID)
                        dvScan.UpdateImage(arrImgIds)
                    End If
                ElseIf blnerase Then
                    Dim objRow As DataRow
                    objRow = dtChanges.NewRow()
                    objRow("PKID") = pkChangeid + 1
                    pkChangeid = pkChangeid + 1
                    objRow("ACTIONID") = ActionId.Eraser
                    objRow("VIEWMODE") = 1
                    objRow("DSNAME") = "Scannerxml_" & dscounter & ".xml"
                    objRow("UNDOFLAG") = 0
                    objRow("CURRENT_PAGENAME") = strCurrentfilename
                    objRow("PAGEID") = iCurrtentPageID
                    objRow("ACTION NAME") = My.Resources.Scanner_dtchanges_act_erase
                    dtChanges.Rows.Add(objRow)
                    ShowPageAfterChanges()
                    Dim arrImgIds As New ArrayList
                    arrImgIds.Add(iCurrtentPageID)
                    dvScan.UpdateImage(arrImgIds)
                End If
                ' Cleared for both modes, so the next mouse-up does nothing until a new mouse-down
                ' sets it again.
                blnmousedown = False
            End If
            ' Selection erase paints the rectangle white, then restores the page's original depth:
            ' a bitonal page goes back to 1 bpp and a grayscale page to 8 bpp grayscale. Colour
            ' pages are only filled. The change row is logged like an Eraser action, but here
            ' UpdateImage runs before ShowPageAfterChanges.
            If GdViewer1.IsRect AndAlso blnselectionerase Then
                Dim x, ht, wd, y As Integer
                GdViewer1.GetRectCoordinatesOnDocument(x, y, wd, ht)
                If oGdPictureImaging.IsBitonal(Main_image_id) Then
                    oGdPictureImaging.DrawFilledRectangle(Main_image_id, x, y, wd, ht, Color.White, True)
                    oGdPictureImaging.ConvertTo1Bpp(Main_image_id)
                ElseIf oGdPictureImaging.GetImageColorSpace(Main_image_id) = ImageColorSpace.ImageColorSpaceGRAY Then
                    oGdPictureImaging.DrawFilledRectangle(Main_image_id, x, y, wd, ht, Color.White, True)
                    oGdPictureImaging.ConvertTo8BppGrayScaleAdv(Main_image_id)
                Else
                    oGdPictureImaging.DrawFilledRectangle(Main_image_id, x, y, wd, ht, Color.White, True)
                End If
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                GdViewer1.ClearRect()
                Dim objRow As DataRow
                objRow = dtChanges.NewRow()
                objRow("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                objRow("ACTIONID") = ActionId.Eraser
                objRow("VIEWMODE") = 1
                objRow("DSNAME") = "Scannerxml_" & dscounter & ".xml"
                objRow("UNDOFLAG") = 0
                objRow("CURRENT_PAGENAME") = strCurrentfilename
                objRow("PAGEID") = iCurrtentPageID
                objRow("ACTION NAME") = My.Resources.Scanner_dtchanges_act_erase
                dtChanges.Rows.Add(objRow)
                Dim arrImgIds As New ArrayList
                arrImgIds.Add(iCurrtentPageID)
                dvScan.UpdateImage(arrImgIds)
                ShowPageAfterChanges()
            End If


            If blnZoneOCR Then
                If GdViewer1.IsRect Then
                    ' The coordinates are declared As Object and passed to
                    ' GetRectCoordinatesOnDocument and SetROI as they are.
                    Dim x, y, wd, ht As Object
                    GdViewer1.GetRectCoordinatesOnDocument(x, y, wd, ht)
                    ' The ROI limits the Tesseract pass to the selected zone. The OCR data folder
                    ' is the OCR subfolder under the application startup path, and the language is
                    ' OCRLang. The result is cleaned by RemoveUnreadablechrs and trimmed.
                    oGdPictureImaging.SetROI(x, y, wd, ht)
                    ocrtext = RemoveUnreadablechrs(oGdPictureImaging.OCRTesseractDoOCR(Main_image_id, OCRLang, Application.StartupPath & "\OCR")).Trim
                    ' When focus isn't on a text editor or a profile property control, the OCR
                    ' text goes to the name field of the active mode: index 0 of rdgScanner uses
                    ' txtSimFlNm, any other index uses txtBatName.
                    If (TypeOf focusedcontrol Is TextBoxMaskBox Or TypeOf focusedcontrol Is TextEdit Or TypeOf focusedcontrol Is ProfileProperty.ProfileProperty) = False Then
                        If rdgScanner.SelectedIndex = 0 Then
                            focusedcontrol = txtSimFlNm
                            txtSimFlNm.Focus()
                        Else
                            focusedcontrol = txtBatName
                            txtBatName.Focus()
                        End If
                    End If
                    If TypeOf focusedcontrol Is TextBoxMaskBox Or TypeOf focusedcontrol Is TextEdit Then
                        Dim objtxteditor As TextEdit
                        If TypeOf focusedcontrol Is TextBoxMaskBox Then
                            ' A TextBoxMaskBox is the inner edit box, so its parent TextEdit is
                            ' the editor that receives the value.
                            objtxteditor = DirectCast(DirectCast(focusedcontrol, DevExpress.XtraEditors.TextBoxMaskBox).Parent, DevExpress.XtraEditors.TextEdit)
                        ElseIf TypeOf focusedcontrol Is TextEdit Then
                            objtxteditor = DirectCast(focusedcontrol, DevExpress.XtraEditors.TextEdit)
                        End If
                        GdViewer1.ClearRect()
                        oGdPictureImaging.ResetROI()

                        ' Focus moves along a chain: name, then description, then the first TEXT
                        ' row of the profile grid, and back to the name field when no TEXT row
                        ' exists. A name longer than 150 characters is cut to its first 149 (200
                        ' characters give 149), while exactly 150 is kept whole. A text editor
                        ' with any other name gets no value.
                        If rdgScanner.SelectedIndex = 0 Then
                            If objtxteditor.Name = "txtSimFlNm" Then
                                If Not ocrtext.Length > 150 Then
                                    objtxteditor.EditValue = ocrtext
                                Else
                                    objtxteditor.EditValue = ocrtext.Substring(0, 149)
                                End If
                                focusedcontrol = txtSimDesc
                                txtSimDesc.Focus()
                            ElseIf objtxteditor.Name = "txtSimDesc" Then
                                ' Descriptions over 500 characters are cut to their first 499; 500
                                ' or fewer are kept as is.
                                If Not ocrtext.Length > 500 Then
                                    objtxteditor.EditValue = ocrtext
                                Else
                                    objtxteditor.EditValue = ocrtext.ToString.Substring(0, 499)
                                End If
                                focusedcontrol = PropProfSim
                                Dim grdprop As GridControl
                                Dim grdview As GridView
                                grdprop = PropProfSim.gdProfile
                                grdview = grdprop.MainView
                                grdprop.Focus()
                                Dim blnnxtrowset As Boolean = False
                                ' Rows are scanned from the top. DATATYPE is compared upper-cased
                                ' with the Cl_En culture, so "text" also matches. The first match
                                ' gets the focused PROPERTYVALUE cell.
                                For intIndex As Integer = 0 To grdview.RowCount - 1
                                    If grdview.GetRowCellValue(intIndex, "DATATYPE").ToString.ToUpper(Cl_En) = "TEXT" Then

                                        grdview.FocusedColumn = grdview.Columns("PROPERTYVALUE")
                                        grdview.FocusedRowHandle = intIndex
                                        blnnxtrowset = True
                                        grdview.SelectCell(intIndex, grdview.Columns("PROPERTYVALUE"))
                                        Exit For
                                    End If
                                Next
                                If blnnxtrowset = False Then
                                    If rdgScanner.SelectedIndex = 0 Then
                                        focusedcontrol = txtSimFlNm
                                        txtSimFlNm.Focus()
                                    Else
                                        focusedcontrol = txtBatName
                                        txtBatName.Focus()
                                    End If
                                End If
                            End If
                        Else
                            ' Batch mode follows the same chain and limits as single mode, using
                            ' txtBatName, txtBatDesc and profpropbat.
                            If objtxteditor.Name = "txtBatName" Then
                                If Not ocrtext.Length > 150 Then
                                    objtxteditor.EditValue = ocrtext
                                Else
                                    objtxteditor.EditValue = ocrtext.Substring(0, 149)
                                End If
                                focusedcontrol = txtBatDesc
                                txtBatDesc.Focus()
                            ElseIf objtxteditor.Name = "txtBatDesc" Then
                                If Not ocrtext.Length > 500 Then
                                    objtxteditor.EditValue = ocrtext
                                Else
                                    objtxteditor.EditValue = ocrtext.ToString.Substring(0, 499)
                                End If
                                focusedcontrol = profpropbat
                                Dim grdprop As GridControl
                                Dim grdview As GridView
                                grdprop = profpropbat.gdProfile
                                grdview = grdprop.MainView
                                grdprop.Focus()
                                Dim blnnxtrowset As Boolean = False
                                For intIndex As Integer = 0 To grdview.RowCount - 1
                                    If grdview.GetRowCellValue(intIndex, "DATATYPE").ToString.ToUpper(Cl_En) = "TEXT" Then
                                        grdview.FocusedColumn = grdview.Columns("PROPERTYVALUE")
                                        grdview.FocusedRowHandle = intIndex

                                        grdview.SelectCell(intIndex, grdview.Columns("PROPERTYVALUE"))
                                        blnnxtrowset = True
                                        Exit For
                                    End If
                                Next
                                If blnnxtrowset = False Then
                                    If rdgScanner.SelectedIndex = 0 Then
                                        focusedcontrol = txtSimFlNm
                                        txtSimFlNm.Focus()
                                    Else
                                        focusedcontrol = txtBatName
                                        txtBatName.Focus()
                                    End If
                                End If
                            End If
                        End If


                    ElseIf TypeOf focusedcontrol Is ProfileProperty.ProfileProperty Then
                        ' For a profile grid, the text is written only when the focused row's
                        ' DATATYPE is TEXT. The cell editor is opened and its text set, and text
                        ' over 256 characters is cut to 255. Focus then moves on whether or not
                        ' text was written.
                        Dim objProfileproperty As ProfileProperty.ProfileProperty
                        objProfileproperty = focusedcontrol
                        Dim grdprop As GridControl
                        Dim grdview As GridView
                        grdprop = objProfileproperty.gdProfile
                        grdview = grdprop.MainView
                        grdprop.Focus()
                        If grdview.GetRowCellValue(grdview.FocusedRowHandle, "DATATYPE").ToString.ToUpper(Cl_En) = "TEXT" Then

                            grdview.ShowEditor()

                            If ocrtext.Length > 256 Then
                                grdview.ActiveEditor.Text = ocrtext.Substring(0, 255)
                            Else
                                grdview.ActiveEditor.Text = ocrtext

                            End If

                        End If
                        GdViewer1.ClearRect()
                        oGdPictureImaging.ResetROI()
                        ' On the last row, focus wraps to the name field. Otherwise rows after the
                        ' focused one are searched for the next TEXT row, and focus also goes to
                        ' the name field when none is found.
                        If grdview.FocusedRowHandle = grdview.RowCount - 1 Then
                            If rdgScanner.SelectedIndex = 0 Then
                                focusedcontrol = txtSimFlNm
                                txtSimFlNm.Focus()
                            Else
                                focusedcontrol = txtBatName
                                txtBatName.Focus()
                            End If
                        Else
                            Dim blnnxtrowsonset As Boolean = False
                            For intIndex As Integer = grdview.FocusedRowHandle + 1 To grdview.RowCount - 1
                                If grdview.GetRowCellValue(intIndex, "DATATYPE").ToString.ToUpper(Cl_En) = "TEXT" Then

                                    grdview.FocusedColumn = grdview.Columns("PROPERTYVALUE")
                                    grdview.FocusedRowHandle = intIndex
                                    blnnxtrowsonset = True
                                    grdview.SelectCell(intIndex, grdview.Columns("PROPERTYVALUE"))
                                    Exit For
                                End If
                            Next
                            If blnnxtrowsonset = False Then
                                If rdgScanner.SelectedIndex = 0 Then
                                    focusedcontrol = txtSimFlNm
                                    txtSimFlNm.Focus()
                                Else
                                    focusedcontrol = txtBatName
                                    txtBatName.Focus()
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Removes the nine characters | / \ : ? * &lt; &gt; and the double quote from a string, for
    ''' example "a/b:c?" becomes "abc". If any step throws, the string as changed so far is
    ''' returned. A Nothing input throws on the first Replace and is returned as Nothing.
    ''' </summary>
    Private Function RemoveSpecialChars(ByVal str As String) As String
        Try
            str = str.Replace("|", "")
            str = str.Replace("/", "")
            str = str.Replace("\", "")
            str = str.Replace(":", "")
            str = str.Replace("?", "")
            str = str.Replace("*", "")
            str = str.Replace("<", "")
            str = str.Replace(">", "")
            str = str.Replace("""", "")
            Return str

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
            Return str
        End Try
    End Function

    ''' <summary>
    ''' Keeps the picked colour's RGB but sets alpha to 100 of 255. Picking (255,255,0) gives ARGB
    ''' (100,255,255,0) for the highlight fill in GdViewer1_MouseUp. An EditValue that isn't a Color
    ''' fails the cast, which is logged, and clr keeps its old value.
    ''' </summary>
    Private Sub tbClrHigh_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles tbClrHigh.EditValueChanged
        Try
            Dim c As Color = DirectCast(tbClrHigh.EditValue, Color)
            clr = Color.FromArgb(100, CInt(c.R), CInt(c.G), CInt(c.B))
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub tbtnStamp_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnStamp.ItemClick
        Try
            ' On a bitonal page the user confirms with message A237, prefixed with "Stamping  ".
            ' Answering No leaves every mode flag as it was.
            If oGdPictureImaging.IsBitonal(Main_image_id) Then
                If DevExpress.XtraEditors.XtraMessageBox.Show("Stamping  " & Message("A237"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If
            ' Stamp mode clears highlight and erase; blnselectionerase and blnZoneOCR are left as
            ' they are. Area-selection mouse mode lets the user drag the rectangle.
            blnstamp = True
            blnhighlight = False
            blnerase = False
            GdViewer1.MouseMode = GdPicture.ViewerMouseMode.MouseModeAreaSelection
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub tbtnHighlight_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnHighlight.ItemClick
        Try
            ' Same confirmation as stamping, without the prefix, with the form as owner of the
            ' message box.
            If oGdPictureImaging.IsBitonal(Main_image_id) Then
                If DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A237"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If

            End If

            blnhighlight = True
            blnstamp = False
            blnerase = False
            ' Entering highlight mode also hides the crop bar and clears the stamp and erase
            ' flags.
            BarCrop.Visible = False
            GdViewer1.MouseMode = GdPicture.ViewerMouseMode.MouseModeAreaSelection
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Closing, resizing or changing the visibility of DockPanel1 always hides grpAdvancedOptions.
    ''' </summary>
    Private Sub DockPanel1_ClosedPanel(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.Docking.DockPanelEventArgs)
        Try
            grpAdvancedOptions.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub DockPanel1_ClosingPanel(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.Docking.DockPanelCancelEventArgs)
        Try
            grpAdvancedOptions.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub DockPanel1_Resize(ByVal sender As Object, ByVal e As EventArgs)
        Try

            grpAdvancedOptions.Visible = False
            ' The panel width is saved to iScanner_LeftPanel_WD only after blnIntializeDone is
            ' set, so resizes during form setup aren't stored.
            If blnIntializeDone Then iScanner_LeftPanel_WD = DockPanel1.Width

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub DockPanel1_VisibilityChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.VisibilityChangedEventArgs)
        Try
            grpAdvancedOptions.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub DockManager1_ActivePanelChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.ActivePanelChangedEventArgs)
        Try
            ' The group is hidden on an active-panel change only while DockPanel1 is auto-hidden,
            ' and only if the group doesn't hold focus.
            If DockPanel1.Visibility = DockVisibility.AutoHide Then
                If grpAdvancedOptions.Focused = False Then
                    grpAdvancedOptions.Visible = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The sender picks the combo: cmbFileFormat drives the single-scan controls and any other
    ''' sender drives the batch controls. For a new file, an index above 2 sets blndonescanning
    ''' (index 3 sets it True and unchecks OCR), index 2 clears it and keeps chkOCR, and index 0
    ''' locks scan mode to its first entry. Any other index re-enables scan mode only while the
    ''' scanner UI checkbox is off.
    ''' </summary>
    Private Sub cmbFileFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If sender Is cmbFileFormat Then
                If blnApndFlg = False Then
                    If cmbFileFormat.SelectedIndex > 2 Then
                        blndonescanning = True
                    Else
                        blndonescanning = False
                    End If
                    If cmbFileFormat.SelectedIndex <> 2 Then chkOCR.Checked = False
                    If cmbFileFormat.SelectedIndex = 0 Then
                        cmbScanMode.SelectedIndex = 0
                        cmbScanMode.Enabled = False
                    Else
                        If chkScanUI.Checked = False Then cmbScanMode.Enabled = True
                    End If
                Else
                    ' In append mode, the existing target strsaveto decides the rules. A TIFF or
                    ' TIF target uses the index-0 lock, and a PDF target only re-enables scan
                    ' mode. blndonescanning and chkOCR are not changed here.
                    If strsaveto.ToUpper(Cl_En).EndsWith("TIFF") OrElse strsaveto.ToUpper(Cl_En).EndsWith("TIF") Then
                        If cmbFileFormat.SelectedIndex = 0 Then
                            cmbScanMode.SelectedIndex = 0
                            cmbScanMode.Enabled = False
                        Else
                            If chkScanUI.Checked = False Then cmbScanMode.Enabled = True
                        End If
                    ElseIf strsaveto.ToUpper(Cl_En).EndsWith("PDF") Then
                        If chkScanUI.Checked = False Then cmbScanMode.Enabled = True
                    End If
                End If
            Else

                If cmbBatFileFormat.SelectedIndex > 2 Then
                    blndonescanning = True
                Else
                    blndonescanning = False
                End If
                If cmbBatFileFormat.SelectedIndex <> 2 Then chkOCR.Checked = False
                If cmbBatFileFormat.SelectedIndex = 0 Then
                    cmbBatscanmode.SelectedIndex = 0
                    cmbBatscanmode.Enabled = False
                Else
                    If chkBatUI.Checked = False Then cmbBatscanmode.Enabled = True
                End If


            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub chkblnkpg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The blank-page spin editor is enabled exactly when skipping blank pages is checked.
            If chkSkpBlnkPg.Checked Then
                spnBlnkPg.Enabled = True
            Else
                spnBlnkPg.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Nothing is reset unless the user answers Yes to message A277. Thumbnail memory is
            ' released before the scan tables are emptied, and the gallery is then refilled with
            ' arguments 0, -1, -1.
            If DevExpress.XtraEditors.XtraMessageBox.Show(Message("A277"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                dvScan.ReleaseThumnailMemory()
                dsscan.Tables("CHILD").Rows.Clear()
                dsscan.Tables("MASTER").Rows.Clear()
                dtChild.Rows.Clear()
                dtMaster.Rows.Clear()
                dvScan.FillGallery(0, -1, -1)
                profpropbat.dsFl_Prof.Tables("PROPERTIES").Rows.Clear()
                profpropbat.dsFl_Prof.Tables("FILEDETAILS").Rows.Clear()
                ' AcceptChanges after clearing leaves the batch profile tables with no pending row
                ' changes.
                profpropbat.dsFl_Prof.Tables("PROPERTIES").AcceptChanges()
                profpropbat.dsFl_Prof.Tables("FILEDETAILS").AcceptChanges()

                blnscanProf = False
                ' In batch mode the description is blanked, the tree refocuses on strfolderid, and
                ' lookup data for that folder is reloaded with editing allowed.
                If rdgScanner.SelectedIndex = 1 Then
                    txtBatDesc.Text = ""
                    setTreeFocusNode(strfolderid)
                    profpropbat.GetLookupData(strfolderid, False, False)
                    profpropbat.AllowEdit = True
                End If

                ' TotalPagecount runs before the page, document and reverse counters are zeroed.
                TotalPagecount()
                ipagecnt = 0
                iDocucnt = 0
                ireverse = 0
                ' The Tag values "SCAN" and "CLOSE" are set along with the button captions. The
                ' thumbnail view, panels, ribbon and controls return to their pre-scan state.
                btnScan.Text = My.Resources.Scanner_btnScan_Text1
                btnScan.Tag = "SCAN"
                blnscanstart = False
                btnClose.Text = My.Resources.Scanner_btnClose_Text1
                btnClose.Tag = "CLOSE"
                btnFileDocs.Enabled = False
                tbtnThumbnail.Checked = True
                blndonescanning = False
                Enable_DisableAll(1)
                enable_disable_Ribbon(1)
                dvScan.SetReadOnly = False
                DockPanel1.Visibility = DockVisibility.Visible
                DockPanel2.Visibility = DockVisibility.Hidden
                tbstBlbkPg.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                ' In append mode the cancel also resets the editor on objMain, undoes the file
                ' checkout, clears blnApndFlg and closes the form.
                If blnApndFlg Then
                    objMain.AxVSPDFEditmain.New()
                    clsFile.UndoCheckOut()
                    blnApndFlg = False
                    Me.Close()
                End If
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
