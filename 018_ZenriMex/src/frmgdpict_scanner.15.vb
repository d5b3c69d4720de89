' Switches the scanner form between a thumbnail view (dvScan) and a single-page view (GdViewer1),
' showing or hiding ribbon groups and toolbar items to match each mode. Thumbnail mode releases
' the GdPicture image held in Main_image_id and closes the viewer document. Page view loads the
' focused page's file into a new GdPicture image and displays it. The handlers share form-level
' state: Main_image_id and the document and page counters (iDocCnt, iCrntDoc, iDocPageCount,
' iDoc_CrntPg), which enable_Disable_prevNext reads to enable the navigation buttons, so those
' counters must be set before it is called. Errors are written to the log and shown in a message
' box only when show_error is set.
Imports System.Runtime.InteropServices
Imports DevExpress.XtraGrid.Views.Grid
Imports GdPicture
Imports DevExpress.XtraTreeList
Imports System.Drawing.Text
Imports DVCommon

Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"

#End Region
#Region "ribbiontoolbar and Statusbar"
#Region "ribbon tab click for fullviewmode"

    ''' <summary>
    ''' Acts only when tbtnThumbnail becomes checked; unchecking it falls through with no changes.
    ''' Shows the groups that work on whole documents (reset, edit, rescan, merge) and hides the
    ''' ones that work on a single page.
    ''' </summary>
    Private Sub tbtnThumbnail_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnThumbnail.CheckedChanged
        Try
            If tbtnThumbnail.Checked = True Then
                tbtnPageView.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                tbtnThumbnail.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                ' Clearing the page-view button keeps the two modes exclusive. Its own
                ' CheckedChanged handler then does nothing, because that handler only acts when
                ' its button is checked.
                If tbtnPageView.Checked = True And tbtnThumbnail.Checked = True Then
                    tbtnPageView.Checked = False

                End If

                tbstTotalPages.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                RibbonPage1.Text = My.Resources.Thumbnail_Hint
                rpgClarity.Visible = False
                rpgImageCorr.Visible = False
                rpgDelete.Visible = False
                rpgOCR.Visible = False
                rpgColor.Visible = False
                rpgSplitPgview.Visible = False
                rpgReset.Visible = True
                rpgEdit.Visible = True
                rpgRescan.Visible = True
                rpgMerge.Visible = True
                dvScan.Visible = True
                GdViewer1.Visible = False
                rpgHighlight.Visible = False
                ' GdViewer1 is hidden in this mode, so the page image is freed here. Resetting
                ' Main_image_id to 0 tells the page-view handler that no image is held, so it will
                ' not release the same id again.
                If Main_image_id <> 0 Then
                    oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                    Main_image_id = 0
                    GdViewer1.CloseDocument()
                End If

                SetBlns()

                ' The thumbnail zoom bar replaces the page zoom bar. The pan, zoom,
                ' page-navigation and fit items that follow only apply to GdViewer1, so they are
                ' hidden.
                ttbarzoomth.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                ttbarzoompg.Visibility = DevExpress.XtraBars.BarItemVisibility.Never


                tbtnpan.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                tbtnZoom.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                tbtnAreaSelection.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                tbstPageno.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                tbtnFirstPg.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                tbtnPrevPg.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                tbtnNextPg.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                tbtnLastPg.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                tbtnPrevDoc.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                bstDoc.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                tbtnNextDoc.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                tbtnActualSize.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                tbtnFitHeight.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                tbtnFitWidth.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                tbtnfitpage.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                ' The ribbon is set with argument 1 and both mode buttons are re-enabled when
                ' DockPanel1 is hidden; otherwise it is set with argument 0.
                If DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                    enable_disable_Ribbon(1)
                    tbtnThumbnail.Enabled = True
                    tbtnPageView.Enabled = True
                Else
                    enable_disable_Ribbon(0)
                    If iundocntr > 0 Then ' If the code comes to else block that means if the ribbon is in edit mode the control goes into else block while clicking on Thumbnail view,Full view,next doc,pg. So the xml should be serialized
                        SerialiseDataset()
                        ' Resetting the counter means that a later mode switch with no new changes
                        ' does not serialise the dataset again.
                        iundocntr = 0
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Removes a fixed set of GdViewer1 context-menu items by index: 1 to 16 and 32 to 38, leaving
    ''' 17 to 31 in place. If one call throws, the removals after it are skipped.
    ''' </summary>
    Private Sub remove_gdViewer_ContextMenus()
        Try
            GdViewer1.RemoveItemMenu(1)
            GdViewer1.RemoveItemMenu(2)
            GdViewer1.RemoveItemMenu(3)
            GdViewer1.RemoveItemMenu(4)
            GdViewer1.RemoveItemMenu(5)
            GdViewer1.RemoveItemMenu(6)
            GdViewer1.RemoveItemMenu(7)
            GdViewer1.RemoveItemMenu(8)
            GdViewer1.RemoveItemMenu(9)
            GdViewer1.RemoveItemMenu(10)
            GdViewer1.RemoveItemMenu(11)
            GdViewer1.RemoveItemMenu(12)
            GdViewer1.RemoveItemMenu(13)
            GdViewer1.RemoveItemMenu(14)
            GdViewer1.RemoveItemMenu(15)
            GdViewer1.RemoveItemMenu(16)
            GdViewer1.RemoveItemMenu(32)
            GdViewer1.RemoveItemMenu(33)
            GdViewer1.RemoveItemMenu(34)
            GdViewer1.RemoveItemMenu(35)
            GdViewer1.RemoveItemMenu(36)
            GdViewer1.RemoveItemMenu(37)
            GdViewer1.RemoveItemMenu(38)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Enters page view for the page focused in dvScan when tbtnPageView becomes checked. It sets
    ''' the navigation counters and captions, then loads that page's file into GdViewer1.
    ''' </summary>
    Private Sub tbtnPageView_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnPageView.CheckedChanged
        Try

            If tbtnPageView.Checked = True Then
                ' Case trace: no page and no document focused skips everything, and the check at
                ' the end unchecks the button. A document with no focused page first moves to its
                ' first page. A focused page with no focused document exits at once.
                If dvScan.GetFocusedPageInfo IsNot Nothing OrElse dvScan.GetFocusedDocInfo IsNot Nothing Then
                    If dvScan.GetFocusedPageInfo Is Nothing And dvScan.GetFocusedDocInfo IsNot Nothing Then
                        dvScan.MovePosition(DVImageViewer.DVViewer.MoveTo.FirstPage) 'firstpage()
                    ElseIf dvScan.GetFocusedDocInfo Is Nothing Then
                        Exit Sub
                    End If
                    ' If moving to the first page still leaves no page focused (for example, a
                    ' document with no pages), the button is unchecked and the view stays as it
                    ' was.
                    If dvScan.GetFocusedPageInfo Is Nothing Then
                        tbtnPageView.Checked = False
                        Exit Sub
                    End If
                    If tbtnPageView.Checked = True And tbtnThumbnail.Checked = True Then
                        tbtnThumbnail.Checked = False
                    End If

                    tbstTotalPages.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

                    tbtnThumbnail.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    RibbonPage1.Text = My.Resources.Scanner_RibbonPagePg_Text
                    rpgClarity.Visible = True
                    rpgImageCorr.Visible = True
                    rpgDelete.Visible = True
                    rpgColor.Visible = True
                    rpgOCR.Visible = True
                    rpgReset.Visible = True
                    rpgEdit.Visible = False
                    rpgRescan.Visible = False
                    rpgMerge.Visible = False
                    rpgSplitPgview.Visible = True
                    rpgHighlight.Visible = True
                    blnhighlight = False
                    blnstamp = False
                    blnerase = False

                    dvScan.Visible = False
                    GdViewer1.Visible = True
                    GdViewer1.BringToFront()

                    ttbarzoomth.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    ttbarzoompg.Visibility = DevExpress.XtraBars.BarItemVisibility.Always


                    tbtnpan.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    tbtnZoom.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    tbtnAreaSelection.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

                    tbstPageno.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    tbtnFirstPg.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    tbtnPrevPg.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    tbtnNextPg.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    tbtnPrevDoc.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    bstDoc.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    tbtnNextDoc.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    tbtnLastPg.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    tbtnActualSize.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    tbtnFitHeight.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    tbtnFitWidth.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    tbtnfitpage.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    ' Records the page id, file name and position within the document, which the
                    ' caption, navigation and image load below depend on.
                    If dvScan.GetFocusedPageInfo IsNot Nothing Then
                        iCurrtentPageID = dvScan.GetFocusedPageInfo.PageId
                        strCurrentfilename = dvScan.GetFocusedPageInfo.FileName
                        iDoc_CrntPg = dvScan.CurrentPagePosition
                    End If

                    iDocPageCount = dvScan.GetFocusedDocumentPageCount

                    ' The document info cannot be Nothing here, because the earlier branches exit
                    ' whenever it is missing.
                    Dim crntdocid As Integer = dvScan.GetFocusedDocInfo.DocId

                    ' The document total is the row count of the MASTER table. CurrentDocIndx
                    ' turns the document id into the position that enable_Disable_prevNext
                    ' compares with 1 and iDocCnt.
                    iDocCnt = dsscan.Tables("MASTER").Rows.Count


                    iCrntDoc = CurrentDocIndx(crntdocid)

                    ' For example, the second of five documents gives the caption text followed by
                    ' "2/5", and page 3 of 4 gives the page caption followed by ": 3/4".
                    bstDoc.Caption = My.Resources.Scanner_bstDoc_Caption + " " + CStr(iCrntDoc) + "/" + CStr(iDocCnt)
                    tbstPageno.Caption = My.Resources.App_Page + ": " + iDoc_CrntPg.ToString + "/" + iDocPageCount.ToString


                    ' Must run after the four counters above are set, because it reads only those
                    ' values.
                    enable_Disable_prevNext()

                    If DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                        Enable_Disable_Menus_Pageview(1)
                    Else
                        Enable_Disable_Menus_Pageview(0)
                    End If
                    ' When blnundoaction is set, the image currently shown is kept rather than
                    ' reloaded from file. The flag is cleared so that it affects only this one
                    ' entry into page view.
                    If blnundoaction = False Then
                        ' The previous image is released before a new one is created, so
                        ' Main_image_id holds at most one image at a time.
                        If Main_image_id <> 0 Then
                            oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                        End If
                        If Not strCurrentfilename = "" Then
                            Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
                            ' A result of 0 means no image was created, so nothing is displayed.
                            ' The zoom mode is set by casting the integer 3 to ViewerZoomMode.
                            If (Not Main_image_id = 0) Then
                                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                                GdViewer1.ZoomMode = CType(3, GdPicture.ViewerZoomMode)
                            End If
                        End If
                    Else

                        blnundoaction = False
                    End If
                End If
            End If
            ' Runs whether or not the button was just checked. If no page is focused, the button
            ' is forced off, so page view is not left checked with nothing to display.
            If dvScan.GetFocusedPageInfo Is Nothing Then
                tbtnPageView.Checked = False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Enables the document and page navigation buttons from the counters. For example, with
    ''' iDocCnt = 3 and iCrntDoc = 3, previous is enabled and next is disabled. With iDocPageCount =
    ''' 1, all four page buttons are disabled whatever the current page is. A count of 0 is handled
    ''' the same way as a count of 1.
    ''' </summary>
    Private Sub enable_Disable_prevNext()
        Try

            If iDocCnt <= 1 Then
                tbtnPrevDoc.Enabled = False
                tbtnNextDoc.Enabled = False
            Else
                If iCrntDoc = 1 Then
                    tbtnPrevDoc.Enabled = False
                    tbtnNextDoc.Enabled = True
                ElseIf iCrntDoc = iDocCnt Then
                    tbtnPrevDoc.Enabled = True
                    tbtnNextDoc.Enabled = False
                Else
                    tbtnNextDoc.Enabled = True
                    tbtnPrevDoc.Enabled = True
                End If
            End If

            ' At the first page only next and last stay enabled, at the last page only previous
            ' and first, and on any middle page all four are enabled.
            If iDocPageCount <= 1 Then
                tbtnPrevPg.Enabled = False
                tbtnNextPg.Enabled = False
                tbtnFirstPg.Enabled = False
                tbtnLastPg.Enabled = False
            Else
                If iDoc_CrntPg = 1 Then
                    tbtnPrevPg.Enabled = False
                    tbtnFirstPg.Enabled = False
                    tbtnLastPg.Enabled = True
                    tbtnNextPg.Enabled = True
                ElseIf iDoc_CrntPg = iDocPageCount Then
                    tbtnPrevPg.Enabled = True
                    tbtnFirstPg.Enabled = True
                    tbtnLastPg.Enabled = False
                    tbtnNextPg.Enabled = False
                Else
                    tbtnPrevPg.Enabled = True
                    tbtnFirstPg.Enabled = True
                    tbtnLastPg.Enabled = True
                    tbtnNextPg.Enabled = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#Region "Region ClarityGroup popupmenu"
    ''' <summary>
    ''' Opens PopupMenu1 at the current mouse position on the screen.
    ''' </summary>
    Private Sub rpgClarity_CaptionButtonClick(sender As System.Object, e As DevExpress.XtraBars.Ribbon.RibbonPageGroupEventArgs)
        Try
            PopupMenu1.ShowPopup(System.Windows.Forms.Cursor.Position)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#End Region
#Region "Form load calculations Methods"


#Region "Retrieving data"

    Private Sub BarButtonItem52_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem52.ItemClick
        Try

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

#End Region

End Class
