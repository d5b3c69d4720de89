Imports System.IO
Imports Xunit

' The scanner window (frmgdpict_scanner) in batch mode, as the main window's Scan opens it on the
' folder chosen in the tree: Batch scan chosen, its Scan acquires the pages of the folder scanner (the
' image files of its default folder, the Scans folder of the user's documents), "scan more?" is
' answered Done, and File documents' Import all files the scanned documents into the folder,
' leaving no progress box open (also after the toolbar's Import was
' refused for a required index left empty).
Public Class FormsAMTests_Scan5

    ''' <summary>Page pictures laid in the folder scanner (its folder, as README names it), named in page order.</summary>
    Private Shared Function ScanPages(ByVal intPages As Integer) As String()
        Dim strDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "Scans")
        Directory.CreateDirectory(strDir)
        Dim files(intPages - 1) As String
        For i As Integer = 0 To intPages - 1
            files(i) = Path.Combine(strDir, "page" & i & ".png")
            Using bmp As New Drawing.Bitmap(300, 400), g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
                g.Clear(Drawing.Color.White)
                g.FillRectangle(Drawing.Brushes.Black, 10, 10, 100, 100)
                bmp.Save(files(i), Drawing.Imaging.ImageFormat.Png)
            End Using
        Next
        Return files
    End Function

    ''' <summary>The page picture strFile with a Code 39 barcode of strText printed on it.</summary>
    Private Shared Sub PrintBarcode(ByVal strFile As String, ByVal strText As String)
        Dim writer As New ZXing.BarcodeWriter With {.Format = ZXing.BarcodeFormat.CODE_39,
                                                    .Options = New ZXing.Common.EncodingOptions With {.Width = 240, .Height = 80, .Margin = 10}}
        Dim page As New Drawing.Bitmap(strFile)
        Using bmp As New Drawing.Bitmap(page), code As Drawing.Bitmap = writer.Write(strText), g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
            page.Dispose()
            g.DrawImage(code, 30, 200, code.Width, code.Height)
            bmp.Save(strFile, Drawing.Imaging.ImageFormat.Png)
        End Using
    End Sub

    ''' <summary>
    ''' The main window's Scan on the folder (its id path) chosen in the tree; in the scanner window
    ''' act (the user's part), then the window closed. "Scan more?" is answered Done.
    ''' </summary>
    Private Shared Sub ScanInWindow(ByVal frm As ZenriMex.frmMain, ByVal strIdPath As String, ByVal act As Action(Of ZenriMex.frmgdpict_scanner))
        ShowFolder(frm, strIdPath)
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
        frm.tbtnScan.PerformClick()
    End Sub

    ''' <summary>The number of pages of each PDF stored in the cabinet, by name.</summary>
    Private Shared Function StoredPages(ByVal strCab As String) As List(Of String)
        Dim pages As New List(Of String)
        For Each row As DataRow In ZenriMex.MainModule.objDB.cmdDataTable("SELECT FILENAME, DOCUMENT FROM CONTAINER WHERE FOLDERID = '" & strCab.Replace("'", "''") & "' ORDER BY FILENAME").Rows
            Dim n As Integer = -1
            If Not IsDBNull(row("DOCUMENT")) Then
                Using ms As New MemoryStream(CType(row("DOCUMENT"), Byte())), doc = PdfSharp.Pdf.IO.PdfReader.Open(ms, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                    n = doc.PageCount
                End Using
            End If
            pages.Add(CStr(row("FILENAME")) & ":" & n)
        Next
        Return pages
    End Function

    ''' <summary>Runs act; the client's settings file (where the scanner window keeps the user's scan type) is put back after.</summary>
    Private Shared Sub KeepingSettings(ByVal act As Action)
        Dim strFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Melranex", "Settings.xml")
        Dim old() As Byte = If(File.Exists(strFile), File.ReadAllBytes(strFile), Nothing)
        Try
            act()
        Finally
            If old Is Nothing Then File.Delete(strFile) Else File.WriteAllBytes(strFile, old)
        End Try
    End Sub

    ''' <summary>A button of the batch panel (the window keeps them private).</summary>
    Private Shared Function BatchButton(ByVal scanner As ZenriMex.frmgdpict_scanner, ByVal strName As String) As DevExpress.XtraEditors.SimpleButton
        Return CType(GetType(ZenriMex.frmgdpict_scanner).GetProperty(strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(scanner), DevExpress.XtraEditors.SimpleButton)
    End Function

    <Fact>
    Public Sub BatchScanFilesTheScannedPagesIntoTheChosenFolder()
        Dim pages() As String = ScanPages(2)
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Batch"))
            Dim strFolder As String = NewSubfolder(strCab, "2026")
            Dim intPages As Integer = -1
            Dim intAgain As Integer = -1
            KeepingSettings(Sub() ScanInWindow(frm, strCab & "\" & strFolder, Sub(scanner)
                                                                    scanner.rdgScanner.SelectedIndex = 1 ' Batch scan
                                                                    scanner.btnScan.PerformClick()
                                                                    intPages = scanner.dvScan.GetFocusedDocumentPageCount
                                                                    scanner.btnFileDocs.PerformClick()
                                                                    BatchButton(scanner, "btnBatImport").PerformClick() ' Import all
                                                                    ' the scan panel is back with its Scan: the next batch
                                                                    OnDialog("frmdialogscan") = Sub(d) CType(d, ZenriMex.frmdialogscan).btnDone.PerformClick()
                                                                    scanner.btnScan.PerformClick()
                                                                    intAgain = scanner.dvScan.GetFocusedDocumentPageCount
                                                                End Sub))
            Assert.Equal(2, intPages)
            Assert.Equal(2, intAgain)
            Dim stored As List(Of String) = StoredPages(strFolder)
            Assert.Equal(1, stored.Count)
            Assert.EndsWith(".pdf:2", stored(0))
        Finally
            CloseMain(frm)
            Array.ForEach(pages, AddressOf File.Delete)
        End Try
    End Sub

    <Fact>
    Public Sub BatchScanStartsANewDocumentAtEachPageWithTheChosenBarcode()
        ' three pages, the second with a Code 39 barcode; a scan setting that separates at Code 39 (32)
        Dim pages() As String = ScanPages(3)
        PrintBarcode(pages(1), "NEXT-DOC")
        Dim strSetting As String = NewId("SC")
        Dim frm As ZenriMex.frmMain = OpenMain()
        Exec("INSERT INTO SCAN_SETTING (SCAN_SETTING_ID, SCANSETTINGNAME, SCANMODE, QUALITY, PAPERSIZE, FILEFORMAT, FEEDER, SKIPBLANKPAGETHRESH, AUTODESKEW, " &
             "DUPLEXSCANNING, THRESHOLD, BRIGHTNESS, CONTRAST, AUTOROTATE, PROG_INDICATOR, REMOVEBORDER, REMOVEWHITEBORDER, NEGATE, OCR, FILE_SEPTR, ""OPTION"", " &
             "DEF_FILE_NAME, FILE_NAME_COUNTER) SELECT @I, @N, SCANMODE, QUALITY, PAPERSIZE, FILEFORMAT, FEEDER, SKIPBLANKPAGETHRESH, AUTODESKEW, DUPLEXSCANNING, " &
             "THRESHOLD, BRIGHTNESS, CONTRAST, AUTOROTATE, PROG_INDICATOR, REMOVEBORDER, REMOVEWHITEBORDER, NEGATE, OCR, 2, '32', DEF_FILE_NAME, FILE_NAME_COUNTER " &
             "FROM SCAN_SETTING WHERE SCAN_SETTING_ID = 'SC0001'", "I", strSetting, "N", Unique("Barcode"))
        Try
            Dim strCab As String = NewCabinet(Unique("Batch"))
            ' first the toolbar's Import of a file, its profile (the cabinet's) with a required index left empty: refused (A73), cancelled
            Dim k As String = Guid.NewGuid.ToString("N").Substring(0, 7).ToUpperInvariant
            Exec("INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES ('PRS" & k & "', 'Customer', 'Text')")
            Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME) VALUES ('PFS" & k & "', 'Order')")
            Exec("INSERT INTO PROFILEPROPERTIES (PROFILEID, PROPERTYID, SEQUENCE, REQUIREDFIELD) VALUES ('PFS" & k & "', 'PRS" & k & "', 1, 1)")
            Dim strOther As String = NewCabinet(Unique("Orders"))
            Exec("INSERT INTO FOLDERPROFILE (FOLDERID, PROFILEID, DEFAULTPROFILE) VALUES (@F, 'PFS" & k & "', 1)", "F", strOther)
            Dim strFile As String = Path.Combine(Path.GetTempPath(), Unique("note").Replace(" ", "_") & ".txt")
            File.WriteAllText(strFile, "note")
            ShowFolder(frm, strOther)
            OnDialog("frmAddFileFolder") = Sub(f) f.BeginInvoke(Sub()
                                                                     Dim dlg As ZenriMex.frmAddFileFolder = CType(f, ZenriMex.frmAddFileFolder)
                                                                     dlg.AddFileFolder(New ArrayList From {strFile})
                                                                     dlg.arrImpFilesFolders.Add(strFile)
                                                                     dlg.cmdImport.PerformClick()
                                                                     dlg.cmdCancel.PerformClick()
                                                                 End Sub)
            frm.tbtnImport.PerformClick()
            Assert.Equal({ZenriMex.MainModule.Message("A73")}, Messages)
            Dim intBoxes As Integer = -1
            KeepingSettings(Sub()
                                ' the user's last choice in the scanner window: batch scan with that setting
                                ZenriMex.MainModule.editXml("ScanType", "1")
                                ZenriMex.MainModule.editXml("ScanSettingID", strSetting)
                                ScanInWindow(frm, strCab, Sub(scanner)
                                                                      scanner.btnScan.PerformClick()
                                                                      scanner.btnFileDocs.PerformClick()
                                                                      BatchButton(scanner, "btnBatImport").PerformClick() ' Import all
                                                                      intBoxes = Application.OpenForms.OfType(Of ZenriMex.frmProgress).Count(Function(b) b.Visible)
                                                                  End Sub)
                            End Sub)
            Assert.Equal(0, intBoxes)
            Assert.Equal({1, 2}, StoredPages(strCab).Select(Function(p) CInt(p.Substring(p.LastIndexOf(":"c) + 1))).ToArray)
        Finally
            CloseMain(frm)
            Array.ForEach(pages, AddressOf File.Delete)
            Exec("DELETE FROM SCAN_SETTING WHERE SCAN_SETTING_ID = @I", "I", strSetting)
        End Try
    End Sub

    <Fact>
    Public Sub BatchScanSettingAtAPageTemplateNamesTheTemplate()
        ' a scan setting that separates at a saved page template: the scanner's batch summary names it
        Dim strAdr As String = NewId("AD")
        Dim strTemplate As String = Unique("Separator sheet")
        Dim strSetting As String = NewId("SC")
        Dim frm As ZenriMex.frmMain = OpenMain()
        Exec("INSERT INTO ADR (ADRID, ADRNAME) VALUES (@I, @N)", "I", strAdr, "N", strTemplate)
        Exec("INSERT INTO SCAN_SETTING (SCAN_SETTING_ID, SCANSETTINGNAME, SCANMODE, QUALITY, PAPERSIZE, FILEFORMAT, FEEDER, SKIPBLANKPAGETHRESH, AUTODESKEW, " &
             "DUPLEXSCANNING, THRESHOLD, BRIGHTNESS, CONTRAST, AUTOROTATE, PROG_INDICATOR, REMOVEBORDER, REMOVEWHITEBORDER, NEGATE, OCR, FILE_SEPTR, ""OPTION"", " &
             "DEF_FILE_NAME, FILE_NAME_COUNTER) SELECT @I, @N, SCANMODE, QUALITY, PAPERSIZE, FILEFORMAT, FEEDER, SKIPBLANKPAGETHRESH, AUTODESKEW, DUPLEXSCANNING, " &
             "THRESHOLD, BRIGHTNESS, CONTRAST, AUTOROTATE, PROG_INDICATOR, REMOVEBORDER, REMOVEWHITEBORDER, NEGATE, OCR, 3, @A, DEF_FILE_NAME, FILE_NAME_COUNTER " &
             "FROM SCAN_SETTING WHERE SCAN_SETTING_ID = 'SC0001'", "I", strSetting, "N", Unique("Template"), "A", strAdr)
        Try
            Dim strSummary As String = Nothing
            KeepingSettings(Sub()
                                ZenriMex.MainModule.editXml("ScanType", "1")
                                ZenriMex.MainModule.editXml("ScanSettingID", strSetting)
                                ScanInWindow(frm, NewCabinet(Unique("Batch")), Sub(scanner) strSummary = scanner.Controls.Find("txtBatFlSep", True)(0).Text)
                            End Sub)
            Assert.EndsWith(" " & strTemplate, strSummary)
        Finally
            CloseMain(frm)
            Exec("DELETE FROM SCAN_SETTING WHERE SCAN_SETTING_ID = @I", "I", strSetting)
            Exec("DELETE FROM ADR WHERE ADRID = @I", "I", strAdr)
        End Try
    End Sub

    <Fact>
    Public Sub BatchScanSplitsAtThePageTemplateAlsoInAReopenedScannerWindow()
        ' two pages, the separator sheet (the template's page), two pages; a scan setting that separates at that template
        Dim pages() As String = ScanPages(5)
        Using bmp As New Drawing.Bitmap(300, 400), g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
            g.Clear(Drawing.Color.White)
            g.FillRectangle(Drawing.Brushes.Black, 0, 200, 300, 200)
            bmp.Save(pages(2), Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim strAdr As String = NewId("AD")
        Dim strSetting As String = NewId("SC")
        Dim frm As ZenriMex.frmMain = OpenMain()
        Exec("INSERT INTO ADR (ADRID, ADRNAME, ADRFILE) VALUES (@I, @N, @F)", "I", strAdr, "N", Unique("Separator sheet"), "F", File.ReadAllBytes(pages(2)))
        Exec("INSERT INTO SCAN_SETTING (SCAN_SETTING_ID, SCANSETTINGNAME, SCANMODE, QUALITY, PAPERSIZE, FILEFORMAT, FEEDER, SKIPBLANKPAGETHRESH, AUTODESKEW, " &
             "DUPLEXSCANNING, THRESHOLD, BRIGHTNESS, CONTRAST, AUTOROTATE, PROG_INDICATOR, REMOVEBORDER, REMOVEWHITEBORDER, NEGATE, OCR, FILE_SEPTR, ""OPTION"", " &
             "DEF_FILE_NAME, FILE_NAME_COUNTER) SELECT @I, @N, SCANMODE, QUALITY, PAPERSIZE, FILEFORMAT, FEEDER, SKIPBLANKPAGETHRESH, AUTODESKEW, DUPLEXSCANNING, " &
             "THRESHOLD, BRIGHTNESS, CONTRAST, AUTOROTATE, PROG_INDICATOR, REMOVEBORDER, REMOVEWHITEBORDER, NEGATE, OCR, 3, @A, DEF_FILE_NAME, FILE_NAME_COUNTER " &
             "FROM SCAN_SETTING WHERE SCAN_SETTING_ID = 'SC0001'", "I", strSetting, "N", Unique("Template"), "A", strAdr)
        Try
            ' the scanner window opened, scanned, filed and closed; then opened again and the same done
            Dim cabs() As String = {NewCabinet(Unique("Batch")), NewCabinet(Unique("Batch"))}
            KeepingSettings(Sub()
                                ZenriMex.MainModule.editXml("ScanType", "1")
                                ZenriMex.MainModule.editXml("ScanSettingID", strSetting)
                                For Each strCab As String In cabs
                                    ScanInWindow(frm, strCab, Sub(scanner)
                                                                  scanner.btnScan.PerformClick()
                                                                  scanner.btnFileDocs.PerformClick()
                                                                  BatchButton(scanner, "btnBatImport").PerformClick() ' Import all
                                                              End Sub)
                                Next
                            End Sub)
            ' each window: a document of the two pages, one of the separator sheet and the two after it
            Assert.Equal({"2 3", "2 3"}, cabs.Select(Function(c) String.Join(" ", StoredPages(c).Select(Function(p) p.Substring(p.LastIndexOf(":"c) + 1)))).ToArray)
        Finally
            CloseMain(frm)
            Array.ForEach(pages, AddressOf File.Delete)
            Exec("DELETE FROM SCAN_SETTING WHERE SCAN_SETTING_ID = @I", "I", strSetting)
            Exec("DELETE FROM ADR WHERE ADRID = @I", "I", strAdr)
        End Try
    End Sub
End Class
