Imports System.IO
Imports System.Runtime.InteropServices
Imports GdPicture10
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports ZenriMex.MainModule

Partial Public Class frmImageEditor
    Inherits DevExpress.XtraEditors.XtraForm

    ' The image correction window of a checked-out image or PDF document: each page is edited as an
    ' image of its own (CHILD holds the file of every page), every change is listed for undo with a
    ' snapshot of the page list taken before it, and check-in writes the pages back into the
    ' document (a PDF, a multi-page TIFF or the single image).

    ''' <summary>What a change in the undo list was.</summary>
    Private Enum ActionId
        RotateLeft = 1
        RotateRight = 2
        Flip = 3
        Despeckle = 4
        Deskew = 5
        Crop = 6
        RemoveBorder = 7
        Dilate = 8
        Erode = 9
        Contrast = 10
        Brightness = 11
        Gamma = 12
        Blacknwhite = 13
        GrayScale = 14
        Color = 15
        Highlight = 16
        Red = 18
        Green = 19
        Blue = 20
        Negate = 21
        Eraser = 22
        Redact = 23
        HolePunch = 24
        EdgeFillup = 25
        DeleteTillEnd = 31
        DeletePage = 33
        DeleteBlankPage = 37
        CropAllPages = 46
    End Enum

    Private blnPreview As Boolean
    Private blnInClosing As Boolean
    Private intPreviewImg As Integer

    ''' <summary>The document's local copy (checked out) and the path of ids of the document in the vault.</summary>
    Public Sub New(ByVal strFileName As String, Optional ByVal strFileIDPath As String = "")
        InitializeComponent()
        strorgfilename = strFileName
        Me.strFileIDPath = strFileIDPath
        oGdPictureImaging = New GdPictureImaging
        InputPDF = New GdPicturePDF
        dsImageEditor = New DataSet("IMAGEEDITOR")
        dtMaster = New DataTable
        dtChild = New DataTable
        dtChanges = New DataTable
        arrpagesdeleted = New ArrayList
        arrPages_del_blank = New ArrayList
        DPI = 200
        erasersize = 10
        IMGEDITOR_SIZE = If(objUserDefaults.GetTagCodeValue(99, Nothing), "")
        IMGEDITOR_LOC = If(objUserDefaults.GetTagCodeValue(100, Nothing), "")
        If IMGEDITOR_SIZE.Split(","c).Length < 2 Then IMGEDITOR_SIZE = Width & "," & Height
        If IMGEDITOR_LOC.Split(","c).Length < 2 Then IMGEDITOR_LOC = Left & "," & Top & ",0"
        AddHandler Me.Load, AddressOf Form1_Load
        AddHandler Me.FormClosing, AddressOf frmImageEditor_FormClosing
        AddHandler Me.FormClosed, AddressOf frmImageEditor_FormClosed
    End Sub

