' Prepares the scanner form when it loads, running every step inside one Try. It registers the
' GdPicture licences for imaging, OCR, barcode reading and the viewer, then sizes the docked
' panels, hosts the batch profile control and starts TWAIN logging. It builds the in-memory master
' and child tables for dsscan and loads the saved scan settings into two lookups. When blnApndFlg
' is off it builds the batch location tree; when it is on, it fills the simple-scan fields from
' the main grid's focused row and locks them. Any exception is logged and is shown only when
' show_error is set.
Imports DVImageViewer
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Drawing.Imaging
Imports DevExpress.XtraEditors.Repository
Imports RecordManagement
Imports GdPicture
Imports DevExpress.XtraTreeList.Nodes
Imports MelraNexApp.ShareClass
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Data
Imports System.Data.SqlTypes
Imports DVCommon
Imports DVCommon.DVCommon


Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' The order of steps matters here: the licences come first, then shared settings and controls,
    ''' then tables and lookups, and the mode-specific setup (blnApndFlg) comes last.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Licence registration comes before every other GdPicture call in this handler,
            ' including the TWAIN, OCR and barcode calls further down.
            Dim lm As New LicenseManager
            lm.RegisterKEY("YOUR-GDPICTURE-LICENSE-KEY")

            oGdPictureImaging.SetLicenseNumberUpgrade("YOUR-GDPICTURE-OLD-LICENSE-KEY", "YOUR-GDPICTURE-LICENSE-KEY")

            'OCR
            oGdPictureImaging.SetLicenseNumberOCRTesseract("YOUR-GDPICTURE-LICENSE-KEY")

            'Barcodereader
            oGdPictureImaging.SetLicenseNumber1DBarcodeRecognition("YOUR-GDPICTURE-LICENSE-KEY")

            ' The viewer control is registered separately from oGdPictureImaging; registering one
            ' does not cover the other here.
            GdViewer1.SetLicenseNumberUpgrade("YOUR-GDPICTURE-OLD-LICENSE-KEY", "YOUR-GDPICTURE-LICENSE-KEY")

            ' Panel widths come from the shared scanner settings, not from the designer.
            DockPanel1.Width = iScanner_LeftPanel_WD
            DockPanel2.Width = iScanner_RightPanel_WD

            ' The flag is raised before the rest of the setup. Any handler that fires while this
            ' method is still running will therefore already see it as True.
            blnIntializeDone = True
            ' The batch profile control is placed inside its group box at run time and set to fill
            ' it.
            grpbatProfile.Controls.Add(profpropbat)
            profpropbat.Dock = DockStyle.Fill
            profpropbat.AddMinusCol_Not_Tabstop = True '----------add the configurtion for tabstop - 3 dec 2013

            ''SET PAGE ICON
            LoadApplicationIcon(Me)

            ''Skin
            SKINSETTINGS(strSkinName, objMain.DefaultLookAndFeel_Skins)

            ''SET FOLDER AND SOURCE ADAPTER
            setFolders()

            ' The thumbnail zoom and the toolbar zoom editor both start from Scan_ThumbnailSize,
            ' so they agree when the form first shows.
            dvScan.ZoomLevel = Scan_ThumbnailSize
            ttbarzoomth.EditValue = Scan_ThumbnailSize

            ' The form opens on the simple-scan panel, with the batch panel hidden.
            pnlSimpleScan.Visible = True
            pnlbatchscan.Visible = False

            Me.Text = strDVTitleClient & " - " & My.Resources.Resources.Scanner_form_cap

            AddComboItems()

            ''Set Default scanner
            strDefaultScanner = oGdPictureImaging.TwainGetDefaultSourceName(Me.Handle)
            ' The same default TWAIN source name is shown on the labels of both panels.
            lblBatScannerName.Text = strDefaultScanner
            lblSimScannerName.Text = strDefaultScanner


            ' The folder under the roaming application data path is created first, so that
            ' TwainLogStart below has a folder to write its log file into.
            If Not System.IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Docsvault") Then
                System.IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Docsvault")
            End If

            'Log file
            oGdPictureImaging.TwainLogStart(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Docsvault\" & "TWAINLOGFILE.txt")

            'user information
            oGdPictureImaging.TwainSetApplicationInfo(4, 0, TwainLanguage.TWLG_ENGLISH_USA, TwainCountry.TWCY_USA, "4.0", "Docsvault", "Client", "ZenriMex")

            ' The highlight colour is yellow with alpha 100 out of 255, which is roughly 39%
            ' opaque. It is stored in the form-level field clr.
            Dim bckclr As Color

            bckclr = Color.Yellow

            clr = Color.FromArgb(100, bckclr.R, bckclr.G, bckclr.B)

            ' picwd and picht are set to a fixed 170 by 220 size.
            picwd = 170
            picht = 220
            ' The file and import buttons start disabled.
            btnFileDocs.Enabled = False
            btnSimImport.Enabled = False
            ' Only the X position changes, to -1; the group box keeps its designer Y position.
            grpAdvancedOptions.Location = New Point(-1, grpAdvancedOptions.Location.Y)
            ' Both profile controls are first cleared for the current user and connection, and
            ' only then have their profile data sets created.
            PropProfSim.clear_lkpProfile(strUserId, connectionString)
            profpropbat.clear_lkpProfile(strUserId, connectionString)

            PropProfSim.createDSFl_prof()
            profpropbat.createDSFl_prof()
            ' The scan type is restored only outside append mode. Val turns an empty or
            ' non-numeric setting into 0, so such a value selects the first option.
            If Not blnApndFlg Then
                rdgScanner.SelectedIndex = Val(getXml("ScanType"))
            End If
            ' The saved WIA flag sets the UI checkbox of the current scan type only: index 0 sets
            ' chkScanUI and any other index sets chkBatUI. The other checkbox keeps its designer
            ' state.
            If getXml("WIA") = "True" Then
                If rdgScanner.SelectedIndex = 0 Then chkScanUI.Checked = True Else chkBatUI.Checked = True
            Else
                If rdgScanner.SelectedIndex = 0 Then chkScanUI.Checked = False Else chkBatUI.Checked = False
            End If
            ' The ribbon starts in state 0, and Undo and Reset stay off until something exists to
            ' undo.
            enable_disable_Ribbon(0)
            tbtnUndo.Enabled = False
            tbtnReset.Enabled = False
            createMasterTable()
            createChildTable()
            createChangesTable()
            remove_gdViewer_ContextMenus()
            dsscan.Tables.Add(dtMaster)
            dsscan.Tables.Add(dtChild)
            ' The table is created before it is filled.
            createTableADR()
            filltableadr()
            If Not blnApndFlg Then
                ' Outside append mode, the lookup data loads with False as the second argument;
                ' the append branch further down passes True.
                PropProfSim.GetLookupData(strfolderid, False, False)
                PropProfSim.AllowEdit = True
            End If
            dvScan.ZoomImage(50)
            ' Every scan setting is loaded in name order, and the table is renamed so it can be
            ' referred to as DTSCANSETTING.
            objDB.cmdDataset("SELECT * FROM SCAN_SETTING ORDER BY SCANSETTINGNAME", dsScan_Setting, Nothing)
            dsScan_Setting.Tables(0).TableName = "DTSCANSETTING"
            ' The first column becomes the primary key, which Rows.Find below needs in order to
            ' look up a setting by its id.
            Dim pk(1) As DataColumn
            pk(0) = dsScan_Setting.Tables(0).Columns(0)
            dsScan_Setting.Tables(0).PrimaryKey = pk

            ' Both lookups bind to the same DataTable, showing SCANSETTINGNAME and storing
            ' SCAN_SETTING_ID.
            lkpBatScanSettings.Properties.DataSource = dsScan_Setting.Tables(0)
            lkpBatScanSettings.Properties.DisplayMember = "SCANSETTINGNAME"
            lkpBatScanSettings.Properties.ValueMember = "SCAN_SETTING_ID"

            lkpSimScanSettings.Properties.DataSource = dsScan_Setting.Tables(0)
            lkpSimScanSettings.Properties.DisplayMember = "SCANSETTINGNAME"
            lkpSimScanSettings.Properties.ValueMember = "SCAN_SETTING_ID"

            ' Each lookup gets a single display column, which is sorted ascending.
            Dim bat_col As DevExpress.XtraEditors.Controls.LookUpColumnInfoCollection = lkpBatScanSettings.Properties.Columns
            Dim sim_col As DevExpress.XtraEditors.Controls.LookUpColumnInfoCollection = lkpSimScanSettings.Properties.Columns
            Dim scan_name_bat As New DevExpress.XtraEditors.Controls.LookUpColumnInfo("SCANSETTINGNAME", 0)
            bat_col.Add(scan_name_bat)

            Dim scan_name_sim As New DevExpress.XtraEditors.Controls.LookUpColumnInfo("SCANSETTINGNAME", 0)
            sim_col.Add(scan_name_sim)
            lkpBatScanSettings.Properties.SortColumnIndex = 0
            lkpBatScanSettings.Properties.Columns(0).SortOrder = DevExpress.Data.ColumnSortOrder.Ascending

            lkpSimScanSettings.Properties.SortColumnIndex = 0
            lkpSimScanSettings.Properties.Columns(0).SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            ' The saved ScanSettingID is used only if it is non-empty and matches a row. Otherwise
            ' both lookups fall back to the first row. For example, a saved id of 7 with no row 7
            ' selects the first row's id. With no rows at all, both lookups stay empty.
            If dsScan_Setting.Tables(0).Rows.Count > 0 Then
                Dim id As String = getXml("ScanSettingID")
                If Not dsScan_Setting.Tables(0).Rows.Find(id) Is Nothing AndAlso id <> "" Then
                    lkpBatScanSettings.EditValue = id
                    lkpSimScanSettings.EditValue = id
                Else
                    lkpBatScanSettings.EditValue = dsScan_Setting.Tables(0).Rows(0)("SCAN_SETTING_ID")
                    lkpSimScanSettings.EditValue = dsScan_Setting.Tables(0).Rows(0)("SCAN_SETTING_ID")
                End If

            End If
            ' The batch location tree is configured only outside append mode. Six columns are
            ' added, but only FOLDER is visible; the other five are hidden and carry node data.
            If Not blnApndFlg Then

                Folder.Caption = My.Resources.Resources.App_Folders
                Folder.FieldName = "FOLDER"
                Folder.Name = "FOLDER"
                Folder.OptionsColumn.AllowEdit = False
                Folder.OptionsColumn.AllowMove = False
                Folder.OptionsColumn.AllowMoveToCustomizationForm = False
                Folder.OptionsColumn.AllowSort = False
                Folder.Visible = True
                Folder.VisibleIndex = 0
                Folder.Width = 200

                Path.Caption = My.Resources.Resources.clsGrid_Cap_Path
                Path.FieldName = "PATH"
                Path.Name = "PATH"

                Notes.Name = "NOTES"
                Notes.FieldName = "NOTES"

                OWNERID.Name = "OWNERID"
                OWNERID.FieldName = "OWNERID"

                ICONID.Name = "ICONID"
                ICONID.FieldName = "ICONID"

                SEID.Name = "SEID"
                SEID.FieldName = "SEID"

                ' The header text is aligned left and centred vertically.
                trvBatLocation.Appearance.HeaderPanel.Options.UseTextOptions = True
                trvBatLocation.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
                trvBatLocation.Appearance.HeaderPanel.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center

                Me.trvBatLocation.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Folder, Path, Notes, SEID, OWNERID, ICONID})
                Me.trvBatLocation.Dock = System.Windows.Forms.DockStyle.Fill
                Me.trvBatLocation.Location = New System.Drawing.Point(0, 0)
                Me.trvBatLocation.Name = "trvBatLocation"
                Me.trvBatLocation.Columns("PATH").Visible = False
                Me.trvBatLocation.Columns("NOTES").Visible = False
                Me.trvBatLocation.Columns("SEID").Visible = False
                Me.trvBatLocation.Columns("OWNERID").Visible = False
                Me.trvBatLocation.Columns("ICONID").Visible = False
                ' Dragging nodes is allowed, while the column and footer menus are switched off.
                Me.trvBatLocation.OptionsBehavior.DragNodes = True
                Me.trvBatLocation.OptionsMenu.EnableColumnMenu = False
                Me.trvBatLocation.OptionsMenu.EnableFooterMenu = False
                Me.trvBatLocation.OptionsSelection.InvertSelection = True
                Me.trvBatLocation.OptionsView.AutoWidth = False
                Me.trvBatLocation.OptionsView.ShowHorzLines = False
                Me.trvBatLocation.OptionsView.ShowIndicator = False
                Me.trvBatLocation.OptionsView.ShowVertLines = False
                Me.trvBatLocation.TabIndex = 0


                ' The save location starts as strsaveto. Append mode later replaces it with only
                ' the directory part.
                btnSimSaveAt.EditValue = strsaveto

                ' Sorting by folder is set before InitMainNodeDV_Batch fills the tree.
                trvBatLocation.Columns("FOLDER").SortOrder = System.Windows.Forms.SortOrder.Ascending
                Call InitMainNodeDV_Batch()
            End If
            ' The section list is filled in both modes, before append mode assigns
            ' lkpSimSection.EditValue below.
            fillsectionsim()
            ' Append mode splits strsaveto into a name and a folder and locks the fields. For
            ' example, C:\Docs\a.pdf gives a.pdf in txtSimFlNm and C:\Docs in btnSimSaveAt. The
            ' section and description come from the focused row of the main grid.
            If blnApndFlg Then
                rdgScanner.Enabled = False
                txtSimFlNm.Text = System.IO.Path.GetFileName(strsaveto)
                lkpSimSection.EditValue = objMain.gvActiveView.GetFocusedRowCellValue("SECTIONID").ToString()
                txtSimDesc.Text = objMain.gvActiveView.GetFocusedRowCellValue("DESCRIPTION").ToString()
                btnSimSaveAt.EditValue = System.IO.Path.GetDirectoryName(strsaveto)
                ' The location, name, section and description are all disabled, so the appended
                ' scan keeps the existing document's details. Only profile data stays editable.
                btnSimSaveAt.Enabled = False
                txtSimFlNm.Enabled = False
                lkpSimSection.Enabled = False
                txtSimDesc.Enabled = False
                PropProfSim.GetLookupData(strfolderid, True, False)
                PropProfSim.AllowEdit = True
                ' The import button's caption changes in append mode.
                btnSimImport.Text = My.Resources.Resources.Scanner_btnSimImport_Text1
            End If
            ' Select Case compares OCRLang with each Tesseract_Dict entry in order and presses the
            ' button of the first match. If nothing matches, no language button is pressed.
            Select Case OCRLang
                Case Tesseract_Dict("ARABIC")
                    popbtnOCRArabic.Down = True
                Case Tesseract_Dict("BULGARIAN")
                    popbtnOCRBulgarian.Down = True
                Case Tesseract_Dict("CATALAN")
                    popbtnOCRCatalan.Down = True
                Case Tesseract_Dict("CZECH")
                    popbtnOCRCzech.Down = True
                Case Tesseract_Dict("CHINESE-SIMPLIFIED")
                    popbtnOCRChinese_Sim.Down = True
                Case Tesseract_Dict("CHINESE-TRADITIONAL")
                    popbtnOCRChinese_Tra.Down = True
                Case Tesseract_Dict("CROATIAN")
                    popbtnOCRCroatian.Down = True
                Case Tesseract_Dict("DANISH-STANDARD")
                    popbtnOCRDanish_Stan.Down = True
                Case Tesseract_Dict("DANISH-FRAKTUR")
                    popbtnOCRDanish_Frak.Down = True
                Case Tesseract_Dict("DUTCH")
                    popbtnOCRDutch.Down = True
                Case Tesseract_Dict("ENGLISH")
                    popbtnOCREnglish.Down = True
                Case Tesseract_Dict("FINNISH")
                    popbtnOCRFinnish.Down = True
                Case Tesseract_Dict("FRENCH")
                    popbtnOCRFrench.Down = True
                Case Tesseract_Dict("FRAKTUR")
                    popbtnOCRFranktur.Down = True
                Case Tesseract_Dict("GREEK")
                    popbtnOCRGreek.Down = True
                Case Tesseract_Dict("GERMAN")
                    popbtnOCRGerman.Down = True
                Case Tesseract_Dict("HEBREW")
                    popbtnOCRHebrew.Down = True
                Case Tesseract_Dict("HINDI")
                    popbtnOCRHindi.Down = True
                Case Tesseract_Dict("HUNGARIAN")
                    popbtnOCRHungarian.Down = True
                Case Tesseract_Dict("INDONESIAN")
                    popbtnOCRIndonesian.Down = True
                Case Tesseract_Dict("ITALIAN")
                    popbtnOCRItalian.Down = True
                Case Tesseract_Dict("JAPANESE")
                    popbtnOCRJapanese.Down = True
                Case Tesseract_Dict("KOREAN")
                    popbtnOCRKorean.Down = True
                Case Tesseract_Dict("LATVIAN")
                    popbtnOCRLatvian.Down = True
                Case Tesseract_Dict("LITHUANIAN")
                    popbtnOCRLithuanian.Down = True
                Case Tesseract_Dict("NORWEGIAN")
                    popbtnOCRNorwegian.Down = True
                Case Tesseract_Dict("POLISH")
                    popbtnOCRPolish.Down = True
                Case Tesseract_Dict("PORTUGUESE")
                    popbtnOCRPortuguese.Down = True
                Case Tesseract_Dict("ROMANIAN")
                    popbtnOCRRomaian.Down = True
                Case Tesseract_Dict("RUSSIAN")
                    popbtnOCRRussian.Down = True
                Case Tesseract_Dict("SLOVAK-STANDARD")
                    popbtnOCRSlovak_Stan.Down = True
                Case Tesseract_Dict("SLOVAK-FRAKTUR")
                    popbtnOCRSlovak_Frak.Down = True
                Case Tesseract_Dict("SLOVENIAN")
                    popbtnOCRSlovenian.Down = True
                Case Tesseract_Dict("SPANISH")
                    popbtnOCRSpanish.Down = True
                Case Tesseract_Dict("SERBIAN")
                    popbtnOCRSerbian.Down = True
                Case Tesseract_Dict("SWEDISH")
                    popbtnOCRSwedish.Down = True
                Case Tesseract_Dict("TAGALOG")
                    popbtnOCRTagalog.Down = True
                Case Tesseract_Dict("TURKISH")
                    ' Turkish uses tbtnTurkish rather than a popbtnOCR button.
                    tbtnTurkish.Down = True
                Case Tesseract_Dict("THAI")
                    popbtnOCRThai.Down = True
                Case Tesseract_Dict("UKRAINIAN")
                    popbtnOCRUkrainian.Down = True
                Case Tesseract_Dict("VIETNAMESE")
                    popbtnOCRVietnamese.Down = True

            End Select

        Catch ex As Exception
            ' The full exception text is always logged, and it is shown in a message box only when
            ' show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
