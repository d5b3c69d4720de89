Imports System.IO
Imports Microsoft.Win32
Imports Xunit

' The scanner window (frmgdpict_scanner) in batch mode, as the main window's Scan opens it on the
' folder chosen in the tree: Batch scan chosen, its Scan acquires the pages of the folder scanner (the
' image files of the folder that HKCU Software\Melranex\DVSB\Scanner "Folder" names), "scan more?" is
' answered Done, and Import all files the scanned documents into the folder (J-018-AM19, AM22, AM24).
Public Class FormsAMTests_Scan5

    ''' <summary>A folder of page pictures for the folder scanner, named in page order.</summary>
    Private Shared Function ScanPages(ByVal intPages As Integer) As String
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "FormsAMTests_Scan5", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(strDir)
        For i As Integer = 0 To intPages - 1
            Using bmp As New Drawing.Bitmap(300, 400), g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
                g.Clear(Drawing.Color.White)
                g.FillRectangle(Drawing.Brushes.Black, 10, 10, 100, 100)
                bmp.Save(Path.Combine(strDir, "page" & i & ".png"), Drawing.Imaging.ImageFormat.Png)
            End Using
        Next
        Return strDir
    End Function

    ''' <summary>The page picture of strDir named strName with a Code 39 barcode of strText printed on it.</summary>
    Private Shared Sub PrintBarcode(ByVal strDir As String, ByVal strName As String, ByVal strText As String)
        Dim writer As New ZXing.BarcodeWriter With {.Format = ZXing.BarcodeFormat.CODE_39,
                                                    .Options = New ZXing.Common.EncodingOptions With {.Width = 240, .Height = 80, .Margin = 10}}
        Dim strFile As String = Path.Combine(strDir, strName)
        Dim page As New Drawing.Bitmap(strFile)
        Using bmp As New Drawing.Bitmap(page), code As Drawing.Bitmap = writer.Write(strText), g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
            page.Dispose()
            g.DrawImage(code, 30, 200, code.Width, code.Height)
            bmp.Save(strFile, Drawing.Imaging.ImageFormat.Png)
        End Using
    End Sub

    ''' <summary>
    ''' The main window's Scan on the cabinet with the folder scanner on strDir; in the scanner window
    ''' act (the user's part), then the window closed. "Scan more?" is answered Done.
    ''' </summary>
    Private Shared Sub ScanInWindow(ByVal frm As ZenriMex.frmMain, ByVal strCab As String, ByVal strDir As String,
                                    ByVal act As Action(Of ZenriMex.frmgdpict_scanner))
        ShowFolder(frm, strCab)
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Melranex\DVSB\Scanner")
            Dim old As Object = key.GetValue("Folder")
            key.SetValue("Folder", strDir)
            Try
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
            Finally
                If old Is Nothing Then key.DeleteValue("Folder", False) Else key.SetValue("Folder", old)
            End Try
        End Using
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
        Dim strDir As String = ScanPages(2)
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Batch"))
            Dim intPages As Integer = -1
            Dim blnScanShown As Boolean = False
            KeepingSettings(Sub() ScanInWindow(frm, strCab, strDir, Sub(scanner)
                                                                    scanner.rdgScanner.SelectedIndex = 1 ' Batch scan
                                                                    blnScanShown = scanner.btnScan.Visible
                                                                    scanner.btnScan.PerformClick()
                                                                    intPages = scanner.dvScan.GetFocusedDocumentPageCount
                                                                    BatchButton(scanner, "btnBatImport").PerformClick() ' Import all
                                                                End Sub))
            Assert.True(blnScanShown)
            Assert.Equal(2, intPages)
            Dim pages As List(Of String) = StoredPages(strCab)
            Assert.Equal(1, pages.Count)
            Assert.EndsWith(".pdf:2", pages(0))
        Finally
            CloseMain(frm)
            Directory.Delete(strDir, True)
        End Try
    End Sub

    <Fact>
    Public Sub BatchScanStartsANewDocumentAtEachPageWithTheChosenBarcode()
        ' three pages, the second with a Code 39 barcode; a scan setting that separates at Code 39 (32)
        Dim strDir As String = ScanPages(3)
        PrintBarcode(strDir, "page1.png", "NEXT-DOC")
        Dim strSetting As String = NewId("SC")
        Dim frm As ZenriMex.frmMain = OpenMain()
        Exec("INSERT INTO SCAN_SETTING (SCAN_SETTING_ID, SCANSETTINGNAME, SCANMODE, QUALITY, PAPERSIZE, FILEFORMAT, FEEDER, SKIPBLANKPAGETHRESH, AUTODESKEW, " &
             "DUPLEXSCANNING, THRESHOLD, BRIGHTNESS, CONTRAST, AUTOROTATE, PROG_INDICATOR, REMOVEBORDER, REMOVEWHITEBORDER, NEGATE, OCR, FILE_SEPTR, ""OPTION"", " &
             "DEF_FILE_NAME, FILE_NAME_COUNTER) SELECT @I, @N, SCANMODE, QUALITY, PAPERSIZE, FILEFORMAT, FEEDER, SKIPBLANKPAGETHRESH, AUTODESKEW, DUPLEXSCANNING, " &
             "THRESHOLD, BRIGHTNESS, CONTRAST, AUTOROTATE, PROG_INDICATOR, REMOVEBORDER, REMOVEWHITEBORDER, NEGATE, OCR, 2, '32', DEF_FILE_NAME, FILE_NAME_COUNTER " &
             "FROM SCAN_SETTING WHERE SCAN_SETTING_ID = 'SC0001'", "I", strSetting, "N", Unique("Barcode"))
        Try
            Dim strCab As String = NewCabinet(Unique("Batch"))
            KeepingSettings(Sub()
                                ' the user's last choice in the scanner window: batch scan with that setting
                                ZenriMex.MainModule.editXml("ScanType", "1")
                                ZenriMex.MainModule.editXml("ScanSettingID", strSetting)
                                ScanInWindow(frm, strCab, strDir, Sub(scanner)
                                                                      scanner.btnScan.PerformClick()
                                                                      BatchButton(scanner, "btnBatImport").PerformClick() ' Import all
                                                                  End Sub)
                            End Sub)
            Assert.Equal({1, 2}, StoredPages(strCab).Select(Function(p) CInt(p.Substring(p.LastIndexOf(":"c) + 1))).ToArray)
        Finally
            CloseMain(frm)
            Directory.Delete(strDir, True)
            Exec("DELETE FROM SCAN_SETTING WHERE SCAN_SETTING_ID = @I", "I", strSetting)
        End Try
    End Sub
End Class
