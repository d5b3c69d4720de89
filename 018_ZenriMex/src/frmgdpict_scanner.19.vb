' Code for a scanning form that turns stored barcode settings into readable names, switches
' between the batch-properties panel and the page views, and handles highlight colour choice, left
' rotation and saving edited pages. Rotation works in one of two modes. In page view it changes
' the single image held in Main_image_id. In thumbnail view it rotates each selected page's file.
' Both modes log a row in dtChanges and save the result under a new "Etmpscan" file name in the
' page's folder. They then point the page's CHILD row at that file and refresh the dvScan
' thumbnails. Errors in every handler are written with WriteLog and shown only when show_error is
' True.
Imports System
Imports GdPicture
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports DVImageViewer
Imports DVCommon
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.IO
Imports ZenriMex.MainModule
Imports DevExpress.XtraGrid.Views.Base
Imports System.Resources
Imports System.Data
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrintingLinks
Imports DevExpress.XtraLayout
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"

#End Region

    ''' <summary>
    ''' Takes a string such as "32,4096&lt;True", where the part before "&lt;" lists numeric barcode
    ''' type codes and the part after sets blnSkipBarcodeSeparator. For that example it returns
    ''' "Code 39,Code 128" and sets the flag to True. With no "&lt;" the flag is set to False. A
    ''' Nothing input returns Nothing.
    ''' </summary>
    Private Function DecodeBarcd(ByVal str As String) As String
        Dim instr() As String
        Dim finishstr As String
        Dim strBarcodeType, decode As String
        Try
            If str IsNot Nothing Then
                If str.Contains("<") Then
                    decode = str.Split("<")(0)
                    ' Only the second piece after "<" is used. It is converted from text to
                    ' Boolean on assignment, so text that is not a Boolean raises an exception and
                    ' the function returns Nothing.
                    blnSkipBarcodeSeparator = str.Split("<")(1)
                Else
                    decode = str
                    blnSkipBarcodeSeparator = False
                End If

                ' Each comma-separated token is handled on its own. Repeated codes give repeated
                ' names, and codes that match no branch add nothing.
                instr = decode.Split(",")

                For Each strBarcodeType In instr
                    ' The trimmed token is compared with an Integer, so it is converted to a
                    ' number first. "32" and " 32 " both match, while a non-numeric token throws
                    ' and ends the whole decode in the Catch.
                    If strBarcodeType.Trim() = 32 Then
                        ' finishstr starts as Nothing, which compares equal to "" in Visual Basic,
                        ' so the first matched name is written without a leading comma.
                        If finishstr = "" Then
                            finishstr = "Code 39"
                        Else
                            finishstr &= ",Code 39"
                        End If
                    Else
                        If strBarcodeType.Trim() = 16384 Then
                            If finishstr = "" Then
                                finishstr = "Code 93"
                            Else
                                finishstr &= ",Code 93"
                            End If
                        Else
                            If strBarcodeType.Trim() = 1 Then
                                If finishstr = "" Then
                                    finishstr = "Industrial 2 of 5"
                                Else
                                    finishstr &= ",Industrial 2 of 5"
                                End If
                            Else
                                If strBarcodeType.Trim() = 2 Then
                                    If finishstr = "" Then
                                        finishstr = "Inverted 2 of 5"
                                    Else
                                        finishstr &= ",Inverted 2 of 5"
                                    End If
                                Else
                                    If strBarcodeType.Trim() = 4 Then
                                        If finishstr = "" Then
                                            finishstr = "Interleaved 2 of 5"
                                        Else
                                            finishstr &= ",Interleaved 2 of 5"
                                        End If
                                    Else
                                        If strBarcodeType.Trim() = 16 Then
                                            If finishstr = "" Then
                                                finishstr = "Matrix 2 of 5"
                                            Else
                                                finishstr &= ",Matrix 2 of 5"
                                            End If
                                        Else
                                            If strBarcodeType.Trim() = 64 Then
                                                If finishstr = "" Then
                                                    finishstr = "Codabar"
                                                Else
                                                    finishstr &= ",Codabar"
                                                End If
                                            Else
                                                If strBarcodeType.Trim() = 128 Then
                                                    If finishstr = "" Then
                                                        finishstr = "Bcd Matrix"
                                                    Else
                                                        finishstr &= ",Bcd Matrix"
                                                    End If
                                                Else
                                                    If strBarcodeType.Trim() = 256 Then
                                                        If finishstr = "" Then
                                                            finishstr = "DataLogic 2 of 5"
                                                        Else
                                                            finishstr &= ",DataLogic 2 of 5"
                                                        End If
                                                    Else
                                                        If strBarcodeType.Trim() = 4096 Then
                                                            If finishstr = "" Then
                                                                finishstr = "Code 128"
                                                            Else
                                                                finishstr &= ",Code 128"
                                                            End If
                                                        Else
                                                            If strBarcodeType.Trim() = 131072 Then
                                                                If finishstr = "" Then
                                                                    finishstr = "EAN 8"
                                                                Else
                                                                    finishstr &= ",EAN 8"
                                                                End If
                                                            Else
                                                                If strBarcodeType.Trim() = 32768 Then
                                                                    If finishstr = "" Then
                                                                        finishstr = "EAN 13"
                                                                    Else
                                                                        finishstr &= ",EAN 13"
                                                                    End If
                                                                Else
                                                                    If strBarcodeType.Trim() = 8192 Then
                                                                        If finishstr = "" Then
                                                                            finishstr = "EAN 128"
                                                                        Else
                                                                            finishstr &= ",EAN 128"
                                                                        End If
                                                                    Else
                                                                        If strBarcodeType.Trim() = 65536 Then
                                                                            If finishstr = "" Then
                                                                                finishstr = "UPC Version A"
                                                                            Else
                                                                                finishstr &= ",UPC Version A"
                                                                            End If
                                                                        Else
                                                                            If strBarcodeType.Trim() = 262144 Then
                                                                                If finishstr = "" Then
                                                                                    finishstr = "UPC Version E"
                                                                                Else
                                                                                    finishstr &= ",UPC Version E"
                                                                                End If
                                                                            Else
                                                                                If strBarcodeType.Trim() = 1048576 Then
                                                                                    If finishstr = "" Then
                                                                                        finishstr = "ADD 2"
                                                                                    Else
                                                                                        finishstr &= ",ADD 2"
                                                                                    End If
                                                                                Else
                                                                                    If strBarcodeType.Trim() = 524288 Then
                                                                                        If finishstr = "" Then
                                                                                            finishstr = "ADD 5"
                                                                                        Else
                                                                                            finishstr &= ",ADD 5"
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                ' When no token matched, finishstr is still Nothing and that is what the caller
                ' receives.
                Return finishstr
            End If
        Catch ex As Exception
            ' After an exception the function leaves the Try without a Return, so it yields
            ' Nothing.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Switches to the batch-details panel and, when the viewer's focused document is the first
    ''' MASTER row, fills the batch name, description, folder and section from that document's
    ''' profile. It then moves the viewer to thumbnail mode and makes it read-only.
    ''' </summary>
    Private Sub btnFileDocs_Click(sender As System.Object, e As System.EventArgs) Handles btnFileDocs.Click
        Try
            ' blnIntializeDone is held False while the dock panels change visibility and width,
            ' and is set back to True once they are settled.
            blnIntializeDone = False

            DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
            DockPanel2.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible

            ' The right panel is sized from iScanner_RightPanel_WD each time it is shown.
            DockPanel2.Width = iScanner_RightPanel_WD

            blnIntializeDone = True
            blnscanProf = True
            ' blnscanProf is set True just above, so the profile-loading branch is always taken.
            If blnscanProf = True Then
                ' AcceptChanges marks every pending MASTER edit as committed, so later edits start
                ' from a clean row state.
                dsscan.Tables("MASTER").AcceptChanges()

                Dim objdvscan As DVViewer.DocDetails
                objdvscan = dvScan.GetFocusedDocInfo

                If Not objdvscan Is Nothing Then
                    ' Rows(0) requires MASTER to have at least one row. An empty table throws here
                    ' and the handler goes straight to the Catch, skipping the view switch below.
                    If objdvscan.DocId = dsscan.Tables("MASTER").Rows(0).Item("DOCID") Then
                        ' blnupdating stays True while the batch controls are filled and is reset
                        ' once they hold the profile's values.
                        blnupdating = True

                        Dim drbatch As DataRow = dsscan.Tables("MASTER").Rows(0)
                        profpropbat.getFileDetailsprofiledata(drbatch.Item("DOCID"))
                        txtBatDesc.Text = profpropbat.Desc
                        txtBatName.Text = profpropbat.FileName
                        Call setTreeFocusNode(CStr(profpropbat.FolderPath))
                        ' The section list is filled for the profile's folder before lkpBatSection
                        ' gets its value, so the saved section id can be found in the list.
                        GetSection_Batch(profpropbat.FolderPath) ' fill section baswd on folder nd level avbl.
                        lkpBatSection.EditValue = profpropbat.Sectionid
                        blnupdating = False
                    End If
                End If
            Else
                Exit Sub
            End If
            ' Leaving page view turns thumbnail view on, so the two toggle buttons never end up
            ' both checked by this handler.
            If tbtnPageView.Checked = True Then
                tbtnPageView.Checked = False
                tbtnThumbnail.Checked = True
            End If
            Call enable_disable_Ribbon(1)
            tbtnThumbnail.Enabled = True
            dvScan.SetReadOnly = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sends an F4 keystroke to whichever control has focus. This method has no Handles clause.
    ''' </summary>
    Private Sub SimpleButton1_Click(sender As System.Object, e As System.EventArgs)
        Try
            SendKeys.Send("{F4}")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' An argument of 0 hides the pan, zoom and area-selection buttons. Any other value shows all
    ''' three.
    ''' </summary>
    Private Sub visible_invisible_navigationbar(ByVal i As Integer)
        Try
            If i = 0 Then
                tbtnpan.Visibility = BarItemVisibility.Never
                tbtnZoom.Visibility = BarItemVisibility.Never
                tbtnAreaSelection.Visibility = BarItemVisibility.Never
            Else
                tbtnpan.Visibility = BarItemVisibility.Always
                tbtnZoom.Visibility = BarItemVisibility.Always
                tbtnAreaSelection.Visibility = BarItemVisibility.Always
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub popyellow_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popyellow.ItemClick
        Try
            Dim clrYellow As Color = Color.Yellow
            ' An alpha of 100 out of 255 makes the yellow highlight partly see-through, so the
            ' page under it stays readable.
            clr = Color.FromArgb(100, clrYellow.R, clrYellow.G, clrYellow.B)

            ' On a bitonal (black-and-white) image the user is asked to confirm with message A237
            ' before highlighting. Answering No leaves before highlight mode is turned on.
            If oGdPictureImaging.IsBitonal(Main_image_id) Then
                Dim yesORNO As Integer

                yesORNO = XtraMessageBox.Show(Me, Message("A237"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If yesORNO = vbNo Then
                    Exit Sub
                End If
            End If

            ' Highlight, stamp and erase are exclusive modes. Turning highlight on clears the
            ' other two flags.
            blnhighlight = True
            blnstamp = False
            blnerase = False

            tbtnHighlight.LargeGlyph = My.Resources.highlight_yellow
            ' Area-selection mouse mode lets the user drag out the rectangle that will be
            ' highlighted with clr.
            GdViewer1.MouseMode = GdPicture.ViewerMouseMode.MouseModeAreaSelection
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub popgreen_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popgreen.ItemClick
        Try
            Dim clrGreen As Color = Color.Lime
            ' Uses the same alpha of 100 as the yellow choice, so both highlight colours are
            ' equally see-through.
            clr = Color.FromArgb(100, clrGreen.R, clrGreen.G, clrGreen.B)
            If oGdPictureImaging.IsBitonal(Main_image_id) Then
                Dim yesORNO As Integer

                yesORNO = XtraMessageBox.Show(Me, Message("A237"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If yesORNO = vbNo Then
                    Exit Sub
                End If
            End If
            tbtnHighlight.LargeGlyph = My.Resources.highlight_green
            blnhighlight = True
            blnstamp = False
            blnerase = False
            GdViewer1.MouseMode = GdPicture.ViewerMouseMode.MouseModeAreaSelection

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rotates pages 90 degrees to the left (Rotate270FlipNone). In page view it changes only the
    ''' open image. In thumbnail view it changes every selected page, and each action is recorded in
    ''' dtChanges so it can be undone.
    ''' </summary>
    Private Sub tbtnRotateleft_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnRotateleft.ItemClick
        Try
            If tbtnPageView.Checked Then
                Dim lstGridpages As New ArrayList
                Dim dr As DataRow

                ' The in-memory image is rotated and shown at once. The file on disk is written
                ' afterwards by ShowPageAfterChanges.
                oGdPictureImaging.Rotate(Main_image_id, RotateFlipType.Rotate270FlipNone)
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)

                dr = dtChanges.NewRow
                ' PKID becomes pkChangeid + 1 and pkChangeid is then raised to the same value, so
                ' the counter always equals the last PKID used.
                dr("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                dr("ACTIONID") = ActionId.RotateLeft
                dr("VIEWMODE") = 1
                dr("DSNAME") = ("Scannerxml_" & dscounter & ".xml")
                dr("UNDOFLAG") = 0
                dr("CURRENT_PAGENAME") = strCurrentfilename
                dr("PAGEID") = iCurrtentPageID
                dr("ACTION NAME") = My.Resources.Scanner_dtchanges_act_rotateleft
                dtChanges.Rows.Add(dr)
                dtChanges.AcceptChanges()

                ' ShowPageAfterChanges saves Main_image_id under the page's next file name and
                ' updates strCurrentfilename and the CHILD row. Only after that is the thumbnail
                ' for iCurrtentPageID refreshed.
                ShowPageAfterChanges()
                lstGridpages.Add(iCurrtentPageID)
                dvScan.UpdateImage(lstGridpages)
                SetBlns()
                tbtnUndo.Enabled = True
            Else
                ' Thumbnail mode works from the viewer's selected pages. Each page is loaded from
                ' its file, rotated, saved as a new file and released.
                Dim lstGridpages As New ArrayList
                Dim arr As New ArrayList
                Dim count As Integer
                arr = dvScan.GetSelectedPageInfo
                count = 0
                If arr.Count > 0 Then
                    ' pkChangeid is raised once before the loop, so every page rotated in this
                    ' click shares one PKID in dtChanges.
                    pkChangeid = pkChangeid + 1


                    ' count is advanced on every path, including the skip for a page that fails to
                    ' load, so the loop always ends after arr.Count passes.
                    While (count < arr.Count)
                        Dim newfile As String
                        Dim obj As New DVViewer.PageDetails
                        obj = arr.Item(count)

                        newfile = obj.FileName
                        Dim pageID As Integer = obj.PageId
                        Dim dr As DataRow

                        dr = dtChanges.NewRow
                        dr("PKID") = pkChangeid
                        dr("ACTIONID") = ActionId.RotateLeft
                        dr("VIEWMODE") = 0
                        dr("DSNAME") = ("Scannerxml_" & dscounter & ".xml")
                        dr("UNDOFLAG") = 0
                        dr("CURRENT_PAGENAME") = newfile
                        dr("PAGEID") = pageID
                        dr("ACTION NAME") = My.Resources.Scanner_dtchanges_act_rotateleft
                        dtChanges.Rows.Add(dr)
                        dtChanges.AcceptChanges()

                        Dim imageID As Integer = oGdPictureImaging.CreateGdPictureImageFromFile(newfile)
                        ' If a page fails to load, its change row is removed and the page is
                        ' skipped. The other pages of the selection carry on.
                        If imageID = 0 Then
                            dtChanges.Rows.Remove(dr)
                            count = count + 1
                            Continue While
                        End If


                        ' The rotation is applied to the image loaded from the file, not to
                        ' Main_image_id, so the page open in page view is left unchanged.
                        oGdPictureImaging.Rotate(imageID, RotateFlipType.Rotate270FlipNone)
                        Dim newfilename As String
                        Dim intpageid As Integer
                        ' A file name starting with "_" gets version name Etmpscan0, and the
                        ' page's folder strScanFolderName plus page id is created for it. Other
                        ' names are assumed to live in a folder that already exists.
                        If newfile.Substring(newfile.LastIndexOf("\") + 1).StartsWith("_") Then
                            newfilename = "Etmpscan" & CStr(0)
                            Directory.CreateDirectory(strScanFolderName & pageID)
                        Else
                            Dim thr As Integer
                            thr = IO.Path.GetFileName(newfile).IndexOf(".")
                            ' The name is read as the 8-character "Etmpscan" prefix followed by a
                            ' number up to the first dot, and that number is increased by one. For
                            ' example, "Etmpscan3.tif" has its dot at index 9, so Substring(8, 1)
                            ' gives "3" and the new name is "Etmpscan4". A name without that
                            ' pattern makes CInt or Substring throw.
                            intpageid = CInt(IO.Path.GetFileName(newfile).Substring(8, thr - 8)) + 1
                            newfilename = String.Format("Etmpscan{0}", intpageid)

                        End If


                        ' The output format follows the page's existing extension.
                        ' strScanFolderName is joined directly to the page id, so it must already
                        ' end with a path separator.
                        If newfile.ToLower(Cl_En).EndsWith("tif") Then
                            newfile = strScanFolderName & pageID & "\" & newfilename & ".tif"
                            ' For TIFF, icompression selects the encoding: 0 is LZW, 1 is CCITT4
                            ' and 2 is JPEG.
                            If icompression = 0 Then
                                oGdPictureImaging.SaveAsTIFF(imageID, strScanFolderName & pageID & "\" & newfilename & ".tif", TiffCompression.TiffCompressionLZW)
                            ElseIf icompression = 1 Then
                                oGdPictureImaging.SaveAsTIFF(imageID, strScanFolderName & pageID & "\" & newfilename & ".tif", TiffCompression.TiffCompressionCCITT4)
                            ElseIf icompression = 2 Then
                                oGdPictureImaging.SaveAsTIFF(imageID, strScanFolderName & pageID & "\" & newfilename & ".tif", TiffCompression.TiffCompressionJPEG)
                            End If
                        ElseIf newfile.ToLower(Cl_En).EndsWith("jpg") Then
                            newfile = strScanFolderName & pageID & "\" & newfilename & ".jpg"
                            oGdPictureImaging.SaveAsJPEG(imageID, strScanFolderName & pageID & "\" & newfilename & ".jpg")
                        ElseIf newfile.ToLower(Cl_En).EndsWith("bmp") Then
                            newfile = strScanFolderName & pageID & "\" & newfilename & ".bmp"
                            oGdPictureImaging.SaveAsBMP(imageID, strScanFolderName & pageID & "\" & newfilename & ".bmp")
                        ElseIf newfile.ToLower(Cl_En).EndsWith("png") Then
                            newfile = strScanFolderName & pageID & "\" & newfilename & ".png"
                            oGdPictureImaging.SaveAsPNG(imageID, strScanFolderName & pageID & "\" & newfilename & ".png")
                        End If
                        oGdPictureImaging.ReleaseGdPictureImage(imageID)
                        ' Rows.Find looks the page up by CHILD's primary key, so CHILD must be
                        ' keyed on page id. A page with no row gives Nothing, and the next line
                        ' then throws into the Catch.
                        Dim drr As DataRow = dsscan.Tables("CHILD").Rows.Find(obj.PageId)
                        drr.Item("FILENAME") = newfile
                        count = count + 1
                        lstGridpages.Add(obj.PageId)
                    End While
                    ' All refreshed thumbnails are updated in one call after the loop, using the
                    ' ids gathered for the pages that loaded.
                    dvScan.UpdateImage(lstGridpages)
                    dsscan.Tables("CHILD").AcceptChanges()
                    ' The CHILD changes are committed and then serialised, so the saved dataset
                    ' points at the new version files.
                    Call SerialiseDataset()
                    tbtnUndo.Enabled = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' The forced collection and OptimizeMemory run whether or not the rotation succeeded,
            ' to free the images loaded and released in the loop.
            GC.Collect()
            OptimizeMemory()
        End Try
    End Sub

    ''' <summary>
    ''' Works from a fixed 1.5 ratio between the two sides. On error it logs and returns an empty
    ''' Size.
    ''' </summary>
    Private Function maintain_aspectratio(ByVal wd As Integer, ByVal ht As Integer) As Size
        Dim width As Integer
        Dim height As Integer
        Dim ratio As Double = 1.5
        Try
            ' For a landscape input such as 200 x 100, height takes 200 and width takes 1.5 x 100
            ' = 150. Otherwise width keeps wd and height becomes 1.5 x ht.
            If wd > ht Then
                height = wd
                width = ratio * ht
            Else
                width = wd
                height = ratio * ht
            End If

            Return New Size(wd, ht)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes the edited in-memory page Main_image_id to a new version file in the page's folder.
    ''' It then moves strCurrentfilename and the page's CHILD row to that file and counts one more
    ''' undo step. Callers must have iCurrtentPageID and strCurrentfilename set for the open page.
    ''' </summary>
    Private Sub ShowPageAfterChanges()
        Dim newfilename As String
        Dim intpageid As Integer
        Try
            ' Uses the same naming rule as thumbnail rotation: a leading "_" starts at Etmpscan0
            ' in a newly created page folder, and otherwise the number after "Etmpscan" goes up by
            ' one. For example, "Etmpscan2.jpg" becomes "Etmpscan3.jpg".
            If strCurrentfilename.Substring(strCurrentfilename.LastIndexOf("\") + 1).StartsWith("_") Then
                newfilename = "Etmpscan" & CStr(0)
                Directory.CreateDirectory(strScanFolderName & iCurrtentPageID)
            Else
                Dim thr As Integer
                thr = IO.Path.GetFileName(strCurrentfilename).IndexOf(".")
                intpageid = CInt(IO.Path.GetFileName(strCurrentfilename).Substring(8, thr - 8)) + 1
                newfilename = String.Format("Etmpscan{0}", intpageid)
            End If

            ' strCurrentfilename is replaced before saving, so every later edit of the same page
            ' builds on the newest version's number.
            If strCurrentfilename.ToLower(Cl_En).EndsWith("tif") Then

                strCurrentfilename = strScanFolderName & iCurrtentPageID & "\" & newfilename & ".tif"
                If icompression = 0 Then
                    oGdPictureImaging.SaveAsTIFF(Main_image_id, strScanFolderName & iCurrtentPageID & "\" & newfilename & ".tif", TiffCompression.TiffCompressionLZW)
                ElseIf icompression = 1 Then
                    oGdPictureImaging.SaveAsTIFF(Main_image_id, strScanFolderName & iCurrtentPageID & "\" & newfilename & ".tif", TiffCompression.TiffCompressionCCITT4)
                ElseIf icompression = 2 Then
                    oGdPictureImaging.SaveAsTIFF(Main_image_id, strScanFolderName & iCurrtentPageID & "\" & newfilename & ".tif", TiffCompression.TiffCompressionJPEG)
                End If

            ElseIf strCurrentfilename.ToLower(Cl_En).EndsWith("jpg") Then

                strCurrentfilename = strScanFolderName & iCurrtentPageID & "\" & newfilename & ".jpg"
                oGdPictureImaging.SaveAsJPEG(Main_image_id, strScanFolderName & iCurrtentPageID & "\" & newfilename & ".jpg")

            ElseIf strCurrentfilename.ToLower(Cl_En).EndsWith("bmp") Then

                strCurrentfilename = strScanFolderName & iCurrtentPageID & "\" & newfilename & ".bmp"
                oGdPictureImaging.SaveAsBMP(Main_image_id, strScanFolderName & iCurrtentPageID & "\" & newfilename & ".bmp")

            ElseIf strCurrentfilename.ToLower(Cl_En).EndsWith("png") Then
                strCurrentfilename = strScanFolderName & iCurrtentPageID & "\" & newfilename & ".png"
                oGdPictureImaging.SaveAsPNG(Main_image_id, strScanFolderName & iCurrtentPageID & "\" & newfilename & ".png")
            End If
            ' The CHILD row is found by primary key iCurrtentPageID. The new file name is
            ' committed at once with AcceptChanges.
            Dim dr As DataRow = dsscan.Tables("CHILD").Rows.Find(iCurrtentPageID)
            dr.Item("FILENAME") = strCurrentfilename
            dsscan.Tables("CHILD").AcceptChanges()
            ' iundocntr counts the versions saved for the open page, and Undo is enabled because
            ' at least one now exists.
            iundocntr = iundocntr + 1
            tbtnUndo.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' OptimizeMemory runs after each save, whether or not it succeeded.
            OptimizeMemory()
        End Try
    End Sub

End Class
