Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

''' <summary>
''' Adds or edits a named scanner setting of the scanner window (SCAN_SETTING): how it scans (mode,
''' quality, paper, file format, feeder, duplex, deskew, blank pages, threshold, brightness and
''' contrast, negate, OCR, progress), how a batch is split into documents and how they are named.
''' The setting is saved here and kept in the scanner's settings table; scanid is its id, "-1" when
''' nothing was saved.
''' </summary>
Public Class frmScanSettings
    Inherits XtraForm

    Public scanid As String = "-1"
    Public strADRIDSelection As String = ""
    Private ReadOnly dtSettings As DataTable
    Private ReadOnly dtADR As DataTable
    Private ReadOnly strStart As String
    Private blnLoading As Boolean

    ' Barcode types by their names and GdPicture's numbers.
    Private Shared ReadOnly Barcodes As New Dictionary(Of String, Integer) From {
        {"Code 39", 32}, {"Code 93", 16384}, {"Industrial 2 of 5", 1}, {"Inverted 2 of 5", 2}, {"Interleaved 2 of 5", 4}, {"Iata 2 of 5", 8},
        {"Matrix 2 of 5", 16}, {"Codabar", 64}, {"Bcd Matrix", 128}, {"DataLogic 2 of 5", 256}, {"Code 128", 4096}, {"EAN 8", 131072},
        {"EAN 13", 32768}, {"EAN 128", 8192}, {"UPC Version A", 65536}, {"UPC Version B", 262144}, {"ADD 2", 1048576}, {"ADD 5", 524288}}

    Friend WithEvents lkpscansettings As New LookUpEdit
    Friend WithEvents txtScanSetting As New TextEdit
    Friend WithEvents cmbscanmode As New ComboBoxEdit
    Friend WithEvents cmbquality As New ComboBoxEdit
    Friend WithEvents cmbpapersize As New ComboBoxEdit
    Friend WithEvents cmbfileformat As New ComboBoxEdit
    Friend WithEvents rdgfeeder As New RadioGroup
    Friend WithEvents chkSkipBlnkPg As New CheckEdit
    Friend WithEvents spnblnkpg As New SpinEdit
    Friend WithEvents chkautodeskew As New CheckEdit
    Friend WithEvents chkduplex As New CheckEdit
    Friend WithEvents chkThreshold As New CheckEdit
    Friend WithEvents spnthreshold As New SpinEdit
    Friend WithEvents chkBrit_Contr As New CheckEdit
    Friend WithEvents spnbrightness As New SpinEdit
    Friend WithEvents spncontrast As New SpinEdit
    Friend WithEvents chkHdIndi As New CheckEdit
    Friend WithEvents chkNeg As New CheckEdit
    Friend WithEvents chkOCR As New CheckEdit
    Friend WithEvents chkfilesep As New CheckEdit
    Friend WithEvents rdgflsep As New RadioGroup
    Friend WithEvents spnBatBlnkPg As New SpinEdit
    Friend WithEvents spnPgs As New SpinEdit
    Friend WithEvents popBarcode As New CheckedComboBoxEdit
    Friend WithEvents chkADR As New CheckedComboBoxEdit
    Friend WithEvents btnNewADR As New SimpleButton
    Friend WithEvents ChkAutoFile As New CheckEdit
    Friend WithEvents cmbPrefix As New ComboBoxEdit
    Friend WithEvents txtFlNmText As New TextEdit
    Friend WithEvents cmbSuffix As New ComboBoxEdit
    Friend WithEvents cmbDateFormat As New ComboBoxEdit
    Friend WithEvents spnAutoIncr As New SpinEdit
    Friend WithEvents cmdOk As New SimpleButton
    Friend WithEvents cmdCancel As New SimpleButton

    Public Sub New(ByVal strScanID As String, ByVal dtSettings As DataTable, ByVal dtADR As DataTable)
        Me.dtSettings = dtSettings
        Me.dtADR = dtADR
        strStart = If(strScanID, "-1")
        Text = My.Resources.Scanner_form_cap & " - settings"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(520, 560)
        Dim y As Integer = 12
        Row("Setting:", lkpscansettings, y, 250) : y += 28
        Row("Name:", txtScanSetting, y, 250) : y += 34
        Row("Mode:", cmbscanmode, y, 200) : y += 26
        Row("Quality:", cmbquality, y, 200) : y += 26
        Row("Paper:", cmbpapersize, y, 200) : y += 26
        Row("File format:", cmbfileformat, y, 250) : y += 26
        Row("Pages from:", rdgfeeder, y, 250, 24) : y += 32
        rdgfeeder.Properties.Items.AddRange(New RadioGroupItem() {New RadioGroupItem(0, "Feeder"), New RadioGroupItem(1, "Flatbed")})
        rdgfeeder.Properties.Columns = 2
        Check(chkduplex, "Both sides", 12, y) : Check(chkautodeskew, "Straighten pages", 180, y) : Check(chkNeg, "Negative", 350, y) : y += 24
        Check(chkOCR, "Make searchable (OCR)", 12, y) : Check(chkHdIndi, "Show the progress", 180, y) : y += 24
        Check(chkSkipBlnkPg, "Skip blank pages (%)", 12, y) : Spin(spnblnkpg, 180, y, 0, 100) : y += 24
        Check(chkThreshold, "Threshold", 12, y) : Spin(spnthreshold, 180, y, 0, 255) : y += 24
        Check(chkBrit_Contr, "Brightness / contrast", 12, y) : Spin(spnbrightness, 180, y, -100, 100) : Spin(spncontrast, 260, y, -100, 100) : y += 32
        Check(chkfilesep, "Split batches into documents at", 12, y) : y += 22
        rdgflsep.Properties.Items.AddRange(New RadioGroupItem() {New RadioGroupItem(0, "a blank page (%)"), New RadioGroupItem(1, "every n pages"),
                                                                  New RadioGroupItem(2, "a barcode"), New RadioGroupItem(3, "a page template")})
        rdgflsep.SetBounds(28, y, 160, 92)
        Controls.Add(rdgflsep)
        Spin(spnBatBlnkPg, 200, y + 2, 0, 100) : Spin(spnPgs, 200, y + 25, 1, 9999)
        popBarcode.SetBounds(200, y + 48, 300, 20)
        popBarcode.Properties.Items.AddRange(Barcodes.Keys.Select(Function(k) New CheckedListBoxItem(k)).ToArray)
        chkADR.SetBounds(200, y + 71, 214, 20)
        btnNewADR.Text = "New..."
        btnNewADR.SetBounds(420, y + 69, 88, 24)
        ListTemplates()
        Controls.AddRange(New Control() {popBarcode, chkADR, btnNewADR})
        y += 100
        Check(ChkAutoFile, "Name the documents", 12, y) : y += 22
        cmbPrefix.Properties.Items.AddRange(New Object() {"No prefix", "Date", "Counter"})
        cmbSuffix.Properties.Items.AddRange(New Object() {"No suffix", "Date", "Counter"})
        cmbDateFormat.Properties.Items.AddRange(New Object() {"yyyyMMdd", "ddMMyyyy", "MMddyyyy", "yyyy-MM-dd"})
        For Each cmb As ComboBoxEdit In {cmbscanmode, cmbquality, cmbpapersize, cmbfileformat, cmbPrefix, cmbSuffix, cmbDateFormat}
            cmb.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
        Next
        cmbPrefix.SetBounds(28, y, 100, 20) : txtFlNmText.SetBounds(134, y, 120, 20) : cmbSuffix.SetBounds(260, y, 100, 20) : cmbDateFormat.SetBounds(366, y, 100, 20)
        y += 26
        Dim lblStart As New LabelControl With {.Text = "Counter starts at:"}
        lblStart.SetBounds(28, y + 3, 110, 16)
        Spin(spnAutoIncr, 140, y, 1, 999999)
        Controls.AddRange(New Control() {cmbPrefix, txtFlNmText, cmbSuffix, cmbDateFormat, lblStart})
        cmdOk.Text = "OK"
        cmdOk.SetBounds(352, 528, 75, 24)
        cmdCancel.Text = "Cancel"
        cmdCancel.DialogResult = DialogResult.Cancel
        cmdCancel.SetBounds(433, 528, 75, 24)
        Controls.AddRange(New Control() {cmdOk, cmdCancel})
        AcceptButton = cmdOk
        CancelButton = cmdCancel
    End Sub

    ''' <summary>The page templates of the scanner's table not yet in the list.</summary>
    Private Sub ListTemplates()
        If dtADR Is Nothing OrElse Not dtADR.Columns.Contains("ADRID") Then Exit Sub
        For Each dr As DataRow In dtADR.Rows
            If Not chkADR.Properties.Items.Cast(Of CheckedListBoxItem).Any(Function(i) i.Value.ToString = dr("ADRID").ToString) Then
                chkADR.Properties.Items.Add(New CheckedListBoxItem(dr("ADRID").ToString, dr("ADRNAME").ToString))
            End If
        Next
    End Sub

    ''' <summary>A new page template: frmNewADR keeps it and adds it to the scanner's table, then it is listed here.</summary>
    Private Sub btnNewADR_Click(sender As Object, e As EventArgs) Handles btnNewADR.Click
        Using frm As New frmNewADR(dtADR)
            frm.ShowDialog(Me)
        End Using
        ListTemplates()
    End Sub

    Private Sub Row(ByVal strLabel As String, ByVal ctl As Control, ByVal y As Integer, ByVal w As Integer, Optional ByVal h As Integer = 20)
        Dim lbl As New LabelControl With {.Text = strLabel}
        lbl.SetBounds(12, y + 3, 90, 16)
        ctl.SetBounds(110, y, w, h)
        Controls.Add(lbl)
        Controls.Add(ctl)
    End Sub

    Private Sub Check(ByVal chk As CheckEdit, ByVal strText As String, ByVal x As Integer, ByVal y As Integer)
        chk.Text = strText
        chk.SetBounds(x, y, 165, 19)
        Controls.Add(chk)
    End Sub

    Private Sub Spin(ByVal spn As SpinEdit, ByVal x As Integer, ByVal y As Integer, ByVal min As Integer, ByVal max As Integer)
        spn.SetBounds(x, y, 70, 20)
        spn.Properties.MinValue = min
        spn.Properties.MaxValue = max
        spn.EditValue = min
        Controls.Add(spn)
    End Sub

    ''' <summary>The lists of the scanner window, the settings and the one asked for (or a new one).</summary>
    Private Sub frmScanSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cmbscanmode.Properties.Items.AddRange(New Object() {My.Resources.Scanner_ScanMode_BW, My.Resources.Scanner_ScanMode_Gray, My.Resources.Scanner_ScanMode_Color})
        cmbpapersize.Properties.Items.AddRange(New Object() {My.Resources.Scanner_PaperSize_A4, My.Resources.Scanner_PaperSize_B5, My.Resources.Scanner_PaperSize_US_ltr,
            My.Resources.Scanner_PaperSize_US_legal, My.Resources.Scanner_PaperSize_A5, My.Resources.Scanner_PaperSize_B4, My.Resources.Scanner_PaperSize_B6,
            My.Resources.Scanner_PaperSize_US_Ledger, My.Resources.Scanner_PaperSize_US_Exec, My.Resources.Scanner_PaperSize_A3})
        cmbquality.Properties.Items.AddRange(New Object() {My.Resources.Scanner_Quality_Fast, My.Resources.Scanner_Quality_Normal, My.Resources.Scanner_Quality_Good,
            My.Resources.Scanner_Quality_Better, My.Resources.Scanner_Quality_Best})
        cmbfileformat.Properties.Items.AddRange(New Object() {"TIFF - Black & White (*.tif)", "TIFF- LZW (*.tif)", "PDF File (*.pdf)", "JPEG (*.jpg)",
            "Windows Bitmap File (*.bmp)", "Portable Network Graphics (*.png)"})
        Dim dtList As New DataTable
        dtList.Columns.Add("SCAN_SETTING_ID")
        dtList.Columns.Add("SCANSETTINGNAME")
        dtList.Rows.Add("-1", "<New setting>")
        For Each dr As DataRow In dtSettings.Rows
            dtList.Rows.Add(dr("SCAN_SETTING_ID"), dr("SCANSETTINGNAME"))
        Next
        lkpscansettings.Properties.DataSource = dtList
        lkpscansettings.Properties.DisplayMember = "SCANSETTINGNAME"
        lkpscansettings.Properties.ValueMember = "SCAN_SETTING_ID"
        lkpscansettings.Properties.Columns.Add(New LookUpColumnInfo("SCANSETTINGNAME", "Setting"))
        lkpscansettings.Properties.ShowHeader = False
        lkpscansettings.EditValue = If(dtSettings.Select("SCAN_SETTING_ID='" & strStart.Replace("'", "''") & "'").Length > 0, strStart, "-1")
        ShowSetting()
    End Sub

    Private Sub lkpscansettings_EditValueChanged(sender As Object, e As EventArgs) Handles lkpscansettings.EditValueChanged
        If Not blnLoading AndAlso cmbscanmode.Properties.Items.Count > 0 Then ShowSetting()
    End Sub

    Private Shared Function Text0(ByVal dr As DataRow, ByVal strColumn As String) As String
        Return If(dr Is Nothing OrElse IsDBNull(dr(strColumn)), "", dr(strColumn).ToString)
    End Function

    ''' <summary>The chosen setting's values (a new one starts from the scanner's defaults).</summary>
    Private Sub ShowSetting()
        blnLoading = True
        Dim strID As String = If(lkpscansettings.EditValue, "-1").ToString
        Dim rows() As DataRow = dtSettings.Select("SCAN_SETTING_ID='" & strID.Replace("'", "''") & "'")
        Dim dr As DataRow = If(rows.Length > 0, rows(0), Nothing)
        txtScanSetting.Text = If(dr Is Nothing, "", Text0(dr, "SCANSETTINGNAME"))
        cmbscanmode.SelectedItem = If(dr Is Nothing, cmbscanmode.Properties.Items(0), CObj(Text0(dr, "SCANMODE")))
        cmbquality.SelectedItem = If(dr Is Nothing, cmbquality.Properties.Items(1), CObj(Text0(dr, "QUALITY")))
        cmbpapersize.SelectedItem = If(dr Is Nothing, cmbpapersize.Properties.Items(0), CObj(Text0(dr, "PAPERSIZE")))
        cmbfileformat.SelectedItem = If(dr Is Nothing, cmbfileformat.Properties.Items(2), CObj(Text0(dr, "FILEFORMAT")))
        rdgfeeder.SelectedIndex = If(Text0(dr, "FEEDER") = "1", 0, 1)
        SetValue(chkSkipBlnkPg, spnblnkpg, Text0(dr, "SKIPBLANKPAGETHRESH"))
        chkautodeskew.Checked = Text0(dr, "AUTODESKEW") = "1"
        chkduplex.Checked = Text0(dr, "DUPLEXSCANNING") = "1"
        SetValue(chkThreshold, spnthreshold, Text0(dr, "THRESHOLD"))
        SetValue(chkBrit_Contr, spnbrightness, Text0(dr, "BRIGHTNESS"))
        If chkBrit_Contr.Checked Then spncontrast.EditValue = Val(Text0(dr, "CONTRAST"))
        chkHdIndi.Checked = Text0(dr, "PROG_INDICATOR") = "1"
        chkNeg.Checked = Text0(dr, "NEGATE") = "1"
        chkOCR.Checked = Text0(dr, "OCR") = "1"
        Dim intSep As Integer = CInt(Val(If(Text0(dr, "FILE_SEPTR") = "", "-1", Text0(dr, "FILE_SEPTR"))))
        chkfilesep.Checked = intSep >= 0
        rdgflsep.SelectedIndex = Math.Max(intSep, 0)
        Dim strOption As String = Text0(dr, "OPTION")
        If intSep = 0 Then spnBatBlnkPg.EditValue = Val(strOption)
        If intSep = 1 Then spnPgs.EditValue = Val(strOption)
        If intSep = 2 Then
            Dim codes = strOption.Split("<"c)(0).Split(","c).Select(Function(c) c.Trim).ToList
            For Each item As CheckedListBoxItem In popBarcode.Properties.Items
                item.CheckState = If(codes.Contains(Barcodes(item.Value.ToString).ToString), CheckState.Checked, CheckState.Unchecked)
            Next
        End If
        If intSep = 3 Then
            Dim ids = strOption.Split("<"c)(0).Split(","c).Select(Function(c) c.Trim).ToList
            For Each item As CheckedListBoxItem In chkADR.Properties.Items
                item.CheckState = If(ids.Contains(item.Value.ToString), CheckState.Checked, CheckState.Unchecked)
            Next
        End If
        popBarcode.RefreshEditValue() : chkADR.RefreshEditValue()
        Dim strName As String = Text0(dr, "DEF_FILE_NAME")
        ChkAutoFile.Checked = strName.Contains("<")
        If ChkAutoFile.Checked Then
            Dim parts() As String = strName.Split("<"c)
            cmbPrefix.SelectedIndex = Math.Max(CInt(Val(parts(0))), 0)
            txtFlNmText.Text = parts(1)
            cmbSuffix.SelectedIndex = Math.Max(CInt(Val(parts(2))), 0)
            cmbDateFormat.SelectedIndex = Math.Max(CInt(Val(parts(3))), 0)
            spnAutoIncr.EditValue = Val(Text0(dr, "FILE_NAME_COUNTER"))
        End If
        blnLoading = False
        EnableFields()
    End Sub

    Private Shared Sub SetValue(ByVal chk As CheckEdit, ByVal spn As SpinEdit, ByVal strValue As String)
        chk.Checked = strValue <> "" AndAlso strValue <> "-1"
        If chk.Checked Then spn.EditValue = Val(strValue)
    End Sub

    Private Sub EnableFields() Handles chkSkipBlnkPg.CheckedChanged, chkThreshold.CheckedChanged, chkBrit_Contr.CheckedChanged, chkfilesep.CheckedChanged,
        ChkAutoFile.CheckedChanged, rdgflsep.SelectedIndexChanged
        spnblnkpg.Enabled = chkSkipBlnkPg.Checked
        spnthreshold.Enabled = chkThreshold.Checked
        spnbrightness.Enabled = chkBrit_Contr.Checked
        spncontrast.Enabled = chkBrit_Contr.Checked
        rdgflsep.Enabled = chkfilesep.Checked
        spnBatBlnkPg.Enabled = chkfilesep.Checked AndAlso rdgflsep.SelectedIndex = 0
        spnPgs.Enabled = chkfilesep.Checked AndAlso rdgflsep.SelectedIndex = 1
        popBarcode.Enabled = chkfilesep.Checked AndAlso rdgflsep.SelectedIndex = 2
        chkADR.Enabled = chkfilesep.Checked AndAlso rdgflsep.SelectedIndex = 3
        btnNewADR.Enabled = chkADR.Enabled
        For Each ctl As Control In {CType(cmbPrefix, Control), txtFlNmText, cmbSuffix, cmbDateFormat, spnAutoIncr}
            ctl.Enabled = ChkAutoFile.Checked
        Next
    End Sub

    ''' <summary>Saves the setting (a new one gets the next id) and keeps it in the scanner's table.</summary>
    Private Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        Try
            Dim strName As String = txtScanSetting.Text.Trim
            If strName = "" Then
                XtraMessageBox.Show(Me, Message("A21"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtScanSetting.Focus()
                Exit Sub
            End If
            Dim strID As String = If(lkpscansettings.EditValue, "-1").ToString
            If dtSettings.AsEnumerable.Any(Function(r) r("SCANSETTINGNAME").ToString.Equals(strName, StringComparison.OrdinalIgnoreCase) AndAlso r("SCAN_SETTING_ID").ToString <> strID) Then
                XtraMessageBox.Show(Me, Message("A23") & " " & strName & " " & Message("A24"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtScanSetting.Focus()
                Exit Sub
            End If
            Dim blnNew As Boolean = strID = "-1"
            If blnNew Then strID = GETMAXNO("SCAN_SETTING", "SC", 6)
            Dim intSep As Integer = If(chkfilesep.Checked, rdgflsep.SelectedIndex, -1)
            Dim strOption As String = ""
            Select Case intSep
                Case 0 : strOption = CStr(spnBatBlnkPg.EditValue)
                Case 1 : strOption = CStr(spnPgs.EditValue)
                Case 2 : strOption = String.Join(",", popBarcode.Properties.Items.Cast(Of CheckedListBoxItem).Where(Function(i) i.CheckState = CheckState.Checked).Select(Function(i) Barcodes(i.Value.ToString).ToString))
                Case 3
                    strADRIDSelection = String.Join(",", chkADR.Properties.Items.Cast(Of CheckedListBoxItem).Where(Function(i) i.CheckState = CheckState.Checked).Select(Function(i) i.Value.ToString))
                    strOption = strADRIDSelection
            End Select
            Dim names As New ArrayList From {"SID", "SNM", "SMD", "SQU", "SPR", "SFL", "SDR", "SKP", "SAD", "SDPLX", "STHR", "SBRI", "SCONT", "SAR", "SPI", "SRBRD", "SRWBRD", "SNEG", "SOCR", "SFLSEP", "SOPT", "SDEF", "SFLNMCNTR"}
            Dim values As New ArrayList From {strID, strName, CStr(cmbscanmode.SelectedItem), CStr(cmbquality.SelectedItem), CStr(cmbpapersize.SelectedItem), CStr(cmbfileformat.SelectedItem),
                If(rdgfeeder.SelectedIndex = 0, "1", "0"), If(chkSkipBlnkPg.Checked, CStr(spnblnkpg.EditValue), "-1"), If(chkautodeskew.Checked, "1", "0"), If(chkduplex.Checked, "1", "0"),
                If(chkThreshold.Checked, CStr(spnthreshold.EditValue), "-1"), If(chkBrit_Contr.Checked, CStr(spnbrightness.EditValue), "-1"), If(chkBrit_Contr.Checked, CStr(spncontrast.EditValue), "-1"),
                "0", If(chkHdIndi.Checked, "1", "0"), "0", "0", If(chkNeg.Checked, "1", "0"), If(chkOCR.Checked, "1", "0"), intSep, If(intSep < 0, DBNull.Value, CObj(strOption)),
                If(ChkAutoFile.Checked, CObj(Math.Max(cmbPrefix.SelectedIndex, 0) & "<" & txtFlNmText.Text & "<" & Math.Max(cmbSuffix.SelectedIndex, 0) & "<" & Math.Max(cmbDateFormat.SelectedIndex, 0)), "-1"),
                If(ChkAutoFile.Checked, CObj(CInt(spnAutoIncr.EditValue)), -1)}
            objDB.storeProcedureNonQuery(If(blnNew, "ADDSCANSETTING", "UPDATESCANSETTING"), names, values)
            Dim rows() As DataRow = dtSettings.Select("SCAN_SETTING_ID='" & strID.Replace("'", "''") & "'")
            Dim dr As DataRow = If(rows.Length > 0, rows(0), dtSettings.NewRow)
            Dim columns() As String = {"SCAN_SETTING_ID", "SCANSETTINGNAME", "SCANMODE", "QUALITY", "PAPERSIZE", "FILEFORMAT", "FEEDER", "SKIPBLANKPAGETHRESH", "AUTODESKEW",
                "DUPLEXSCANNING", "THRESHOLD", "BRIGHTNESS", "CONTRAST", "AUTOROTATE", "PROG_INDICATOR", "REMOVEBORDER", "REMOVEWHITEBORDER", "NEGATE", "OCR", "FILE_SEPTR",
                "OPTION", "DEF_FILE_NAME", "FILE_NAME_COUNTER"}
            For i As Integer = 0 To columns.Length - 1
                If dtSettings.Columns.Contains(columns(i)) Then dr(columns(i)) = If(values(i), DBNull.Value)
            Next
            If rows.Length = 0 Then dtSettings.Rows.Add(dr)
            scanid = strID
            DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString)
            XtraMessageBox.Show(Me, ex.Message, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
