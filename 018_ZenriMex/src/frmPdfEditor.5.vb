' Routes the PDF editor form's menu, toolbar, status-bar and popup commands to the AxVSPDFEdit1
' control: clipboard, undo and redo, drawing tools, rotation, zoom, page navigation, view mode and
' page deletion. Most handlers catch every exception, write its text to WriteLog, and show it in a
' message box only when show_error is True. The navigation handlers keep the first, previous, next
' and last buttons in the menu, toolbar and status bar enabled or disabled together according to
' the current page, and they rewrite the page text in bstStPageno. The merge password helper
' repeats a password dialog until the password is accepted or cancelled, and it leaves the outcome
' in strmergepswd.
Imports DVCommon
Imports VSPDFEditorX
Imports VSPDFEditorX.TxVSViewerTool
Imports VSPDFEditorX.TxVSPDFPageNavigation
Imports VSPDFEditorX.TxVSZoomMode
Imports VSPDFEditorX.TxVSViewMode
Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Edit Menu"
    ''' <summary>
    ''' One handler serves the menu, toolbar and popup copy items, so all three behave the same.
    ''' </summary>
    Private Sub btncopy_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btncopy.ItemClick, tbtncopy.ItemClick, popupCopy.ItemClick
        Try
            AxVSPDFEdit1.CopyToClipboard()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Pastes from the clipboard into the document through the control, which decides what the
    ''' clipboard content becomes.
    ''' </summary>
    Private Sub btnpaste_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnpaste.ItemClick, tbtnPaste.ItemClick, popupPaste.ItemClick
        Try
            AxVSPDFEdit1.PasteFromClipboard()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Resets the viewer tool before redoing, and checks RedoAvailable first so that an empty redo
    ''' stack does nothing.
    ''' </summary>
    Private Sub btnredo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnredo.ItemClick, tbtnredo.ItemClick
        Try
            setViewTool_None()
            If AxVSPDFEdit1.RedoAvailable() Then
                AxVSPDFEdit1.EditorRedo()
            End If
        Catch ex As Exception
            ' In this handler, unlike most in this form, the exception is shown without being
            ' logged and without checking show_error.
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub btnUndo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnUndo.ItemClick, tbtnundo.ItemClick
        Try
            setViewTool_None()
            ' Undo runs only when the control reports an available step, so extra clicks past the
            ' oldest edit do nothing.
            If AxVSPDFEdit1.UndoAvailable() Then
                AxVSPDFEdit1.EditorUndo()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub btnselectTxt_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnselectTxt.ItemClick, tbtnseltxt.ItemClick
        Try
            ' The select-text buttons switch the control to the document-move tool.
            AxVSPDFEdit1.ViewerTool = VSCT_MOVEDOC
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub tbtnSelectObject1_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnSelectObject1.ItemClick
        Try
            AxVSPDFEdit1.ViewerTool = VSCT_MOVEOBJECT
            ' This second assignment replaces the first, so the tool left active after the click
            ' is the numeric value 268.
            AxVSPDFEdit1.ViewerTool = 268
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "View Menu "
    Private Sub btnrotateleft_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnrotateleft.ItemClick, tbtnrotateleft.ItemClick
        Try
            setViewTool_None()
            ' False and True select the two rotation directions: this handler passes False and the
            ' rotate-right handler passes True.
            AxVSPDFEdit1.rotatePage(False)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnrotateright_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnrotateright.ItemClick, tbtnrotateright.ItemClick
        Try
            setViewTool_None()
            AxVSPDFEdit1.rotatePage(True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnzoomin_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnzoomin.ItemClick, tbtnzoomin.ItemClick
        Try
            setViewTool_None()
            ' The zoom mode is switched to VSZM_ZOOM before Zoom is read, so a fit mode is
            ' replaced by an explicit percentage that can then be stepped.
            Me.AxVSPDFEdit1.ZoomMode = TxVSZoomMode.VSZM_ZOOM
            ' Steps the zoom up by 10 and keeps the new value in izoom, which the form shares with
            ' the zoom-out handler. For example, 100 becomes 110.
            izoom = AxVSPDFEdit1.Zoom + 10
            AxVSPDFEdit1.Zoom = izoom

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnzoomout_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnzoomout.ItemClick, tbtnzoomout2.ItemClick
        Try
            setViewTool_None()
            ' Here Zoom is read after the mode switch, then lowered by 10. From 100 it becomes
            ' 90.
            AxVSPDFEdit1.ZoomMode = TxVSZoomMode.VSZM_ZOOM
            izoom = AxVSPDFEdit1.Zoom - 10
            AxVSPDFEdit1.Zoom = izoom
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnfitwindow_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnfitwindow.ItemClick, tbtnfitWindows.ItemClick
        Try
            setViewTool_None()
            ' Fit-window, actual-size and fit-width only change ZoomMode and leave izoom as it
            ' was.
            AxVSPDFEdit1.ZoomMode = TxVSZoomMode.VSZM_FITTOWIN
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnactualsize_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnactualsize.ItemClick, tbtnActualSize.ItemClick
        Try
            setViewTool_None()
            AxVSPDFEdit1.ZoomMode = TxVSZoomMode.VSZM_ACTUAL
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnfitwidth_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnfitwidth.ItemClick, tbtnfitwidth.ItemClick
        Try
            setViewTool_None()
            AxVSPDFEdit1.ZoomMode = TxVSZoomMode.VSZM_FITTOW
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnfirstpg_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnfirstpg.ItemClick, btnStFirstPg.ItemClick, tbtnFirstpg.ItemClick
        Try
            setViewTool_None()
            ' Moves the control to page 1. Because the control is then on the first page, this
            ' handler sets the button states directly and does not check the page.
            AxVSPDFEdit1.navigate(VSPN_FIRSTPAGE)
            ' Marks that the page change came from these navigation commands. Other code in the
            ' form reads blnNavigation.
            blnNavigation = True
            ' The status text has the form "<page label>: current / total", for example "Page: 1 /
            ' 12" on a 12-page document.
            bstStPageno.EditValue = My.Resources.PDFEditor_page & ": " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            ' Turns off previous and first in the menu, toolbar and status bar, and turns on next
            ' and last in all three places.
            btnprevpg.Enabled = False
            tbtnprevpg.Enabled = False
            btnfirstpg.Enabled = False
            tbtnFirstpg.Enabled = False
            btnStPrevPg.Enabled = False
            btnStFirstPg.Enabled = False
            btnnextpg.Enabled = True
            tbtnNextpg.Enabled = True
            btnStNextPg.Enabled = True
            btnlastpg.Enabled = True
            tbtnLastpg.Enabled = True
            btnstLastPg.Enabled = True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try


    End Sub

    Private Sub btnprevpg_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnprevpg.ItemClick, tbtnprevpg.ItemClick, btnStPrevPg.ItemClick
        Try
            setViewTool_None()
            AxVSPDFEdit1.navigate(VSPN_PREVPAGE)
            blnNavigation = True
            ' The page is read again after navigate, so the text shows the page the control
            ' actually moved to.
            bstStPageno.EditValue = My.Resources.PDFEditor_page & ": " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            ' On reaching page 1, previous and first are turned off. Otherwise only next and last
            ' are turned on, because stepping back always leaves a page ahead, while previous and
            ' first keep their current state.
            If AxVSPDFEdit1.CurrentPage = 1 Then
                btnprevpg.Enabled = False
                tbtnprevpg.Enabled = False
                btnfirstpg.Enabled = False
                tbtnFirstpg.Enabled = False
                btnStPrevPg.Enabled = False
                btnStFirstPg.Enabled = False
                btnnextpg.Enabled = True
                tbtnNextpg.Enabled = True
                btnStNextPg.Enabled = True
                btnlastpg.Enabled = True
                tbtnLastpg.Enabled = True
                btnstLastPg.Enabled = True
            Else
                btnnextpg.Enabled = True
                tbtnNextpg.Enabled = True
                btnStNextPg.Enabled = True
                btnlastpg.Enabled = True
                tbtnLastpg.Enabled = True
                btnstLastPg.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnnextpg_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnnextpg.ItemClick, tbtnNextpg.ItemClick, btnStNextPg.ItemClick
        Try
            setViewTool_None()
            AxVSPDFEdit1.navigate(VSPN_NEXTPAGE)
            blnNavigation = True
            bstStPageno.EditValue = My.Resources.PDFEditor_page & ": " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            ' At the last page, next and last are turned off. For example, on a 5-page document,
            ' moving from page 4 to page 5 reaches this branch. On an earlier page, previous and
            ' first are turned on because there is now a page behind.
            If AxVSPDFEdit1.CurrentPage = AxVSPDFEdit1.pageCount Then
                btnprevpg.Enabled = True
                tbtnprevpg.Enabled = True
                btnfirstpg.Enabled = True
                tbtnFirstpg.Enabled = True
                btnStPrevPg.Enabled = True
                btnStFirstPg.Enabled = True
                btnnextpg.Enabled = False
                tbtnNextpg.Enabled = False
                btnStNextPg.Enabled = False
                btnlastpg.Enabled = False
                tbtnLastpg.Enabled = False
                btnstLastPg.Enabled = False
            Else
                btnprevpg.Enabled = True
                tbtnprevpg.Enabled = True
                btnfirstpg.Enabled = True
                tbtnFirstpg.Enabled = True
                btnStPrevPg.Enabled = True
                btnStFirstPg.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnlastpg_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnlastpg.ItemClick, tbtnLastpg.ItemClick, btnstLastPg.ItemClick
        Try
            setViewTool_None()
            AxVSPDFEdit1.navigate(VSPN_LASTPAGE)
            blnNavigation = True
            bstStPageno.EditValue = My.Resources.PDFEditor_page & ": " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            ' After jumping to the last page, the states are the reverse of the first-page
            ' handler.
            btnnextpg.Enabled = False
            tbtnNextpg.Enabled = False
            btnStNextPg.Enabled = False
            btnlastpg.Enabled = False
            tbtnLastpg.Enabled = False
            btnstLastPg.Enabled = False
            btnprevpg.Enabled = True
            btnfirstpg.Enabled = True
            tbtnprevpg.Enabled = True
            tbtnFirstpg.Enabled = True
            btnStPrevPg.Enabled = True
            btnStFirstPg.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnsingle_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnsingle.ItemClick, tbtnSingle.ItemClick, btnstSingle.ItemClick
        Try
            ' Switching to single-page view releases the continuous toggle in the status bar, so
            ' only one view-mode button appears pressed.
            AxVSPDFEdit1.viewMode = VSVM_SINGLE
            btnstcontinuous.Down = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btncontinuous_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btncontinuous.ItemClick, tbtncontinuous.ItemClick, btnstcontinuous.ItemClick
        Try
            ' This handler mirrors the single-page one. Its errors are shown without being logged
            ' and without checking show_error.
            AxVSPDFEdit1.viewMode = VSVM_CONTINUOUS
            btnstSingle.Down = False
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Tools"
    Private Sub btnline_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnLine.ItemClick, tbtnLine.ItemClick
        Try
            ' Setting ViewerTool only arms the line tool; the shape is drawn by the user's next
            ' mouse actions in the control.
            AxVSPDFEdit1.ViewerTool = VSCT_CREATELINE
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub btnellipse_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnellipse.ItemClick, tbtnEllipse.ItemClick
        Try
            AxVSPDFEdit1.ViewerTool = VSCT_CREATEELLIPSE

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If


        End Try
    End Sub

    Private Sub btnrectangle_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnrectangle.ItemClick, tbtnRectangle.ItemClick
        Try
            AxVSPDFEdit1.ViewerTool = VSCT_CREATERECTANGLE
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnimage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnimage.ItemClick, tbtnInsImg.ItemClick
        Try
            ' Image and Bezier insertion are started by control methods rather than by a
            ' ViewerTool value.
            AxVSPDFEdit1.CreateImage()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)

            End If
        End Try
    End Sub

    Private Sub btnbezier_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnbezier.ItemClick, tbtnBezier.ItemClick
        Try
            AxVSPDFEdit1.CreateBezier()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btntext_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btntext.ItemClick, tbtntext.ItemClick, tbtnText1.ItemClick
        Try
            AxVSPDFEdit1.ViewerTool = VSCT_CREATETEXT
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnannotation_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnannotation.ItemClick, tbtnnotes.ItemClick
        Try
            ' Starts a text annotation, then turns on the control's popup windows so the
            ' annotation popups can appear.
            AxVSPDFEdit1.CreateTextAnnotation()
            AxVSPDFEdit1.enablePopupWindows = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub btnhigh_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnhigh.ItemClick, tbtnHighlight.ItemClick, tbtnhighlt.ItemClick, tbtnhigh.ItemClick
        Try
            ' Four different buttons share this handler, so each of them selects the same
            ' highlight tool.
            AxVSPDFEdit1.ViewerTool = VSCT_CREATEHILIGHT
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub btndeletepg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btndeletepg.ItemClick, tbtnDeletePg.ItemClick
        ' The variable is declared outside the Try block so that the Finally block can dispose the
        ' dialog on every exit path, including the Exit Sub returns.
        Dim MyFormDelete As frmPdfDelete
        Try
            setViewTool_None()
            MyFormDelete = New frmPdfDelete()
            ' Nothing is deleted unless the user confirms both the delete dialog and the A192
            ' question.
            If (MyFormDelete.ShowDialog(Me) = DialogResult.OK) Then
                If (DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A192"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then

                    ' Option 0 deletes only the current page. It is refused when the document has
                    ' a single page, so the document is never left with zero pages.
                    If MyFormDelete.rdgrpDelete.SelectedIndex = 0 Then
                        If AxVSPDFEdit1.pageCount = 1 Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A214"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                        AxVSPDFEdit1.deletePage((AxVSPDFEdit1.CurrentPage))
                    Else
                        WaitCursor()
                        ' The range option deletes icount + 1 pages starting at spnFrom. The
                        ' request is refused when it would remove every page. For example, with 10
                        ' pages and icount 4, five pages are deleted; with 5 pages and icount 4, 5
                        ' <= 5, so the warning is shown instead.
                        If AxVSPDFEdit1.pageCount <= MyFormDelete.icount + 1 Then

                            DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A214"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub

                        End If
                        ' The start page is read from the spin editor's text and converted with
                        ' CInt. A value that cannot be converted raises an exception, which the
                        ' Catch block handles.
                        AxVSPDFEdit1.deletePages(CInt(MyFormDelete.spnFrom.EditValue.ToString()), MyFormDelete.icount + 1)

                    End If
                End If
                ' This line runs whenever the dialog returned OK, even if the user answered No, so
                ' the page count shown always matches the control.
                bstStPageno.EditValue = My.Resources.PDFEditor_page & ": " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            MyFormDelete.Dispose()

            ' Restores the cursor set by WaitCursor. Because this runs in Finally, it also runs
            ' after an early exit or an exception.
            DefaultCursorSB()
        End Try

    End Sub
#End Region

#Region "Merger Related"

    ''' <summary>
    ''' Asks for the password of the file to be merged and tests it with IsPasswordOK against
    ''' strflnm. The outcome is stored in strmergepswd rather than returned.
    ''' </summary>
    Private Function open_pswdDFile_merge(ByVal strflnm As String) As String

        Try

            ' Any previous password dialog is disposed before a new one is made, so each call or
            ' retry uses a fresh form with an empty text box.
            If objfrmpswd IsNot Nothing Then
                objfrmpswd.Dispose()
            End If
            objfrmpswd = New frmPdfPswd()
            objfrmpswd.Textbox1.Text = ""
            If (objfrmpswd.ShowDialog() = DialogResult.OK) Then
                If Not AxVSPDFEdit1.IsPasswordOK(strflnm, objfrmpswd.Textbox1.Text.Trim()) Then
                    'password not match prompt msg and ask for new password
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A211"), strDVTitleClient, MessageBoxButtons.OK)
                    ' A wrong password starts a new call, and that call reopens the dialog. The
                    ' user can keep trying until a password matches or the dialog is cancelled,
                    ' which ends the chain.
                    open_pswdDFile_merge(strflnm)
                Else
                    ' Surrounding spaces are trimmed before the check and before the password is
                    ' stored, so " abc " and "abc" are treated the same.
                    strmergepswd = objfrmpswd.Textbox1.Text.Trim()
                End If
            Else
                ' When the dialog is cancelled, strmergepswd is set to "#1" instead of a password,
                ' so callers can tell a cancel from an accepted password.
                strmergepswd = "#1"
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
#End Region

End Class