#Region "Helpers"
    ''' <summary>A working folder of its own, emptied, and the backup of the opened file in it.</summary>
    Private Sub setFolders()
        strImageEditorFldrNm = Path.Combine(Path.GetTempPath(), "Melranex", "ImageEditor", Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        If Directory.Exists(strImageEditorFldrNm) Then Directory.Delete(strImageEditorFldrNm, True)
        Directory.CreateDirectory(strImageEditorFldrNm)
        strbackup_OrgFile = strImageEditorFldrNm & "Backup_" & Path.GetFileName(strorgfilename)
    End Sub

    Private Sub createMasterTable()
        dtMaster.Columns.Add("DOCID", GetType(Integer))
        dtMaster.Columns.Add("DOCNAME", GetType(String))
        dtMaster.Columns.Add("ORDERID", GetType(Double))
        dtMaster.TableName = "MASTER"
    End Sub

    ''' <summary>One row per page: PAGEID (the key), its place (ORDERID) and the file it is in now.</summary>
    Private Sub createChildTable()
        dtChild.Columns.Add("PAGEID", GetType(Integer))
        dtChild.Columns.Add("DOCID", GetType(Integer))
        dtChild.Columns.Add("ORDERID", GetType(Double))
        dtChild.Columns.Add("FILENAME", GetType(String))
        dtChild.TableName = "CHILD"
        dtChild.PrimaryKey = New DataColumn() {dtChild.Columns(0)}
    End Sub

    Private Sub createChangesTable()
        dtChanges.Columns.Add("PKID", GetType(Integer))
        dtChanges.Columns.Add("ACTIONID", GetType(Integer))
        dtChanges.Columns.Add("VIEWMODE", GetType(Integer))
        dtChanges.Columns.Add("DSNAME", GetType(String))
        dtChanges.Columns.Add("UNDOFLAG", GetType(Integer))
        dtChanges.Columns.Add("CURRENT_PAGENAME", GetType(String))
        dtChanges.Columns.Add("PAGEID", GetType(Integer))
        dtChanges.Columns.Add("ACTION NAME", GetType(String))
        dtChanges.TableName = "CHANGES"
    End Sub

    ''' <summary>Disarms the selection tools and the crop bar.</summary>
    Private Sub SetBlns()
        BarCrop.Visible = False
        blnhighlight = False
        blnselectionerase = False
        blnredact = False
        blnNegate = False
        tbtnHighlight.Down = False
        btnRedact.Down = False
        tbtnErase.Down = False
        GdViewer1.Cursor = Cursors.Default
    End Sub

    ''' <summary>Lists a change for undo and keeps the page list as it was before it.</summary>
    Private Sub RecordChange(ByVal action As ActionId, ByVal strName As String)
        pkChangeid += 1
        dtChanges.Rows.Add(pkChangeid, CInt(action), 0, "ImageEditorxml_" & dscounter & ".xml", 0, strCurrentfilename, iCurrentPageID, strName)
        SerialiseDataset()
    End Sub

    ''' <summary>Does an edit on the page shown, keeps the result as the page's file and shows it.</summary>
    Private Sub EditPage(ByVal action As ActionId, ByVal strName As String, ByVal edit As Func(Of Integer, GdPictureStatus))
        Try
            If m_img = 0 Then Exit Sub
            WaitCursor()
            DiscardPreview()
            RecordChange(action, strName)
            Dim status As GdPictureStatus = edit(m_img)
            If status <> GdPictureStatus.OK Then
                XtraMessageBox.Show(Me, strName & ": " & status.ToString, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ShowPageAfterChanges()
            GdViewer1.DisplayFromGdPictureImage(m_img)
            Update_Dataview_LkpUNDO()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    ''' <summary>The pages in their order.</summary>
    Private Function Pages() As List(Of DataRow)
        Return dsImageEditor.Tables("CHILD").Rows.Cast(Of DataRow).OrderBy(Function(r) CDbl(r("ORDERID"))).ToList
    End Function

    ''' <summary>Loads a page (its place counted from 1) as the image shown.</summary>
    Private Sub ShowPage(ByVal intPlace As Integer)
        Dim lst As List(Of DataRow) = Pages()
        If lst.Count = 0 Then Exit Sub
        intPlace = Math.Max(1, Math.Min(intPlace, lst.Count))
        DiscardPreview()
        If m_img <> 0 Then oGdPictureImaging.ReleaseGdPictureImage(m_img)
        m_img = LoadPage(lst(intPlace - 1))
        iCurrentPageID = CInt(lst(intPlace - 1)("PAGEID"))
        strCurrentfilename = CStr(lst(intPlace - 1)("FILENAME"))
        PAGECOUNTER = intPlace
        ipgcnt = lst.Count
        If m_img <> 0 Then GdViewer1.DisplayFromGdPictureImage(m_img)
        bstpage_caption()
    End Sub

    ''' <summary>A page's image: from its own file, or the page of the opened document it still is.</summary>
    Private Function LoadPage(ByVal dr As DataRow) As Integer
        Dim strFile As String = CStr(dr("FILENAME"))
        Dim intPage As Integer = CInt(dr("PAGEID"))
        If Not strFile.Equals(strfilename, StringComparison.OrdinalIgnoreCase) Then Return oGdPictureImaging.CreateGdPictureImageFromFile(strFile)
        If strfilename.EndsWith(".PDF", StringComparison.OrdinalIgnoreCase) Then
            InputPDF.SelectPage(intPage)
            Return InputPDF.RenderPageToGdPictureImageEx(DPI, True)
        End If
        Dim img As Integer = oGdPictureImaging.CreateGdPictureImageFromFile(strFile)
        If img <> 0 AndAlso oGdPictureImaging.GetImageFormat(img) = DocumentFormat.DocumentFormatTIFF Then oGdPictureImaging.TiffSelectPage(img, intPage)
        Return img
    End Function

    ''' <summary>The selection drawn on the page, or Nothing.</summary>
    Private Function Selection() As Rectangle?
        If Not GdViewer1.IsRect Then Return Nothing
        Dim x, y, w, h As Integer
        GdViewer1.GetRectCoordinatesOnDocument(x, y, w, h)
        If w <= 0 OrElse h <= 0 Then Return Nothing
        Return New Rectangle(x, y, w, h)
    End Function

    ''' <summary>Writes the pages, in their order, as a document of the opened file's kind.</summary>
    Private Sub BuildDocument(ByVal strTarget As String)
        Dim lst As List(Of DataRow) = Pages()
        Dim strExt As String = Path.GetExtension(strTarget).ToUpperInvariant
        Dim imgs As New List(Of Integer)
        Try
            For Each dr As DataRow In lst
                imgs.Add(LoadPage(dr))
            Next
            If File.Exists(strTarget) Then File.Delete(strTarget)
            If strExt = ".PDF" Then
                Dim pdf As New GdPicturePDF
                pdf.NewPDF()
                For Each img As Integer In imgs
                    pdf.AddImageFromGdPictureImage(img, False, True)
                Next
                pdf.SaveToFile(strTarget)
                pdf.CloseDocument()
            ElseIf strExt = ".TIF" OrElse strExt = ".TIFF" Then
                Dim multi As Integer = oGdPictureImaging.CreateClonedGdPictureImage(imgs(0))
                oGdPictureImaging.TiffSaveAsMultiPageFile(multi, strTarget, TiffCompression.TiffCompressionAUTO)
                For i As Integer = 1 To imgs.Count - 1
                    oGdPictureImaging.TiffAddToMultiPageFile(multi, imgs(i))
                Next
                oGdPictureImaging.TiffCloseMultiPageFile(multi)
                oGdPictureImaging.ReleaseGdPictureImage(multi)
            ElseIf strExt = ".PNG" Then
                oGdPictureImaging.SaveAsPNG(imgs(0), strTarget)
            ElseIf strExt = ".BMP" Then
                oGdPictureImaging.SaveAsBMP(imgs(0), strTarget)
            ElseIf strExt = ".GIF" Then
                oGdPictureImaging.SaveAsGIF(imgs(0), strTarget)
            Else
                oGdPictureImaging.SaveAsJPEG(imgs(0), strTarget)
            End If
        Finally
            For Each img As Integer In imgs
                oGdPictureImaging.ReleaseGdPictureImage(img)
            Next
        End Try
    End Sub

    ''' <summary>Check-in asked for while closing does not close the window again.</summary>
    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        blnInClosing = True
        Try
            MyBase.OnFormClosing(e)
        Finally
            blnInClosing = False
        End Try
    End Sub

    Private Sub frmImageEditor_FormClosed(sender As Object, e As FormClosedEventArgs)
        Try
            If m_img <> 0 Then oGdPictureImaging.ReleaseGdPictureImage(m_img)
            InputPDF.CloseDocument()
            If Directory.Exists(strImageEditorFldrNm) Then Directory.Delete(strImageEditorFldrNm, True)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Pages"
    Private Sub tbtnfirstpage_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnfirstpage.ItemClick
        ShowPage(1)
    End Sub

    Private Sub btnPrevPg_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnPrevPg.ItemClick
        ShowPage(PAGECOUNTER - 1)
    End Sub

    Private Sub btnNextPg_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnNextPg.ItemClick
        ShowPage(PAGECOUNTER + 1)
    End Sub

    Private Sub tbtnLastPage_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnLastPage.ItemClick
        ShowPage(ipgcnt)
    End Sub

    Private Sub RepositoryItemSpinEditGoTo_KeyDown(sender As Object, e As KeyEventArgs) Handles RepositoryItemSpinEditGoTo.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ShowPage(CInt(Val(CType(sender, BaseEdit).EditValue)))
    End Sub

    ''' <summary>Deleted pages stay listed as deleted until check-in; the last page cannot go.</summary>
    Private Sub DeletePages(ByVal rows As List(Of DataRow), ByVal action As ActionId, ByVal strName As String)
        If rows.Count = 0 OrElse rows.Count >= Pages().Count Then Exit Sub
        DiscardPreview()
        RecordChange(action, strName)
        For Each dr As DataRow In rows
            arrpagesdeleted.Add(dr("PAGEID"))
            dsImageEditor.Tables("CHILD").Rows.Remove(dr)
        Next
        dsImageEditor.Tables("CHILD").AcceptChanges()
        Update_Dataview_LkpUNDO()
        ShowPage(Math.Min(PAGECOUNTER, Pages().Count))
    End Sub

    Private Sub tbtnDelete_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnDelete.ItemClick
        DeletePages(New List(Of DataRow) From {Pages()(PAGECOUNTER - 1)}, ActionId.DeletePage, "Delete page " & PAGECOUNTER)
    End Sub

    Private Sub tbtnDeletetillend_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnDeletetillend.ItemClick
        DeletePages(Pages().Skip(PAGECOUNTER - 1).ToList, ActionId.DeleteTillEnd, "Delete from page " & PAGECOUNTER)
    End Sub

    ''' <summary>Pages at least as blank as the threshold (percent) are deleted.</summary>
    Private Sub tbtnDelBlnPg_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnDelBlnPg.ItemClick
        Try
            WaitCursor()
            Dim sngThreshold As Single = If(tspnblnkthresh.EditValue Is Nothing, 99.5F, CSng(Val(tspnblnkthresh.EditValue)))
            Dim blanks As New List(Of DataRow)
            For Each dr As DataRow In Pages()
                Dim img As Integer = LoadPage(dr)
                If img <> 0 AndAlso oGdPictureImaging.IsBlank(img, sngThreshold) Then blanks.Add(dr)
                If img <> 0 Then oGdPictureImaging.ReleaseGdPictureImage(img)
            Next
            arrPages_del_blank.AddRange(blanks.Select(Function(r) r("PAGEID")).ToList)
            DeletePages(blanks, ActionId.DeleteBlankPage, "Delete blank pages")
        Finally
            DefaultCursorSB()
        End Try
    End Sub
#End Region

#Region "Page edits"
    Private Sub btnRotateleft_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnRotateleft.ItemClick
        EditPage(ActionId.RotateLeft, "Rotate left", Function(img) oGdPictureImaging.Rotate(img, RotateFlipType.Rotate270FlipNone))
    End Sub

    Private Sub tbtnRotateRight_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnRotateRight.ItemClick
        EditPage(ActionId.RotateRight, "Rotate right", Function(img) oGdPictureImaging.Rotate(img, RotateFlipType.Rotate90FlipNone))
    End Sub

    Private Sub tbtnFlip_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnFlip.ItemClick
        EditPage(ActionId.Flip, "Flip", Function(img) oGdPictureImaging.Rotate(img, RotateFlipType.RotateNoneFlipX))
    End Sub

    Private Sub tbtnDeskew_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnDeskew.ItemClick
        EditPage(ActionId.Deskew, "Deskew", Function(img) oGdPictureImaging.AutoDeskew(img))
    End Sub

    Private Sub tbtnDespeckle_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnDespeckle.ItemClick
        EditPage(ActionId.Despeckle, "Despeckle", Function(img) oGdPictureImaging.FxDespeckle(img))
    End Sub

    Private Sub tbtnDilate_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnDilate.ItemClick
        EditPage(ActionId.Dilate, "Dilate", Function(img) oGdPictureImaging.FxDilate(img))
    End Sub

    Private Sub tbtnErode_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnErode.ItemClick
        EditPage(ActionId.Erode, "Erode", Function(img) oGdPictureImaging.FxErode(img))
    End Sub

    Private Sub tbtnRemBorder_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnRemBorder.ItemClick
        EditPage(ActionId.RemoveBorder, "Remove border", Function(img) oGdPictureImaging.CropBorders(img))
    End Sub

    Private Sub tbtnToBW_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnToBW.ItemClick
        EditPage(ActionId.Blacknwhite, "Black and white", Function(img) oGdPictureImaging.ConvertTo1Bpp(img))
    End Sub

    Private Sub tbtnToGrey_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnToGrey.ItemClick
        EditPage(ActionId.GrayScale, "Grey scale", Function(img) oGdPictureImaging.ConvertTo8BppGrayScale(img))
    End Sub

    Private Sub tbtnToRGB_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnToRGB.ItemClick
        EditPage(ActionId.Color, "Colour", Function(img) oGdPictureImaging.ConvertTo24BppRGB(img))
    End Sub

    Private Sub tbtnNegate_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnNegate.ItemClick, tbtnNegateAll.ItemClick
        EditPage(ActionId.Negate, My.Resources.Scanner_dtChanges_act_negate, Function(img) oGdPictureImaging.FxNegative(img))
    End Sub

    ''' <summary>Negates the area drawn next (or the one drawn already).</summary>
    Private Sub tbtnSelAreaNegate_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnSelAreaNegate.ItemClick
        SetBlns()
        blnNegate = True
        GdViewer1.MouseMode = ViewerMouseMode.mouseModeRect
        If Selection() IsNot Nothing Then ApplyToSelection()
    End Sub

    Private Sub tbtnHolePunch_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnHolePunch.ItemClick
        EditPage(ActionId.HolePunch, "Remove hole punches", Function(img) oGdPictureImaging.RemoveHolePunch(img, GdPicture.HolePunchMargins.MarginAll))
    End Sub

    ''' <summary>The same edit on every page, then the page that was shown again.</summary>
    Private Sub EditAllPages(ByVal action As ActionId, ByVal strName As String, ByVal edit As Func(Of Integer, GdPictureStatus))
        Try
            WaitCursor()
            DiscardPreview()
            RecordChange(action, strName)
            Dim intShown As Integer = PAGECOUNTER
            For Each dr As DataRow In Pages()
                If m_img <> 0 Then oGdPictureImaging.ReleaseGdPictureImage(m_img)
                m_img = LoadPage(dr)
                iCurrentPageID = CInt(dr("PAGEID"))
                strCurrentfilename = CStr(dr("FILENAME"))
                If m_img = 0 Then Continue For
                edit(m_img)
                ShowPageAfterChanges()
            Next
            Update_Dataview_LkpUNDO()
            ShowPage(intShown)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    Private Sub tbtnApplytoall_punchhole_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnApplytoall_punchhole.ItemClick
        EditAllPages(ActionId.HolePunch, "Remove hole punches (all pages)", Function(img) oGdPictureImaging.RemoveHolePunch(img, GdPicture.HolePunchMargins.MarginAll))
    End Sub

    ''' <summary>Fills the page's edges (a percent of its size each) with the fill-up colour.</summary>
    Private Function FillEdges(ByVal img As Integer) As GdPictureStatus
        Dim w As Integer = oGdPictureImaging.GetWidth(img), h As Integer = oGdPictureImaging.GetHeight(img)
        Dim t As Integer = CInt(h * Edge_fillupTop / 100), b As Integer = CInt(h * Edge_fillupBottom / 100)
        Dim l As Integer = CInt(w * Edge_fillupLeft / 100), r As Integer = CInt(w * Edge_fillupRight / 100)
        If t > 0 Then oGdPictureImaging.DrawFilledRectangle(img, 0, 0, w, t, Edge_fillupColor, False)
        If b > 0 Then oGdPictureImaging.DrawFilledRectangle(img, 0, h - b, w, b, Edge_fillupColor, False)
        If l > 0 Then oGdPictureImaging.DrawFilledRectangle(img, 0, 0, l, h, Edge_fillupColor, False)
        If r > 0 Then Return oGdPictureImaging.DrawFilledRectangle(img, w - r, 0, r, h, Edge_fillupColor, False)
        Return GdPictureStatus.OK
    End Function

    Private Sub tbtnApplyCleanup_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnApplyCleanup.ItemClick
        EditPage(ActionId.EdgeFillup, "Fill up the edges", AddressOf FillEdges)
    End Sub

    Private Sub tbtnapplycleanuptoall_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnapplycleanuptoall.ItemClick
        EditAllPages(ActionId.EdgeFillup, "Fill up the edges (all pages)", AddressOf FillEdges)
    End Sub

    Private Sub tbtnSettings_EdgeFillup_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnSettings_EdgeFillup.ItemClick
        frmobjEdgeFillup = New frmEdgeFillup(Edge_fillupTop, Edge_fillupBottom, Edge_fillupLeft, Edge_fillupRight, Edge_fillupColor)
        If frmobjEdgeFillup.ShowDialog(Me) = DialogResult.OK Then
            Edge_fillupTop = frmobjEdgeFillup.EdgeTop
            Edge_fillupBottom = frmobjEdgeFillup.EdgeBottom
            Edge_fillupLeft = frmobjEdgeFillup.EdgeLeft
            Edge_fillupRight = frmobjEdgeFillup.EdgeRight
            Edge_fillupColor = frmobjEdgeFillup.EdgeColor
        End If
        frmobjEdgeFillup.Dispose()
    End Sub
