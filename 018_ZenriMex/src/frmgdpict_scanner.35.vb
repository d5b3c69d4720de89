Imports System.ComponentModel
Imports System.Reflection
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors

Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ' The scanner window's controls and their layout: the ribbon of page and document tools, the
    ' thumbnails (dvScan) and the page view (GdViewer1) in the middle, the scan panel on the left
    ' (DockPanel1: simple or batch scan with the scanner, its settings, the name, place and profile
    ' of a simple scan), shown while pages are scanned and edited, and the batch filing panel on the
    ' right (DockPanel2: place, names and profiles of the batch's documents), which "File
    ' documents..." shows in its stead; the advanced scan options slide out over the scan panel.
    ' The pieces declare the controls; each one still empty here is made first, through its
    ' property so that its Handles methods are joined.

    Private Sub InitializeComponent()
        components = New Container
        ICMakeControls()
        SuspendLayout()
        Text = "Scan"
        ClientSize = New Size(1280, 820)
        StartPosition = FormStartPosition.CenterScreen
        KeyPreview = True

        ' ---- ribbon ----
        RibbonControlScanner.Dock = DockStyle.Top
        RibbonControlScanner.Pages.Add(RibbonPage1)
        RibbonPage1.Text = "Scan"
        ICGroup(rpgSettings, "Scanner", tbtnScanSettings)
        ICGroup(rpgView, "View", tbtnThumbnail, tbtnPageView, ttbarzoomth, ttbarzoompg, tbtnFitWidth, tbtnFitHeight, tbtnfitpage, tbtnActualSize, tbtnZoom, tbtnpan, tbtnAreaSelection)
        ICGroup(rpgRotate, "Rotate", tbtnRotateleft, tbtnRotateright, tbtnDeskew, tbtnDeskewPg)
        ICGroup(rpgImageCorr, "Image", tbtnDespek, tbtnDilate, tbtnErode, tbtnBorderRemoval, tbtnNegate, tbtnCrop, tbtnApplytoallcrop)
        ICGroup(rpgClarity, "Clarity", ttbarbrightness, ttBarContrast, ttbarGamma)
        ICGroup(rpgColor, "Colour", tbtnBnW, tbtnGrayS, tbtnRGB, ttbarRed, ttbargreen, ttbarblue)
        ICGroup(rpgHighlight, "Mark", tbtnHighlight, tbClrHigh, tbtnStamp, tbtnErase, tbtnSelectionErase)
        ' the thumbnails' deletes (enabled with the ribbon) with Edit; Delete is the page view's (its groups show there)
        ICGroup(rpgEdit, "Edit", tbtnCut, tbtnCopy, tbtnPaste, tbtnDelPg, tbtnDeleteDoc, tbtnDeletetillend, tbtnDeleteBlnkPg)
        ICGroup(rpgDelete, "Delete", tbtnPgViewDelPg)
        ICGroup(rpgMerge, "Documents", tbtnPrevDoc, tbtnNextDoc, tbtnMrgPrev, tbtnMrgNext, tbtnSplit)
        ICGroup(rpgSplitPgview, "Split", tbtnSplitPgView)
        ICGroup(rpgRescan, "Rescan", tbtnInsertRescan, tbtnReplaceRescan, tbtnReplaceSelRescan)
        ICGroup(rpgOCR, "OCR", tbtbZoneOCR)
        ICGroup(rpgBates, "Bates numbers", tbtnBatesNumber, btxtprefix, bspnstartnum, bspndigits, btxtSuffix)
        ICGroup(rpgReset, "Undo", tbtnUndo, tbtnReset)
        RibbonPage1.Groups.AddRange(New RibbonPageGroup() {rpgSettings, rpgView, rpgRotate, rpgImageCorr, rpgClarity, rpgColor, rpgHighlight, rpgEdit,
                                                             rpgDelete, rpgMerge, rpgSplitPgview, rpgRescan, rpgOCR, rpgBates, rpgReset})
        tbtnThumbnail.Checked = True
        tbtnDeleteBlnkPg.AddItem(tbtnDelblnkpg)
        tbtnDeleteBlnkPg.AddItem(tbstBlbkPg)
        tbstBlbkPg.Edit = RepositoryItemSpinEdit1
        ICEdit(ttbarzoomth, "Thumbnails", RepositoryItemZoomTrackBar7)
        ICEdit(ttbarzoompg, "Zoom", RepositoryItemZoomTrackBar5)
        ICEdit(ttbarbrightness, "Brightness", rptbBrightness)
        ICEdit(ttBarContrast, "Contrast", rptbContrast)
        ICEdit(ttbarGamma, "Gamma", rptbGamma)
        ICEdit(ttbarRed, "Red", rptbred)
        ICEdit(ttbargreen, "Green", rptbgreen)
        ICEdit(ttbarblue, "Blue", rptbblue)
        ICEdit(tbClrHigh, "Colour", RepositoryItemColorEdit1)
        ICEdit(btxtprefix, "Prefix", RepositoryItemTextEdit1)
        ICEdit(bspnstartnum, "Start at", RepositoryItemSpinEdit2)
        ICEdit(bspndigits, "Digits", RepositoryItemSpinEdit3)
        ICEdit(btxtSuffix, "Suffix", RepositoryItemTextEdit2)
        ICEdit(tbspnLeft, "Left", RepositoryItemSpinEditLeft)
        ICEdit(tbspnTop, "Top", RepositoryItemSpinEditTop)
        ICEdit(tbspnWidth, "Width", RepositoryItemSpinEditWidth)
        ICEdit(tbspnHeight, "Height", RepositoryItemSpinEditHeight)
        rptbGamma.Minimum = 1 : rptbGamma.Maximum = 200
        For Each tb As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar In {rptbBrightness, rptbContrast, rptbred, rptbgreen, rptbblue}
            tb.Minimum = -100
            tb.Maximum = 100
        Next
        RepositoryItemZoomTrackBar7.Minimum = 50 : RepositoryItemZoomTrackBar7.Maximum = 400
        RepositoryItemZoomTrackBar5.Minimum = 10 : RepositoryItemZoomTrackBar5.Maximum = 400
        AddHandler rpgClarity.CaptionButtonClick, AddressOf rpgClarity_CaptionButtonClick
        PopupMenu1.AddItems(New BarItem() {ttbarbrightness, ttBarContrast, ttbarGamma})
        ICCaptions(tbtnScanSettings, "Scan settings", tbtnThumbnail, "Thumbnails", tbtnPageView, "Page view", tbtnFitWidth, "Fit width", tbtnFitHeight, "Fit height",
                   tbtnfitpage, "Fit page", tbtnActualSize, "Actual size", tbtnZoom, "Zoom", tbtnpan, "Pan", tbtnAreaSelection, "Select area",
                   tbtnRotateleft, "Rotate left", tbtnRotateright, "Rotate right", tbtnDeskew, "Deskew", tbtnDeskewPg, "Deskew page",
                   tbtnDespek, "Despeckle", tbtnDilate, "Dilate", tbtnErode, "Erode", tbtnBorderRemoval, "Remove border", tbtnNegate, "Negate",
                   tbtnCrop, "Crop", tbtnApplytoallcrop, "Crop all pages", tbtnBnW, "Black and white", tbtnGrayS, "Grey scale", tbtnRGB, "Colour",
                   tbtnHighlight, "Highlight", tbtnStamp, "Stamp", tbtnErase, "Eraser", tbtnSelectionErase, "Erase area",
                   tbtnCut, "Cut", tbtnCopy, "Copy", tbtnPaste, "Paste", tbtnDelPg, "Delete page", tbtnPgViewDelPg, "Delete page", tbtnDeleteDoc, "Delete document",
                   tbtnDeletetillend, "Delete to the end", tbtnDeleteBlnkPg, "Blank pages", tbtnDelblnkpg, "Delete blank pages", tbstBlbkPg, "Blank (%)",
                   tbtnPrevDoc, "Previous document", tbtnNextDoc, "Next document", tbtnMrgPrev, "Merge with previous", tbtnMrgNext, "Merge with next",
                   tbtnSplit, "Split", tbtnSplitPgView, "Split here", tbtnInsertRescan, "Insert scanned pages", tbtnReplaceRescan, "Rescan page",
                   tbtnReplaceSelRescan, "Rescan selected pages", tbtbZoneOCR, "Zone OCR", tbtnBatesNumber, "Bates numbers", tbtnUndo, "Undo", tbtnReset, "Reset",
                   tbtnSmallErase, "Small", tbtnMediumErase, "Medium", tbtnLargeErase, "Large",
                   tbtnFirstPg, "First page", tbtnPrevPg, "Previous page", tbtnNextPg, "Next page", tbtnLastPg, "Last page",
                   tbtnapplycrop, "Apply", tbtnresetcrop, "Reset", tbtnclosecrop, "Close",
                   popDocDelete, "Delete document", popbtndocMergeprev, "Merge with previous", popbtndocMergNext, "Merge with next",
                   poptbtnSplit, "Split", poptbtncut, "Cut", poptbtncopy, "Copy", poptbtnPaste, "Paste", popyellow, "Yellow", popgreen, "Green")
        ' the OCR languages by the names Zone OCR checks their data files by
        ICCaptions(popbtnOCRBasque, "Basque", popbtnOCRDutch, "Dutch", popbtnOCREnglish, "English", popbtnOCRFranktur, "Fraktur", popbtnOCRFrench, "French",
                   popbtnOCRGerman, "German", popbtnOCRItalian, "Italian", popbtnOCRPolish, "Polish", popbtnOCRPortuguese, "Portuguese", popbtnOCRSpanish, "Spanish",
                   popbtnOCRVietnamese, "Vietnamese")
        ' the OCR group's Language drop-down: these languages, one checked at a time (the one Zone OCR reads)
        Dim ocrLangs() As BarItem = {popbtnOCRBasque, popbtnOCRDutch, popbtnOCREnglish, popbtnOCRFranktur, popbtnOCRFrench, popbtnOCRGerman, popbtnOCRItalian,
                                     popbtnOCRPolish, popbtnOCRPortuguese, popbtnOCRSpanish, popbtnOCRVietnamese}
        RibbonControlScanner.Items.AddRange(ocrLangs)
        For Each lang As BarButtonItem In ocrLangs
            lang.ButtonStyle = BarButtonStyle.Check
            lang.GroupIndex = 1
        Next
        popmnuOCRLang.AddItems(ocrLangs)
        rpgOCR.ItemLinks.Add(New BarButtonItem With {.Caption = "Language", .ButtonStyle = BarButtonStyle.DropDown, .ActAsDropDown = True, .DropDownControl = popmnuOCRLang})
        popmnuEraser.AddItems(New BarItem() {tbtnSmallErase, tbtnMediumErase, tbtnLargeErase})
        tbtnErase.ButtonStyle = BarButtonStyle.DropDown
        tbtnErase.DropDownControl = popmnuEraser
        popDocument.AddItems(New BarItem() {popDocDelete, popbtndocMergeprev, popbtndocMergNext, poptbtnSplit, poptbtncut, poptbtncopy, poptbtnPaste})
        popDocument.Ribbon = RibbonControlScanner
        popmnuEraser.Ribbon = RibbonControlScanner
        PopupMenu1.Ribbon = RibbonControlScanner
        popmnuOCRLang.Ribbon = RibbonControlScanner

        ' ---- bars: page navigation at the bottom, the crop bar ----
        BarManager1.Form = Me
        For Each dc As BarDockControl In {barDockControlTop, barDockControlBottom, barDockControlLeft, barDockControlRight}
            BarManager1.DockControls.Add(dc)
            dc.Manager = BarManager1
        Next
        barDockControlTop.Dock = DockStyle.Top
        barDockControlBottom.Dock = DockStyle.Bottom
        barDockControlLeft.Dock = DockStyle.Left
        barDockControlRight.Dock = DockStyle.Right
        Bar1.BarName = "Pages"
        Bar1.Text = "Pages"
        Bar1.DockStyle = BarDockStyle.Bottom
        Bar1.AddItems(New BarItem() {tbtnFirstPg, tbtnPrevPg, tbstPageno, tbtnNextPg, tbtnLastPg, bstspace, bstDoc, tbstTotalPages})
        BarCrop.BarName = "Crop"
        BarCrop.Text = "Crop"
        BarCrop.DockStyle = BarDockStyle.Top
        BarCrop.AddItems(New BarItem() {tbspnLeft, tbspnTop, tbspnWidth, tbspnHeight, tbtnapplycrop, tbtnresetcrop, tbtnclosecrop})
        BarCrop.Visible = False
        BarManager1.Bars.AddRange(New Bar() {Bar1, BarCrop})

        ' ---- middle: thumbnails and the page view ----
        pnlMiddle.Dock = DockStyle.Fill
        dvScan.Dock = DockStyle.Fill
        GdViewer1.Dock = DockStyle.Fill
        GdViewer1.Visible = False
        pnlFileDocuments.Dock = DockStyle.Bottom
        pnlFileDocuments.Height = 36
        ICPlace(btnFileDocs, pnlFileDocuments, 8, 6, 160, 24, "File documents...")
        pnlMiddle.Controls.AddRange(New Control() {GdViewer1, dvScan, pnlFileDocuments})
        PopContlCntrUndo.Size = New Size(260, 240)
        gdUndo.Dock = DockStyle.Fill
        gdUndo.MainView = gvUndo
        PopContlCntrUndo.Controls.Add(gdUndo)
        PopContlCntrUndo.Ribbon = RibbonControlScanner
        ' the page popup (a right click on a page): a bar of the page commands in its container
        PopupControlContainer1.Size = New Size(180, 150)
        PopupControlContainer1.Ribbon = RibbonControlScanner
        StandaloneBarDockControl2.Dock = DockStyle.Fill
        StandaloneBarDockControl2.IsVertical = True
        PopupControlContainer1.Controls.Add(StandaloneBarDockControl2)
        Bar4.DockStyle = BarDockStyle.Standalone
        Bar4.StandaloneBarDockControl = StandaloneBarDockControl2
        Bar4.AddItems(New BarItem() {poptbtncut, poptbtncopy, poptbtnPaste, tbtnDelPg, tbtnDeletetillend, poptbtnSplit})
        BarManager1.Bars.Add(Bar4)

        ' ---- left: the scan panel ----
        DockManager1.Form = Me
        DockPanel1.Text = "Scan"
        DockPanel1.Dock = DockingStyle.Left
        DockPanel1.Width = 360
        DockPanel1.Controls.Add(DockPanel1_Container)
        DockPanel1_Container.Dock = DockStyle.Fill
        pnlRadiogrpscanner.Dock = DockStyle.Top
        pnlRadiogrpscanner.Height = 34
        rdgScanner.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {
            New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Simple scan"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Batch scan")})
        rdgScanner.Properties.Columns = 2
        ICPlace(rdgScanner, pnlRadiogrpscanner, 6, 4, 330, 26)
        pnlSimpleScan.Dock = DockStyle.Fill
        pnlbatchscan.Dock = DockStyle.Fill
        DockPanel1_Container.Controls.AddRange(New Control() {pnlSimpleScan, pnlbatchscan, pnlsavebtn, pnlRadiogrpscanner})

        ' simple scan
        GroupControl1.Text = "Scanner"
        GroupControl1.Dock = DockStyle.Top
        GroupControl1.Height = 128
        ICPlace(lblSimScannerName, GroupControl1, 8, 28, 220, 16, "")
        ICPlace(hypSimChngScan, GroupControl1, 236, 26, 100, 18, "Change")
        ICPlace(Label1, GroupControl1, 8, 54, 70, 16, "Settings:")
        ICPlace(lkpSimScanSettings, GroupControl1, 80, 51, 180, 20)
        ICPlace(hypsimAddEditScanSetting, GroupControl1, 266, 53, 80, 18, "Add/edit")
        ICPlace(chkScanUI, GroupControl1, 6, 78, 330, 19, "Show the scanner's own window")
        ICPlace(btnsimopt, GroupControl1, 8, 100, 90, 24, "Options...")
        GroupControl2.Text = "Document"
        GroupControl2.Dock = DockStyle.Top
        GroupControl2.Height = 136
        ICPlace(Label2, GroupControl2, 8, 30, 70, 16, "Name:")
        ICPlace(txtSimFlNm, GroupControl2, 80, 27, 260, 20)
        ICPlace(Label3, GroupControl2, 8, 56, 70, 16, "Description:")
        ICPlace(txtSimDesc, GroupControl2, 80, 53, 260, 20)
        ICPlace(Label4, GroupControl2, 8, 82, 70, 16, "Save in:")
        ICPlace(btnSimSaveAt, GroupControl2, 80, 79, 260, 20)
        ICPlace(pnlSection, GroupControl2, 2, 104, 344, 28)
        ICPlace(New LabelControl, pnlSection, 6, 6, 70, 16, "Section:")
        ICPlace(lkpSimSection, pnlSection, 78, 3, 260, 20)
        grpsimprofile.Text = "Profile"
        grpsimprofile.Dock = DockStyle.Fill
        PropProfSim.Dock = DockStyle.Fill
        grpsimprofile.Controls.Add(PropProfSim)
        ' Scan, Import and Close below both scan panels: Scan and Close serve the batch scan too (its
        ' imports are the filing panel's; the mode change hides the simple Import)
        pnlsavebtn.Dock = DockStyle.Bottom
        pnlsavebtn.Height = 36
        ICPlace(btnScan, pnlsavebtn, 8, 6, 100, 24, "&Scan")
        ICPlace(btnSimImport, pnlsavebtn, 124, 6, 100, 24, "&Import")
        ICPlace(btnClose, pnlsavebtn, 240, 6, 100, 24, "&Close")
        ' the buttons' starting states, as their handlers read them (a first Scan is a new scan)
        btnScan.Tag = "SCAN"
        btnClose.Tag = "CLOSE"
        ICPlace(test, pnlsavebtn, 120, 6, 10, 10, "")
        test.Visible = False
        pnlSimpleScan.Controls.AddRange(New Control() {grpsimprofile, GroupControl2, GroupControl1})

        ' batch scan
        GroupControl3.Text = "Scanner"
        GroupControl3.Dock = DockStyle.Top
        GroupControl3.Height = 128
        ICPlace(lblBatScannerName, GroupControl3, 8, 28, 220, 16, "")
        ICPlace(hypbatChngScan, GroupControl3, 236, 26, 100, 18, "Change")
        ICPlace(Label6, GroupControl3, 8, 54, 70, 16, "Settings:")
        ICPlace(lkpBatScanSettings, GroupControl3, 80, 51, 180, 20)
        ICPlace(hypAddEditScanSetting, GroupControl3, 266, 53, 80, 18, "Add/edit")
        ICPlace(chkBatUI, GroupControl3, 6, 78, 330, 19, "Show the scanner's own window")
        ICPlace(btnOptBatch, GroupControl3, 8, 100, 90, 24, "Options...")
        pnlbatchscan.Controls.Add(GroupControl3)
        pnlbatchscan.Visible = False

        ' ---- right: the batch filing panel ----
        DockPanel2.Text = "File documents"
        DockPanel2.Dock = DockingStyle.Right
        DockPanel2.Width = 360
        DockPanel2.Controls.Add(DockPanel2_Container)
        DockPanel2_Container.Dock = DockStyle.Fill
        grpTreeSection.Text = "Location"
        grpTreeSection.Dock = DockStyle.Top
        grpTreeSection.Height = 170
        ICPlace(trvBatLocation, grpTreeSection, 4, 24, 342, 110)
        ICPlace(Label7, grpTreeSection, 8, 144, 70, 16, "Section:")
        ICPlace(lkpBatSection, grpTreeSection, 80, 141, 260, 20)
        trvBatLocation.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Folder, Path, Notes, SEID, OWNERID, ICONID})
        Folder.FieldName = "FOLDER"
        Folder.Caption = "Folder"
        Folder.Visible = True
        For Each col As DevExpress.XtraTreeList.Columns.TreeListColumn In {Path, Notes, SEID, OWNERID, ICONID}
            col.FieldName = col.Name
            col.Visible = False
        Next
        Path.FieldName = "PATH" : Notes.FieldName = "NOTES" : SEID.FieldName = "SEID" : OWNERID.FieldName = "OWNERID" : ICONID.FieldName = "ICONID"
        grpBatDocOpt.Text = "Document"
        grpBatDocOpt.Dock = DockStyle.Top
        grpBatDocOpt.Height = 110
        ICPlace(Label8, grpBatDocOpt, 8, 30, 70, 16, "Name:")
        ICPlace(txtBatName, grpBatDocOpt, 80, 27, 260, 20)
        ICPlace(Label9, grpBatDocOpt, 8, 56, 70, 16, "Description:")
        ICPlace(txtBatDesc, grpBatDocOpt, 80, 53, 260, 20)
        ICPlace(Label10, grpBatDocOpt, 8, 82, 70, 16, "Auto name:")
        ICPlace(txtBatAutoName, grpBatDocOpt, 80, 79, 150, 20)
        ICPlace(txtBatFlSep, grpBatDocOpt, 236, 79, 104, 20)
        grpbatProfile.Text = "Profile"
        grpbatProfile.Dock = DockStyle.Fill
        Dim pnlBatButtons As New PanelControl With {.Dock = DockStyle.Bottom, .Height = 36}
        ICPlace(btnBatImport, pnlBatButtons, 8, 6, 110, 24, "Import &all")
        ICPlace(btnBatImportSel, pnlBatButtons, 124, 6, 110, 24, "Import &selected")
        ICPlace(btnApplyToAll, pnlBatButtons, 240, 6, 100, 24, "Apply to all")
        DockPanel2_Container.Controls.AddRange(New Control() {grpbatProfile, pnlBatButtons, grpBatDocOpt, grpTreeSection})

        ' ---- advanced scan options, slid out over the scan panel by Options... ----
        grpAdvancedOptions.Text = "Advanced options"
        ICPlace(grpAdvancedOptions, Me, 0, 220, 276, 420)
        grpAdvancedOptions.Visible = False
        btnsimopt.Tag = "OTHER OPTIONS>>"
        btnOptBatch.Tag = "OTHER OPTIONS>>"
        Dim y As Integer = 28
        For Each pair As Tuple(Of String, Control) In {Tuple.Create("Mode:", CType(cmbScanMode, Control)), Tuple.Create("Quality:", CType(cmbQuality, Control)),
                                                       Tuple.Create("Paper:", CType(cmbPaperSize, Control)), Tuple.Create("File format:", CType(cmbFileFormat, Control)),
                                                       Tuple.Create("Brightness:", CType(spnBrig, Control)), Tuple.Create("Contrast:", CType(spnContrast, Control)),
                                                       Tuple.Create("Threshold:", CType(spnThres, Control))}
            Dim lbl As New LabelControl With {.Text = pair.Item1}
            ICPlace(lbl, grpAdvancedOptions, 8, y + 3, 80, 16)
            ICPlace(pair.Item2, grpAdvancedOptions, 92, y, 170, 20)
            y += 26
        Next
        For Each pair As Tuple(Of CheckEdit, String) In {Tuple.Create(chkDplx, "Both sides"), Tuple.Create(chkAutoDeskew, "Straighten pages"),
                                                          Tuple.Create(chkSkpBlnkPg, "Skip blank pages (%)"), Tuple.Create(chkNeg, "Negative"),
                                                          Tuple.Create(chkOCR, "Make searchable (OCR)"), Tuple.Create(chkHdIndi, "Hide the progress")}
            ICPlace(pair.Item1, grpAdvancedOptions, 6, y, 200, 19, pair.Item2)
            y += 23
        Next
        ICPlace(spnBlnkPg, grpAdvancedOptions, 206, y - 4 * 23, 56, 20)
        ICPlace(btnAdvOpCls, grpAdvancedOptions, 8, y + 6, 80, 24, "Close")
        ICPlace(btnCancel, grpAdvancedOptions, 94, y + 6, 80, 24, "Cancel")
        For Each cmb As ComboBoxEdit In {cmbBatscanmode, cmbBatQuality, cmbBatPaperSize, cmbBatFileFormat}
            cmb.Visible = False
            grpBatDocOpt.Controls.Add(cmb)
        Next
        spnBlnkPg.Properties.MaxValue = 100
        spnBrig.Properties.MinValue = -100 : spnBrig.Properties.MaxValue = 100
        spnContrast.Properties.MinValue = -100 : spnContrast.Properties.MaxValue = 100
        spnThres.Properties.MaxValue = 255
        DockPanel2.Visibility = DockVisibility.Hidden
        DockManager1.RootPanels.AddRange(New DockPanel() {DockPanel2, DockPanel1})

        Controls.AddRange(New Control() {pnlMiddle, RibbonControlScanner, barDockControlLeft, barDockControlRight, barDockControlBottom, barDockControlTop})
        DockManager1.TopZIndexControls.AddRange(New String() {"barDockControlTop", "barDockControlBottom", "barDockControlLeft", "barDockControlRight", "RibbonControlScanner"})
        pnlMiddle.BringToFront() ' docked last: the pages fill what the panels leave

        ' ---- handlers no Handles clause joins ----
        AddHandler btnScan.Click, AddressOf btnScan_Click
        AddHandler rdgScanner.SelectedIndexChanged, AddressOf rdgScanner_SelectedIndexChanged
        AddHandler hypSimChngScan.Click, AddressOf hypbatChngScan_Click
        AddHandler hypbatChngScan.Click, AddressOf hypbatChngScan_Click
        AddHandler DockPanel1.Resize, AddressOf DockPanel1_Resize
        AddHandler DockPanel2.Resize, AddressOf DockPanel2_Resize
        AddHandler DockPanel1.ClosedPanel, AddressOf DockPanel1_ClosedPanel
        AddHandler DockPanel1.ClosingPanel, AddressOf DockPanel1_ClosingPanel
        AddHandler DockPanel1.VisibilityChanged, AddressOf DockPanel1_VisibilityChanged
        AddHandler DockPanel2.VisibilityChanged, AddressOf DockPanel2_VisibilityChanged
        AddHandler DockManager1.ActivePanelChanged, AddressOf DockManager1_ActivePanelChanged
        AddHandler cmbFileFormat.SelectedIndexChanged, AddressOf cmbFileFormat_SelectedIndexChanged
        AddHandler cmbBatscanmode.SelectedIndexChanged, AddressOf cmbBatscanmode_SelectedIndexChanged
        AddHandler chkSkpBlnkPg.CheckedChanged, AddressOf chkblnkpg_CheckedChanged
        AddHandler chkBatUI.CheckedChanged, AddressOf chkBatUI_CheckedChanged
        AddHandler btnCancel.Click, AddressOf btnCancel_Click
        AddHandler txtSimFlNm.EditValueChanged, AddressOf txtSimFlNm_EditValueChanged
        AddHandler txtSimFlNm.Validating, AddressOf txtSimFlNm_Validating
        AddHandler txtSimDesc.EditValueChanged, AddressOf txtSimDesc_EditValueChanged
        AddHandler trvBatLocation.AfterCollapse, AddressOf trvBatLocation_AfterCollapse
        AddHandler trvBatLocation.AfterExpand, AddressOf trvBatLocation_AfterExpand
        AddHandler trvBatLocation.BeforeExpand, AddressOf trvBatLocation_BeforeExpand
        AddHandler trvBatLocation.FocusedNodeChanged, AddressOf trvBatLocation_FocusedNodeChanged
        AddHandler trvBatLocation.KeyUp, AddressOf trvBatLocation_KeyUp
        ResumeLayout(False)
        PerformLayout()
    End Sub

    ''' <summary>Makes every control, bar item and component the pieces declare and that is still empty.</summary>
    Private Sub ICMakeControls()
        For Each f As FieldInfo In GetType(frmgdpict_scanner).GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            Dim attr As System.Runtime.CompilerServices.AccessedThroughPropertyAttribute =
                f.GetCustomAttributes(GetType(System.Runtime.CompilerServices.AccessedThroughPropertyAttribute), False).OfType(Of System.Runtime.CompilerServices.AccessedThroughPropertyAttribute).FirstOrDefault
            If attr Is Nothing OrElse f.GetValue(Me) IsNot Nothing Then Continue For
            Dim t As Type = f.FieldType
            If Not GetType(Component).IsAssignableFrom(t) OrElse GetType(Form).IsAssignableFrom(t) OrElse t.IsAbstract Then Continue For
            If t.GetConstructor(Type.EmptyTypes) Is Nothing Then Continue For
            Dim value As Object = Activator.CreateInstance(t)
            If TypeOf value Is Control Then CType(value, Control).Name = attr.PropertyName
            If TypeOf value Is BarItem Then CType(value, BarItem).Name = attr.PropertyName
            GetType(frmgdpict_scanner).GetProperty(attr.PropertyName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(Me, value)
            If TypeOf value Is IComponent AndAlso Not TypeOf value Is Control Then components.Add(CType(value, IComponent))
        Next
    End Sub

    Private Sub ICGroup(ByVal group As RibbonPageGroup, ByVal strText As String, ParamArray items() As BarItem)
        group.Text = strText
        For Each item As BarItem In items
            group.ItemLinks.Add(item)
        Next
    End Sub

    Private Shared Sub ICEdit(ByVal item As BarEditItem, ByVal strCaption As String, ByVal edit As DevExpress.XtraEditors.Repository.RepositoryItem)
        item.Caption = strCaption
        item.Edit = edit
        item.Width = 90
    End Sub

    Private Shared Sub ICCaptions(ParamArray pairs() As Object)
        For i As Integer = 0 To pairs.Length - 2 Step 2
            CType(pairs(i), BarItem).Caption = CStr(pairs(i + 1))
        Next
    End Sub

    Private Shared Sub ICPlace(ByVal ctl As Control, ByVal parent As Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer, Optional ByVal strText As String = Nothing)
        ctl.SetBounds(x, y, w, h)
        If strText IsNot Nothing Then ctl.Text = strText
        parent.Controls.Add(ctl)
    End Sub

End Class
