' Builds file names after a scan, turns scanned file rows into rows of the dsFile data set, slides
' an options panel in and out, and lets the user pick a TWAIN scanner. When rdgScanner's index is
' 0, fillcontainer and fillproperty read FILEDETAILS from the PropProfSim data set; otherwise they
' read it from profpropbat. The rows they use are chosen by the id list arrdocid1 and, for
' profpropbat, also by the folder fldr. fillcontainer adds one CONTAINER row per file and
' fillproperty adds that file's PROPERTIES rows to FILEPROPERTIES, and both set SFILEPATH to
' strScanFolderName plus FILENAMEPATH, so the two tables line up by path. The options button and
' Timer1 share the fields x and blnshow: the click sets them and then starts the timer, which
' reads them on each tick.
Imports System.IO
Imports DVCommon
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Reads DEF_FILE_NAME from drw and handles it in one of three ways. "0" selects the plain
    ''' Document-n naming, "-1" leaves the name box empty, and any other value is parsed as custom
    ''' settings. Nothing runs once blnsetflnm is True, and only the custom branch sets it, so the
    ''' other two cases are re-read on every call.
    ''' </summary>
    Private Sub setFilename_afterscan(ByVal drw As DataRow, ByVal mode As String)
        Try
            'Below part is done to load custom file name settings
            If blnsetflnm = False Then
                ' A custom value holds four parts split on "<": prefix code, text, suffix code and
                ' date format code. For example, "1<Invoice<2<0" gives iprefix 1, strFLNMText
                ' "Invoice", isuffix 2 and idateformat 0.
                If drw("DEF_FILE_NAME") <> "-1" AndAlso drw("DEF_FILE_NAME") <> "0" Then
                    ' The flag is set before the split, so if the value has fewer than four parts
                    ' or a non-numeric code, the exception still leaves blnsetflnm and
                    ' blncustomname True, and later calls skip this block.
                    blnsetflnm = True
                    'To load custom file name settings
                    Dim arrfilenms() As String = drw("DEF_FILE_NAME").ToString.Split("<")
                    blncustomname = True
                    iprefix = CInt(arrfilenms(0))
                    strFLNMText = arrfilenms(1)
                    isuffix = CInt(arrfilenms(2))
                    idateformat = CInt(arrfilenms(3))
                    ' The raw setting is kept as strDefFileNm only when none of the branches below
                    ' matches. That happens when iprefix is negative, for example -1.
                    strDefFileNm = drw("DEF_FILE_NAME")
                    iflnmcntr = CInt(drw("FILE_NAME_COUNTER"))

                    ' Each branch builds a composite format template with slots {0} and {1},
                    ' adding an underscore only on the sides that are in use. With iprefix 1 and
                    ' isuffix 2 the template is "{0}_Invoice_{1}". With iprefix 0 and isuffix -1
                    ' it is "{0}Invoice{1}".
                    If iprefix > 0 AndAlso isuffix <> -1 Then
                        strDefFileNm = "{0}_" & strFLNMText & "_{1}"
                    ElseIf iprefix = 0 AndAlso isuffix <> -1 Then
                        strDefFileNm = "{0}" & strFLNMText & "_{1}"
                    ElseIf isuffix = -1 AndAlso iprefix > 0 Then
                        strDefFileNm = "{0}_" & strFLNMText & "{1}"
                    ElseIf iprefix = 0 AndAlso isuffix = -1 Then
                        strDefFileNm = "{0}" & strFLNMText & "{1}"
                    End If
                    ' Any mode other than exactly "Simple" writes to the batch name box.
                    If mode = "Simple" Then
                        txtSimFlNm.Text = setFileName()
                        'sets value from file name option 
                        txtSimFlNm.ToolTip = RemoveUnreadablechrs(txtSimFlNm.Text)
                    Else
                        txtBatAutoName.Text = setFileName()
                        txtBatAutoName.ToolTip = RemoveUnreadablechrs(txtBatAutoName.Text)
                        'sets value from file name option 
                    End If
                ElseIf drw("DEF_FILE_NAME") = "0" Then
                    ' The "0" setting resets the counter to 1 and turns custom naming off. The
                    ' boxes only show sample names; the real names come from strDefFileNm and
                    ' iflnmcntr.
                    strDefFileNm = "Document"
                    'sets default value if 0 in case of batch scanning
                    iflnmcntr = 1
                    'sets default value for file name counter if 0 in case of batch scanning
                    blncustomname = False
                    'sets value without any custom options
                    If mode = "Simple" Then
                        txtSimFlNm.Text = "Document-1"
                        txtSimFlNm.ToolTip = txtSimFlNm.Text
                    Else
                        txtBatAutoName.Text = "Document-1, Document-2, ..."
                        txtBatAutoName.ToolTip = txtBatAutoName.Text
                    End If
                Else
                    ' This branch covers the remaining value, "-1". It clears the name box and
                    ' changes no naming state, so earlier values of strDefFileNm and iflnmcntr
                    ' stay as they were.
                    If mode = "Simple" Then
                        txtSimFlNm.Text = ""
                        txtSimFlNm.ToolTip = txtSimFlNm.Text
                    Else
                        txtBatAutoName.Text = ""
                        txtBatAutoName.ToolTip = txtBatAutoName.Text
                    End If
                End If
            End If
        Catch ex As Exception
            ' All handlers here follow the same pattern: the full exception text always goes to
            ' the log, and a message box appears only when show_error is set.
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Adds FILEPROPERTIES rows that copy PROPERTYID and PROPERTYVALUE for each chosen file, using
    ''' the same row selection as fillcontainer. blnsel decides whether arrdocid1 holds ATTACH_ID
    ''' values or PROFILECODE values.
    ''' </summary>
    Private Sub fillproperty(Optional ByVal fldr As String = "", Optional ByVal blnsel As Boolean = False, Optional ByVal arrdocid1 As ArrayList = Nothing)
        Try
            ' In simple mode fldr and blnsel are ignored, and every FILEDETAILS row is checked
            ' against arrdocid1.
            If rdgScanner.SelectedIndex = 0 Then
                ' In simple mode each FILEDETAILS row of a document in arrdocid1 (by ATTACH_ID, as
                ' fillcontainer matches it) gets the PROPERTIES rows of that document (PROFCNT).
                For Each rdr As DataRow In PropProfSim.dsFl_Prof.Tables("FILEDETAILS").Rows
                    If arrdocid1.Contains(rdr("ATTACH_ID")) Then
                        For Each rdrProperty As DataRow In (From d In PropProfSim.dsFl_Prof.Tables("PROPERTIES") Where d.Field(Of Integer)("PROFCNT") = rdr.Item("ATTACH_ID") Select d)
                            ' Each matching property row becomes its own FILEPROPERTIES row, so a
                            ' file with three properties adds three rows that share one SFILEPATH.
                            Dim rowfilemaster As DataRow = dsFile.Tables("FILEPROPERTIES").NewRow
                            rowfilemaster("PROFILEID") = rdr("PROFILEID")
                            rowfilemaster("PROPERTYID") = rdrProperty("PROPERTYID")
                            rowfilemaster("PROPERTYVALUE") = rdrProperty("PROPERTYVALUE")
                            rowfilemaster("SFILEPATH") = strScanFolderName & rdr("FILENAMEPATH")
                            rowfilemaster("PARENTFOLDERPATH") = "\File"
                            ' Unlike CONTAINER, this table gets no AcceptChanges call, so the new
                            ' rows keep the Added row state.
                            dsFile.Tables("FILEPROPERTIES").Rows.Add(rowfilemaster)
                        Next
                    End If
                Next
                Exit Sub
            End If
            If blnsel = False Then

                ' The documents of arrdocid1 that go to the folder fldr (arrdocid1 was indexed with
                ' the form field x, which the options-panel slide writes, so only one document
                ' was filed). A Nothing arrdocid1 throws here and the error is only logged. The
                ' document's number is ATTACH_ID (PROFCNT in the values; DOCID keeps it as text).
                For Each rdr As DataRow In (From c In profpropbat.dsFl_Prof.Tables("FILEDETAILS") Where arrdocid1.Contains(c.Field(Of Integer)("ATTACH_ID")) AndAlso c("ATTACH_NMBR") = fldr Select c)
                    For Each rdrProperty As DataRow In (From d In profpropbat.dsFl_Prof.Tables("PROPERTIES") Where d.Field(Of Integer)("PROFCNT") = rdr.Item("ATTACH_ID") Select d)
                        Dim rowfilemaster As DataRow = dsFile.Tables("FILEPROPERTIES").NewRow
                        rowfilemaster("PROFILEID") = rdr("PROFILEID")
                        rowfilemaster("PROPERTYID") = rdrProperty("PROPERTYID")
                        rowfilemaster("PROPERTYVALUE") = rdrProperty("PROPERTYVALUE")
                        rowfilemaster("SFILEPATH") = strScanFolderName & rdr("FILENAMEPATH")
                        rowfilemaster("PARENTFOLDERPATH") = "\File"
                        dsFile.Tables("FILEPROPERTIES").Rows.Add(rowfilemaster)
                    Next
                Next
            Else

                ' With blnsel True, rows are picked by PROFILECODE and their properties are joined
                ' on the row's own PROFCNT, not on ATTACH_ID. Field(Of Integer) throws on a DBNull
                ' PROFILECODE or PROFCNT, which ends the loop with only the rows added so far.
                For Each rdr As DataRow In (From c In profpropbat.dsFl_Prof.Tables("FILEDETAILS") Where arrdocid1.Contains(c.Field(Of Integer)("PROFILECODE")) AndAlso c("ATTACH_NMBR") = fldr Select c)
                    For Each rdrProperty As DataRow In (From d In profpropbat.dsFl_Prof.Tables("PROPERTIES") Where d.Field(Of Integer)("PROFCNT") = rdr.Item("PROFCNT") Select d)
                        Dim rowfilemaster As DataRow = dsFile.Tables("FILEPROPERTIES").NewRow
                        rowfilemaster("PROFILEID") = rdr("PROFILEID")
                        rowfilemaster("PROPERTYID") = rdrProperty("PROPERTYID")
                        rowfilemaster("PROPERTYVALUE") = rdrProperty("PROPERTYVALUE")
                        rowfilemaster("SFILEPATH") = strScanFolderName & rdr("FILENAMEPATH")
                        rowfilemaster("PARENTFOLDERPATH") = "\File"
                        dsFile.Tables("FILEPROPERTIES").Rows.Add(rowfilemaster)
                    Next
                Next
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Adds one CONTAINER row for each chosen scanned file. The row holds size, name, target
    ''' folder, section, description, profile, thumbnail, page count and OCR flag. The three date
    ''' columns are left DBNull.
    ''' </summary>
    Private Sub fillcontainer(Optional ByVal fldr As String = "", Optional ByVal blnsel As Boolean = False, Optional ByVal arrdocid1 As ArrayList = Nothing)
        Try
            If rdgScanner.SelectedIndex = 0 Then
                For Each rdr As DataRow In PropProfSim.dsFl_Prof.Tables("FILEDETAILS").Rows
                    ' ArrayList.Contains compares boxed values with Equals, so arrdocid1 must hold
                    ' the same numeric type as the column: the document's number is ATTACH_ID
                    ' (Integer, as aCol holds it; DOCID keeps it as text). An Integer 5 does not
                    ' match a Long 5.
                    If arrdocid1.Contains(rdr("ATTACH_ID")) Then
                        Dim rowfilereation As DataRow = dsFile.Tables("CONTAINER").NewRow
                        ' FileLen throws if the scanned file is missing. The catch then stops the
                        ' whole loop, and the rows already added and accepted stay in CONTAINER.
                        rowfilereation("FILESIZE") = FileLen(strScanFolderName & rdr("FILENAMEPATH").ToString)
                        rowfilereation("PARENTFOLDERPATH") = "\File"
                        rowfilereation("PARENTFOLDERIDPATH") = "\File"
                        rowfilereation("FILEID") = ""
                        rowfilereation("FILENAME") = System.IO.Path.GetFileName(rdr("FILENAMEPATH").ToString)
                        ' FOLDERID keeps only the last segment of FOLDERPATH, so
                        ' "C:\Docs\Invoices" gives "Invoices". A path ending in a backslash gives
                        ' an empty string.
                        rowfilereation("FOLDERID") = System.IO.Path.GetFileName(rdr("FOLDERPATH").ToString)
                        rowfilereation("VERSIONNOTE") = "Original File"
                        rowfilereation("SFILEPATH") = strScanFolderName & rdr("FILENAMEPATH").ToString
                        rowfilereation("DESTINATIONFILEPATH") = rdr("FOLDERPATH").ToString
                        rowfilereation("FILEFOLDER") = "DF"
                        rowfilereation("SECTIONID") = rdr("SECTION")
                        rowfilereation("FILEDESC") = rdr("DESC")
                        rowfilereation("PROFID") = rdr("PROFILEID")
                        Dim icntstamp As Integer = 0
                        ' PAGECOUNT stores icntstamp as it stands after this call; it starts at 0.
                        ' THUMBNAIL becomes DBNull when no bytes come back.
                        Dim bytss() As Byte = CreateThumbnailNew(strScanFolderName & rdr("FILENAMEPATH").ToString, WT, HT, icntstamp, 1)
                        If bytss IsNot Nothing Then
                            rowfilereation("THUMBNAIL") = bytss
                        Else
                            rowfilereation("THUMBNAIL") = DBNull.Value
                        End If
                        rowfilereation("PAGECOUNT") = icntstamp
                        rowfilereation("FILECREATEDDATE") = DBNull.Value
                        rowfilereation("FILEMODIFIEDDATE") = DBNull.Value
                        rowfilereation("FILEACCESSEDDATE") = DBNull.Value
                        If chkOCR.Checked Then
                            rowfilereation("OCR_FLAG") = OCR.Scan
                        Else
                            rowfilereation("OCR_FLAG") = OCR.NotdoOCRScan
                        End If
                        dsFile.Tables("CONTAINER").Rows.Add(rowfilereation)
                        ' AcceptChanges after each add marks every earlier row Unchanged as well.
                        ' Code that looks for Added rows in CONTAINER will therefore find none of
                        ' these.
                        dsFile.Tables("CONTAINER").AcceptChanges()
                        ReleaseGDPImage()
                    End If
                Next
                Exit Sub
            End If
            If blnsel = False Then
                For Each rdr As DataRow In (From c In profpropbat.dsFl_Prof.Tables("FILEDETAILS") Where arrdocid1.Contains(c.Field(Of Integer)("ATTACH_ID")) AndAlso c("ATTACH_NMBR") = fldr Select c)
                    ' The inner query reads the same FILEDETAILS table by the outer row's number
                    ' (ATTACH_ID), and every field comes from rdr. So k rows sharing a number give
                    ' k × k container rows.
                    For Each rdrProperty As DataRow In (From c In profpropbat.dsFl_Prof.Tables("FILEDETAILS") Where c.Field(Of Integer)("ATTACH_ID") = rdr("ATTACH_ID") Select c)
                        Dim rowfilereation As DataRow = dsFile.Tables("CONTAINER").NewRow
                        rowfilereation("FILESIZE") = FileLen(strScanFolderName & rdr("FILENAMEPATH").ToString)
                        rowfilereation("PARENTFOLDERPATH") = "\File"
                        ' Batch rows leave PARENTFOLDERIDPATH empty, while simple-mode rows set it
                        ' to "\File".
                        rowfilereation("PARENTFOLDERIDPATH") = ""
                        rowfilereation("FILEID") = ""
                        rowfilereation("FILENAME") = System.IO.Path.GetFileName(rdr("FILENAMEPATH").ToString)
                        rowfilereation("FOLDERID") = System.IO.Path.GetFileName(rdr("FOLDERPATH").ToString)
                        rowfilereation("VERSIONNOTE") = "Original File"
                        rowfilereation("SFILEPATH") = strScanFolderName & rdr("FILENAMEPATH").ToString
                        rowfilereation("DESTINATIONFILEPATH") = rdr("FOLDERPATH").ToString
                        rowfilereation("FILEFOLDER") = "DF"
                        rowfilereation("SECTIONID") = rdr("SECTION")
                        rowfilereation("FILEDESC") = rdr("DESC")
                        rowfilereation("PROFID") = rdr("PROFILEID")
                        Dim icntstamp As Integer = 0
                        Dim bytss() As Byte = CreateThumbnailNew(strScanFolderName & rdr("FILENAMEPATH").ToString, WT, HT, icntstamp, 1)
                        If bytss IsNot Nothing Then
                            rowfilereation("THUMBNAIL") = bytss
                        Else
                            rowfilereation("THUMBNAIL") = DBNull.Value
                        End If
                        rowfilereation("PAGECOUNT") = icntstamp
                        rowfilereation("FILECREATEDDATE") = DBNull.Value
                        rowfilereation("FILEMODIFIEDDATE") = DBNull.Value
                        rowfilereation("FILEACCESSEDDATE") = DBNull.Value
                        If chkOCR.Checked Then
                            rowfilereation("OCR_FLAG") = OCR.Scan
                        Else
                            rowfilereation("OCR_FLAG") = OCR.NotdoOCRScan
                        End If
                        dsFile.Tables("CONTAINER").Rows.Add(rowfilereation)
                        dsFile.Tables("CONTAINER").AcceptChanges()
                        ReleaseGDPImage()
                    Next
                Next
            Else
                For Each rdr As DataRow In (From c In profpropbat.dsFl_Prof.Tables("FILEDETAILS") Where arrdocid1.Contains(c.Field(Of Integer)("PROFILECODE")) AndAlso c("ATTACH_NMBR") = fldr Select c)
                    ' Here the inner query matches FILEDETAILS rows on the outer row's PROFCNT,
                    ' yet each new row is filled only from rdr. The number of CONTAINER rows per
                    ' file therefore equals the number of FILEDETAILS rows sharing its PROFCNT.
                    For Each rdrProperty As DataRow In (From c In profpropbat.dsFl_Prof.Tables("FILEDETAILS") Where c.Field(Of Integer)("PROFCNT") = rdr("PROFCNT") Select c)
                        Dim rowfilereation As DataRow = dsFile.Tables("CONTAINER").NewRow
                        rowfilereation("FILESIZE") = FileLen(strScanFolderName & rdr("FILENAMEPATH").ToString)
                        rowfilereation("PARENTFOLDERPATH") = "\File"
                        rowfilereation("PARENTFOLDERIDPATH") = ""
                        rowfilereation("FILEID") = ""
                        rowfilereation("FILENAME") = System.IO.Path.GetFileName(rdr("FILENAMEPATH").ToString)
                        rowfilereation("FOLDERID") = System.IO.Path.GetFileName(rdr("FOLDERPATH").ToString)
                        rowfilereation("VERSIONNOTE") = "Original File"
                        rowfilereation("SFILEPATH") = strScanFolderName & rdr("FILENAMEPATH").ToString
                        rowfilereation("DESTINATIONFILEPATH") = rdr("FOLDERPATH").ToString
                        rowfilereation("FILEFOLDER") = "DF"
                        rowfilereation("SECTIONID") = rdr("SECTION")
                        rowfilereation("FILEDESC") = rdr("DESC")
                        rowfilereation("PROFID") = rdr("PROFILEID")
                        Dim icntstamp As Integer = 0
                        Dim bytss() As Byte = CreateThumbnailNew(strScanFolderName & rdr("FILENAMEPATH").ToString, WT, HT, icntstamp, 1)
                        If bytss IsNot Nothing Then
                            rowfilereation("THUMBNAIL") = bytss
                        Else
                            rowfilereation("THUMBNAIL") = DBNull.Value
                        End If
                        rowfilereation("PAGECOUNT") = icntstamp
                        rowfilereation("FILECREATEDDATE") = DBNull.Value
                        rowfilereation("FILEMODIFIEDDATE") = DBNull.Value
                        rowfilereation("FILEACCESSEDDATE") = DBNull.Value
                        If chkOCR.Checked Then
                            rowfilereation("OCR_FLAG") = OCR.Scan
                        Else
                            rowfilereation("OCR_FLAG") = OCR.NotdoOCRScan
                        End If
                        dsFile.Tables("CONTAINER").Rows.Add(rowfilereation)
                        dsFile.Tables("CONTAINER").AcceptChanges()
                        ReleaseGDPImage()
                    Next
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The sender's Tag decides the direction: "OTHER OPTIONS&gt;&gt;" opens the panel and anything
    ''' else closes it. The text and Tag of both btnOptBatch and btnsimopt are swapped together, so
    ''' the two buttons always show the same state.
    ''' </summary>
    Private Sub btnOptBatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdvOpCls.Click, btnsimopt.Click
        Try
            If CType(sender, DevExpress.XtraEditors.SimpleButton).Tag = "OTHER OPTIONS>>" Then
                If Me.DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                    x = 0
                Else
                    ' The slide start depends on the dock panel. When it is docked visibly, the
                    ' group starts one dock-panel width to the left of 0. When it is auto-hidden,
                    ' the group starts at 0 and slides right.
                    x = -Me.DockPanel1.Width
                End If
                Me.grpAdvancedOptions.Location = New Point(x, 220)
                btnOptBatch.Text = My.Resources.Scanner_btnoptBatch_text1
                btnOptBatch.Tag = "<<CLOSE OPTIONS"
                btnsimopt.Text = My.Resources.Scanner_btnoptBatch_text1
                btnsimopt.Tag = "<<CLOSE OPTIONS"
                blnshow = True
                ' blnshow must be set before the timer starts, because the first tick reads it to
                ' choose between sliding in and hiding.
                Me.Timer1.Start()
                Me.grpAdvancedOptions.Visible = True
            Else
                blnshow = False
                Me.Timer1.Start()
                btnOptBatch.Text = My.Resources.Scanner_btnOptBatch_Text
                btnsimopt.Text = My.Resources.Scanner_btnOptBatch_Text
                btnOptBatch.Tag = "OTHER OPTIONS>>"
                btnsimopt.Tag = "OTHER OPTIONS>>"
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Moves grpAdvancedOptions 55 pixels per tick until it passes its target, then pins it there
    ''' and stops. Only the Visible and AutoHide dock states move the panel or stop the timer while
    ''' showing; in any other state the ticks do nothing.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            If blnshow = True Then
                If Me.DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                    If x <= 0 Then

                        Me.grpAdvancedOptions.Location = New Point(x, 220)
                        ' With a 200-pixel dock panel, x starts at -200 and the group is drawn at
                        ' -200, -145, -90 and -35. On the fifth tick x is 20, so the group is
                        ' pinned at 0 and the timer stops.
                        x = x + 55
                    Else

                        Me.grpAdvancedOptions.Location = New Point(0, 220)
                        Me.Timer1.Stop()
                    End If
                ElseIf Me.DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                    If x <= Me.DockPanel1.Width Then

                        Me.grpAdvancedOptions.Location = New Point(x, 220)
                        ' With a 120-pixel dock panel, the group is drawn at 0, 55 and 110. On the
                        ' fourth tick x is 165, so both x and the group are set to 120 and the
                        ' timer stops.
                        x = x + 55
                    Else
                        x = Me.DockPanel1.Width
                        Me.grpAdvancedOptions.Location = New Point(x, 220)
                        Me.Timer1.Stop()
                    End If
                End If
            Else
                ' Closing is not animated: the first tick stops the timer, hides the group and
                ' parks it off to the left of pnlMiddle, or at 0 when the dock panel is not docked
                ' visibly.
                If Me.DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                    Me.Timer1.Stop()
                    x = 0 - Me.pnlMiddle.Location.X

                    Me.grpAdvancedOptions.Visible = False
                    Me.grpAdvancedOptions.Location = New Point(x, 220)
                Else
                    Me.Timer1.Stop()
                    x = 0
                    Me.grpAdvancedOptions.Visible = False
                    Me.grpAdvancedOptions.Location = New Point(x, 220)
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
    ''' Opens the TWAIN source selection for this window. Only when it returns True are both scanner
    ''' labels and strDefaultScanner set to the default source name; otherwise they keep their
    ''' previous values.
    ''' </summary>
    Private Sub hypbatChngScan_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If oGdPictureImaging.TwainSelectSource(Me.Handle) = True Then
                lblBatScannerName.Text = oGdPictureImaging.TwainGetDefaultSourceName(Me.Handle)
                lblSimScannerName.Text = oGdPictureImaging.TwainGetDefaultSourceName(Me.Handle)
                strDefaultScanner = oGdPictureImaging.TwainGetDefaultSourceName(Me.Handle)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