#End Region

#Region "Selection tools"
    ''' <summary>Highlights the area drawn next, in the colour chosen (yellow at first).</summary>
    Private Sub tbtnHighlight_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnHighlight.ItemClick
        Dim blnOn As Boolean = Not blnhighlight
        SetBlns()
        blnhighlight = blnOn
        tbtnHighlight.Down = blnOn
        GdViewer1.MouseMode = If(blnOn, ViewerMouseMode.mouseModeRect, ViewerMouseMode.mouseModeFreeMode)
    End Sub

    Private Sub popYellow_ItemClick(sender As Object, e As ItemClickEventArgs) Handles popYellow.ItemClick
        clr = Color.FromArgb(100, Color.Yellow)
        If Not blnhighlight Then tbtnHighlight_ItemClick(tbtnHighlight, e)
    End Sub

    Private Sub popGreen_ItemClick(sender As Object, e As ItemClickEventArgs) Handles popGreen.ItemClick
        clr = Color.FromArgb(100, Color.Lime)
        If Not blnhighlight Then tbtnHighlight_ItemClick(tbtnHighlight, e)
    End Sub

    ''' <summary>Blacks out the area drawn next.</summary>
    Private Sub btnRedact_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnRedact.ItemClick
        Dim blnOn As Boolean = Not blnredact
        SetBlns()
        blnredact = blnOn
        btnRedact.Down = blnOn
        GdViewer1.MouseMode = If(blnOn, ViewerMouseMode.mouseModeRect, ViewerMouseMode.mouseModeFreeMode)
    End Sub

    ''' <summary>The tool that is on acts on the area just drawn.</summary>
    Private Sub GdViewer1_MouseUp(sender As Object, e As MouseEventArgs) Handles GdViewer1.MouseUp
        If blnhighlight OrElse blnredact OrElse blnselectionerase OrElse blnNegate Then ApplyToSelection()
        If BarCrop.Visible Then
            Dim sel As Rectangle? = Selection()
            If sel IsNot Nothing Then
                tbtnCropHt.EditValue = sel.Value.Height
                tbtnCropWd.EditValue = sel.Value.Width
            End If
        End If
    End Sub

    ''' <summary>Delete erases the area drawn; Escape drops it.</summary>
    Private Sub GdViewer1_KeyUp(sender As Object, e As KeyEventArgs) Handles GdViewer1.KeyUp
        If e.KeyCode = Keys.Delete AndAlso Selection() IsNot Nothing Then
            Dim blnWas As Boolean = blnselectionerase
            blnselectionerase = True
            ApplyToSelection()
            blnselectionerase = blnWas
        ElseIf e.KeyCode = Keys.Escape Then
            GdViewer1.ClearRect()
            SetBlns()
        End If
    End Sub

    Private Sub ApplyToSelection()
        Dim sel As Rectangle? = Selection()
        If sel Is Nothing Then Exit Sub
        Dim r As Rectangle = sel.Value
        If blnhighlight Then
            EditPage(ActionId.Highlight, "Highlight", Function(img) oGdPictureImaging.DrawFilledRectangle(img, r.X, r.Y, r.Width, r.Height, clr, False))
        ElseIf blnredact Then
            EditPage(ActionId.Redact, "Redact", Function(img) oGdPictureImaging.DrawFilledRectangle(img, r.X, r.Y, r.Width, r.Height, Color.Black, False))
        ElseIf blnselectionerase Then
            EditPage(ActionId.Eraser, "Erase", Function(img) oGdPictureImaging.DrawFilledRectangle(img, r.X, r.Y, r.Width, r.Height, Color.White, False))
        ElseIf blnNegate Then
            EditPage(ActionId.Negate, My.Resources.Scanner_dtChanges_act_negate, Function(img)
                                                                                      oGdPictureImaging.SetROI(r.X, r.Y, r.Width, r.Height)
                                                                                      Dim status As GdPictureStatus = oGdPictureImaging.FxNegative(img)
                                                                                      oGdPictureImaging.ResetROI()
                                                                                      Return status
                                                                                  End Function)
        End If
        GdViewer1.ClearRect()
    End Sub
