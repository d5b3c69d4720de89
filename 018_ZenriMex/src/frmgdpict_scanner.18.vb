' Manages a scanning session's Close/Cancel button, the right dock panel, and the loading of saved
' scan-setting rows into the Batch and Simple scanning controls. When either settings lookup
' changes, its row is found by key in dsScan_Setting and passed to SetScannerSettings, and the
' handler keeps both lookups on the same setting. SetScannerSettings fills controls and form-level
' fields such as blnfeeder, intFlSepr, strFlSepOption, strDefFileNm, iprefix, isuffix and
' iflnmcntr, which setFileName and the scanning code then read. DecodeADR turns a stored separator
' option into template names from dtADR for display. The close button's Tag chooses between ending
' the form and discarding the pages scanned so far.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Management
Imports MelraNexApp.classlibrary
Imports GdPicture
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrintingLinks
Imports DVCommon

Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Global Variables"

#End Region

#Region "Controls"

#End Region

#Region "Close Form"

    ''' <summary>
    ''' The Tag decides the path. "CLOSE" shuts down TWAIN, deletes the temporary folders and closes
    ''' the form. Any other tag asks for confirmation, discards the scanned pages and returns the
    ''' form to its start state. That state includes Tag "CLOSE", so the next click closes the form.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            If btnClose.Tag = "CLOSE" Then
                dsscan.Tables("CHILD").Rows.Clear()
                dsscan.Tables("MASTER").Rows.Clear()
                ' In append mode the main PDF editor is reset with New and clsFile.UndoCheckOut is
                ' called before the form closes.
                If blnApndFlg = True Then
                    objMain.AxVSPDFEditmain.[New]()
                    clsFile.UndoCheckOut()
                End If
                ' TWAIN is torn down in order: first the open source, then the source manager
                ' bound to this window handle, then the TWAIN log.
                oGdPictureImaging.TwainCloseSource()
                oGdPictureImaging.TwainCloseSourceManager(Me.Handle)
                oGdPictureImaging.TwainLogStop()
                ' Both temporary folders are deleted recursively with their contents. The Exists
                ' checks stop Directory.Delete from throwing when a folder was never created or is
                ' already gone.
                If Directory.Exists(strAdrFoldername) Then
                    Directory.Delete(strAdrFoldername, True)
                End If
                If Directory.Exists(strScanFolderName) Then
                    Directory.Delete(strScanFolderName, True)
                End If
                Me.Close()
            Else
                ' Only a Yes answer discards anything. No leaves pages, counters and buttons
                ' unchanged.
                If XtraMessageBox.Show(Message("A277"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' Thumbnail memory is released before the scan tables are cleared and the
                    ' gallery is emptied with RemoveAll, so the viewer is not left with images for
                    ' rows that no longer exist.
                    dvScan.ReleaseThumnailMemory()
                    dsscan.Tables("CHILD").Rows.Clear()
                    dsscan.Tables("MASTER").Rows.Clear()
                    dvScan.FillGallery(DVImageViewer.DVViewer.SelectDocPosition.RemoveAll, -1, -1)
                    ' The profile property and file-detail tables are emptied and committed, so
                    ' the next scan starts with no profile values.
                    PropProfSim.dsFl_Prof.Tables("PROPERTIES").Rows.Clear()
                    PropProfSim.dsFl_Prof.Tables("FILEDETAILS").Rows.Clear()
                    PropProfSim.dsFl_Prof.Tables("PROPERTIES").AcceptChanges()
                    PropProfSim.dsFl_Prof.Tables("FILEDETAILS").AcceptChanges()
                    blnscanProf = False
                    ' Only the first scanner option (index 0) clears the description and reloads
                    ' lookup data for the current folder strfolderid.
                    If rdgScanner.SelectedIndex = 0 Then
                        txtSimDesc.Text = ""
                        PropProfSim.GetLookupData(strfolderid, False, False)
                    End If
                    dtChild.Rows.Clear()
                    dtMaster.Rows.Clear()
                    Enable_DisableAll(1)
                    TotalPagecount()
                    ' The page, document and reverse counters return to zero, so numbering starts
                    ' again with the next scan.
                    ipagecnt = 0
                    iDocucnt = 0
                    ireverse = 0
                    ' Restoring the button texts and tags re-arms btnScan for a new scan and makes
                    ' the next close click take the "CLOSE" path.
                    btnScan.Text = My.Resources.Scanner_btnScan_Text1
                    btnScan.Tag = "SCAN"
                    btnClose.Text = My.Resources.Scanner_btnClose_Text1
                    btnClose.Tag = "CLOSE"
                    blndonescanning = False
                    btnFileDocs.Enabled = False
                    btnScan.Enabled = True
                    btnSimImport.Enabled = False
                    tbtnThumbnail.Checked = True
                    enable_disable_Ribbon(0)
                    Me.tbstBlbkPg.Visibility = BarItemVisibility.Never
                    ' In append mode the reset also ends the form. Here Me.Close runs before
                    ' clsFile.UndoCheckOut.
                    If blnApndFlg = True Then
                        objMain.AxVSPDFEditmain.[New]()
                        Me.Close()
                        clsFile.UndoCheckOut()
                    End If

                End If
            End If
        Catch ex As Exception
            ' Errors are always logged. The full exception text is shown to the user only when
            ' show_error is set.
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The width is stored in iScanner_RightPanel_WD only after blnIntializeDone is set, so resizes
    ''' that happen while the form is being built do not overwrite it.
    ''' </summary>
    Private Sub DockPanel2_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If blnIntializeDone Then
                iScanner_RightPanel_WD = DockPanel2.Width
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each time the panel becomes visible, the tree focus moves back to the current folder
    ''' strfolderid.
    ''' </summary>
    Private Sub DockPanel2_VisibilityChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.VisibilityChangedEventArgs)
        Try
            If e.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                setTreeFocusNode(strfolderid)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies one scan-setting row into the controls for Mode "Batch" or "Simple". An empty mode or
    ''' a Nothing row returns with nothing changed. Any other mode leaves blnCheck False, so even
    ''' the shared threshold, brightness and contrast block is skipped.
    ''' </summary>
    Private Sub SetScannerSettings(ByVal Mode As String, ByVal drw As DataRow)
        Dim blnCheck As Boolean = False


        Dim strDefFlName() As String
        Dim strDefFlName1() As String
        Try
            If Mode = "" Then
                Exit Sub
            End If
            If drw Is Nothing Then
                Exit Sub
            End If

            If Mode = "Batch" Then
                blnCheck = True
                cmbBatscanmode.SelectedItem = drw("SCANMODE")
                cmbBatQuality.SelectedItem = drw("QUALITY")
                cmbBatPaperSize.SelectedItem = drw("PAPERSIZE")
                cmbBatFileFormat.SelectedItem = drw("FILEFORMAT")
                ' FEEDER equal to 1 selects the feeder. Any other value clears blnfeeder.
                If drw("FEEDER") = 1 Then
                    'Feeder is Selected
                    blnfeeder = True
                Else
                    blnfeeder = False
                End If
                ' A SKIPBLANKPAGETHRESH of "-1" turns blank-page skipping off. Any other value
                ' turns it on and is loaded as the threshold.
                If drw("SKIPBLANKPAGETHRESH") = "-1" Then
                    chkSkpBlnkPg.Checked = False
                Else
                    chkSkpBlnkPg.Checked = True
                    spnBlnkPg.EditValue = drw("SKIPBLANKPAGETHRESH")
                End If
                If drw("AUTODESKEW") = "1" Then
                    chkAutoDeskew.Checked = True
                Else
                    chkAutoDeskew.Checked = False
                End If
                If drw("DUPLEXSCANNING") = "1" Then
                    chkDplx.Checked = True
                Else
                    chkDplx.Checked = False
                End If

                ' A FILE_SEPTR of -1 means no separator: intFlSepr becomes -1 and the text is
                ' cleared. Values 0 to 3 pick a base label, and other values leave the previous
                ' text in place.
                If drw("FILE_SEPTR") <> -1 Then
                    intFlSepr = CType(drw("FILE_SEPTR"), Integer)
                    If intFlSepr = 0 Then
                        txtBatFlSep.Text = My.Resources.Scanner_txtBatFlSep_Text1
                    ElseIf intFlSepr = 1 Then
                        txtBatFlSep.Text = My.Resources.Scanner_txtBatFlSep_Text2
                    ElseIf intFlSepr = 2 Then
                        txtBatFlSep.Text = My.Resources.Scanner_txtBatFlSep_Text3
                    ElseIf intFlSepr = 3 Then
                        txtBatFlSep.Text = My.Resources.Scanner_txtBatFlSep_Text4
                    End If
                Else
                    intFlSepr = -1
                    txtBatFlSep.Text = ""
                End If

                ' A second pass adds OPTION to the label. Type 0 formats its option into a
                ' resource string, and type 1 appends it to label 2. Types 2 and 3 append decoded
                ' text to the label set above. For example, FILE_SEPTR 3 with OPTION "A1<75" gives
                ' label 4, a space, then the names DecodeADR finds for A1, and also sets
                ' ADRPercent to 75.
                If drw("FILE_SEPTR") <> -1 Then
                    strFlSepOption = CType(drw("OPTION"), String)
                    If drw("FILE_SEPTR") = 0 Then
                        txtBatFlSep.Text = String.Format(My.Resources.Scanner_txtBatFlSep_Text5, strFlSepOption)
                        txtBatFlSep.ToolTip = txtBatFlSep.Text
                    End If
                    If drw("FILE_SEPTR") = 1 Then
                        txtBatFlSep.Text = My.Resources.Scanner_txtBatFlSep_Text2 & strFlSepOption
                        txtBatFlSep.ToolTip = txtBatFlSep.Text
                    End If
                    If drw("FILE_SEPTR") = 2 Then
                        txtBatFlSep.Text = txtBatFlSep.Text & " " & DecodeBarcd(strFlSepOption)
                        txtBatFlSep.ToolTip = txtBatFlSep.Text
                    End If
                    If drw("FILE_SEPTR") = 3 Then
                        txtBatFlSep.Text = txtBatFlSep.Text & " " & DecodeADR(strFlSepOption)
                        txtBatFlSep.ToolTip = txtBatFlSep.Text
                    End If
                Else
                    ' With no separator, strFlSepOption holds the text "-999".
                    strFlSepOption = CType(-999, String)
                End If
                ' A DEF_FILE_NAME of "-1" means no name, and "0" means the default resource
                ' pattern. Anything else is a custom pattern of four "<"-separated parts: prefix,
                ' text, suffix and date format. A value with fewer than four parts throws on
                ' indexing, and fields set before that point keep their new values.
                If drw("DEF_FILE_NAME") <> "-1" AndAlso drw("DEF_FILE_NAME") <> "0" Then
                    Dim strFlName As String = drw("DEF_FILE_NAME").ToString
                    strDefFlName = strFlName.Split("<")
                    blncustomname = True
                    iprefix = strDefFlName(0)
                    strFLNMText = strDefFlName(1)
                    isuffix = strDefFlName(2)
                    idateformat = strDefFlName(3)
                    ' The raw value is stored first and then replaced by a format template. A
                    ' negative prefix matches none of the branches below, so the raw value
                    ' remains.
                    strDefFileNm = drw("DEF_FILE_NAME")
                    iflnmcntr = drw("FILE_NAME_COUNTER")
                    ' The prefix and suffix get underscores only when present. For example, prefix
                    ' 1 and suffix -1 with text "Inv" give "{0}_Inv{1}", while prefix 0 and suffix
                    ' 2 give "{0}Inv_{1}".
                    If iprefix > 0 AndAlso isuffix <> -1 Then
                        strDefFileNm = "{0}_" & strFLNMText & "_{1}"
                    ElseIf iprefix = 0 AndAlso isuffix <> -1 Then
                        strDefFileNm = "{0}" & strFLNMText & "_{1}"
                    ElseIf isuffix = -1 AndAlso iprefix > 0 Then
                        strDefFileNm = "{0}_" & strFLNMText & "{1}"
                    ElseIf iprefix = 0 AndAlso isuffix = -1 Then
                        strDefFileNm = "{0}" & strFLNMText & "{1}"
                    End If
                    ' setFileName builds its preview from strDefFileNm and the prefix, suffix,
                    ' date and counter fields, so those fields must be assigned before this call.
                    txtBatAutoName.Text = setFileName()
                    txtBatAutoName.ToolTip = txtBatAutoName.Text
                ElseIf drw("DEF_FILE_NAME") = "0" Then
                    strDefFileNm = My.Resources.Scanner_strDefFileNm
                    iflnmcntr = 1
                    blncustomname = False
                    txtBatAutoName.Text = My.Resources.Scanner_txtBatAutoName_Text1
                    txtBatAutoName.ToolTip = txtBatAutoName.Text
                Else
                    txtBatAutoName.Text = ""
                    strDefFileNm = My.Resources.Scanner_strDefFileNm
                    iflnmcntr = 1
                    txtBatAutoName.ToolTip = txtBatAutoName.Text
                    blncustomname = False
                End If
            ElseIf Mode = "Simple" Then
                blnCheck = True
                cmbScanMode.SelectedItem = drw("SCANMODE")
                cmbQuality.SelectedItem = drw("QUALITY")
                cmbPaperSize.SelectedItem = drw("PAPERSIZE")
                cmbFileFormat.SelectedItem = drw("FILEFORMAT")
                If drw("FEEDER") = 1 Then
                    'Feeder is Selected
                    blnfeeder = True
                Else
                    blnfeeder = False
                End If
                If drw("SKIPBLANKPAGETHRESH") = "-1" Then
                    chkSkpBlnkPg.Checked = False
                Else
                    chkSkpBlnkPg.Checked = True
                    spnBlnkPg.EditValue = drw("SKIPBLANKPAGETHRESH")
                End If
                If drw("AUTODESKEW") = "1" Then
                    chkAutoDeskew.Checked = True
                Else
                    chkAutoDeskew.Checked = False
                End If
                If drw("DUPLEXSCANNING") = "1" Then
                    chkDplx.Checked = True
                Else
                    chkDplx.Checked = False
                End If
                If blnApndFlg = False Then
                    If drw("DEF_FILE_NAME") <> "-1" AndAlso drw("DEF_FILE_NAME") <> "0" Then
                        Dim strDFlName As String = drw("DEF_FILE_NAME").ToString
                        strDefFlName1 = strDFlName.Split("<")
                        blncustomname = True
                        iprefix = strDefFlName1(0)
                        strFLNMText = strDefFlName1(1)
                        isuffix = strDefFlName1(2)
                        idateformat = strDefFlName1(3)
                        strDefFileNm = drw("DEF_FILE_NAME")
                        iflnmcntr = drw("FILE_NAME_COUNTER")
                        If iprefix > 0 AndAlso isuffix <> -1 Then
                            strDefFileNm = "{0}_" & strFLNMText & "_{1}"
                        ElseIf iprefix = 0 AndAlso isuffix <> -1 Then
                            strDefFileNm = "{0}" & strFLNMText & "_{1}"
                        ElseIf isuffix = -1 AndAlso iprefix > 0 Then
                            strDefFileNm = "{0}_" & strFLNMText & "{1}"
                        ElseIf iprefix = 0 AndAlso isuffix = -1 Then
                            strDefFileNm = "{0}" & strFLNMText & "{1}"
                        End If
                        txtSimFlNm.Text = setFileName()
                        txtSimFlNm.ToolTip = txtSimFlNm.Text
                    ElseIf drw("DEF_FILE_NAME") = "0" Then
                        strDefFileNm = My.Resources.Scanner_strDefFileNm
                        iflnmcntr = 1
                        txtSimFlNm.Text = My.Resources.Scanner_txtSimFlNm_Text1
                        txtSimFlNm.ToolTip = My.Resources.Scanner_txtSimFlNm_Text1
                        blncustomname = False
                    Else
                        txtSimFlNm.Text = ""
                        strDefFileNm = My.Resources.Scanner_strDefFileNm
                        iflnmcntr = 1
                        txtSimFlNm.ToolTip = txtSimFlNm.Text
                        blncustomname = False
                    End If
                End If
            End If
            ' These fields are shared by both modes. A value of -1 for THRESHOLD, BRIGHTNESS or
            ' CONTRAST is shown as 0.
            If blnCheck = True Then
                If drw("THRESHOLD") <> -1 Then
                    spnThres.EditValue = drw("THRESHOLD")
                Else
                    spnThres.EditValue = 0
                End If
                If drw("BRIGHTNESS") <> -1 Then
                    spnBrig.EditValue = drw("BRIGHTNESS")
                Else
                    spnBrig.EditValue = 0
                End If
                If drw("CONTRAST") <> -1 Then
                    spnContrast.EditValue = drw("CONTRAST")
                Else
                    spnContrast.EditValue = 0
                End If
                If drw("PROG_INDICATOR") = "1" Then
                    chkHdIndi.Checked = True
                Else
                    chkHdIndi.Checked = False
                End If
                If drw("NEGATE") = "1" Then
                    chkNeg.Checked = True
                Else
                    chkNeg.Checked = False
                End If
                ' OCR is checked only when the stored value equals OCR.Scan.
                If drw("OCR") = OCR.Scan Then
                    chkOCR.Checked = True
                Else
                    chkOCR.Checked = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#Region "Scan Setting Seleticon changed"

    ''' <summary>
    ''' One handler serves both lookups and keeps them on the same setting. Changing the Batch
    ''' lookup applies Batch. If Simple differs, setting its EditValue raises this handler again,
    ''' which applies Simple and then, finding the two equal, applies Batch once more.
    ''' </summary>
    Private Sub lkpBatScanSettings_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkpBatScanSettings.EditValueChanged, lkpSimScanSettings.EditValueChanged
        Dim blnCheck As Boolean = False
        Dim drScnset As DataRow

        Try
            If CType(sender, DevExpress.XtraEditors.LookUpEdit).Name = "lkpBatScanSettings" Then
                ' Rows.Find looks up the table's primary key. With no match it returns Nothing,
                ' and SetScannerSettings then returns without changing anything.
                drScnset = dsScan_Setting.Tables(0).Rows.Find(lkpBatScanSettings.EditValue)
                SetScannerSettings("Batch", drScnset)

                If lkpBatScanSettings.EditValue <> lkpSimScanSettings.EditValue Then
                    lkpSimScanSettings.EditValue = lkpBatScanSettings.EditValue
                Else
                    drScnset = dsScan_Setting.Tables(0).Rows.Find(lkpSimScanSettings.EditValue)
                    SetScannerSettings("Simple", drScnset)
                End If

            ElseIf CType(sender, DevExpress.XtraEditors.LookUpEdit).Name = "lkpSimScanSettings" Then
                drScnset = dsScan_Setting.Tables(0).Rows.Find(lkpSimScanSettings.EditValue)
                SetScannerSettings("Simple", drScnset)
                If lkpBatScanSettings.EditValue <> lkpSimScanSettings.EditValue Then
                    lkpBatScanSettings.EditValue = lkpSimScanSettings.EditValue
                Else
                    drScnset = dsScan_Setting.Tables(0).Rows.Find(lkpBatScanSettings.EditValue)
                    SetScannerSettings("Batch", drScnset)
                End If
            End If


        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Returns the comma-joined template names for an ADR separator option and, as a side effect,
    ''' sets the form-level ADRPercent used elsewhere.
    ''' </summary>
    Private Function DecodeADR(ByVal str As String) As String
        Dim strTemp As String = ""
        Dim strADR() As String
        Dim strADR1() As String
        Try
            strTemp = ""
            ' The input is a comma list of template ids (ADRID), optionally followed by "<percent". For
            ' example, "A1,A2<75" gives templates A1 and A2 with ADRPercent 75. Without "<",
            ' ADRPercent defaults to 80. A non-numeric percent throws, and the function then
            ' returns Nothing after logging.
            If str.Contains("<") Then
                strADR1 = str.Split("<")
                strADR = strADR1(0).Split(",")
                ' ADRPercent is assigned before any names are looked up, so it keeps the parsed
                ' value even when none of the ids match.
                ADRPercent = CType(strADR1(1), Integer)
            Else
                strADR = str.Split(",")
                ADRPercent = 80
            End If


            ' This joins the ADRNAME of every dtADR row whose ADRID matches, in the option's order, with
            ' commas. Ids with no rows add nothing, and when there are no matches it returns
            ' "".
            For Each i As String In strADR
                Dim strvar = From a In dtADR
                              Where a.Item("ADRID") = i
                              Select a.Item("ADRNAME")
                For Each j As String In strvar
                    If strTemp = "" Then
                        strTemp = j
                    Else
                        strTemp = strTemp & "," & j
                    End If
                Next
            Next
            Return strTemp
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

End Class
