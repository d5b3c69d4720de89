' Handles page stepping and thumbnail rendering for multipage documents in the file grid, and
' keeps the status bar in step with grid clicks. get_page checks preview rights for the focused
' row, makes sure the file exists in the local Melranex folder (downloading it if needed), moves
' the page counter held in objMain.intNoOfPages, and asks createThumbnail_GDPIC to render that
' page. The PAGENO cell text is read to find the current page and rewritten after each move, so
' its format links the two steps. PREV and NEXT cells hold arrow images that switch between
' enabled and grey at the first and last page.
Imports DevExpress.XtraGrid
Imports MelranexBL.MelranexUserSettings

Partial Public Class clsGrid
    Implements IDisposable

    ''' <summary>
    ''' Steps the focused row's preview one page back when blnprev is True, otherwise one page
    ''' forward. Nothing changes on the first or last page, or for files other than PDF and TIFF,
    ''' because TotalPgs then stays 0.
    ''' </summary>
    Private Sub get_page(ByVal blnprev As Boolean) 'used to move with multipage files
        Dim sPath As String
        Dim localfilepath As String
        Dim oldthumb As Bitmap
        Dim ext As String
        Dim data As String
        Dim SEID As String
        Dim OwnerID As String
        Dim ID As String
        Dim TotalPgs As Integer
        Try
            If Not objMain.gvActiveView Is Nothing Then
                WaitCursor()
                Dim ocell As String

                ' A row whose PATH is DBNull has no file to page through, so the method stops
                ' before any rights check.
                If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "PATH") Is DBNull.Value Then Exit Sub

                SEID = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("SEID")).ToString
                ID = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("ID")).ToString

                If Not objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("SEID")) Is Nothing Then
                    SEID = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("SEID")).ToString
                    OwnerID = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("OWNERID")).ToString
                Else
                    SEID = Nothing
                End If

                ' Stops without a message when the user lacks preview rights on this object.
                If (FileFolderRight(SEID, OwnerID, RIGHT.PREVIEW, ID, Nothing)) = False Then
                    Exit Sub
                End If

                ocell = CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "ID"))


                data = GetPath(ocell, "N")
                ' GetPath returns text split by '>'. A first part reading FALSE makes the method
                ' stop.
                If data.Split(CChar(">"))(0).ToUpper(Cl_En) = "FALSE" Then
                    Exit Sub
                End If

                Dim spath_catname() As String
                spath_catname = data.Split(CChar(">"))
                sPath = spath_catname(1).ToString
                Dim dirfol As String
                ' Only the last folder name of the first part is kept and joined with the file
                ' name of the second part. For example, a first part of Root\Cat\Item gives dirfol
                ' Root\Cat, then Cat, and with a second part of X\doc.pdf, sPath becomes
                ' Cat\doc.pdf.
                dirfol = IO.Path.GetDirectoryName(spath_catname(0))

                If dirfol.Contains("\") Then
                    dirfol = IO.Path.GetFileName(dirfol)
                End If
                sPath = dirfol & "\" & IO.Path.GetFileName(spath_catname(1))
                ' The local copy lives under the user's configured folder plus Melranex\, followed
                ' by sPath.
                localfilepath = CStr(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.melranexFolder, Nothing) + "Melranex\" + sPath)
                ext = IO.Path.GetExtension(localfilepath)
                data = CStr(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "PATH"))
                ' The file is downloaded when no local copy exists, because the thumbnail renderer
                ' reads it from disk. A failed download shows message A64 and stops.
                If Not IsFileFolderPhysicallyExist(localfilepath) Then

                    If Not DownloadFile(sPath, ocell, False, False, Nothing, True, False) Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("A64"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Exit Sub
                    End If
                End If
                ' Only PDF and TIFF files get a page count. For any other type TotalPgs stays 0,
                ' which blocks both directions below.
                If ext.ToUpper(Cl_En) = ".PDF" OrElse ext.ToUpper(Cl_En) = ".TIF" OrElse ext.ToUpper(Cl_En) = ".TIFF" Then
                    TotalPgs = CInt(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "PAGECOUNT"))
                End If
                ' The current page is parsed from the PAGENO text, starting at its fifth character
                ' and ending before the last '/'. For example, a text of four caption characters
                ' followed by 12/40 has '/' at index 6, so Substring(4, 2) gives 12.
                objMain.intNoOfPages = CInt(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "PAGENO").ToString.Substring(4, objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "PAGENO").ToString.LastIndexOf("/") - 4))
                Dim blnchanged As Boolean = False
                If blnprev Then
                    If TotalPgs > 0 Then
                        If objMain.intNoOfPages <> 1 Then
                            objMain.intNoOfPages = objMain.intNoOfPages - 1
                            blnchanged = True
                            ' Moving back from any page re-enables NEXT (image 1 of imglstlayout),
                            ' and reaching page 1 greys PREV.
                            objMain.gvActiveView.SetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "NEXT", objMain.imglstlayout.Images.Item(1))
                            If objMain.intNoOfPages = 1 Then
                                objMain.gvActiveView.SetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "PREV", My.Resources.prevGrey)
                            End If
                        End If
                    End If
                Else
                    If objMain.intNoOfPages < TotalPgs Then
                        objMain.intNoOfPages = objMain.intNoOfPages + 1
                        blnchanged = True
                        ' Moving forward re-enables PREV (image 0), and reaching the last page
                        ' greys NEXT.
                        objMain.gvActiveView.SetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "PREV", objMain.imglstlayout.Images.Item(0))
                        If objMain.intNoOfPages = TotalPgs Then
                            objMain.gvActiveView.SetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "NEXT", My.Resources.nextGrey)
                        End If
                    End If
                End If
                If blnchanged = True Then
                    ' The counter has already moved, so the thumbnail is rendered for the new
                    ' page. On success, the image and the new page text are written back to the
                    ' row.
                    oldthumb = createThumbnail_GDPIC(localfilepath, objMain.intNoOfPages)
                    If oldthumb IsNot Nothing Then
                        lvexplorer.SetRowCellValue(lvexplorer.FocusedRowHandle, "THUMBNAIL", oldthumb)
                        lvexplorer.SetRowCellValue(lvexplorer.FocusedRowHandle, "PAGENO", My.Resources.Page_cap & " " & objMain.intNoOfPages & "/" & TotalPgs)
                    Else
                        ' The page stays as it was, so the arrows are set back to match it.
                        If blnprev Then
                            objMain.gvActiveView.SetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "PREV", objMain.imglstlayout.Images.Item(0))
                            ' With 5 pages, going back from 5 to 4 and failing gives 4 + 1 = 5, so
                            ' NEXT is greyed again as it was on page 5.
                            If objMain.intNoOfPages + 1 = TotalPgs Then
                                objMain.gvActiveView.SetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "NEXT", My.Resources.nextGrey)
                            End If
                        Else
                            objMain.gvActiveView.SetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "NEXT", objMain.imglstlayout.Images.Item(1))
                            ' Going forward from page 1 to 2 and failing gives 2 - 1 = 1, so PREV
                            ' is greyed again.
                            If objMain.intNoOfPages - 1 = 1 Then
                                objMain.gvActiveView.SetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "PREV", My.Resources.prevGrey)
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are logged and shown only when show_error is set. The Finally block always
            ' restores the cursor that WaitCursor changed.
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    ''' <summary>
    ''' Renders page ipgno of fpath into a WT by HT thumbnail. It returns Nothing when the file
    ''' loads neither as an image nor as a PDF, or when the thumbnail fails. As a side effect, the
    ''' file is also shown in oGDPViewver.
    ''' </summary>
    Private Function createThumbnail_GDPIC(ByVal fpath As String, ByVal ipgno As Integer) As Drawing.Bitmap 'function used to create thumnail

        Dim objPdf As GdPicture10.GdPicturePDF
        Dim objImage As Integer
        Dim objImageThumb As Integer

        objPdf = New GdPicture10.GdPicturePDF
        Try

            objPdf.SetLicenseNumber("YOUR_GDPICTURE_LICENSE_KEY")

            ' The file is tried as a raster image first. A handle of 0 means it could not be
            ' opened that way, which leads to the PDF branch.
            objImage = oGdPictureImaging.CreateGdPictureImageFromFile(fpath)
            If objImage <> 0 Then
                If (fpath.ToUpper(Cl_En).EndsWith("TIFF")) OrElse (fpath.ToUpper(Cl_En).EndsWith("TIF")) Then
                    ' TIFF pages are frames of one image, so the requested page is selected on the
                    ' same handle before display.
                    oGdPictureImaging.TiffSelectPage(objImage, ipgno)
                End If
                oGDPViewver.DisplayFromGdPictureImage(objImage)
            Else
                If fpath.ToUpper(Cl_En).EndsWith("PDF") Then

                    oGDPViewver.DisplayFromFile(fpath)
                    ' A PDF is loaded, the page is selected and then rasterised at 50 dpi into a
                    ' new image handle, and the document is closed. A failed load leaves objImage
                    ' at 0, so no thumbnail is made.
                    If objPdf.LoadFromFile(fpath, False) = GdPicture10.GdPictureStatus.OK Then
                        objPdf.SelectPage(ipgno)
                        objImage = objPdf.RenderPageToGdPictureImage(50, True)
                        objPdf.CloseDocument()
                    Else
                        objImage = 0
                    End If
                End If
            End If


            If objImage <> 0 Then
                objImageThumb = oGdPictureImaging.CreateThumbnailHQ(objImage, WT, HT, Drawing.Color.Transparent)
                If objImageThumb <> 0 Then
                    ' The thumbnail is copied into a new Bitmap, so the result stays usable after
                    ' its source handle is released on the next line.
                    createThumbnail_GDPIC = New Bitmap(oGdPictureImaging.GetBitmapFromGdPictureImage(objImageThumb))
                    oGdPictureImaging.ReleaseGdPictureImage(objImageThumb)
                End If

                ' Both handles are released, and the viewer closed, only when an image was loaded.
                oGdPictureImaging.ReleaseGdPictureImage(objImage)
                oGDPViewver.CloseDocument()
                objImage = 0
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        Finally

            ' The PDF object is disposed whether or not rendering succeeded.
            objPdf.Dispose()
            objPdf = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Shared click handler for the grid and layout views. It refreshes the status bar from the
    ''' current selection, and does nothing unless the tree's root node has a tag and
    ''' blnSearchThread is True.
    ''' </summary>
    Public Sub gvExplorer_Click(sender As Object, e As EventArgs) Handles gvExplorer.Click, lvexplorer.Click
        Try
            If objMain.trvExplorer.FocusedNode.RootNode.Tag = Nothing Then Exit Sub
            If blnSearchThread = False Then Exit Sub

            If Not objMain.gvActiveView Is Nothing Then
                Dim intSelectedRowsCount As Integer = objMain.gvActiveView.SelectedRowsCount

                objMain.BarStaticLeftPane.Caption = CStr(intSelectedRowsCount) & " " & My.Resources.App_Total_ObjSelected

                ' On the search tab with no selected rows, the status bar shows the vault path of
                ' the focused row. That path is the second '>' part of GetPath, called on the
                ' first 10 characters of the row's ID.
                If intSelectedRowsCount = 0 And objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                    If Not objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("ID")) Is Nothing Then
                        Dim hierarchy() As String
                        hierarchy = GetPath(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("ID")).ToString.Substring(0, 10), "N").Split(CChar(">"))
                        objMain.BarStaticblnk.Caption = openVaultMainNodeName & "\" & hierarchy(1)
                        objMain.BarStaticblnk.Hint = openVaultMainNodeName & "\" & hierarchy(1)
                    End If
                Else
                    objMain.BarStaticblnk.Hint = ""
                End If

                ' The total is refreshed only on the search tab and uses the view's DataRowCount.
                If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                    objMain.barStaticTotal.Caption = My.Resources.App_Total_Objects & " " & objMain.gvActiveView.DataRowCount
                End If
            End If

            ' Keyboard focus returns to the active view after the status bar is updated.
            objMain.gvActiveView.Focus()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
