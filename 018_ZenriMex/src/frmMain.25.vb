' Builds and previews a share-link or request-link history report for the grid row selected in the
' explorer, opens the e-mail configuration dialog for administrators, and starts and shuts down
' the PDFXEdit instance the form keeps in fields. The report handler chooses the report class from
' the focused tree node's tag and loads a multi-table DataSet for the row's TOKENID. It fills
' header labels from table 0, binds the detail bands to the later tables, then opens a preview and
' sets its export defaults. InitPDFControl fills m_Inst, m_pxcInst and m_pxcInst1, which
' PDFControlClear later releases, so it has to run first. Each method catches its exceptions and
' logs them.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.UI
Imports MelranexBL
Imports DVCommon
Imports PDFXEdit

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Reads the focused explorer node's Tag to decide which report to build; any other tag does
    ''' nothing. Any failure, including a missing focused node, an empty result table or a DBNull
    ''' flag, ends in the Catch block below.
    ''' </summary>
    Private Sub tbtnReportMenu_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnReportMenu.ItemClick
        Try
            If trvExplorer.FocusedNode.Tag = "MWPS" Then
                ' Negative row handles, such as no selection or a group row, are skipped, so a
                ' report is only built for a real data row.
                If gvActiveView.FocusedRowHandle >= 0 Then
                    Dim mReport As New XtraReportShareLink()
                    Dim TokenID As String = gvActiveView.GetFocusedRowCellValue("TOKENID").ToString()
                    ' The DataSet is read by position. Table 0 holds the single link header row,
                    ' table 1 the shared files, table 2 the recipients and table 3 the activity
                    ' history. If table 0 has no rows, Rows(0) throws and the report is abandoned.
                    Dim DsShareLink As DataSet = New MelranexSharedLink.SharedHistory().GetSharedHistory(TokenID, "UR0001")
                    mReport.xrlblSharelink.Text = DsShareLink.Tables(0).Rows(0).Item("SHARELINK")
                    mReport.xrlblCreator.Text = DsShareLink.Tables(0).Rows(0).Item("CREATOR")
                    mReport.xrlblCreateddt.Text = DsShareLink.Tables(0).Rows(0).Item("CREATIONDATE")
                    ' The flag columns are compared to True or False with late binding. The expiry
                    ' label is only filled when EXPIRY is set; otherwise it keeps its designer
                    ' text. EXPIRYDATE goes through ToString and CDate, so it must parse in the
                    ' current culture.
                    If DsShareLink.Tables(0).Rows(0).Item("EXPIRY") = True Then
                        mReport.xrlblExpiry.Text = CDate(DsShareLink.Tables(0).Rows(0).Item("EXPIRYDATE").ToString).ToShortDateString()
                    End If
                    If DsShareLink.Tables(0).Rows(0).Item("REQUIREPASSWORD") = False Then
                        mReport.xrlblpswd.Text = My.Resources.App_No
                    Else
                        mReport.xrlblpswd.Text = My.Resources.App_Yes
                    End If
                    ' The label reads No when DISABLEDOWNLOAD is true and Yes otherwise.
                    If DsShareLink.Tables(0).Rows(0).Item("DISABLEDOWNLOAD") = True Then
                        mReport.xrlbldisabledownload.Text = My.Resources.App_No
                    Else
                        mReport.xrlbldisabledownload.Text = My.Resources.App_Yes
                    End If
                    If DsShareLink.Tables(0).Rows(0).Item("WATERMARKPDF") = True Then
                        mReport.XrLabel26.Text = My.Resources.App_Yes
                    Else
                        mReport.XrLabel26.Text = My.Resources.App_No
                    End If
                    mReport.XrLabelDate.Text = DateTime.Now
                    ' Each detail band is given its table as DataSource and the table's name as
                    ' DataMember. Each cell's Text binding uses that same table, so the rows
                    ' repeat once per record in the band.
                    mReport.DetailReportSharedDetails.DataSource = DsShareLink.Tables(1)
                    mReport.DetailReportSharedDetails.DataMember = DsShareLink.Tables(1).TableName
                    mReport.XrTableCellFilename.DataBindings.Add("Text", DsShareLink.Tables(1), DsShareLink.Tables(1).Columns("NAME").ColumnName)
                    mReport.XrTableCellSize.DataBindings.Add("Text", DsShareLink.Tables(1), DsShareLink.Tables(1).Columns("SIZE").ColumnName)
                    mReport.XrTableCellPath.DataBindings.Add("Text", DsShareLink.Tables(1), DsShareLink.Tables(1).Columns("PATH").ColumnName)
                    mReport.DetailReportRecipients.DataSource = DsShareLink.Tables(2)
                    mReport.DetailReportRecipients.DataMember = DsShareLink.Tables(2).TableName
                    mReport.XrTableCellName.DataBindings.Add("Text", DsShareLink.Tables(2), DsShareLink.Tables(2).Columns("ENAME").ColumnName)
                    mReport.XrTableCellEmail.DataBindings.Add("Text", DsShareLink.Tables(2), DsShareLink.Tables(2).Columns("EMAIL").ColumnName)
                    mReport.XrTableCellCompany.DataBindings.Add("Text", DsShareLink.Tables(2), DsShareLink.Tables(2).Columns("COMPANY").ColumnName)
                    mReport.XrTableCellSent.DataBindings.Add("Text", DsShareLink.Tables(2), DsShareLink.Tables(2).Columns("SENT").ColumnName)
                    mReport.DetailReportActivityHistry.DataSource = DsShareLink.Tables(3)
                    mReport.DetailReportActivityHistry.DataMember = DsShareLink.Tables(3).TableName
                    mReport.XrTableCellflname.DataBindings.Add("Text", DsShareLink.Tables(3), DsShareLink.Tables(3).Columns("FILENAME").ColumnName)
                    mReport.XrTableCellrcpt.DataBindings.Add("Text", DsShareLink.Tables(3), DsShareLink.Tables(3).Columns("RECIPIENT").ColumnName)
                    mReport.XrTableCelldate.DataBindings.Add("Text", DsShareLink.Tables(3), DsShareLink.Tables(3).Columns("TDATE").ColumnName)
                    mReport.XrTableType.DataBindings.Add("Text", DsShareLink.Tables(3), DsShareLink.Tables(3).Columns("TTYPE").ColumnName)
                    mReport.XrTableCellIP.DataBindings.Add("Text", DsShareLink.Tables(3), DsShareLink.Tables(3).Columns("IPADDRESS").ColumnName)
                    ' Sets the footer rich-text label to two words in Tahoma 9pt, the first in
                    ' colour C00000 and the second in black.
                    mReport.XrtktDV.Html = "<span style='font-family: Tahoma; font-size: 9pt;color: C00000'>Docs</span><span style='font-family: Tahoma; font-size: 9pt;color: Black'>Vault</span>"
                    ' The second argument keeps the preview from opening with the designer's
                    ' parameters prompt. The window title joins the shared application title with
                    ' the report name.
                    Dim printTool As New ReportPrintTool(mReport, False)
                    printTool.PreviewForm.Text = DVCommon.strDVCommonTitle & " - " & "Share Link Report"
                    MainModule.LoadApplicationIcon(printTool.PreviewForm)
                    ' The export options below are set on the report's own printing system, which
                    ' the preview window uses when the user later exports or e-mails from it.
                    printTool.ShowPreview()
                    Dim exportOptions As ExportOptions = mReport.PrintingSystem.ExportOptions
                    ''This will set the action which will be called after export the report to any formats Like PDF,Docs,Xls,CSV,e.t.c
                    exportOptions.PrintPreview.ActionAfterExport = ActionAfterExport.None
                    'This will set the filename of the report
                    Dim sfileName As String = "Share Link Report_" & Now.ToShortDateString & Now.ToShortTimeString
                    ' Strips every character that is illegal in a file name or path. Date and time
                    ' separators such as '/' and ':' disappear, so a short time of 10:30 becomes
                    ' 1030 and runs straight on after the date digits, since no separator is
                    ' placed between them.
                    Dim invalid As String = New String(System.IO.Path.GetInvalidFileNameChars) & New String(System.IO.Path.GetInvalidPathChars)
                    For Each c As Char In invalid
                        sfileName = sfileName.Replace(c.ToString(), "")
                    Next
                    exportOptions.PrintPreview.DefaultFileName = sfileName
                    ' The user picks the target file in a save dialog with the cleaned name as the
                    ' default, and the per-format options dialog is not shown before export.
                    exportOptions.PrintPreview.SaveMode = SaveMode.UsingSaveFileDialog
                    exportOptions.PrintPreview.ShowOptionsBeforeExport = False
                    exportOptions.Email.RecipientAddress = ""
                    exportOptions.Email.RecipientName = ""
                    exportOptions.Email.Subject = ""
                    exportOptions.Email.Body = ""
                    exportOptions.Csv.Encoding = System.Text.Encoding.Unicode
                    ' CSV and text exports use the current culture's list separator, for example a
                    ' comma in en-US and a semicolon in many European cultures, and Unicode
                    ' encoding.
                    exportOptions.Csv.Separator = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator.ToString()
                    exportOptions.Html.CharacterSet = "UTF-8"
                    exportOptions.Html.RemoveSecondarySymbols = False
                    exportOptions.Html.Title = ""
                    exportOptions.Image.Format = System.Drawing.Imaging.ImageFormat.Jpeg
                    exportOptions.Mht.CharacterSet = "UTF-8"
                    exportOptions.Mht.RemoveSecondarySymbols = False
                    exportOptions.Mht.Title = ""
                    exportOptions.Pdf.Compressed = True
                    ' PDF output is compressed with low JPEG quality, and the listed fonts are
                    ' never embedded, which keeps the file small but relies on the reader having
                    ' those fonts.
                    exportOptions.Pdf.ImageQuality = PdfJpegImageQuality.Low
                    exportOptions.Pdf.NeverEmbeddedFonts = "Tahoma;Courier New;Times New Roman"
                    exportOptions.Pdf.DocumentOptions.Application = "Melranex DMS"
                    ' The PDF author is the signed-in user's full name held in MainModule.
                    exportOptions.Pdf.DocumentOptions.Author = MainModule.strUserFullName
                    exportOptions.Pdf.DocumentOptions.Keywords = " "
                    exportOptions.Pdf.DocumentOptions.Subject = "Report"
                    exportOptions.Pdf.DocumentOptions.Title = "Share Link Report"
                    exportOptions.Text.Encoding = System.Text.Encoding.Unicode
                    exportOptions.Text.Separator = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator.ToString()
                    exportOptions.Xls.ShowGridLines = True
                    exportOptions.Xls.SheetName = "Page 1"
                    exportOptions.Xls.TextExportMode = TextExportMode.Value
                    exportOptions.Xlsx.ShowGridLines = True
                    exportOptions.Xlsx.SheetName = "Page 1"
                    exportOptions.Xlsx.TextExportMode = TextExportMode.Value
                End If
            ElseIf trvExplorer.FocusedNode.Tag = "MWRL" Then
                If gvActiveView.FocusedRowHandle >= 0 Then
                    Dim mReport As New XtraReportRequestLink()
                    Dim TokenID As String = gvActiveView.GetFocusedRowCellValue("TOKENID").ToString()
                    ' Same DataSet pattern as the share-link branch: table 0 is the header row,
                    ' table 1 the recipients and table 2 the activity rows.
                    Dim DSRequest As DataSet = New MelranexRequestLink.RequestHistory().GetRequestHistory(TokenID, "UR0001")
                    mReport.XrLabelDate.Text = DateTime.Now
                    mReport.xrlblSharelink.Text = DSRequest.Tables(0).Rows(0).Item("REQUESTLINK").ToString
                    mReport.xrLocation.Text = DSRequest.Tables(0).Rows(0).Item("LOCATIONPATH").ToString
                    mReport.xrPageTitle.Text = DSRequest.Tables(0).Rows(0).Item("TITLE").ToString
                    mReport.xrCreator.Text = DSRequest.Tables(0).Rows(0).Item("CREATOR").ToString
                    mReport.xrCreatedDate.Text = DSRequest.Tables(0).Rows(0).Item("CREATIONDATE").ToString
                    If DSRequest.Tables(0).Rows(0).Item("REQUIREPASSWORD") = False Then
                        mReport.xrPassword.Text = My.Resources.App_No
                    Else
                        mReport.xrPassword.Text = My.Resources.App_Yes
                    End If
                    mReport.xrExpiry.Text = DSRequest.Tables(0).Rows(0).Item("EXPIRYDATE").ToString
                    ' Each REQUIRE flag decides whether its limit is shown or replaced by "-". For
                    ' example, with REQUIREFILESIZE true and FILESIZE 25, the label reads "25 MB".
                    If DSRequest.Tables(0).Rows(0).Item("REQUIREFILESIZE") Then
                        mReport.xrFileSize.Text = DSRequest.Tables(0).Rows(0).Item("FILESIZE").ToString + " MB"
                    Else
                        mReport.xrFileSize.Text = "-"
                    End If
                    If DSRequest.Tables(0).Rows(0).Item("REQUIREFILECOUNT") Then
                        mReport.xrFileCount.Text = DSRequest.Tables(0).Rows(0).Item("FILECOUNT").ToString
                    Else
                        mReport.xrFileCount.Text = "-"
                    End If
                    If DSRequest.Tables(0).Rows(0).Item("REQUIREEXTENSION") Then
                        mReport.xrExtensions.Text = DSRequest.Tables(0).Rows(0).Item("EXTENSIONS").ToString
                    Else
                        mReport.xrExtensions.Text = "-"
                    End If
                    mReport.DetailReportRecipients.DataSource = DSRequest.Tables(1)
                    mReport.DetailReportRecipients.DataMember = DSRequest.Tables(1).TableName
                    mReport.tcSendName.DataBindings.Add("Text", DSRequest.Tables(1), DSRequest.Tables(1).Columns("ENAME").ColumnName)
                    mReport.tcEmail.DataBindings.Add("Text", DSRequest.Tables(1), DSRequest.Tables(1).Columns("EMAIL").ColumnName)
                    mReport.tcCompany.DataBindings.Add("Text", DSRequest.Tables(1), DSRequest.Tables(1).Columns("COMPANY").ColumnName)
                    mReport.tcSentDate.DataBindings.Add("Text", DSRequest.Tables(1), DSRequest.Tables(1).Columns("SENT").ColumnName)
                    ' The download count shown in the header is the number of activity rows in
                    ' table 2, so every activity row counts as one download.
                    mReport.xrDownloads.Text = DSRequest.Tables(2).Rows.Count
                    mReport.DetailReportActivityHistry.DataSource = DSRequest.Tables(2)
                    mReport.DetailReportActivityHistry.DataMember = DSRequest.Tables(2).TableName
                    ' Binds the activity band cells to the FILENAME, SENDER, SENDDATE and
                    ' IPADDRESS columns of table 2.
                    mReport.tcDate.DataBindings.Add("Text", DSRequest.Tables(2), DSRequest.Tables(2).Columns("FILENAME").ColumnName)
                    mReport.tcFileName.DataBindings.Add("Text", DSRequest.Tables(2), DSRequest.Tables(2).Columns("SENDER").ColumnName)
                    mReport.tcRecipient.DataBindings.Add("Text", DSRequest.Tables(2), DSRequest.Tables(2).Columns("SENDDATE").ColumnName)
                    mReport.tcIPAddress.DataBindings.Add("Text", DSRequest.Tables(2), DSRequest.Tables(2).Columns("IPADDRESS").ColumnName)
                    mReport.XrtktDV.Html = "<span style='font-family: Tahoma; font-size: 9pt;color: C00000'>Docs</span><span style='font-family: Tahoma; font-size: 9pt;color: Black'>Vault</span>"
                    Dim printTool As New ReportPrintTool(mReport, False)
                    printTool.PreviewForm.Text = DVCommon.strDVCommonTitle & " - " & "Request Link Report"
                    MainModule.LoadApplicationIcon(printTool.PreviewForm)
                    printTool.ShowPreview()
                    Dim exportOptions As ExportOptions = mReport.PrintingSystem.ExportOptions
                    ''This will set the action which will be called after export the report to any formats Like PDF,Docs,Xls,CSV,e.t.c
                    exportOptions.PrintPreview.ActionAfterExport = ActionAfterExport.None
                    'This will set the filename of the report
                    Dim sfileName As String = "Request Link Report_" & Now.ToShortDateString & Now.ToShortTimeString
                    Dim invalid As String = New String(System.IO.Path.GetInvalidFileNameChars) & New String(System.IO.Path.GetInvalidPathChars)
                    For Each c As Char In invalid
                        sfileName = sfileName.Replace(c.ToString(), "")
                    Next
                    exportOptions.PrintPreview.DefaultFileName = sfileName
                    exportOptions.PrintPreview.SaveMode = SaveMode.UsingSaveFileDialog
                    exportOptions.PrintPreview.ShowOptionsBeforeExport = False
                    exportOptions.Email.RecipientAddress = ""
                    exportOptions.Email.RecipientName = ""
                    exportOptions.Email.Subject = ""
                    exportOptions.Email.Body = ""
                    exportOptions.Csv.Encoding = System.Text.Encoding.Unicode
                    exportOptions.Csv.Separator = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator.ToString()
                    exportOptions.Html.CharacterSet = "UTF-8"
                    exportOptions.Html.RemoveSecondarySymbols = False
                    exportOptions.Html.Title = ""
                    exportOptions.Image.Format = System.Drawing.Imaging.ImageFormat.Jpeg
                    exportOptions.Mht.CharacterSet = "UTF-8"
                    exportOptions.Mht.RemoveSecondarySymbols = False
                    exportOptions.Mht.Title = ""
                    exportOptions.Pdf.Compressed = True
                    exportOptions.Pdf.ImageQuality = PdfJpegImageQuality.Low
                    exportOptions.Pdf.NeverEmbeddedFonts = "Tahoma;Courier New;Times New Roman"
                    exportOptions.Pdf.DocumentOptions.Application = "Melranex DMS"
                    exportOptions.Pdf.DocumentOptions.Author = MainModule.strUserFullName
                    exportOptions.Pdf.DocumentOptions.Keywords = " "
                    exportOptions.Pdf.DocumentOptions.Subject = "Report"
                    exportOptions.Pdf.DocumentOptions.Title = "Request Link Report"
                    exportOptions.Text.Encoding = System.Text.Encoding.Unicode
                    exportOptions.Text.Separator = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator.ToString()
                    exportOptions.Xls.ShowGridLines = True
                    exportOptions.Xls.SheetName = "Page 1"
                    exportOptions.Xls.TextExportMode = TextExportMode.Value
                    exportOptions.Xlsx.ShowGridLines = True
                    exportOptions.Xlsx.SheetName = "Page 1"
                    exportOptions.Xlsx.TextExportMode = TextExportMode.Value
                End If
            End If

        Catch ex As Exception
            ' Every error is written to the log file; the full exception text is also shown to the
            ' user only when DVCommon.show_error is on.
            DVCommon.WriteLog(ex.ToString)
            If DVCommon.show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub InitPDFControl()
        Try

            ' Starts the PDFXEdit instance with the license string and a secured string made from
            ' the path of settings.dat under the user's roaming application data folder.
            Dim s As String
            Dim strSecuredString As IString = Nothing
            s = "<PDFXEDIT_LICENSE_KEY>"
            Dim strRegKeyPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex\settings.dat"
            ' A new instance is created on each call, replacing any earlier one held in m_Inst.
            m_Inst = New PXV_InstClass()
            If strRegKeyPath.Length <> 0 Then strSecuredString = m_Inst.CreateString(strRegKeyPath)
            m_Inst.Init(Nothing, s, strSecuredString, Nothing, Nothing, 0, Nothing)
            ' Plugins must be added between StartLoadingPlugins and FinishLoadingPlugins. They are
            ' loaded from the x86 plugin folder beside the executable, covering PDF conversion,
            ' optimisation and OCR.
            m_Inst.StartLoadingPlugins()
            m_Inst.AddPluginFromFile(Application.StartupPath & "\Plugins.x86\ConvertPDF.pvp")
            m_Inst.AddPluginFromFile(Application.StartupPath & "\Plugins.x86\PDFOptimizer.pvp")
            m_Inst.AddPluginFromFile(Application.StartupPath & "\Plugins.x86\OCRPlugin.pvp")
            m_Inst.FinishLoadingPlugins()
            ' Both fields receive the "PXC" extension of the same instance; PDFControlClear
            ' finalizes each of them before shutting the instance down.
            m_pxcInst = m_Inst.GetExtension("PXC")
            m_pxcInst1 = m_Inst.GetExtension("PXC")

        Catch Ex As Exception
            ' Failures are only logged, so the fields may stay Nothing or be only partly set.
            WriteLogError(LogLocation.LogFile, Ex)
        End Try
    End Sub
    Public Sub PDFControlClear()
        Try
            ' Finalizes the two extension references first, then shuts down the instance that owns
            ' them. If InitPDFControl did not complete, the first Nothing field throws, the error
            ' is logged and Shutdown is not reached.
            m_pxcInst.Finalize()
            m_pxcInst1.Finalize()
            m_Inst.Shutdown()
        Catch Ex As Exception
            WriteLogError(LogLocation.LogFile, Ex)
        End Try
    End Sub
    Private Sub TbtnEmailConfig_ItemClick(sender As Object, e As ItemClickEventArgs) Handles TbtnEmailConfig.ItemClick
        Try
            ' Only administrators can open the e-mail configuration; everyone else gets the
            ' warning message keyed A49 under the client title.
            If blnIsAdmin = True Then
                Dim f1 As New FrmEmailConfiguration()
                ' The inner Try shows and logs errors raised while the dialog is open, and its
                ' Finally disposes the form on every path.
                Try
                    If f1.ShowDialog() = DialogResult.OK Then
                        f1.Dispose()
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.ToString)
                    WriteLogError(LogLocation.LogFile, ex)
                Finally
                    f1.Dispose()
                End Try
            Else
                XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch Ex As Exception
            ' Logs errors raised outside the dialog block, such as while creating the form.
            WriteLogError(LogLocation.LogFile, Ex)
        End Try
    End Sub
End Class
