' Handles several actions of the scanner window. It saves a scan-settings profile edited in a
' dialog, both to an in-memory DataTable and to the database. It converts barcode type names into
' a comma-separated list of numbers for storage, and it auto-rotates scanned pages using OCR
' orientation detection. It also lets the user pick the OCR library folder and tracks the viewer's
' mouse and keyboard state. Saving a profile works in order: read the lookup selection, show
' frmScanSettings, fill a 23-column row and pass matching name and value lists to a stored
' procedure, then reselect the profile and reapply it through SetScannerSettings. Auto-rotate uses
' strtesslib, which the folder picker handler sets, and rewrites thumbnails in the CHILD table of
' dsscan.
Imports System.Drawing.Printing
Imports GdPicture
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid
Imports DevExpress.Utils
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DVCommon

Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Creates or edits a scan-settings profile. The key comes from the batch lookup when the
    ''' sender is hypAddEditScanSetting, and from the simple lookup otherwise. A key of "-1" means a
    ''' new profile. The dialog's values are copied into a fresh row and written with ADDSCANSETTING
    ''' or UPDATESCANSETTING. The row in dsScan_Setting is added or replaced, so the lookups see the
    ''' change without a reload. Exceptions are logged, and shown only when show_error is set.
    ''' </summary>
    Private Sub btnbtchNewScanSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim drSetting As DataRow
            Dim strfind As String
            If sender Is hypAddEditScanSetting Then
                strfind = ((lkpBatScanSettings.EditValue))
            Else
                strfind = ((lkpSimScanSettings.EditValue))
            End If

            drSetting = dsScan_Setting.Tables(0).Rows.Find(strfind)
            ' The dialog receives the key, the whole settings table and dtADR. It is kept in a
            ' form field so the Finally block can dispose it.
            objNewScanSettings = New frmScanSettings(strfind, dsScan_Setting.Tables(0), dtADR)
            If objNewScanSettings.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The names list and the values list are positional pairs. The stored procedure
                ' gets name i with value i, so both lists must stay in the same order as the row's
                ' column indexes 0 to 22.
                Dim ls_colnames As New ArrayList
                Dim ls_colvalues As New ArrayList
                ' A new detached row is filled even when an existing profile is edited. Columns
                ' 13, 15 and 16 are not set from the dialog and keep the new row's defaults.
                drSetting = dsScan_Setting.Tables(0).NewRow
                ls_colnames.Add("SID")
                ls_colnames.Add("SNM")
                ls_colnames.Add("SMD")
                ls_colnames.Add("SQU")
                ls_colnames.Add("SPR")
                ls_colnames.Add("SFL")
                ls_colnames.Add("SDR")
                ls_colnames.Add("SKP")
                ls_colnames.Add("SAD")
                ls_colnames.Add("SDPLX")
                ls_colnames.Add("STHR")
                ls_colnames.Add("SBRI")
                ls_colnames.Add("SCONT")
                ls_colnames.Add("SAR")
                ls_colnames.Add("SPI")
                ls_colnames.Add("SRBRD")
                ls_colnames.Add("SRWBRD")
                ls_colnames.Add("SNEG")
                ls_colnames.Add("SOCR")
                ls_colnames.Add("SFLSEP")
                ls_colnames.Add("SOPT")
                ls_colnames.Add("SDEF")
                ls_colnames.Add("SFLNMCNTR")
                ' A new profile gets a generated id from GETMAXNO and the typed name. An existing
                ' profile keeps the key and name shown in the dialog's lookup.
                If strfind = "-1" Then
                    drSetting(0) = GETMAXNO("SCANSETTING", "SC", 6)
                    drSetting(1) = objNewScanSettings.txtScanSetting.Text
                Else
                    drSetting(0) = (objNewScanSettings.lkpscansettings.EditValue)
                    drSetting(1) = objNewScanSettings.lkpscansettings.Text
                End If

                ' For the combo boxes, the selected items themselves are stored, not their
                ' indexes.
                drSetting(2) = (objNewScanSettings.cmbscanmode.SelectedItem)
                drSetting(3) = (objNewScanSettings.cmbquality.SelectedItem)
                drSetting(4) = (objNewScanSettings.cmbpapersize.SelectedItem)
                drSetting(5) = (objNewScanSettings.cmbfileformat.SelectedItem)
                ' On/off options are stored as the strings "1" and "0". The feeder column is "1"
                ' only when the first radio option is selected.
                If objNewScanSettings.rdgfeeder.SelectedIndex = 0 Then
                    drSetting(6) = "1"
                Else
                    drSetting(6) = "0"
                End If
                ' Numeric options that are switched off are stored as -1, so anything reading the
                ' row must treat -1 as disabled, not as a value. Blank-page skip, threshold,
                ' brightness and contrast all follow this rule.
                If objNewScanSettings.chkSkipBlnkPg.Checked Then
                    drSetting(7) = objNewScanSettings.spnblnkpg.EditValue
                Else
                    drSetting(7) = -1
                End If
                If objNewScanSettings.chkautodeskew.Checked Then
                    drSetting(8) = "1"
                Else
                    drSetting(8) = "0"
                End If
                If objNewScanSettings.chkduplex.Checked Then
                    drSetting(9) = "1"
                Else
                    drSetting(9) = "0"
                End If
                If objNewScanSettings.chkThreshold.Checked Then
                    drSetting(10) = objNewScanSettings.spnthreshold.EditValue
                Else
                    drSetting(10) = -1
                End If
                If objNewScanSettings.chkBrit_Contr.Checked Then
                    drSetting(11) = objNewScanSettings.spnbrightness.EditValue
                    drSetting(12) = objNewScanSettings.spncontrast.EditValue
                Else
                    drSetting(11) = -1
                    drSetting(12) = -1
                End If
                If objNewScanSettings.chkHdIndi.Checked Then
                    drSetting(14) = "1"
                Else
                    drSetting(14) = "0"
                End If
                If objNewScanSettings.chkNeg.Checked Then
                    drSetting(17) = "1"
                Else
                    drSetting(17) = "0"
                End If
                If objNewScanSettings.chkOCR.Checked Then
                    drSetting(18) = "1"
                Else
                    drSetting(18) = "0"
                End If
                ' intFlSepr mirrors column 19, so the form holds the separator mode (the radio
                ' index, or -1 when file separation is off) without rereading the row.
                If objNewScanSettings.chkfilesep.Checked Then
                    drSetting(19) = objNewScanSettings.rdgflsep.SelectedIndex
                    intFlSepr = drSetting(19)
                Else
                    drSetting(19) = -1
                    intFlSepr = drSetting(19)
                End If
                ' Column 20 is filled from the separator radio group whatever the file-separation
                ' checkbox says. Index 0 stores spnBatBlnkPg, 1 stores spnPgs, 2 stores the list
                ' from setBarcode and 3 stores the dialog's ADR selection. Only the barcode case
                ' also updates strFlSepOption.
                If objNewScanSettings.rdgflsep.SelectedIndex = 0 Then 'Blank Page
                    drSetting(20) = objNewScanSettings.spnBatBlnkPg.EditValue
                ElseIf objNewScanSettings.rdgflsep.SelectedIndex = 1 Then
                    drSetting(20) = objNewScanSettings.spnPgs.EditValue
                ElseIf objNewScanSettings.rdgflsep.SelectedIndex = 2 Then 'barcode
                    drSetting(20) = setBarcode(objNewScanSettings.popBarcode.EditValue.ToString)
                    strFlSepOption = drSetting(20)
                ElseIf objNewScanSettings.rdgflsep.SelectedIndex = 3 Then
                    drSetting(20) = objNewScanSettings.strADRIDSelection
                End If
                ' The automatic file name pattern joins the prefix index, the text, the suffix
                ' index and the date-format index with "<". For example, prefix 0, text "Scan",
                ' suffix 1 and date format 2 give "0<Scan<1<2". Column 22 holds spnAutoIncr, and
                ' both columns are -1 when automatic naming is off.
                If objNewScanSettings.ChkAutoFile.Checked Then
                    Dim strFLNmTmp As String = ""
                    strFLNmTmp = objNewScanSettings.cmbPrefix.SelectedIndex & "<"
                    strFLNmTmp += objNewScanSettings.txtFlNmText.Text & "<"
                    strFLNmTmp += objNewScanSettings.cmbSuffix.SelectedIndex & "<"
                    strFLNmTmp &= objNewScanSettings.cmbDateFormat.SelectedIndex
                    drSetting(21) = strFLNmTmp
                    drSetting(22) = objNewScanSettings.spnAutoIncr.EditValue
                Else
                    drSetting(21) = -1
                    drSetting(22) = -1
                End If

                ' Both branches build the same 23 values; only the table operation and the
                ' procedure name differ.
                If strfind = "-1" Then
                    ls_colvalues.Add(drSetting(0))
                    ls_colvalues.Add(drSetting(1))
                    ls_colvalues.Add(drSetting(2))
                    ls_colvalues.Add(drSetting(3))
                    ls_colvalues.Add(drSetting(4))
                    ls_colvalues.Add(drSetting(5))
                    ls_colvalues.Add(drSetting(6))
                    ls_colvalues.Add(drSetting(7))
                    ls_colvalues.Add(drSetting(8))
                    ls_colvalues.Add(drSetting(9))
                    ls_colvalues.Add(drSetting(10))
                    ls_colvalues.Add(drSetting(11))
                    ls_colvalues.Add(drSetting(12))
                    ls_colvalues.Add(drSetting(13))
                    ls_colvalues.Add(drSetting(14))
                    ls_colvalues.Add(drSetting(15))
                    ls_colvalues.Add(drSetting(16))
                    ls_colvalues.Add(drSetting(17))
                    ls_colvalues.Add(drSetting(18))
                    ls_colvalues.Add(drSetting(19))
                    ls_colvalues.Add(drSetting(20))
                    ls_colvalues.Add(drSetting(21))
                    ls_colvalues.Add(drSetting(22))
                    ' The row is added to the table before the insert procedure runs, so if the
                    ' procedure throws, the row stays in the in-memory table and the exception is
                    ' only logged.
                    dsScan_Setting.Tables(0).Rows.Add(drSetting)
                    objDB.storeProcedureNonQuery("ADDSCANSETTING", ls_colnames, ls_colvalues)

                Else
                    ls_colvalues.Add(drSetting(0))
                    ls_colvalues.Add(drSetting(1))
                    ls_colvalues.Add(drSetting(2))
                    ls_colvalues.Add(drSetting(3))
                    ls_colvalues.Add(drSetting(4))
                    ls_colvalues.Add(drSetting(5))
                    ls_colvalues.Add(drSetting(6))
                    ls_colvalues.Add(drSetting(7))
                    ls_colvalues.Add(drSetting(8))
                    ls_colvalues.Add(drSetting(9))
                    ls_colvalues.Add(drSetting(10))
                    ls_colvalues.Add(drSetting(11))
                    ls_colvalues.Add(drSetting(12))
                    ls_colvalues.Add(drSetting(13))
                    ls_colvalues.Add(drSetting(14))
                    ls_colvalues.Add(drSetting(15))
                    ls_colvalues.Add(drSetting(16))
                    ls_colvalues.Add(drSetting(17))
                    ls_colvalues.Add(drSetting(18))
                    ls_colvalues.Add(drSetting(19))
                    ls_colvalues.Add(drSetting(20))
                    ls_colvalues.Add(drSetting(21))
                    ls_colvalues.Add(drSetting(22))
                    ' The old row is taken out before the replacement is added because Rows.Find
                    ' relies on the table's primary key, and two rows with the same key would
                    ' break that key's uniqueness.
                    dsScan_Setting.Tables(0).Rows.Remove(dsScan_Setting.Tables(0).Rows.Find(drSetting(0)))
                    dsScan_Setting.Tables(0).AcceptChanges()
                    dsScan_Setting.Tables(0).Rows.Add(drSetting)
                    objDB.storeProcedureNonQuery("UPDATESCANSETTING", ls_colnames, ls_colvalues)
                End If
                ' Accepting changes marks the added row as unchanged, so later edits to this table
                ' start from the saved state.
                dsScan_Setting.Tables(0).AcceptChanges()
                ' A new profile is selected in the batch lookup by its generated id.
                If strfind = "-1" Then
                    lkpBatScanSettings.EditValue = drSetting(0)
                Else
                    ' Assigning -999 first makes the next line a real change of value, even when
                    ' strfind is already selected. The row is then found again and applied to the
                    ' batch or simple settings, depending on which link was clicked.
                    lkpBatScanSettings.EditValue = -999
                    lkpBatScanSettings.EditValue = strfind
                    Dim drSetting1 As DataRow
                    drSetting1 = dsScan_Setting.Tables(0).Rows.Find(strfind)
                    If drSetting1 IsNot Nothing Then
                        If sender Is hypAddEditScanSetting Then
                            SetScannerSettings("Batch", drSetting1)
                        ElseIf sender Is hypsimAddEditScanSetting Then
                            SetScannerSettings("Simple", drSetting1)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        Finally
            ' The dialog is disposed whether the save succeeded, was cancelled or failed.
            objNewScanSettings.Dispose()
        End Try


    End Sub
    ''' <summary>
    ''' Turns a comma-separated list of barcode type names into a comma-separated list of numbers,
    ''' one per entry and in the same order. Each entry is trimmed and compared exactly, case
    ''' included, against the fixed names below; any other entry, including an empty one, becomes 0.
    ''' For example, "Code 39, EAN 13" gives "32,32768". An empty input gives "0" because Split
    ''' returns one empty entry. On an exception the error is logged and the function returns
    ''' Nothing.
    ''' </summary>
    Private Function setBarcode(ByVal strbrcd As String) As String
        Try
            Dim strbarcode() As String
            Dim strfnl As String = ""
            strbarcode = strbrcd.Split(",")
            For i As Integer = 0 To strbarcode.Length - 1
                If strbarcode(i).Trim = "Code 39" Then
                    ' Every branch follows the same pattern: the first number is assigned directly
                    ' and later ones are appended after a comma, so the result never starts with a
                    ' comma. The integers become strings through implicit conversion.
                    If strfnl = "" Then
                        strfnl = 32
                    Else
                        strfnl += "," & 32
                    End If
                ElseIf strbarcode(i).Trim = "Code 93" Then
                    If strfnl = "" Then
                        strfnl = 16384
                    Else
                        strfnl += "," & 16384
                    End If
                ElseIf strbarcode(i).Trim = "Industrial 2 of 5" Then
                    If strfnl = "" Then
                        strfnl = 1
                    Else
                        strfnl += "," & 1
                    End If
                ElseIf strbarcode(i).Trim = "Inverted 2 of 5" Then
                    If strfnl = "" Then
                        strfnl = 2
                    Else
                        strfnl += "," & 2
                    End If
                ElseIf strbarcode(i).Trim = "Interleaved 2 of 5" Then
                    If strfnl = "" Then
                        strfnl = 4
                    Else
                        strfnl += "," & 4
                    End If
                ElseIf strbarcode(i).Trim = "Iata 2 of 5" Then
                    If strfnl = "" Then
                        strfnl = 8
                    Else
                        strfnl += "," & 8
                    End If
                ElseIf strbarcode(i).Trim = "Matrix 2 of 5" Then
                    If strfnl = "" Then
                        strfnl = 16
                    Else
                        strfnl += "," & 16
                    End If
                ElseIf strbarcode(i).Trim = "Codabar" Then
                    If strfnl = "" Then
                        strfnl = 64
                    Else
                        strfnl += "," & 64
                    End If
                ElseIf strbarcode(i).Trim = "Bcd Matrix" Then
                    If strfnl = "" Then
                        strfnl = 128
                    Else
                        strfnl += "," & 128
                    End If
                ElseIf strbarcode(i).Trim = "DataLogic 2 of 5" Then
                    If strfnl = "" Then
                        strfnl = 256
                    Else
                        strfnl += "," & 256
                    End If
                ElseIf strbarcode(i).Trim = "Code 128" Then
                    If strfnl = "" Then
                        strfnl = 4096
                    Else
                        strfnl += "," & 4096
                    End If
                ElseIf strbarcode(i).Trim = "EAN 8" Then
                    If strfnl = "" Then
                        strfnl = 131072
                    Else
                        strfnl += "," & 131072
                    End If
                ElseIf strbarcode(i).Trim = "EAN 13" Then
                    If strfnl = "" Then
                        strfnl = 32768
                    Else
                        strfnl += "," & 32768
                    End If
                ElseIf strbarcode(i).Trim = "EAN 128" Then
                    If strfnl = "" Then
                        strfnl = 8192
                    Else
                        strfnl += "," & 8192
                    End If
                ElseIf strbarcode(i).Trim = "UPC Version A" Then
                    If strfnl = "" Then
                        strfnl = 65536
                    Else
                        strfnl += "," & 65536
                    End If
                ElseIf strbarcode(i).Trim = "UPC Version B" Then
                    If strfnl = "" Then
                        strfnl = 262144
                    Else
                        strfnl += "," & 262144
                    End If
                ElseIf strbarcode(i).Trim = "ADD 2" Then
                    If strfnl = "" Then
                        strfnl = 1048576
                    Else
                        strfnl += "," & 1048576
                    End If
                ElseIf strbarcode(i).Trim = "ADD 5" Then
                    If strfnl = "" Then
                        strfnl = 524288
                    Else
                        strfnl += "," & 524288
                    End If
                Else
                    If strfnl = "" Then
                        strfnl = 0
                    Else
                        strfnl += "," & 0
                    End If
                End If
            Next
            Return strfnl
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Straightens every page in the CHILD table of dsscan. Each row's image is loaded from the
    ''' file path in column 2, and Tesseract, with the English dictionary and the library folder
    ''' strtesslib, reports the page's orientation. The image is then turned the opposite way: a
    ''' detected 270 is rotated 90, a detected 90 is rotated 270, and 180 is rotated 180. When a
    ''' page was not upright, it is shown in GdViewer1 and a new thumbnail replaces column 3.
    ''' </summary>
    Private Sub tbtnAutoRotate_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            For i As Integer = 0 To dsscan.Tables("CHILD").Rows.Count - 1
                Dim imgid As Integer = oGdPictureImaging.CreateGdPictureImageFromFile(dsscan.Tables("CHILD").Rows(i).Item(2))
                ' An id of 0 means the load failed. That row is skipped, but the viewer close and
                ' image release at the end of the loop still run.
                If imgid <> 0 Then
                    Dim detectedOrientation As RotateFlipType = oGdPictureImaging.OCRTesseractGetOrientation(imgid, Tesseract_Dict.Item("ENGLISH"), strtesslib)
                    If detectedOrientation = RotateFlipType.Rotate270FlipNone Then
                        oGdPictureImaging.Rotate(imgid, RotateFlipType.Rotate90FlipNone)
                    ElseIf detectedOrientation = RotateFlipType.Rotate90FlipNone Then
                        oGdPictureImaging.Rotate(imgid, RotateFlipType.Rotate270FlipNone)
                    ElseIf detectedOrientation = RotateFlipType.Rotate180FlipNone Then
                        oGdPictureImaging.Rotate(imgid, RotateFlipType.Rotate180FlipNone)
                    ElseIf detectedOrientation = RotateFlipType.Rotate180FlipX Then
                        oGdPictureImaging.Rotate(imgid, RotateFlipType.Rotate180FlipX)
                    ElseIf detectedOrientation = RotateFlipType.RotateNoneFlipNone Then
                        oGdPictureImaging.Rotate(imgid, RotateFlipType.RotateNoneFlipNone)
                    ElseIf detectedOrientation = RotateFlipType.RotateNoneFlipX Then
                        oGdPictureImaging.Rotate(imgid, RotateFlipType.RotateNoneFlipX)
                    ElseIf detectedOrientation = RotateFlipType.Rotate270FlipX Then
                        oGdPictureImaging.Rotate(imgid, RotateFlipType.Rotate90FlipX)
                    ElseIf detectedOrientation = RotateFlipType.Rotate90FlipNone Then
                        oGdPictureImaging.Rotate(imgid, RotateFlipType.Rotate270FlipNone)
                    ElseIf detectedOrientation = RotateFlipType.Rotate90FlipX Then
                        oGdPictureImaging.Rotate(imgid, RotateFlipType.Rotate270FlipX)
                    ElseIf detectedOrientation = RotateFlipType.Rotate90FlipX Then
                        oGdPictureImaging.Rotate(imgid, RotateFlipType.Rotate270FlipX)
                    ElseIf detectedOrientation = RotateFlipType.Rotate270FlipNone Then
                        oGdPictureImaging.Rotate(imgid, RotateFlipType.Rotate90FlipNone)
                    ElseIf detectedOrientation = RotateFlipType.Rotate270FlipX Then
                        oGdPictureImaging.Rotate(imgid, RotateFlipType.Rotate90FlipX)
                    ElseIf detectedOrientation = RotateFlipType.RotateNoneFlipX Then
                        oGdPictureImaging.Rotate(imgid, RotateFlipType.RotateNoneFlipX)
                    ElseIf detectedOrientation = RotateFlipType.Rotate180FlipNone Then
                        oGdPictureImaging.Rotate(imgid, RotateFlipType.Rotate180FlipNone)
                    ElseIf detectedOrientation = RotateFlipType.Rotate180FlipX Then
                        oGdPictureImaging.Rotate(imgid, RotateFlipType.Rotate180FlipX)
                    End If
                    ' Upright pages keep their existing thumbnail; only rotated ones are redrawn.
                    If detectedOrientation <> RotateFlipType.RotateNoneFlipNone Then
                        Dim imgstatus As GdPictureStatus = GdViewer1.DisplayFromGdPictureImage(imgid)
                        If imgstatus = GdPictureStatus.OK Then
                            ' The thumbnail is taken from page 1 of the viewer at picwd by picht
                            ' on a gray background and copied into a new Bitmap. The GdPicture
                            ' thumbnail is then released straight away, so only the managed copy
                            ' remains.
                            Dim imgthumbid As Integer = GdViewer1.GetPageThumbnail(picwd, picht, 1, Color.Gray)
                            If imgthumbid <> 0 Then
                                picimage = New Bitmap(oGdPictureImaging.GetBitmapFromGdPictureImage(imgthumbid))
                                oGdPictureImaging.ReleaseGdPictureImage(imgthumbid)
                                dsscan.Tables("CHILD").Rows(i).Item(3) = picimage
                                ' Accepting changes after each row keeps the CHILD table free of
                                ' pending edits.
                                dsscan.Tables("CHILD").AcceptChanges()
                            Else
                                ' When no thumbnail could be made, picimage is cleared but the row
                                ' keeps its old thumbnail.
                                picimage = Nothing
                            End If
                        Else
                            picimage = Nothing
                        End If
                    End If

                End If
                ' Closing the viewer document and releasing the image on every pass frees the
                ' GdPicture image before the next file is loaded. An exception ends the whole
                ' loop, so later pages are left as they were.
                GdViewer1.CloseDocument()
                oGdPictureImaging.ReleaseGdPictureImage(imgid)
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Lets the user pick the folder stored in strtesslib, the Tesseract library path that
    ''' auto-rotate uses for orientation detection. Cancelling the dialog keeps the previous path.
    ''' </summary>
    Private Sub BarButtonItem55_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            If fbd1.ShowDialog = Windows.Forms.DialogResult.OK Then
                strtesslib = fbd1.SelectedPath
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Escape leaves erase mode only while blnerase is set, restoring the viewer's default mouse
    ''' mode and cursor. Other keys, or Escape outside erase mode, change nothing.
    ''' </summary>
    Private Sub GdViewer1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles GdViewer1.KeyUp
        Try
            If blnerase = True And e.KeyCode = Keys.Escape Then
                blnerase = False
                GdViewer1.MouseMode = ViewerMouseMode.MouseModeDefault
                GdViewer1.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Any mouse button sets blnmousedown; the button reported in e is not checked here.
    ''' </summary>
    Private Sub GdViewer1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GdViewer1.MouseDown
        Try
            blnmousedown = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