#End Region

#Region "Crop"
    Private Sub tbtnApplyCrop_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnApplyCrop.ItemClick
        Dim sel As Rectangle? = Selection()
        If sel Is Nothing Then Exit Sub
        Dim r As Rectangle = sel.Value
        EditPage(ActionId.Crop, My.Resources.Scanner_dtChanges_act_crop, Function(img) oGdPictureImaging.Crop(img, r.X, r.Y, r.Width, r.Height))
        tbtnCloseCrop_ItemClick(sender, e)
    End Sub

    ''' <summary>The crop rectangle back to the page inset 15 on each side.</summary>
    Private Sub tbtnResetCrop_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnResetCrop.ItemClick
        GdViewer1.ClearRect()
        Dim w As Integer = oGdPictureImaging.GetWidth(m_img), h As Integer = oGdPictureImaging.GetHeight(m_img)
        GdViewer1.SetRectCoordinatesOnDocument(15, 15, w - 30, h - 30)
        tbtnCropHt.EditValue = h - 30
        tbtnCropWd.EditValue = w - 30
    End Sub

    Private Sub tbtnCloseCrop_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnCloseCrop.ItemClick
        BarCrop.Visible = False
        tbtnCrop.Down = False
        GdViewer1.ClearRect()
        GdViewer1.MouseMode = ViewerMouseMode.mouseModeFreeMode
    End Sub

    ''' <summary>Typing a height or width resizes the crop rectangle from its corner.</summary>
    Private Sub RepositoryItemSpinEditCropHt_EditValueChanged(sender As Object, e As EventArgs) Handles RepositoryItemSpinEditCropHt.EditValueChanged
        Dim sel As Rectangle? = Selection()
        If sel IsNot Nothing AndAlso SliderValue(sender) > 0 Then GdViewer1.SetRectCoordinatesOnDocument(sel.Value.X, sel.Value.Y, sel.Value.Width, SliderValue(sender))
    End Sub

    Private Sub RepositoryItemSpinEditCropWd_EditValueChanged(sender As Object, e As EventArgs) Handles RepositoryItemSpinEditCropWd.EditValueChanged
        Dim sel As Rectangle? = Selection()
        If sel IsNot Nothing AndAlso SliderValue(sender) > 0 Then GdViewer1.SetRectCoordinatesOnDocument(sel.Value.X, sel.Value.Y, SliderValue(sender), sel.Value.Height)
    End Sub
