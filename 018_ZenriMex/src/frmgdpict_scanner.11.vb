' Configures a GdPicture TWAIN scan from the form's option lists and validates input before a scan
' is saved. AddComboItems fills the simple-screen and batch-screen lists in a fixed order.
' setpapersize, setcompression, setresolution and setscanmode each turn a list's selected index
' back into a TWAIN setting, so the item order and the Select Case order must stay in step.
' rdgScanner picks the screen: index 0 reads the simple-screen controls and any other index reads
' the batch ones. ChkParameters validates names and required properties, and getExtension maps the
' chosen format to a file extension. Every method logs caught exceptions through WriteLog and
' shows them only when show_error is True.
Imports System.Windows.Forms
Imports System.IO
Imports System.Drawing
Imports GdPicture
Imports System.Resources
Imports System.Collections
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DVCommon.ModMain
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Sends the paper size chosen on the active screen to the TWAIN source through
    ''' oGdPictureImaging. Case numbers follow the order in which AddComboItems adds items to
    ''' cmbPaperSize and cmbBatPaperSize, so inserting or reordering a list item means changing the
    ''' matching Case here too. An index outside 0 to 9, such as -1 when nothing is selected,
    ''' matches no Case and makes no call, which leaves the source's previous paper size in place.
    ''' </summary>
    Private Sub setpapersize()

        Try
            ' Index 0 of rdgScanner is the simple screen; every other index falls through to the
            ' batch lists in the Else branch.
            If rdgScanner.SelectedIndex = 0 Then
                Select Case cmbPaperSize.SelectedIndex
                    Case 0
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperA4)
                        '"A4 - 210 x 297 mm"
                    Case 1
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperB5)
                        '"B5 -176 x 250 mm"
                    Case 2
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperLetterLtr)
                        '"US ltr - 8.5 x 11 inches"
                    Case 3
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperLegal)
                        '"US legal - 8.5 x 14 inches"
                    Case 4
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperA5)
                        '"A5 - 148 x 210 mm"
                    Case 5
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperB4)
                        '"B4 - 250 x 354 mm"
                    Case 6
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperB6)
                        '"B6 - 125 x 176 mm"
                    Case 7
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperUSLedgerTabloid)
                        '"US ledger (tabloid) - 11 x 17 inches"
                    Case 8
                        ' Index 8 is the US executive item, the ninth one added in AddComboItems.
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperUSExecutive)
                    Case 9
                        ' Index 9, the last list item, is A3.
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperA3)
                End Select

            Else

                ' Uses the same mapping as the simple branch, read from the batch list; both lists
                ' are filled with the same resource items in the same order.
                Select Case cmbBatPaperSize.SelectedIndex
                    Case 0
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperA4)
                        '"A4 - 210 x 297 mm"
                    Case 1
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperB5)
                        '"B5 -176 x 250 mm"
                    Case 2
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperLetterLtr)
                        '"US ltr - 8.5 x 11 inches"
                    Case 3
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperLegal)
                        '"US legal - 8.5 x 14 inches"
                    Case 4
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperA5)
                        '"A5 - 148 x 210 mm"
                    Case 5
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperB4)
                        '"B4 - 250 x 354 mm"
                    Case 6
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperB6)
                        '"B6 - 125 x 176 mm"
                    Case 7
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperUSLedgerTabloid)
                        '"US ledger (tabloid) - 11 x 17 inches"
                    Case 8
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperUSExecutive)
                    Case 9
                        oGdPictureImaging.TwainSetPaperSize(TwainPaperSize.TwainPaperA3)
                End Select
            End If

        Catch ex As Exception
            ' The error is logged and swallowed, so the caller carries on with whatever settings
            ' were already applied.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Chooses the TWAIN compression or file format for the selected output format. Items 0 and 1,
    ''' the two TIFF entries, select no compression and LZW. Items 2 and 3, PDF and JPEG, both
    ''' select JPEG compression. Items 4 and 5 set the BMP or PNG file format rather than a
    ''' compression. As with paper size, the Case numbers depend on the item order written in
    ''' AddComboItems.
    ''' </summary>
    Private Sub setcompression()
        Try

            If rdgScanner.SelectedIndex = 0 Then
                ' An index outside 0 to 5 matches no Case and leaves the source's compression and
                ' format unchanged.
                Select Case cmbFileFormat.SelectedIndex
                    Case 0
                        '"TIF B/W file format"
                        oGdPictureImaging.TwainSetCompression(TwainCompression.Twcp_None)
                        '"TIFF - Black & White (*.tif)"
                    Case 1
                        '"TIF Gray file format"
                        oGdPictureImaging.TwainSetCompression(TwainCompression.Twcp_LZW)
                        '"TIFF- LZW (*.tif)"
                    Case 2
                        '"PDF File (*.pdf)"
                        oGdPictureImaging.TwainSetCompression(TwainCompression.Twcp_JPEG)
                        '"PDF File (*.pdf)"
                    Case 3
                        '"JPEG file (*.jpg)"
                        oGdPictureImaging.TwainSetCompression(TwainCompression.Twcp_JPEG)
                        '"JPEG (*.jpg)"
                    Case 4
                        '"BMP file (*.bmp)"
                        oGdPictureImaging.TwainSetImageFileFormat(TwainImageFileFormats.TwFF_BMP)
                        '"Windows Bitmap File (*.bmp)"
                    Case 5
                        '"PNG file (*.png)"
                        oGdPictureImaging.TwainSetImageFileFormat(TwainImageFileFormats.TwFF_PNG)
                        '"Portable Network Graphics (*.png)"
                End Select
            Else
                ' cmbBatFileFormat always receives all six items, so every Case in this branch can
                ' be reached.
                Select Case cmbBatFileFormat.SelectedIndex
                    Case 0
                        '"TIF B/W file format"
                        oGdPictureImaging.TwainSetCompression(TwainCompression.Twcp_None)
                        '"TIFF - Black & White (*.tif)"
                    Case 1
                        '"TIF Gray file format"
                        oGdPictureImaging.TwainSetCompression(TwainCompression.Twcp_LZW)
                        '"TIFF- LZW (*.tif)"
                    Case 2
                        '"PDF File (*.pdf)"
                        oGdPictureImaging.TwainSetCompression(TwainCompression.Twcp_JPEG)
                        '"PDF File (*.pdf)"
                    Case 3
                        '"JPEG file (*.jpg)"
                        oGdPictureImaging.TwainSetCompression(TwainCompression.Twcp_JPEG)
                        '"JPEG (*.jpg)"
                    Case 4
                        '"BMP file (*.bmp)"
                        oGdPictureImaging.TwainSetImageFileFormat(TwainImageFileFormats.TwFF_BMP)
                        '"Windows Bitmap File (*.bmp)"
                    Case 5
                        '"PNG file (*.png)"
                        oGdPictureImaging.TwainSetImageFileFormat(TwainImageFileFormats.TwFF_PNG)
                        '"Portable Network Graphics (*.png)"
                End Select
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Fills every option list on both screens and preselects an item in each. Scan mode, paper
    ''' size and quality texts come from resources, while file format texts are literal strings. The
    ''' position of each Add call is the index that the set methods and getExtension later read, so
    ''' this order is part of their contract. Items.Add appends and nothing here clears the lists
    ''' first.
    ''' </summary>
    Private Sub AddComboItems()
        Try

            'Add Scan Mode List Items in single/Simple Scan Screen
            cmbScanMode.Properties.Items.Add(My.Resources.Scanner_ScanMode_BW)
            cmbScanMode.Properties.Items.Add(My.Resources.Scanner_ScanMode_Gray)
            cmbScanMode.Properties.Items.Add(My.Resources.Scanner_ScanMode_Color)
            ' Setting SelectedIndex straight after filling makes the first added item the default,
            ' so the set methods never read -1 for this list.
            cmbScanMode.SelectedIndex = 0

            'Add Paper Size List Items in single/Simple Scan Screen
            cmbPaperSize.Properties.Items.Add(My.Resources.Scanner_PaperSize_A4)
            cmbPaperSize.Properties.Items.Add(My.Resources.Scanner_PaperSize_B5)
            cmbPaperSize.Properties.Items.Add(My.Resources.Scanner_PaperSize_US_ltr)
            cmbPaperSize.Properties.Items.Add(My.Resources.Scanner_PaperSize_US_legal)
            cmbPaperSize.Properties.Items.Add(My.Resources.Scanner_PaperSize_A5)
            cmbPaperSize.Properties.Items.Add(My.Resources.Scanner_PaperSize_B4)
            cmbPaperSize.Properties.Items.Add(My.Resources.Scanner_PaperSize_B6)
            cmbPaperSize.Properties.Items.Add(My.Resources.Scanner_PaperSize_US_Ledger)
            cmbPaperSize.Properties.Items.Add(My.Resources.Scanner_PaperSize_US_Exec)
            cmbPaperSize.Properties.Items.Add(My.Resources.Scanner_PaperSize_A3)
            cmbPaperSize.SelectedIndex = 0

            'Add Quality Items List in single/Simple Scan Screen
            cmbQuality.Properties.Items.Add(My.Resources.Scanner_Quality_Fast)
            cmbQuality.Properties.Items.Add(My.Resources.Scanner_Quality_Normal)
            cmbQuality.Properties.Items.Add(My.Resources.Scanner_Quality_Good)
            cmbQuality.Properties.Items.Add(My.Resources.Scanner_Quality_Better)
            cmbQuality.Properties.Items.Add(My.Resources.Scanner_Quality_Best)
            cmbQuality.SelectedIndex = 0

            'changes for append docs to passed file
            If blnApndFlg = True Then
                ' The name is upper-cased with Cl_En so letter case does not matter. "TIFF" is
                ' tested separately because a name ending in ".tiff" does not end in "TIF"; for
                ' example "scan.tiff" becomes "SCAN.TIFF" and passes only the second test.
                If strsaveto.ToUpper(Cl_En).EndsWith("TIF") Or strsaveto.ToUpper(Cl_En).EndsWith("TIFF") Then
                    cmbFileFormat.Properties.Items.Add("TIFF - Black & White (*.tif)")
                    cmbFileFormat.Properties.Items.Add("TIFF- LZW (*.tif)")
                    ' The LZW entry, index 1, is preselected for TIFF append.
                    cmbFileFormat.SelectedIndex = 1
                ElseIf strsaveto.ToUpper(Cl_En).EndsWith("PDF") Then
                    cmbFileFormat.Properties.Items.Add("PDF File (*.pdf)")
                    ' The single PDF entry sits at index 0 in this case.
                    cmbFileFormat.SelectedIndex = 0
                End If
            Else
                ' Outside append mode the full six-format list is offered, in the order that
                ' setcompression and getExtension expect.
                cmbFileFormat.Properties.Items.Add("TIFF - Black & White (*.tif)")
                cmbFileFormat.Properties.Items.Add("TIFF- LZW (*.tif)")
                cmbFileFormat.Properties.Items.Add("PDF File (*.pdf)")
                cmbFileFormat.Properties.Items.Add("JPEG (*.jpg)")
                cmbFileFormat.Properties.Items.Add("Windows Bitmap File (*.bmp)")
                cmbFileFormat.Properties.Items.Add("Portable Network Graphics (*.png)")
                cmbFileFormat.SelectedIndex = 0
            End If

            'Add Scan Mode List Items in Batch/Multi Scan Screen in AFCB
            cmbBatscanmode.Properties.Items.Add(My.Resources.Scanner_ScanMode_BW)
            cmbBatscanmode.Properties.Items.Add(My.Resources.Scanner_ScanMode_Gray)
            cmbBatscanmode.Properties.Items.Add(My.Resources.Scanner_ScanMode_Color)
            cmbBatscanmode.SelectedIndex = 0

            'Add Paper Size List Items in Batch/Multi Scan Screen in AFCB
            cmbBatPaperSize.Properties.Items.Add(My.Resources.Scanner_PaperSize_A4)
            cmbBatPaperSize.Properties.Items.Add(My.Resources.Scanner_PaperSize_B5)
            cmbBatPaperSize.Properties.Items.Add(My.Resources.Scanner_PaperSize_US_ltr)
            cmbBatPaperSize.Properties.Items.Add(My.Resources.Scanner_PaperSize_US_legal)
            cmbBatPaperSize.Properties.Items.Add(My.Resources.Scanner_PaperSize_A5)
            cmbBatPaperSize.Properties.Items.Add(My.Resources.Scanner_PaperSize_B4)
            cmbBatPaperSize.Properties.Items.Add(My.Resources.Scanner_PaperSize_B6)
            cmbBatPaperSize.Properties.Items.Add(My.Resources.Scanner_PaperSize_US_Ledger)
            cmbBatPaperSize.Properties.Items.Add(My.Resources.Scanner_PaperSize_US_Exec)
            cmbBatPaperSize.Properties.Items.Add(My.Resources.Scanner_PaperSize_A3)
            cmbBatPaperSize.SelectedIndex = 0

            'Add Quality Items List in Batch/Multi Scan Screen in AFCB
            cmbBatQuality.Properties.Items.Add(My.Resources.Scanner_Quality_Fast)
            cmbBatQuality.Properties.Items.Add(My.Resources.Scanner_Quality_Normal)
            cmbBatQuality.Properties.Items.Add(My.Resources.Scanner_Quality_Good)
            cmbBatQuality.Properties.Items.Add(My.Resources.Scanner_Quality_Better)
            cmbBatQuality.Properties.Items.Add(My.Resources.Scanner_Quality_Best)
            cmbBatQuality.SelectedIndex = 0

            'Add FileFormat List Items in Batch/Multi Scan Screen in AFCB
            cmbBatFileFormat.Properties.Items.Add("TIFF - Black & White (*.tif)")
            cmbBatFileFormat.Properties.Items.Add("TIFF- LZW (*.tif)")
            cmbBatFileFormat.Properties.Items.Add("PDF File (*.pdf)")
            cmbBatFileFormat.Properties.Items.Add("JPEG (*.jpg)")
            cmbBatFileFormat.Properties.Items.Add("Windows Bitmap File (*.bmp)")
            cmbBatFileFormat.Properties.Items.Add("Portable Network Graphics (*.png)")
            ' The batch format list is never narrowed for append mode. It always holds all six
            ' formats and defaults to TIFF black and white.
            cmbBatFileFormat.SelectedIndex = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Maps the selected quality item to a TWAIN resolution: indices 0 to 4 give 100, 150, 200, 300
    ''' and 600 dpi. For example, picking the fourth item, index 3, sets 300 dpi. The same mapping
    ''' is applied to cmbQuality on the simple screen and to cmbBatQuality on the batch screen. Any
    ''' other index sets nothing.
    ''' </summary>
    Private Sub setresolution()

        Try
            If rdgScanner.SelectedIndex = 0 Then
                Select Case cmbQuality.SelectedIndex
                    Case 0
                        '"Fast - 100 dpi"
                        oGdPictureImaging.TwainSetResolution(100)
                    Case 1
                        '"Normal - 150 dpi"
                        oGdPictureImaging.TwainSetResolution(150)
                    Case 2
                        '"Good - 200 dpi"
                        oGdPictureImaging.TwainSetResolution(200)
                    Case 3
                        '"Better - 300 dpi"
                        oGdPictureImaging.TwainSetResolution(300)
                    Case 4
                        '"Best - 600 dpi"
                        oGdPictureImaging.TwainSetResolution(600)
                End Select
            Else
                ' The batch branch repeats the same five dpi values, so a change to one table has
                ' to be made in both to keep the screens consistent.
                Select Case cmbBatQuality.SelectedIndex
                    Case 0
                        '"Fast - 100 dpi"
                        oGdPictureImaging.TwainSetResolution(100)
                    Case 1
                        '"Normal - 150 dpi"
                        oGdPictureImaging.TwainSetResolution(150)
                    Case 2
                        '"Good - 200 dpi"
                        oGdPictureImaging.TwainSetResolution(200)
                    Case 3
                        '"Better - 300 dpi"
                        oGdPictureImaging.TwainSetResolution(300)
                    Case 4
                        '"Best - 600 dpi"
                        oGdPictureImaging.TwainSetResolution(600)
                End Select

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Sets the TWAIN pixel type from the scan mode list: index 0 is black and white, 1 is gray and
    ''' 2 is RGB color. Both screens' lists come from the same three resources in the same order,
    ''' and any other index sets nothing.
    ''' </summary>
    Private Sub setscanmode()
        Try

            If rdgScanner.SelectedIndex = 0 Then
                Select Case cmbScanMode.SelectedIndex
                    Case 0
                        '"Scan Mode: Black & White"
                        oGdPictureImaging.TwainSetPixelType(TwainPixelType.TwPixelType_BW)
                    Case 1
                        '"Scan Mode: Gray"
                        oGdPictureImaging.TwainSetPixelType(TwainPixelType.TwPixelType_GRAY)
                    Case 2
                        '"Scan Mode: Color"
                        oGdPictureImaging.TwainSetPixelType(TwainPixelType.TwPixelType_RGB)
                End Select
            Else
                ' Same three-way mapping, read from the batch screen's list.
                Select Case cmbBatscanmode.SelectedIndex
                    Case 0
                        '"Scan Mode: Black & White"
                        oGdPictureImaging.TwainSetPixelType(TwainPixelType.TwPixelType_BW)
                    Case 1
                        '"Scan Mode: Gray"
                        oGdPictureImaging.TwainSetPixelType(TwainPixelType.TwPixelType_GRAY)
                    Case 2
                        '"Scan Mode: Color"
                        oGdPictureImaging.TwainSetPixelType(TwainPixelType.TwPixelType_RGB)
                End Select
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Returns True only when the active screen's name, and every listed document's name and
    ''' required properties, pass validation. Checks stop at the first failure, which shows a
    ''' message, sets the result to False and moves focus to the field or document concerned.
    ''' arrdocid holds the DOCID values to check, and table rows whose DOCID is not in it are
    ''' skipped. If anything throws, the error is logged and the function returns False, the default
    ''' Boolean result.
    ''' </summary>
    Private Function ChkParameters(ByVal sender As System.Object, Optional ByVal arrdocid As ArrayList = Nothing) As Boolean
        Try

            If rdgScanner.SelectedIndex = 0 Then

                ' Only a truly empty box is caught here; a name made only of spaces is not equal
                ' to "" and goes on to the later checks.
                If txtSimFlNm.Text = "" Then
                    XtraMessageBox.Show(Message("A71"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ChkParameters = False
                    txtSimFlNm.Focus()
                    Exit Function
                Else
                    ' Rejected when Checkstring returns True for the name against the character
                    ' set / \ : * ? < > | and double quote, or when the trimmed name starts with a
                    ' period, such as ".scan".
                    If Checkstring(txtSimFlNm.Text, "/\:*?<>|""") = True OrElse txtSimFlNm.Text.Trim.StartsWith(".") Then
                        XtraMessageBox.Show(Message("A62") & vbCrLf & "\/:*?<>|"" ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ChkParameters = False
                        txtSimFlNm.Focus()
                        Exit Function
                    End If
                    ' The trimmed simple-screen name may be at most 99 characters; a 100-character
                    ' name is refused with message A258.
                    If txtSimFlNm.Text.Trim.Length >= 100 Then
                        XtraMessageBox.Show(Me, Message("A258"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ChkParameters = False
                        txtSimFlNm.Focus()
                        Exit Function
                    End If
                End If
            Else


                If txtBatName.Text = "" Then
                    XtraMessageBox.Show(Message("A301"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ChkParameters = False
                    txtBatName.Focus()
                    Exit Function
                Else
                    If Checkstring(txtBatName.Text, "/\:*?<>|""") = True OrElse txtBatName.Text.Trim.StartsWith(".") Then
                        XtraMessageBox.Show(Message("A62") & vbCrLf & "\/:*?<>|""", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ChkParameters = False
                        txtBatName.Focus()
                        Exit Function
                    ElseIf txtBatName.Text.Trim.Length >= 150 Then
                        XtraMessageBox.Show(Me, Message("A258"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ChkParameters = False
                        txtBatName.Focus()
                        Exit Function
                    End If

                End If
            End If
            ' The per-document tables come from the profile data set of the active screen:
            ' PropProfSim for the simple screen and profpropbat for the batch screen.
            Dim dtfldetails As DataTable
            Dim dtProperty As DataTable
            If rdgScanner.SelectedIndex = 0 Then
                dtfldetails = PropProfSim.dsFl_Prof.Tables("FILEDETAILS")
                dtProperty = PropProfSim.dsFl_Prof.Tables("PROPERTIES")
            Else
                dtfldetails = profpropbat.dsFl_Prof.Tables("FILEDETAILS")
                dtProperty = profpropbat.dsFl_Prof.Tables("PROPERTIES")
            End If

            ' Each FILEDETAILS row carries one document's name, and the rows are checked in table
            ' order.
            For Each rws As DataRow In dtfldetails.Rows
                ' DOCID is converted with CInt so it compares equal to the boxed Integer values
                ' that ArrayList.Contains looks for.
                If arrdocid.Contains(CInt(rws.Item("DOCID"))) Then
                    If rws.Item("NAME").ToString = "" Then
                        XtraMessageBox.Show(Message("A71"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ChkParameters = False
                        Dim pageid As Integer
                        pageid = rws.Item("DOCID")
                        ' SetPageFocus brings the failing document into view in dvScan so the user
                        ' can see which one needs a name.
                        dvScan.SetPageFocus(pageid, 0)
                        txtBatName.Focus()
                        Exit Function
                    Else
                        ' Applies the same character and leading-period rule as the screen-level
                        ' name, to the trimmed row name.
                        If Checkstring(rws.Item("NAME").ToString.Trim, "/\:*?<>|""") = True OrElse rws.Item("NAME").ToString.Trim.StartsWith(".") Then
                            XtraMessageBox.Show(Me, Message("A62") & vbCrLf & "\/:*?<>|"" ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ChkParameters = False
                            Dim pageid As Integer
                            pageid = rws.Item("DOCID")
                            dvScan.SetPageFocus(pageid, 0)
                            txtBatName.Focus()
                            Exit Function
                        End If
                        ' This length is measured without trimming, so surrounding spaces count
                        ' toward the 150-character limit.
                        If rws.Item("NAME").ToString.Length >= 150 Then
                            XtraMessageBox.Show(Me, Message("A258"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ChkParameters = False
                            Dim pageid As Integer
                            pageid = rws.Item("DOCID")
                            dvScan.SetPageFocus(pageid, 0)
                            txtBatName.Focus()
                            Exit Function
                        End If
                    End If
                End If
            Next
            ' Property rows are checked only after every listed name has passed. A row fails when
            ' REQUIREDFIELD reads as "True" and PROPERTYVALUE is empty.
            For Each dtr As DataRow In dtProperty.Rows
                If arrdocid.Contains(CInt(dtr.Item("DOCID"))) Then
                    ' Both tests compare ToString results, so a Boolean True column and a "True"
                    ' string both count as required, while a value made only of spaces counts as
                    ' filled in.
                    If dtr.Item("REQUIREDFIELD").ToString = "True" And dtr.Item("PROPERTYVALUE").ToString = "" Then
                        XtraMessageBox.Show(Message("A73"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ChkParameters = False
                        Dim pageid As Integer
                        pageid = dtr.Item("DOCID")
                        dvScan.SetPageFocus(pageid, 0)
                        Exit Function
                    End If
                End If
            Next
            ' Reached only when no check has exited early.
            ChkParameters = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns the upper-case extension, with its leading period, for the format selected on the
    ''' active screen. Indices 0 and 1 both give ".TIF", and indices 2 to 5 give ".PDF", ".JPG",
    ''' ".BMP" and ".PNG". The value is first written to ext, which is declared outside this method,
    ''' and then returned.
    ''' </summary>
    Private Function getExtension() As String
        Try


            Dim intselind As Integer
            If rdgScanner.SelectedIndex = 0 Then
                intselind = cmbFileFormat.SelectedIndex
            Else
                intselind = cmbBatFileFormat.SelectedIndex
            End If
            ' An index outside 0 to 5, such as -1 for an empty list, matches no branch, so ext
            ' keeps whatever value it held before.
            If intselind = 0 Or intselind = 1 Then
                ext = ".TIF"
            ElseIf intselind = 2 Then
                ext = ".PDF"
            ElseIf intselind = 3 Then
                ext = ".JPG"
            ElseIf intselind = 4 Then
                ext = ".BMP"
            ElseIf intselind = 5 Then
                ext = ".PNG"
            End If
            getExtension = ext
        Catch ex As Exception
            ' When an exception is caught, the function returns Nothing instead of an extension.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try


    End Function
    ''' <summary>
    ''' Adds five sample rows each to the MASTER and CHILD tables of dsscan and runs two LINQ
    ''' queries over them.
    ''' </summary>
    Private Function testinglinq()
        'testing
        Dim lq As New ArrayList
        Try
            lq.Add(1)
            lq.Add(2)

            Dim drm As DataRow
            Dim drc As DataRow

            ' Adds MASTER rows whose DOCID and ORDERID run from 0 to 4, with DOCNAME values
            ' "Document1-0" to "Document1-4".
            For i = 0 To 4
                drm = dsscan.Tables("MASTER").NewRow
                drm("DOCID") = i
                drm("DOCNAME") = "Document1-" & i
                drm("ORDERID") = i
                dsscan.Tables("MASTER").Rows.Add(drm)
            Next
            ' Each CHILD row uses the same counter j for PAGEID, DOCID, ORDERID and FILENAME, so
            ' page j belongs to document j.
            For j = 0 To 4
                drc = dsscan.Tables("CHILD").NewRow
                drc("PAGEID") = j
                drc("DOCID") = j
                drc("ORDERID") = j
                drc("FILENAME") = j
                dsscan.Tables("CHILD").Rows.Add(drc)
            Next

            Dim numbers As IEnumerator
            numbers = lq.GetEnumerator

            ' Selects the CHILD rows whose DOCID is 2. If the table held only the rows added
            ' above, that is one row, so one message box shows 2.
            Dim wer = From child In dsscan.Tables("CHILD") Where child.Field(Of Integer)("DOCID") = 2 Select child

            For Each dr In wer
                MessageBox.Show(dr.Item("DOCID"))
            Next

            ' Joins MASTER to lq on DOCID. Because lq holds 1 and 2, the pairs use MASTER rows 1
            ' and 2, whose names are "Document1-1" and "Document1-2".
            Dim result1 = From par In dsscan.Tables("MASTER") Join num In lq _
                          On par.Field(Of Integer)("DOCID") Equals num _
                          Select New With {.DOCID = par.Item("DOCID"), .DOCNAME = par.Item("DOCNAME")}

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Function


End Class
