' Drives an image and PDF page editor form. On load it copies the original file to a backup, opens
' either a raster image or a PDF with GdPicture, shows the first page, and fills the CHILD table
' with one row per page that points at the source file. Each edit writes the current page image to
' a per-page working file whose name carries a running counter, and that page's CHILD row is
' repointed so its FILENAME names the newest file. dtChanges feeds the undo list, and dataset
' snapshots go to numbered XML files. On closing, the user is asked whether to check in or undo
' the checkout, and window and edge-fill settings are saved to user defaults.
Imports System.IO
Imports GdPicture10
Imports DVCommon
Imports DevExpress.XtraEditors

Partial Public Class frmImageEditor
    Inherits DevExpress.XtraEditors.XtraForm



    ''' <summary>
    ''' Rebuilds the undo lookup from dtChanges. Only rows with UndoFlag '0' are listed, and sorting
    ''' by PKID descending puts the newest change at the top.
    ''' </summary>
    Private Sub Update_Dataview_LkpUNDO()
        Try
            chng_dataview = dtChanges.DefaultView
            chng_dataview.RowFilter = "UndoFlag='0'"
            chng_dataview.Sort = "PKID DESC"

            gdundo.DataSource = chng_dataview
            ' Binding the view above creates one grid column per table column, so every column
            ' except "ACTION NAME" can be looked up by name here and hidden.
            For Each col As DataColumn In chng_dataview.Table.Columns
                If col.ColumnName <> "ACTION NAME" Then
                    gvUndo.Columns(col.ColumnName).Visible = False
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The prompt is skipped when blnclose is already set, as on the early exits in Form1_Load. The
    ''' window and edge-fill settings below are saved on every close that gets past the catch,
    ''' whether or not the prompt ran.
    ''' </summary>
    Private Sub frmImageEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Try
            Dim blnprompt As Boolean
            Dim IntWindowState As Integer

            If Not blnclose Then
                Dim frmclose As frmPDFEditorClose

                ' The close dialog is told whether any change rows exist, so it can warn about
                ' unsaved work.
                If dtChanges.Rows.Count > 0 Then
                    blnprompt = True
                Else
                    blnprompt = False
                End If

                frmclose = New frmPDFEditorClose(blnprompt, True)

                Select Case frmclose.ShowDialog()
                    Case DialogResult.OK
                        ' Option 0 runs the check-in handler. If that handler sets
                        ' blncheckin_cancelled, the form stays open.
                        If frmclose.rdoOption.SelectedIndex = 0 Then

                            btnCheckIn_ItemClick(btnCheckIn, New DevExpress.XtraBars.ItemClickEventArgs(btnCheckIn, Nothing))
                            If blncheckin_cancelled Then
                                e.Cancel = True
                            End If
                        ElseIf frmclose.rdoOption.SelectedIndex = 1 Then
                            ' Option 1 sets blnundocheckoutfrommain before calling the
                            ' undo-checkout handler, so the handler can tell that it was started
                            ' from the close path.
                            blnundocheckoutfrommain = True
                            btnUndoCheckout_ItemClick(btnUndoCheckout, New DevExpress.XtraBars.ItemClickEventArgs(btnUndoCheckout, Nothing))
                        End If
                    ' Any dialog result other than OK, such as Cancel, keeps the form open.
                    Case Else
                        e.Cancel = True
                End Select
            End If
            ' IntWindowState is 1 when the window is maximized and 0 otherwise. It is stored as
            ' the third value of tag 100.
            If Me.WindowState = FormWindowState.Maximized Then
                IntWindowState = 1
            Else
                IntWindowState = 0
            End If
            If Me.WindowState <> FormWindowState.Minimized Then
                If IntWindowState = 1 Then

                    ' When maximized, the current Width, Height and Location describe the
                    ' maximized window, so the first two parts of IMGEDITOR_SIZE and IMGEDITOR_LOC
                    ' are written back instead. A minimized window saves no size or location at
                    ' all.
                    objUserDefaults.SetTagCodeValue(99, IMGEDITOR_SIZE.Split(",")(0).ToString & "," & IMGEDITOR_SIZE.Split(",")(1).ToString)
                    objUserDefaults.SetTagCodeValue(100, IMGEDITOR_LOC.Split(",")(0).ToString & "," & IMGEDITOR_LOC.Split(",")(1).ToString & "," & IntWindowState)
                Else
                    objUserDefaults.SetTagCodeValue(99, Me.Width.ToString + "," + Me.Height.ToString)
                    objUserDefaults.SetTagCodeValue(100, Me.Location.X & "," & Me.Location.Y & "," & IntWindowState)

                End If
            End If
            ' Tag 101 holds the four edge-fill margins as "top,bottom,left,right", and tag 102
            ' holds the fill colour as an ARGB integer. Form1_Load reads both back in the same
            ' order.
            objUserDefaults.SetTagCodeValue(101, Edge_fillupTop & "," & Edge_fillupBottom & "," & Edge_fillupLeft & "," & Edge_fillupRight)
            objUserDefaults.SetTagCodeValue(102, Edge_fillupColor.ToArgb)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Setup order matters. The folders and the three tables must exist before the dataset takes
    ''' MASTER and CHILD and before Update_Dataview_LkpUNDO binds dtChanges. dtChanges is never
    ''' added to dsImageEditor, so SerialiseDataset does not write it.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            LoadApplicationIcon(Me)

            Dim x As New LicenseManager

            x.RegisterKEY("YOUR-GDPICTURE-LICENSE-KEY")

            setFolders()
            createMasterTable()
            createChildTable()
            createChangesTable()

            remove_gdViewer_ContextMenus()

            dsImageEditor.Tables.Add(dtMaster)
            dsImageEditor.Tables.Add(dtChild)

            Dim oC As Color = Color.Yellow
            ' The highlight colour is yellow with alpha 100 out of 255, so it is partly
            ' transparent.
            clr = Color.FromArgb(100, oC.R, oC.G, oC.B)
            Dim s As String
            s = objUserDefaults.GetTagCodeValue(101, Nothing)
            ' With no stored margins, each edge defaults to 5. Otherwise the comma list saved as
            ' tag 101 in FormClosing is split in the order top, bottom, left, right; for example,
            ' "5,5,10,10" gives left and right margins of 10.
            If s Is Nothing OrElse s = "" Then
                Edge_fillupTop = 5
                Edge_fillupBottom = 5
                Edge_fillupLeft = 5
                Edge_fillupRight = 5
            Else
                Dim ss() As String
                ss = s.Split(",")
                Edge_fillupTop = CSng(ss(0))
                Edge_fillupBottom = CSng(ss(1))
                Edge_fillupLeft = CSng(ss(2))
                Edge_fillupRight = CSng(ss(3))
            End If

            s = objUserDefaults.GetTagCodeValue(102, Nothing)
            ' An absent tag 102 falls back to white. Otherwise the stored ARGB integer is turned
            ' back into a colour.
            If s Is Nothing OrElse s = "" Then
                Edge_fillupColor = Color.White
            Else
                Edge_fillupColor = Color.FromArgb(CInt(s))
            End If
            Update_Dataview_LkpUNDO()

            ipgcnt = 0
            pkChangeid = 0
            dsImageEditor.Tables("CHILD").Rows.Clear()
            dsImageEditor.Tables("MASTER").Rows.Clear()
            dtChanges.Rows.Clear()
            strfilename = strorgfilename

            ' The two-argument File.Copy throws if strbackup_OrgFile already exists. The Catch
            ' below would then skip the rest of the loading.
            File.Copy(strorgfilename, strbackup_OrgFile)
            ' Any file that does not end in .PDF, checked case-insensitively, is opened as a
            ' raster image. A zero handle means the load failed, and then no pages are listed.
            If Not strorgfilename.ToUpper(Cl_En).EndsWith(".PDF") Then
                m_img = oGdPictureImaging.CreateGdPictureImageFromFile(strorgfilename)
                If m_img <> 0 Then
                    GdViewer1.DisplayFromGdPictureImage(m_img)
                    iundocntr = 0
                    PAGECOUNTER = 1
                    iCurrentPageID = 1
                    strCurrentfilename = strorgfilename
                    ' TIFF and JBIG2 files can hold several pages, so their page count is read.
                    ' Every other raster format counts as one page.
                    If oGdPictureImaging.GetImageFormat(m_img) = DocumentFormat.DocumentFormatTIFF Then
                        ipgcnt = oGdPictureImaging.TiffGetPageCount(m_img)
                    ElseIf oGdPictureImaging.GetImageFormat(m_img) = DocumentFormat.DocumentFormatJBIG2 Then
                        ipgcnt = oGdPictureImaging.JBIG2GetPageCount(m_img)
                    Else
                        ipgcnt = 1
                    End If

                    ' Each page gets a CHILD row whose PAGEID and ORDERID start out equal (page 3
                    ' gets 3 and 3), with DOCID 1 and FILENAME set to the original file. Later
                    ' edits change only FILENAME.
                    For cntr As Integer = 1 To ipgcnt
                        Dim dr As DataRow
                        dr = dsImageEditor.Tables("CHILD").NewRow
                        dr.Item("PAGEID") = cntr
                        dr.Item("DOCID") = 1
                        dr.Item("ORDERID") = cntr
                        dr.Item("FILENAME") = strorgfilename
                        dsImageEditor.Tables("CHILD").Rows.Add(dr)
                    Next
                End If
            Else
                Dim status As GdPictureStatus
                status = InputPDF.LoadFromFile(strorgfilename, False)

                ' An encrypted PDF cannot be edited here. The document is closed and the checkout
                ' undone, and blnclose is set before Close so that FormClosing skips its check-in
                ' prompt.
                If InputPDF.IsEncrypted() Then
                    XtraMessageBox.Show(Me, Message("A417"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    WaitDialogFrm(My.Resources.App_PleaseWait, Nothing)
                    InputPDF.CloseDocument()
                    clsFile.UndoCheckOut()
                    WaitDialogFormClose(False)
                    blnclose = True
                    Me.Close()
                    Return
                End If
                ' The page count is read before the load status is checked. Only page 1 is
                ' rendered, at DPI, as the image for the viewer.
                totalpagecount = InputPDF.GetPageCount
                ipgcnt = totalpagecount

                If status = GdPictureStatus.OK Then
                    InputPDF.SelectPage(1)
                    m_img = InputPDF.RenderPageToGdPictureImageEx(DPI, True)
                End If

                ' A zero image handle after the PDF branch is handled like the encrypted case: a
                ' message, then undo checkout and a close without the prompt.
                If m_img <> 0 Then
                    GdViewer1.DisplayFromGdPictureImage(m_img)
                    iundocntr = 0
                    iCurrentPageID = 1
                    strCurrentfilename = strorgfilename

                    'MASTER and CHILD Recordset
                    For cntr As Integer = 1 To totalpagecount
                        Dim dr As DataRow
                        dr = dsImageEditor.Tables("CHILD").NewRow
                        dr.Item("PAGEID") = cntr
                        dr.Item("DOCID") = 1
                        dr.Item("ORDERID") = cntr
                        dr.Item("FILENAME") = strorgfilename
                        dsImageEditor.Tables("CHILD").Rows.Add(dr)
                    Next
                Else

                    XtraMessageBox.Show(Me, Message("A165"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    WaitDialogFrm(My.Resources.App_PleaseWait, Nothing)
                    InputPDF.CloseDocument()
                    clsFile.UndoCheckOut()
                    WaitDialogFormClose(False)
                    blnclose = True
                    Me.Close()
                    Return
                End If
            End If
            Me.Text = strDVTitleClient & "-Image Correction:" & Path.GetFileName(strorgfilename)
            bstpage_caption()

            ' Tag 15 chooses the mouse-wheel mode: 1 scrolls pages, and any other value zooms. The
            ' two toolbar toggles are set to match.
            If CInt(objUserDefaults.GetTagCodeValue(15, Nothing)) = 1 Then
                GdViewer1.MouseWheelMode = ViewerMouseWheelMode.MouseWheelModeVerticalScroll
                tbtnMouseWheelPageScrolling.Down = True
                tbtnMouseWheelZoomChanging.Down = False
            Else
                GdViewer1.MouseWheelMode = ViewerMouseWheelMode.MouseWheelModeZoom
                tbtnMouseWheelPageScrolling.Down = False
                tbtnMouseWheelZoomChanging.Down = True
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Shows one message box per signature in the loaded PDF, using 0-based indices, so the first
    ''' box is titled "Signature number0". Unlike the other methods here it has no Try, so
    ''' exceptions from the PDF calls reach the caller.
    ''' </summary>
    Private Sub loadSignatureProps()
        Dim sigCount As Integer
        sigCount = InputPDF.GetSignatureCount()
        If sigCount > 0 Then

            For i As Integer = 0 To sigCount - 1

                Dim sigName As String
                Dim sigReason As String
                Dim sigLocation As String
                Dim sigContactInfo As String
                Dim sigDate As String

                Dim sigLeft As Single
                Dim sigRight As Single
                Dim sigTop As Single
                Dim sigBottom As Single
                Dim sigPage As Integer

                Dim sigDocModified As Boolean
                Dim sigValid As Boolean

                Dim certName As String
                Dim certDNSIssuer As String

                Dim certValidFrom As DateTime
                Dim certValidTo As DateTime


                Dim certIssuer As String
                Dim certKeyUsage As Integer

                Dim signingTime As DateTime

                InputPDF.GetSignatureProperties(
                i,
                sigName,
                sigReason,
                sigLocation,
                sigContactInfo,
                sigDate,
                sigLeft,
                sigTop,
                sigRight,
                sigBottom,
                sigPage,
                sigDocModified,
                sigValid,
                certName,
                certDNSIssuer,
                certValidFrom,
                certValidTo,
                certIssuer,
                certKeyUsage,
                signingTime
                )
                Dim signText As String
                ' A signature whose right or bottom coordinate is 0 is reported as invisible.
                ' Otherwise its rectangle is shown as (left*top)-(right*bottom).
                If sigRight = 0.0 Or sigBottom = 0.0 Then
                    signText = "Invisble signature"
                Else
                    signText =
                    "Signature at (" + sigLeft.ToString + "*" + sigTop.ToString + ")-(" +
                    sigRight.ToString + "*" + sigBottom.ToString + ")"
                End If
                If sigDocModified = False Then
                    signText = signText + Chr(13) + Chr(10) + "The document has not been changed"
                Else
                    signText = signText + Chr(13) + Chr(10) + "The document has been changed"
                End If
                If sigValid = True Then
                    signText = signText + Chr(13) + Chr(10) + "The signature is valid"
                Else
                    signText = signText + Chr(13) + Chr(10) + "The signature is not valid"
                End If

                ' Each field goes on its own CRLF-separated line, and a blank line separates the
                ' page number from the signature details.
                signText = signText + Chr(13) + Chr(10) + "at page " + sigPage.ToString + Chr(13) + Chr(10) _
                    + Chr(13) + Chr(10) + "SignatureName : " + sigName _
                    + Chr(13) + Chr(10) + "SignatureReason : " + sigReason _
                    + Chr(13) + Chr(10) + "SignatureLocation : " + sigLocation _
                    + Chr(13) + Chr(10) + "SignatureContactInfo : " + sigContactInfo _
                    + Chr(13) + Chr(10) + "SignatureDate : " + sigDate.ToString _
                    + Chr(13) + Chr(10) + Chr(13) + Chr(10)

                MessageBox.Show(signText, "Signature number" + i.ToString)
            Next

        Else
            MessageBox.Show("This PDF does not contain a signature")
        End If

    End Sub

    ''' <summary>
    ''' Writes the current page image to the page's working folder, but only when CHILD has no row
    ''' for iCurrentPageID. The file keeps its format and is named "_tmpImgEdit" plus the page id,
    ''' and strCurrentfilename is moved to it.
    ''' </summary>
    Private Sub SavePageBeforeChanges()
        Try

            If dsImageEditor.Tables("CHILD").Rows.Find(iCurrentPageID) Is Nothing Then
                Dim filename As String = "_tmpImgEdit" & iCurrentPageID
                ' Only names ending in tif, jpg, bmp or png are handled. For any other ending,
                ' nothing is written and strCurrentfilename stays unchanged.
                If strCurrentfilename.ToLower(ModMain.Cl_En).EndsWith("tif") Then

                    strCurrentfilename = strImageEditorFldrNm & iCurrentPageID & "\" & filename & ".tif"

                    oGdPictureImaging.SaveAsTIFF(m_img, strImageEditorFldrNm & iCurrentPageID & "\" & filename & ".tif", TiffCompression.TiffCompressionAUTO)
                ElseIf strCurrentfilename.ToLower(ModMain.Cl_En).EndsWith("jpg") Then
                    strCurrentfilename = strImageEditorFldrNm & iCurrentPageID & "\" & filename & ".jpg"
                    oGdPictureImaging.SaveAsJPEG(m_img, strImageEditorFldrNm & iCurrentPageID & "\" & filename & ".jpg")
                ElseIf strCurrentfilename.ToLower(ModMain.Cl_En).EndsWith("bmp") Then
                    strCurrentfilename = strImageEditorFldrNm & iCurrentPageID & "\" & filename & ".bmp"
                    oGdPictureImaging.SaveAsBMP(m_img, strImageEditorFldrNm & iCurrentPageID & "\" & filename & ".bmp")
                ElseIf strCurrentfilename.ToLower(ModMain.Cl_En).EndsWith("png") Then
                    strCurrentfilename = strImageEditorFldrNm & iCurrentPageID & "\" & filename & ".png"
                    oGdPictureImaging.SaveAsPNG(m_img, strImageEditorFldrNm & iCurrentPageID & "\" & filename & ".png")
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
    ''' Saves the edited m_img as the next version of the current page and makes CHILD point to it.
    ''' The working folder is strImageEditorFldrNm followed directly by the page id.
    ''' </summary>
    Private Sub ShowPageAfterChanges()
        Try
            Dim filename As String
            ' If the page still points at the opened file, this is the first edit: the counter
            ' starts at "EtmpImgEditor0" and the page folder is created.
            If strCurrentfilename.ToUpper(ModMain.Cl_En) = strfilename.ToUpper(ModMain.Cl_En) Then
                filename = "EtmpImgEditor" & "0"
                Directory.CreateDirectory(strImageEditorFldrNm & iCurrentPageID)
            Else
                Dim k As Integer
                ' Later edits take the number between the 13-character "EtmpImgEditor" prefix and
                ' the first dot, then add 1. For example, "EtmpImgEditor12.tif" gives k = 15, so
                ' Substring(13, 2) is "12" and the new name is "EtmpImgEditor13".
                k = Path.GetFileName(strCurrentfilename).IndexOf(".")

                Dim varEtmpcount As Integer
                varEtmpcount = (CInt(Path.GetFileName(strCurrentfilename).Substring(13, k - 13))) + 1
                filename = String.Format("EtmpImgEditor{0}", varEtmpcount)
            End If

            ' A rendered PDF page is saved as TIFF, like TIFF pages. Other formats keep their
            ' extension, so later edits of a PDF page match the tif case.
            If strCurrentfilename.ToLower(ModMain.Cl_En).EndsWith("tif") Or strCurrentfilename.ToLower(ModMain.Cl_En).EndsWith("pdf") Then
                strCurrentfilename = strImageEditorFldrNm & iCurrentPageID & "\" & filename & ".tif"
                oGdPictureImaging.SaveAsTIFF(m_img, strImageEditorFldrNm & iCurrentPageID & "\" & filename & ".tif", TiffCompression.TiffCompressionAUTO)
            ElseIf strCurrentfilename.ToLower(ModMain.Cl_En).EndsWith("jpg") Then
                strCurrentfilename = strImageEditorFldrNm & iCurrentPageID & "\" & filename & ".jpg"
                oGdPictureImaging.SaveAsJPEG(m_img, strImageEditorFldrNm & iCurrentPageID & "\" & filename & ".jpg")
            ElseIf strCurrentfilename.ToLower(ModMain.Cl_En).EndsWith("bmp") Then
                strCurrentfilename = strImageEditorFldrNm & iCurrentPageID & "\" & filename & ".bmp"
                oGdPictureImaging.SaveAsBMP(m_img, strImageEditorFldrNm & iCurrentPageID & "\" & filename & ".bmp")
            ElseIf strCurrentfilename.ToLower(ModMain.Cl_En).EndsWith("png") Then
                strCurrentfilename = strImageEditorFldrNm & iCurrentPageID & "\" & filename & ".png"
                oGdPictureImaging.SaveAsPNG(m_img, strImageEditorFldrNm & iCurrentPageID & "\" & filename & ".png")
            ElseIf strCurrentfilename.ToLower(ModMain.Cl_En).EndsWith("gif") Then
                strCurrentfilename = strImageEditorFldrNm & iCurrentPageID & "\" & filename & ".gif"
                oGdPictureImaging.SaveAsGIF(m_img, strImageEditorFldrNm & iCurrentPageID & "\" & filename & ".gif")
            End If

            Dim dr As DataRow
            ' Finding the row by the page id either repoints FILENAME or adds a new row with
            ' ORDERID equal to the page id. AcceptChanges then commits the row state.
            dr = dsImageEditor.Tables("CHILD").Rows.Find(iCurrentPageID)
            If Not dr Is Nothing Then
                dr.Item("FILENAME") = strCurrentfilename
                dsImageEditor.Tables("CHILD").AcceptChanges()
            Else
                dr = dsImageEditor.Tables("CHILD").NewRow
                dr.Item("PAGEID") = iCurrentPageID
                dr.Item("DOCID") = 1
                dr.Item("ORDERID") = iCurrentPageID
                dr.Item("FILENAME") = strCurrentfilename
                dsImageEditor.Tables("CHILD").Rows.Add(dr)
                dsImageEditor.Tables("CHILD").AcceptChanges()
            End If

            ' Every saved edit raises iundocntr and enables the Undo button.
            iundocntr += 1

            tbtnUndo.Enabled = True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            OptimizeMemory()
        End Try
    End Sub

    ''' <summary>
    ''' Removes a fixed set of the viewer's built-in context-menu entries by index (1 to 16 and 32
    ''' to 38). All the calls share one Try, so if one fails, the entries after it stay in the menu.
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
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes a snapshot of dsImageEditor, which holds MASTER and CHILD, to "ImageEditorxml_" plus
    ''' dscounter plus ".xml". The counter is raised only after a successful write, so snapshots are
    ''' numbered 0, 1, 2 and so on without gaps.
    ''' </summary>
    Private Sub SerialiseDataset()
        Try
            Dim x As System.Xml.Serialization.XmlSerializer
            x = New System.Xml.Serialization.XmlSerializer(dsImageEditor.GetType)
            Dim write As New StreamWriter(strImageEditorFldrNm & "ImageEditorxml_" & dscounter & ".xml")
            x.Serialize(write, dsImageEditor)
            write.Close()

            dscounter += 1
            tbtnUndo.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            GC.Collect()
        End Try
    End Sub

End Class