#End Region

#Region "Colour adjustments"
    ' Moving a slider shows the page adjusted; leaving it keeps the adjustment.
    Private Sub rptBrightness_EditValueChanged(sender As Object, e As EventArgs) Handles rptBrightness.EditValueChanged
        Preview(ActionId.Brightness, sender)
    End Sub
    Private Sub rptContrast_EditValueChanged(sender As Object, e As EventArgs) Handles rptContrast.EditValueChanged
        Preview(ActionId.Contrast, sender)
    End Sub
    Private Sub rptGamma_EditValueChanged(sender As Object, e As EventArgs) Handles rptGamma.EditValueChanged
        Preview(ActionId.Gamma, sender)
    End Sub
    Private Sub rptRed_EditValueChanged(sender As Object, e As EventArgs) Handles rptRed.EditValueChanged
        Preview(ActionId.Red, sender)
    End Sub
    Private Sub rptGreen_EditValueChanged(sender As Object, e As EventArgs) Handles rptGreen.EditValueChanged
        Preview(ActionId.Green, sender)
    End Sub
    Private Sub rptblue_EditValueChanged(sender As Object, e As EventArgs) Handles rptblue.EditValueChanged
        Preview(ActionId.Blue, sender)
    End Sub
    Private Sub rptBrightness_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles rptBrightness.Validating
        Commit(ActionId.Brightness, sender)
    End Sub
    Private Sub rptContrast_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles rptContrast.Validating
        Commit(ActionId.Contrast, sender)
    End Sub
    Private Sub rptGamma_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles rptGamma.Validating
        Commit(ActionId.Gamma, sender)
    End Sub
    Private Sub rptRed_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles rptRed.Validating
        Commit(ActionId.Red, sender)
    End Sub
    Private Sub rptGreen_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles rptGreen.Validating
        Commit(ActionId.Green, sender)
    End Sub
    Private Sub rptblue_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles rptblue.Validating
        Commit(ActionId.Blue, sender)
    End Sub

    Private Shared Function SliderValue(ByVal sender As Object) As Integer
        Return CInt(Val(If(TryCast(sender, BaseEdit)?.EditValue, 0)))
    End Function

    Private Sub Preview(ByVal action As ActionId, ByVal sender As Object)
        Try
            If m_img = 0 Then Exit Sub
            DiscardPreview()
            intPreviewImg = oGdPictureImaging.CreateClonedGdPictureImage(m_img)
            Adjust(action, intPreviewImg, SliderValue(sender))
            blnPreview = True
            GdViewer1.DisplayFromGdPictureImage(intPreviewImg)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub Commit(ByVal action As ActionId, ByVal sender As Object)
        If Not blnPreview Then Exit Sub
        Dim intValue As Integer = SliderValue(sender)
        DiscardPreview()
        EditPage(action, action.ToString & " " & intValue, Function(img) Adjust(action, img, intValue))
        If TypeOf sender Is BaseEdit Then CType(sender, BaseEdit).EditValue = If(action = ActionId.Gamma, 100, 0)
        DiscardPreview()
        GdViewer1.DisplayFromGdPictureImage(m_img)
    End Sub

    Private Function Adjust(ByVal action As ActionId, ByVal img As Integer, ByVal intValue As Integer) As GdPictureStatus
        Select Case action
            Case ActionId.Brightness : Return oGdPictureImaging.SetBrightness(img, intValue)
            Case ActionId.Contrast : Return oGdPictureImaging.SetContrast(img, intValue)
            Case ActionId.Gamma : Return oGdPictureImaging.SetGammaCorrection(img, intValue)
            Case ActionId.Red : Return oGdPictureImaging.AdjustRGB(img, intValue, 0, 0)
            Case ActionId.Green : Return oGdPictureImaging.AdjustRGB(img, 0, intValue, 0)
            Case Else : Return oGdPictureImaging.AdjustRGB(img, 0, 0, intValue)
        End Select
    End Function

    Private Sub DiscardPreview()
        If intPreviewImg <> 0 Then oGdPictureImaging.ReleaseGdPictureImage(intPreviewImg)
        intPreviewImg = 0
        blnPreview = False
    End Sub
