Imports System.IO
Imports Microsoft.Win32
Imports Xunit

' The scanner window (frmgdpict_scanner) as the main window's Scan opens it on the folder chosen in
' the tree: its Scan acquires the pages of the folder scanner (the image files of the folder that
' HKCU Software\Melranex\DVSB\Scanner "Folder" names), "scan more?" is answered Done, and Import
' files the scanned document into the folder, a PDF of the pages in the viewer's order;
' a page turned or deleted in the thumbnails before the import; Zone OCR
' offers the missing data file of the language chosen in the OCR group's drop-down (its download
' replaces an older, longer copy of the file); the ribbon's
' Scan settings makes a page template to split batches at (New..., frmNewADR), lists it and it is chosen in the drop-down; the window opens on the cabinet's default section.
Public Class FormsAMTests_Scan_Scanner

    ''' <summary>A folder of page pictures for the folder scanner, each of its own size, named in page order.</summary>
    Private Shared Function ScanPages(ByVal ParamArray sizes() As Drawing.Size) As String
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "FormsAMTests_Scan", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(strDir)
        For i As Integer = 0 To sizes.Length - 1
            Using bmp As New Drawing.Bitmap(sizes(i).Width, sizes(i).Height), g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
                g.Clear(Drawing.Color.White)
                g.FillRectangle(Drawing.Brushes.Black, 10, 10, sizes(i).Width \ 3, sizes(i).Height \ 4)
                bmp.Save(Path.Combine(strDir, "page" & i & ".png"), Drawing.Imaging.ImageFormat.Png)
            End Using
        Next
        Return strDir
    End Function

    ''' <summary>Runs act with the folder scanner on strDir; the Scanner key's Folder value is put back after.</summary>
    Private Shared Sub WithScanner(ByVal strDir As String, ByVal act As Action)
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Melranex\DVSB\Scanner")
            Dim old As Object = key.GetValue("Folder")
            key.SetValue("Folder", strDir)
            Try
                act()
            Finally
                If old Is Nothing Then key.DeleteValue("Folder", False) Else key.SetValue("Folder", old)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The user's part of the scanner window when it shows: act, then the window closed. The "scan
    ''' more?" question is answered Done. (act runs from the window's own message loop, not from the
    ''' answering timer's tick, so the dialogs it opens are answered too.)
    ''' </summary>
    Private Shared Sub OnScanner(ByVal act As Action(Of ZenriMex.frmgdpict_scanner))
        OnDialog("frmgdpict_scanner") = Sub(f)
                                            f.BeginInvoke(Sub()
                                                              Dim scanner As ZenriMex.frmgdpict_scanner = CType(f, ZenriMex.frmgdpict_scanner)
                                                              OnDialog("frmdialogscan") = Sub(d) CType(d, ZenriMex.frmdialogscan).btnDone.PerformClick()
                                                              Try
                                                                  act(scanner)
                                                              Finally
                                                                  If Not scanner.IsDisposed AndAlso scanner.Visible Then scanner.Close()
                                                              End Try
                                                          End Sub)
                                        End Sub
    End Sub

    ''' <summary>
    ''' In the scanner window the main window's Scan opens on the cabinet: a new scan (a PDF named
    ''' strName) of the pages of the folder scanner on strDir, the user's edit of the pages, Import;
    ''' gives the pages of the PDF stored in the cabinet ("tall" or "wide" each).
    ''' </summary>
    Private Shared Function ScanAndImport(ByVal frm As ZenriMex.frmMain, ByVal strCab As String, ByVal strDir As String, ByVal strName As String,
                                          ByVal edit As Action(Of ZenriMex.frmgdpict_scanner)) As List(Of String)
        ShowFolder(frm, strCab)
        WithScanner(strDir, Sub()
                                OnScanner(Sub(scanner)
                                              scanner.txtSimFlNm.Text = strName
                                              scanner.cmbFileFormat.SelectedIndex = 2 ' PDF
                                              scanner.btnScan.PerformClick()
                                              edit(scanner)
                                              scanner.btnSimImport.PerformClick()
                                          End Sub)
                                frm.tbtnScan.PerformClick()
                            End Sub)
        Dim sizes As New List(Of String)
        Dim pdf() As Byte = ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM CONTAINER WHERE FOLDERID = @F AND FILENAME = @N",
                                                                      New ArrayList From {"F", "N"}, New ArrayList From {strCab, strName & ".pdf"}, True)
        If pdf Is Nothing Then Return sizes
        Using ms As New MemoryStream(pdf), doc = PdfSharp.Pdf.IO.PdfReader.Open(ms, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
            For Each p As PdfSharp.Pdf.PdfPage In doc.Pages
                sizes.Add(If(p.Width.Point > p.Height.Point, "wide", "tall"))
            Next
        End Using
        Return sizes
    End Function

    ''' <summary>The first scanned page focused and selected in the thumbnails (as a click on it does).</summary>
    Private Shared Sub SelectFirstPage(ByVal scanner As ZenriMex.frmgdpict_scanner)
        scanner.dvScan.MovePosition(DVImageViewer.DVViewer.MoveTo.First)
    End Sub

    ''' <summary>The entry a click at the middle of this entry lands on; the middle lies inside the window.</summary>
    Private Shared Function Hit(ByVal scanner As Form, ByVal entry As ToolStripItem) As ToolStripItem
        Dim pt As New Drawing.Point(entry.Bounds.X + entry.Bounds.Width \ 2, entry.Bounds.Y + entry.Bounds.Height \ 2)
        Assert.True(scanner.Bounds.Contains(entry.Owner.PointToScreen(pt)), entry.Text & " is drawn outside the window")
        Return entry.Owner.GetItemAt(pt)
    End Function

    ''' <summary>The tool strips shown in a control.</summary>
    Private Shared Function Strips(ByVal ctl As Control) As IEnumerable(Of ToolStrip)
        Return ctl.Controls.Cast(Of Control).Where(Function(c) c.Visible).SelectMany(Function(c) If(TypeOf c Is ToolStrip, {CType(c, ToolStrip)}, Strips(c)))
    End Function

    ''' <summary>Clicks the enabled entry of that caption where it is drawn among the strips (a group collapsed into its button, of that caption or one of strGroups, or a drop-down named there: in its drop-down, and so on).</summary>
    Private Shared Sub ClickEntry(ByVal scanner As Form, ByVal ctl As Control, ByVal strCaption As String, ByVal ParamArray strGroups() As String)
        Dim names As String() = strGroups.Concat({strCaption}).ToArray
        Dim entry As ToolStripItem = Hit(scanner, Strips(ctl).SelectMany(Function(t) t.Items.Cast(Of ToolStripItem)).First(Function(i) i.Available AndAlso names.Contains(i.Text)))
        While TypeOf entry Is ToolStripDropDownButton OrElse entry.Text <> strCaption
            CType(entry, ToolStripDropDownItem).ShowDropDown()
            entry = Hit(scanner, CType(entry, ToolStripDropDownItem).DropDownItems.Cast(Of ToolStripItem).First(Function(i) names.Contains(i.Text)))
        End While
        Assert.True(entry.Enabled, strCaption)
        entry.PerformClick()
    End Sub

    ''' <summary>A mouse event of that name on the thumbnails, at the middle of the first page drawn.</summary>
    Private Shared Sub OnFirstPage(ByVal scanner As ZenriMex.frmgdpict_scanner, ByVal strEvent As String, ByVal button As MouseButtons)
        Dim canvas As Control = scanner.dvScan.Controls(0)
        Dim tiles = CType(GetType(DVImageViewer.DVViewer).GetField("tiles", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(scanner.dvScan), List(Of KeyValuePair(Of Drawing.Rectangle, Object)))
        Dim r As Drawing.Rectangle = tiles.First(Function(t) TypeOf t.Value Is DVImageViewer.DVViewer.PageDetails).Key
        GetType(Control).GetMethod(strEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(canvas, {New MouseEventArgs(button, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)})
    End Sub

    <Fact>
    Public Sub ScannedPagesAreEditedFromTheRibbonAndThePagePopupWhereDrawn()
        Dim strDir As String = ScanPages(New Drawing.Size(300, 400), New Drawing.Size(300, 400))
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim counts As New List(Of Integer)
            Dim files As New List(Of String)
            Dim strName As String = "edited" & Guid.NewGuid.ToString("N").Substring(0, 6)
            Dim strTemplate As String = Unique("Separator sheet")
            Dim templates As New List(Of String)
            Dim strShown As String = Nothing
            Dim pages As List(Of String) = ScanAndImport(frm, NewCabinet(Unique("Scanned")), strDir, strName,
                                                         Sub(scanner)
                                                             ' Scan settings: split batches at a page template, New... (a page picture imported, named, saved), listed
                                                             OnDialog("frmScanSettings") = Sub(f) f.BeginInvoke(Sub()
                                                                                                                    Dim settings As ZenriMex.frmScanSettings = CType(f, ZenriMex.frmScanSettings)
                                                                                                                    settings.chkfilesep.Checked = True
                                                                                                                    ChooseOption(settings.rdgflsep, 3)
                                                                                                                    OnDialog("frmNewADR") = Sub(d) d.BeginInvoke(Sub()
                                                                                                                                                                     Dim adr As ZenriMex.frmNewADR = CType(d, ZenriMex.frmNewADR)
                                                                                                                                                                     OnDialog("DialogForm") = Sub(o) FormsNZAHelpers.PickFile(o, Path.Combine(strDir, "page0.png"))
                                                                                                                                                                     adr.btnImport.PerformClick()
                                                                                                                                                                     adr.txtName.Text = strTemplate
                                                                                                                                                                     adr.btnSave.PerformClick()
                                                                                                                                                                     adr.btnClose.PerformClick()
                                                                                                                                                                 End Sub)
                                                                                                                    settings.btnNewADR.PerformClick()
                                                                                                                    templates.AddRange(settings.chkADR.Properties.Items.Cast(Of DevExpress.XtraEditors.Controls.CheckedListBoxItem).Select(Function(i) i.Description))
                                                                                                                    ' its drop-down opened, a click where its row (the last) shows under the box: the box shows its name
                                                                                                                    settings.chkADR.ShowPopup()
                                                                                                                    Dim popup = CType(settings.chkADR.PopupWindow, DevExpress.XtraEditors.Popup.PopupCheckedListBoxForm)
                                                                                                                    Dim lst As DevExpress.XtraEditors.CheckedListBoxControl = popup.CheckedListBox
                                                                                                                    Dim pt As Drawing.Point = lst.PointToClient(popup.PointToScreen(New Drawing.Point(30, lst.ItemHeight * templates.Count - lst.ItemHeight \ 2)))
                                                                                                                    For Each strHandler As String In {"OnMouseDown", "OnMouseUp"}
                                                                                                                        GetType(Control).GetMethod(strHandler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lst, {New MouseEventArgs(MouseButtons.Left, 1, pt.X, pt.Y, 0)})
                                                                                                                    Next
                                                                                                                    settings.chkADR.ClosePopup()
                                                                                                                    strShown = settings.chkADR.Text
                                                                                                                    settings.cmdCancel.PerformClick()
                                                                                                                End Sub)
                                                             ClickEntry(scanner, scanner.RibbonControlScanner, "Scan settings")
                                                             ' thumbnails: a right click on the first page, Delete page in its popup; Undo
                                                             OnFirstPage(scanner, "OnMouseDown", MouseButtons.Right)
                                                             Assert.True(scanner.PopupControlContainer1.Visible)
                                                             Answers.Enqueue(DialogResult.Yes) ' delete the selected page?
                                                             ClickEntry(scanner, scanner.PopupControlContainer1, "Delete page")
                                                             counts.Add(scanner.dvScan.GetFocusedDocumentPageCount)
                                                             ClickEntry(scanner, scanner.RibbonControlScanner, "Undo")
                                                             counts.Add(scanner.dvScan.GetFocusedDocumentPageCount)
                                                             ' page view of the first page: Rotate left, Despeckle, Undo (the despeckled file back to the turned one)
                                                             OnFirstPage(scanner, "OnMouseDoubleClick", MouseButtons.Left)
                                                             ClickEntry(scanner, scanner.RibbonControlScanner, "Rotate left")
                                                             files.Add(scanner.dvScan.GetFocusedPageInfo.FileName)
                                                             ClickEntry(scanner, scanner.RibbonControlScanner, "Despeckle")
                                                             files.Add(scanner.dvScan.GetFocusedPageInfo.FileName)
                                                             ClickEntry(scanner, scanner.RibbonControlScanner, "Undo")
                                                             files.Add(scanner.dvScan.GetFocusedPageInfo.FileName)
                                                         End Sub)
            Assert.Contains(strTemplate, templates)
            Assert.Equal(strTemplate, strShown)
            Assert.Equal({1, 2}, counts)
            Assert.NotEqual(files(0), files(1))
            Assert.Equal(files(0), files(2))
            Assert.Equal({"wide", "tall"}, pages)
        Finally
            CloseMain(frm)
            Directory.Delete(strDir, True)
        End Try
    End Sub

    <Fact>
    Public Sub ScanFromTheMainWindowFilesTheScannedPagesIntoTheChosenFolder()
        Dim strDir As String = ScanPages(New Drawing.Size(300, 400), New Drawing.Size(400, 300))
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Scanned"))
            Dim strName As String = "letter" & Guid.NewGuid.ToString("N").Substring(0, 6)
            Dim blnEnglish As Boolean = False
            Dim strChosen As String = ""
            Dim strOffered As String = ""
            Dim intPages As Integer = -1
            Dim strState As String = ""
            Dim pages As List(Of String) = ScanAndImport(frm, strCab, strDir, strName,
                                                         Sub(scanner)
                                                             ' (the load went as far as showing the OCR language, English)
                                                             blnEnglish = scanner.popbtnOCREnglish.Down
                                                             ' in the first page's page view German chosen in the OCR group's Language drop-down (its data file is missing here:
                                                             ' the download offered is declined), then Zone OCR: German's download is offered (taken; its window closed unfinished)
                                                             OnFirstPage(scanner, "OnMouseDoubleClick", MouseButtons.Left)
                                                             Answers.Enqueue(DialogResult.No)
                                                             ClickEntry(scanner, scanner.RibbonControlScanner, "German", "OCR", "Language")
                                                             strChosen = String.Join(" ", scanner.popmnuOCRLang.ItemLinks.Cast(Of DevExpress.XtraBars.BarItemLink).Where(Function(l) CType(l.Item, DevExpress.XtraBars.BarButtonItem).Down).Select(Function(l) l.Item.Caption))
                                                             Answers.Enqueue(DialogResult.Yes)
                                                             OnDialog("frmDownloadOCR") = Sub(d)
                                                                                              strOffered = CStr(d.GetType.GetField("strlanguage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(d))
                                                                                              d.Close()
                                                                                          End Sub
                                                             ClickEntry(scanner, scanner.RibbonControlScanner, "Zone OCR", "OCR")
                                                             intPages = scanner.dvScan.GetFocusedDocumentPageCount
                                                             AddHandler scanner.btnSimImport.Click, Sub() strState = CStr(scanner.btnScan.Tag) & "|" & scanner.dvScan.GetFocusedDocumentPageCount
                                                         End Sub)
            Assert.True(blnEnglish)
            Assert.Equal("German", strChosen)
            Assert.Equal("GERMAN", strOffered)
            Assert.Equal(2, intPages)
            Assert.Equal({"tall", "wide"}, pages)
            Assert.Equal("1|" & strName & ".pdf", Scalar("SELECT COUNT(*) || '|' || MIN(FILENAME) FROM CONTAINER WHERE FOLDERID = @F", "F", strCab))
            ' filed: the window is ready for a new scan, its pages gone; the grid lists the document
            Assert.Equal("SCAN|0", strState)
            Assert.Contains(strName & ".pdf", GridNames(frm))
        Finally
            CloseMain(frm)
            Directory.Delete(strDir, True)
        End Try
    End Sub

    <Fact>
    Public Sub TheScannerOpensOnTheDefaultSectionOfTheCabinet()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            ' a cabinet made in the wizard with one section (the first section added is the default)
            Dim strName As String = Unique("Sectioned")
            Using wiz As New ZenriMex.frmCabinetWizard
                wiz.Show()
                wiz.txtName.Text = strName
                wiz.tabbctrlNew.SelectedTabPage = wiz.tabbctrlNew.TabPages.Cast(Of DevExpress.XtraTab.XtraTabPage).First(Function(p) p.Contains(wiz.cmdAddSection))
                OnDialog("frmSection") = Later(Sub(f)
                                                   Dim dlg = CType(f, ZenriMex.frmSection)
                                                   dlg.txtSection.Text = "Invoices"
                                                   dlg.btnAddSection.PerformClick()
                                               End Sub)
                wiz.cmdAddSection.PerformClick()
                wiz.cmdFinish.PerformClick()
            End Using
            Dim strCab As String = Scalar("SELECT FOLDERID FROM FOLDERSTRUCTURE WHERE FOLDERNAME = @N AND FOLDERHEADER IS NULL", "N", strName)
            Dim objSection As Object = Nothing
            ShowFolder(frm, strCab)
            OnScanner(Sub(scanner) objSection = CType(scanner.Controls.Find("lkpSimSection", True).First, DevExpress.XtraEditors.LookUpEdit).EditValue)
            frm.tbtnScan.PerformClick()
            Assert.Equal(Scalar("SELECT SECTIONID FROM SECTION WHERE FOLDERID = @F", "F", strCab).Trim, CStr(objSection).Trim)
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub RotateLeftTurnsTheSelectedPageOfTheFiledDocument()
        Dim strDir As String = ScanPages(New Drawing.Size(300, 400), New Drawing.Size(300, 400))
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strName As String = "turned" & Guid.NewGuid.ToString("N").Substring(0, 6)
            Assert.Equal({"wide", "tall"}, ScanAndImport(frm, NewCabinet(Unique("Scanned")), strDir, strName,
                                                          Sub(scanner)
                                                              SelectFirstPage(scanner)
                                                              scanner.tbtnRotateleft.PerformClick()
                                                          End Sub))
        Finally
            CloseMain(frm)
            Directory.Delete(strDir, True)
        End Try
    End Sub

    <Fact>
    Public Sub DeletePageLeavesTheSelectedPageOutOfTheFiledDocument()
        Dim strDir As String = ScanPages(New Drawing.Size(300, 400), New Drawing.Size(400, 300), New Drawing.Size(300, 400))
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strName As String = "shorter" & Guid.NewGuid.ToString("N").Substring(0, 6)
            Assert.Equal({"wide", "tall"}, ScanAndImport(frm, NewCabinet(Unique("Scanned")), strDir, strName,
                                                          Sub(scanner)
                                                              SelectFirstPage(scanner)
                                                              Answers.Enqueue(DialogResult.Yes) ' delete the selected page?
                                                              scanner.tbtnDelPg.PerformClick()
                                                          End Sub))
        Finally
            CloseMain(frm)
            Directory.Delete(strDir, True)
        End Try
    End Sub

    <Fact>
    Public Sub TheOcrLanguageDownloadReplacesAnOlderLongerCopyOfTheFile()
        Start()
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "FormsAMTests_Scan", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(strDir)
        File.WriteAllText(Path.Combine(strDir, "deu.traineddata"), "an older and longer language file")
        ' the update site: a web server on this machine that answers with the new file
        Dim port As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        port.Start()
        Dim strUrl As String = "http://127.0.0.1:" & CType(port.LocalEndpoint, Net.IPEndPoint).Port & "/"
        port.Stop()
        Using site As New Net.HttpListener
            site.Prefixes.Add(strUrl)
            site.Start()
            site.BeginGetContext(Sub(ar)
                                     Dim ctx As Net.HttpListenerContext = site.EndGetContext(ar)
                                     Dim data() As Byte = Text.Encoding.ASCII.GetBytes("new data")
                                     ctx.Response.ContentLength64 = data.Length
                                     ctx.Response.OutputStream.Write(data, 0, data.Length)
                                     ctx.Response.Close()
                                 End Sub, Nothing)
            Using dlg As New ZenriMex.frmDownloadOCR("GERMAN")
                Assert.NotEqual(IntPtr.Zero, dlg.Handle) ' (its progress is shown through the window)
                Assert.True(dlg.downloadOCRLanguage(strUrl & "deu.traineddata", strDir))
            End Using
        End Using
        Assert.Equal("new data", File.ReadAllText(Path.Combine(strDir, "deu.traineddata")))
        Directory.Delete(strDir, True)
    End Sub
End Class