#End Region

#Region "Undo"
    ''' <summary>Undoes the changes down to (and with) the given one, newest first.</summary>
    Private Sub UndoTo(ByVal intPkid As Integer)
        Try
            Dim rows = dtChanges.Rows.Cast(Of DataRow).Where(Function(r) CInt(r("UNDOFLAG")) = 0 AndAlso CInt(r("PKID")) >= intPkid).OrderByDescending(Function(r) CInt(r("PKID"))).ToList
            If rows.Count = 0 Then Exit Sub
            Dim oldest As DataRow = rows.Last
            Dim ds As New DataSet
            ds.ReadXml(strImageEditorFldrNm & CStr(oldest("DSNAME")), XmlReadMode.ReadSchema)
            dsImageEditor.Tables("CHILD").Rows.Clear()
            If ds.Tables.Contains("CHILD") Then
                For Each dr As DataRow In ds.Tables("CHILD").Rows
                    dsImageEditor.Tables("CHILD").Rows.Add(dr("PAGEID"), dr("DOCID"), dr("ORDERID"), dr("FILENAME"))
                Next
            End If
            dsImageEditor.Tables("CHILD").AcceptChanges()
            For Each r As DataRow In rows
                r("UNDOFLAG") = 1
            Next
            Update_Dataview_LkpUNDO()
            tbtnUndo.Enabled = dtChanges.Select("UNDOFLAG=0").Length > 0
            Dim intPlace As Integer = Pages().FindIndex(Function(r) CInt(r("PAGEID")) = CInt(oldest("PAGEID"))) + 1
            ShowPage(If(intPlace > 0, intPlace, 1))
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub tbtnUndo_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnUndo.ItemClick
        Dim rows() As DataRow = dtChanges.Select("UNDOFLAG=0", "PKID DESC")
        If rows.Length > 0 Then UndoTo(CInt(rows(0)("PKID")))
    End Sub

    ''' <summary>Back to the document as it was opened.</summary>
    Private Sub tbtnReset_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnReset.ItemClick
        Dim rows() As DataRow = dtChanges.Select("UNDOFLAG=0", "PKID ASC")
        If rows.Length > 0 Then UndoTo(CInt(rows(0)("PKID")))
    End Sub

    ''' <summary>In the undo list the rows from the top down to the one under the mouse are the ones a click undoes.</summary>
    Private Sub gvUndo_MouseMove(sender As Object, e As MouseEventArgs) Handles gvUndo.MouseMove
        Dim hit = gvUndo.CalcHitInfo(e.Location)
        If Not hit.InRow Then Exit Sub
        gvUndo.ClearSelection()
        For i As Integer = 0 To hit.RowHandle
            gvUndo.SelectRow(i)
        Next
    End Sub

    Private Sub gvUndo_MouseUp(sender As Object, e As MouseEventArgs) Handles gvUndo.MouseUp
        Dim hit = gvUndo.CalcHitInfo(e.Location)
        If Not hit.InRow Then Exit Sub
        Dim intPkid As Integer = CInt(gvUndo.GetRowCellValue(hit.RowHandle, "PKID"))
        PopupControlContainerUndo.HidePopup()
        UndoTo(intPkid)
    End Sub
#End Region

#Region "Save, e-mail, check-in"
    Private Sub tbtnSaveas_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnSaveas.ItemClick
        Try
            SFD1.FileName = Path.GetFileName(strorgfilename)
            SFD1.DefaultExt = Path.GetExtension(strorgfilename)
            SFD1.Filter = Path.GetExtension(strorgfilename).TrimStart("."c).ToUpperInvariant & "|*" & Path.GetExtension(strorgfilename)
            If SFD1.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            WaitCursor()
            BuildDocument(SFD1.FileName)
        Catch ex As Exception
            WriteLog(ex.ToString)
            XtraMessageBox.Show(Me, ex.Message, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    ''' <summary>The corrected document attached to a new message of the mail program.</summary>
    Private Sub tbtnEmail_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnEmail.ItemClick
        Try
            Dim strFile As String = strImageEditorFldrNm & Path.GetFileName(strorgfilename)
            BuildDocument(strFile)
            Dim desc As New MapiFileDesc With {.position = -1, .path = strFile, .name = Path.GetFileName(strFile)}
            Dim size As Integer = Marshal.SizeOf(GetType(MapiFileDesc))
            Dim ptr As IntPtr = Marshal.AllocHGlobal(size)
            Try
                Marshal.StructureToPtr(desc, ptr, False)
                Dim msg As New MapiMessage With {.subject = Path.GetFileName(strFile), .noteText = "", .fileCount = 1}
                msg.files = ptr
                Dim intResult As Integer = MAPISendMail(IntPtr.Zero, Me.Handle, msg, MAPI_DIALOG Or MAPI_LOGON_UI, 0)
                If intResult > 1 Then XtraMessageBox.Show(Me, "The mail program could not send the message (" & intResult & ").", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                Marshal.FreeHGlobal(ptr)
            End Try
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            XtraMessageBox.Show(Me, "No mail program is set up on this computer.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Writes the corrected pages over the checked-out copy and checks it in.</summary>
    Private Sub btnCheckIn_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnCheckIn.ItemClick
        blncheckin_cancelled = False
        Try
            WaitCursor()
            DiscardPreview()
            Dim strNew As String = strImageEditorFldrNm & "Checkin_" & Path.GetFileName(strorgfilename)
            BuildDocument(strNew)
            InputPDF.CloseDocument()
            If m_img <> 0 Then oGdPictureImaging.ReleaseGdPictureImage(m_img)
            m_img = 0
            File.Copy(strNew, strorgfilename, True)
            DefaultCursorSB()
            Dim strFileID As String = Path.GetFileName(If(strFileIDPath, "").TrimEnd("\"c))
            Using frm As New frmCheckin_new(strFileID, frmCheckin_new.OpenMode.Addins, "", "")
                If frm.ShowDialog(Me) <> DialogResult.OK Then
                    blncheckin_cancelled = True
                    ShowPage(PAGECOUNTER)
                    Exit Sub
                End If
            End Using
            dtChanges.Rows.Clear()
            blnclose = True
            If Not blnInClosing Then Me.Close()
        Catch ex As Exception
            blncheckin_cancelled = True
            WriteLog(ex.ToString)
            XtraMessageBox.Show(Me, ex.Message, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    ''' <summary>Drops the changes and the check-out.</summary>
    Private Sub btnUndoCheckout_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnUndoCheckout.ItemClick
        Try
            If Not blnundocheckoutfrommain AndAlso XtraMessageBox.Show(Me, "Drop the changes and undo the check-out?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            InputPDF.CloseDocument()
            If File.Exists(strbackup_OrgFile) Then File.Copy(strbackup_OrgFile, strorgfilename, True)
            clsFile.UndoCheckOut()
            dtChanges.Rows.Clear()
            blnclose = True
            If Not blnundocheckoutfrommain Then Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

End Class
