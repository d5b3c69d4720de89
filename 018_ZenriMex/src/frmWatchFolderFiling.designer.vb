Partial Class frmWatchFolderFiling
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWatchFolderFiling))
        Dim EditorButtonImageOptions1 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim EditorButtonImageOptions2 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject5 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject6 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject7 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject8 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim OptionsSpelling1 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling2 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Me.BarMgrFiling = New DevExpress.XtraBars.BarManager(Me.components)
        Me.BarViewTop = New DevExpress.XtraBars.Bar()
        Me.tbtnZoomIn = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnZoomOut = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnAutoZoom = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnMousepan = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnmousewheel = New DevExpress.XtraBars.BarSubItem()
        Me.tbtnMouseWheelPageChanging = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnMouseWheelPageScrolling = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnMouseWheelZoomChanging = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnRotateRight = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnRotateLeft = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnFitWidth = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnActualSize = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnFitPage = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnFirstPg = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnPrevPg = New DevExpress.XtraBars.BarButtonItem()
        Me.tbstNoOfPage = New DevExpress.XtraBars.BarStaticItem()
        Me.tbtnNextPg = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnLastPg = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnOCR = New DevExpress.XtraBars.BarButtonItem()
        Me.PopupOCRLang = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.tbtnArabic = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnBulgarian = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnCatalan = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnChinese_Simp = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnChinese_tra = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnCroatian = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnCzech = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnDanish = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnDanish_Frak = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnDutch = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnEnglish = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnFraktur = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnFrench = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnFinnish = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnGerman = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnGreek = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnHebrew = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnHindi = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnHungarian = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnIndonesian = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnItalian = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnJapanese = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnKorean = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnLatvian = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnLithuanian = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnNorwegian = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnPolish = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnPortuguese = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnRomanian = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnRussian = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnSerbian = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnSlovak_Frak = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnSlovak_sta = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnSlovenian = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnSpanish = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnSwedish = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnTagalog = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnThai = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnTurkish = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnVietnamese = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnUkrainian = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnClose = New DevExpress.XtraBars.BarButtonItem()
        Me.StandaloneBarDockViewTop = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.BarViewBottom = New DevExpress.XtraBars.Bar()
        Me.tbtnPrevPict = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnFileName = New DevExpress.XtraBars.BarStaticItem()
        Me.tbtnNextPict = New DevExpress.XtraBars.BarButtonItem()
        Me.StandaloneBarDockViewBottom = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.MenuBar = New DevExpress.XtraBars.Bar()
        Me.tbtnnew = New DevExpress.XtraBars.BarSubItem()
        Me.mnuNewLWFolder = New DevExpress.XtraBars.BarButtonItem()
        Me.mnuViewLWFolder = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnRefresh = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnMode = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.imglstPreview = New DevExpress.Utils.ImageCollection(Me.components)
        Me.tbtnBasque = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarCheckItem1 = New DevExpress.XtraBars.BarCheckItem()
        Me.tbtnFolderNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnFolderDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnFolderRefresh = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnFolderRename = New DevExpress.XtraBars.BarButtonItem()
        Me.SpiltRight = New DevExpress.XtraEditors.SplitterControl()
        Me.GrpLeft = New DevExpress.XtraEditors.GroupControl()
        Me.trvWF = New DevExpress.XtraTreeList.TreeList()
        Me.WFFolder = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.WFPath = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.WFStatus = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.IncFolder = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.SpiltLeft = New DevExpress.XtraEditors.SplitterControl()
        Me.grpMiddle = New DevExpress.XtraEditors.GroupControl()
        Me.PnlViewer = New DevExpress.XtraEditors.PanelControl()
        Me.GdViewerWatchFolder = New GdPicture10.GdViewer()
        Me.pnlGrid = New DevExpress.XtraEditors.PanelControl()
        Me.gdFileData = New DevExpress.XtraGrid.GridControl()
        Me.gvFiledata = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tbtnpan = New DevExpress.XtraBars.BarButtonItem()
        Me.popupWF = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.popupFileLocTree = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.tbtnNewLWFolder = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem32 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem31 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem30 = New DevExpress.XtraBars.BarButtonItem()
        Me.grpWF = New DevExpress.XtraEditors.GroupControl()
        Me.pnlTreeWF = New DevExpress.XtraEditors.PanelControl()
        Me.trvFilingLoc = New DevExpress.XtraTreeList.TreeList()
        Me.FOLDER1 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.PATH1 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.NOTES1 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.SEID1 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.OWNERID1 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.ICONID1 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.TrvTop = New DevExpress.XtraTreeList.TreeList()
        Me.FNAME = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.FPATH = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.FOLID = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.lblSection = New DevExpress.XtraEditors.LabelControl()
        Me.lkpBatSection = New DevExpress.XtraEditors.LookUpEdit()
        Me.pnlTreeTop = New DevExpress.XtraEditors.PanelControl()
        Me.mruSrchFldr = New DevExpress.XtraEditors.MRUEdit()
        Me.pnllblfilling_locWF = New DevExpress.XtraEditors.PanelControl()
        Me.lblImportLocation = New DevExpress.XtraEditors.LabelControl()
        Me.pnlFillingMode = New DevExpress.XtraEditors.PanelControl()
        Me.lblfilingmode = New DevExpress.XtraEditors.LabelControl()
        Me.rdgFiling = New DevExpress.XtraEditors.RadioGroup()
        Me.spiltLocationSection = New DevExpress.XtraEditors.SplitterControl()
        Me.pnlFilingProfile = New DevExpress.XtraEditors.PanelControl()
        Me.ProfPropWF = New ProfileProperty.ProfileProperty()
        Me.pnlSpacerBelowprofile = New DevExpress.XtraEditors.PanelControl()
        Me.pnlWFOthers = New DevExpress.XtraEditors.PanelControl()
        Me.DvFilenameTemplate1 = New dvFilenameTemplate.dvFilenameTemplate()
        Me.cmbIcon = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.lblWF = New DevExpress.XtraEditors.LabelControl()
        Me.lkupWF = New DevExpress.XtraEditors.LookUpEdit()
        Me.txtNotes = New DevExpress.XtraEditors.TextEdit()
        Me.lblNotes = New DevExpress.XtraEditors.LabelControl()
        Me.mruFlnmWF = New DevExpress.XtraEditors.MRUEdit()
        Me.lblFilename = New DevExpress.XtraEditors.LabelControl()
        Me.txtBatDesc = New DevExpress.XtraEditors.TextEdit()
        Me.lblDesc = New DevExpress.XtraEditors.LabelControl()
        Me.DvFilenameTemplateListing1 = New dvFilenameTemplateListing.dvFilenameTemplateListing()
        Me.pnlApplyImport = New DevExpress.XtraEditors.PanelControl()
        Me.btnFilling = New DevExpress.XtraEditors.SimpleButton()
        Me.hypapplytoselectedwf = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.SpellChecker1 = New DevExpress.XtraSpellChecker.SpellChecker(Me.components)
        Me.pnlAI = New DevExpress.XtraEditors.PanelControl()
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.BarMgrFiling, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupOCRLang, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imglstPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpLeft.SuspendLayout()
        CType(Me.trvWF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMiddle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMiddle.SuspendLayout()
        CType(Me.PnlViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlViewer.SuspendLayout()
        CType(Me.pnlGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGrid.SuspendLayout()
        CType(Me.gdFileData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvFiledata, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupWF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupFileLocTree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpWF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpWF.SuspendLayout()
        CType(Me.pnlTreeWF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTreeWF.SuspendLayout()
        CType(Me.trvFilingLoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrvTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.lkpBatSection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTreeTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTreeTop.SuspendLayout()
        CType(Me.mruSrchFldr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnllblfilling_locWF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnllblfilling_locWF.SuspendLayout()
        CType(Me.pnlFillingMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFillingMode.SuspendLayout()
        CType(Me.rdgFiling.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlFilingProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFilingProfile.SuspendLayout()
        CType(Me.pnlSpacerBelowprofile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlWFOthers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlWFOthers.SuspendLayout()
        CType(Me.cmbIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupWF.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mruFlnmWF.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBatDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlApplyImport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlApplyImport.SuspendLayout()
        CType(Me.hypapplytoselectedwf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlAI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAI.SuspendLayout()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarMgrFiling
        '
        Me.BarMgrFiling.AllowQuickCustomization = False
        Me.BarMgrFiling.AllowShowToolbarsPopup = False
        Me.BarMgrFiling.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.BarViewTop, Me.BarViewBottom, Me.MenuBar})
        Me.BarMgrFiling.DockControls.Add(Me.barDockControlTop)
        Me.BarMgrFiling.DockControls.Add(Me.barDockControlBottom)
        Me.BarMgrFiling.DockControls.Add(Me.barDockControlLeft)
        Me.BarMgrFiling.DockControls.Add(Me.barDockControlRight)
        Me.BarMgrFiling.DockControls.Add(Me.StandaloneBarDockViewTop)
        Me.BarMgrFiling.DockControls.Add(Me.StandaloneBarDockViewBottom)
        Me.BarMgrFiling.Form = Me
        Me.BarMgrFiling.Images = Me.imglstPreview
        Me.BarMgrFiling.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tbtnActualSize, Me.tbtnFitWidth, Me.tbtnZoomIn, Me.tbtnZoomOut, Me.tbtnNextPict, Me.tbtnPrevPict, Me.tbtnFileName, Me.tbtnPrevPg, Me.tbtnFirstPg, Me.tbtnNextPg, Me.tbtnLastPg, Me.tbstNoOfPage, Me.tbtnRotateRight, Me.tbtnRotateLeft, Me.tbtnFitPage, Me.tbtnClose, Me.tbtnAutoZoom, Me.tbtnOCR, Me.tbtnEnglish, Me.tbtnBasque, Me.tbtnGerman, Me.tbtnFrench, Me.tbtnItalian, Me.tbtnDutch, Me.tbtnFraktur, Me.tbtnSpanish, Me.tbtnPolish, Me.tbtnPortuguese, Me.tbtnVietnamese, Me.BarStaticItem1, Me.tbtnnew, Me.tbtnDelete, Me.tbtnRefresh, Me.tbtnMode, Me.mnuNewLWFolder, Me.mnuViewLWFolder, Me.tbtnTurkish, Me.tbtnArabic, Me.tbtnBulgarian, Me.tbtnCatalan, Me.tbtnCzech, Me.tbtnChinese_Simp, Me.tbtnChinese_tra, Me.tbtnDanish, Me.tbtnDanish_Frak, Me.BarCheckItem1, Me.tbtnGreek, Me.tbtnFinnish, Me.tbtnHebrew, Me.tbtnCroatian, Me.tbtnHindi, Me.tbtnHungarian, Me.tbtnIndonesian, Me.tbtnJapanese, Me.tbtnKorean, Me.tbtnLatvian, Me.tbtnLithuanian, Me.tbtnNorwegian, Me.tbtnRomanian, Me.tbtnRussian, Me.tbtnSlovak_sta, Me.tbtnSlovak_Frak, Me.tbtnSlovenian, Me.tbtnSerbian, Me.tbtnSwedish, Me.tbtnTagalog, Me.tbtnThai, Me.tbtnUkrainian, Me.tbtnFolderNew, Me.tbtnFolderDelete, Me.tbtnFolderRefresh, Me.tbtnFolderRename, Me.tbtnmousewheel, Me.tbtnMouseWheelPageChanging, Me.tbtnMouseWheelPageScrolling, Me.tbtnMouseWheelZoomChanging, Me.tbtnMousepan})
        Me.BarMgrFiling.MaxItemId = 97
        '
        'BarViewTop
        '
        Me.BarViewTop.BarName = "BarViewTop"
        Me.BarViewTop.DockCol = 0
        Me.BarViewTop.DockRow = 0
        Me.BarViewTop.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.BarViewTop.FloatLocation = New System.Drawing.Point(644, 462)
        Me.BarViewTop.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnZoomIn), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnZoomOut), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnAutoZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnMousepan), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnmousewheel), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnRotateRight, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnRotateLeft), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFitWidth, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnActualSize), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFitPage), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFirstPg, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnPrevPg), New DevExpress.XtraBars.LinkPersistInfo(Me.tbstNoOfPage), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnNextPg), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnLastPg), New DevExpress.XtraBars.LinkPersistInfo(CType(20, DevExpress.XtraBars.BarLinkUserDefines), Me.tbtnOCR, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph, "", ""), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnClose, True)})
        Me.BarViewTop.OptionsBar.AllowQuickCustomization = False
        Me.BarViewTop.OptionsBar.DisableCustomization = True
        Me.BarViewTop.OptionsBar.DrawDragBorder = False
        Me.BarViewTop.OptionsBar.RotateWhenVertical = False
        Me.BarViewTop.OptionsBar.UseWholeRow = True
        Me.BarViewTop.StandaloneBarDockControl = Me.StandaloneBarDockViewTop
        resources.ApplyResources(Me.BarViewTop, "BarViewTop")
        '
        'tbtnZoomIn
        '
        resources.ApplyResources(Me.tbtnZoomIn, "tbtnZoomIn")
        Me.tbtnZoomIn.Id = 7
        Me.tbtnZoomIn.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnZoomIn.ImageOptions.ImageIndex"), Integer)
        Me.tbtnZoomIn.Name = "tbtnZoomIn"
        '
        'tbtnZoomOut
        '
        resources.ApplyResources(Me.tbtnZoomOut, "tbtnZoomOut")
        Me.tbtnZoomOut.Id = 8
        Me.tbtnZoomOut.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnZoomOut.ImageOptions.ImageIndex"), Integer)
        Me.tbtnZoomOut.Name = "tbtnZoomOut"
        '
        'tbtnAutoZoom
        '
        resources.ApplyResources(Me.tbtnAutoZoom, "tbtnAutoZoom")
        Me.tbtnAutoZoom.Id = 25
        Me.tbtnAutoZoom.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnAutoZoom.ImageOptions.ImageIndex"), Integer)
        Me.tbtnAutoZoom.Name = "tbtnAutoZoom"
        '
        'tbtnMousepan
        '
        Me.tbtnMousepan.Id = 96
        Me.tbtnMousepan.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnMousepan.ImageOptions.ImageIndex"), Integer)
        Me.tbtnMousepan.Name = "tbtnMousepan"
        '
        'tbtnmousewheel
        '
        Me.tbtnmousewheel.Id = 91
        Me.tbtnmousewheel.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnmousewheel.ImageOptions.ImageIndex"), Integer)
        Me.tbtnmousewheel.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnMouseWheelPageChanging), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnMouseWheelPageScrolling), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnMouseWheelZoomChanging)})
        Me.tbtnmousewheel.Name = "tbtnmousewheel"
        Me.tbtnmousewheel.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'tbtnMouseWheelPageChanging
        '
        Me.tbtnMouseWheelPageChanging.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnMouseWheelPageChanging, "tbtnMouseWheelPageChanging")
        Me.tbtnMouseWheelPageChanging.Id = 92
        Me.tbtnMouseWheelPageChanging.Name = "tbtnMouseWheelPageChanging"
        '
        'tbtnMouseWheelPageScrolling
        '
        Me.tbtnMouseWheelPageScrolling.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnMouseWheelPageScrolling, "tbtnMouseWheelPageScrolling")
        Me.tbtnMouseWheelPageScrolling.Id = 93
        Me.tbtnMouseWheelPageScrolling.Name = "tbtnMouseWheelPageScrolling"
        '
        'tbtnMouseWheelZoomChanging
        '
        Me.tbtnMouseWheelZoomChanging.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnMouseWheelZoomChanging, "tbtnMouseWheelZoomChanging")
        Me.tbtnMouseWheelZoomChanging.Id = 94
        Me.tbtnMouseWheelZoomChanging.Name = "tbtnMouseWheelZoomChanging"
        '
        'tbtnRotateRight
        '
        resources.ApplyResources(Me.tbtnRotateRight, "tbtnRotateRight")
        Me.tbtnRotateRight.Id = 18
        Me.tbtnRotateRight.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnRotateRight.ImageOptions.ImageIndex"), Integer)
        Me.tbtnRotateRight.Name = "tbtnRotateRight"
        '
        'tbtnRotateLeft
        '
        resources.ApplyResources(Me.tbtnRotateLeft, "tbtnRotateLeft")
        Me.tbtnRotateLeft.Id = 19
        Me.tbtnRotateLeft.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnRotateLeft.ImageOptions.ImageIndex"), Integer)
        Me.tbtnRotateLeft.Name = "tbtnRotateLeft"
        '
        'tbtnFitWidth
        '
        resources.ApplyResources(Me.tbtnFitWidth, "tbtnFitWidth")
        Me.tbtnFitWidth.Id = 6
        Me.tbtnFitWidth.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnFitWidth.ImageOptions.ImageIndex"), Integer)
        Me.tbtnFitWidth.Name = "tbtnFitWidth"
        '
        'tbtnActualSize
        '
        resources.ApplyResources(Me.tbtnActualSize, "tbtnActualSize")
        Me.tbtnActualSize.Id = 5
        Me.tbtnActualSize.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnActualSize.ImageOptions.ImageIndex"), Integer)
        Me.tbtnActualSize.Name = "tbtnActualSize"
        '
        'tbtnFitPage
        '
        resources.ApplyResources(Me.tbtnFitPage, "tbtnFitPage")
        Me.tbtnFitPage.Id = 20
        Me.tbtnFitPage.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnFitPage.ImageOptions.ImageIndex"), Integer)
        Me.tbtnFitPage.Name = "tbtnFitPage"
        '
        'tbtnFirstPg
        '
        resources.ApplyResources(Me.tbtnFirstPg, "tbtnFirstPg")
        Me.tbtnFirstPg.Id = 14
        Me.tbtnFirstPg.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnFirstPg.ImageOptions.ImageIndex"), Integer)
        Me.tbtnFirstPg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Home)
        Me.tbtnFirstPg.Name = "tbtnFirstPg"
        '
        'tbtnPrevPg
        '
        resources.ApplyResources(Me.tbtnPrevPg, "tbtnPrevPg")
        Me.tbtnPrevPg.Id = 13
        Me.tbtnPrevPg.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnPrevPg.ImageOptions.ImageIndex"), Integer)
        Me.tbtnPrevPg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.PageUp)
        Me.tbtnPrevPg.Name = "tbtnPrevPg"
        '
        'tbstNoOfPage
        '
        resources.ApplyResources(Me.tbstNoOfPage, "tbstNoOfPage")
        Me.tbstNoOfPage.Id = 17
        Me.tbstNoOfPage.Name = "tbstNoOfPage"
        Me.tbstNoOfPage.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'tbtnNextPg
        '
        resources.ApplyResources(Me.tbtnNextPg, "tbtnNextPg")
        Me.tbtnNextPg.Id = 15
        Me.tbtnNextPg.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnNextPg.ImageOptions.ImageIndex"), Integer)
        Me.tbtnNextPg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.PageDown)
        Me.tbtnNextPg.Name = "tbtnNextPg"
        '
        'tbtnLastPg
        '
        resources.ApplyResources(Me.tbtnLastPg, "tbtnLastPg")
        Me.tbtnLastPg.Id = 16
        Me.tbtnLastPg.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnLastPg.ImageOptions.ImageIndex"), Integer)
        Me.tbtnLastPg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.End)
        Me.tbtnLastPg.Name = "tbtnLastPg"
        '
        'tbtnOCR
        '
        Me.tbtnOCR.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        resources.ApplyResources(Me.tbtnOCR, "tbtnOCR")
        Me.tbtnOCR.DropDownControl = Me.PopupOCRLang
        Me.tbtnOCR.Id = 33
        Me.tbtnOCR.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnOCR.ImageOptions.ImageIndex"), Integer)
        Me.tbtnOCR.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys))
        Me.tbtnOCR.Name = "tbtnOCR"
        '
        'PopupOCRLang
        '
        Me.PopupOCRLang.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnArabic), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnBulgarian), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnCatalan), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnChinese_Simp), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnChinese_tra), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnCroatian), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnCzech), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnDanish), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnDanish_Frak), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnDutch), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnEnglish), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFraktur), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFrench), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFinnish), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnGerman), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnGreek), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnHebrew), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnHindi), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnHungarian), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnIndonesian), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnItalian), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnJapanese), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnKorean), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnLatvian), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnLithuanian), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnNorwegian), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnPolish), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnPortuguese), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnRomanian), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnRussian), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnSerbian), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnSlovak_Frak), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnSlovak_sta), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnSlovenian), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnSpanish), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnSwedish), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnTagalog), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnThai), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnTurkish), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnVietnamese), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnUkrainian)})
        Me.PopupOCRLang.Manager = Me.BarMgrFiling
        Me.PopupOCRLang.Name = "PopupOCRLang"
        '
        'tbtnArabic
        '
        Me.tbtnArabic.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnArabic, "tbtnArabic")
        Me.tbtnArabic.Id = 56
        Me.tbtnArabic.Name = "tbtnArabic"
        '
        'tbtnBulgarian
        '
        Me.tbtnBulgarian.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnBulgarian, "tbtnBulgarian")
        Me.tbtnBulgarian.Id = 57
        Me.tbtnBulgarian.Name = "tbtnBulgarian"
        '
        'tbtnCatalan
        '
        Me.tbtnCatalan.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnCatalan, "tbtnCatalan")
        Me.tbtnCatalan.Id = 58
        Me.tbtnCatalan.Name = "tbtnCatalan"
        '
        'tbtnChinese_Simp
        '
        Me.tbtnChinese_Simp.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnChinese_Simp, "tbtnChinese_Simp")
        Me.tbtnChinese_Simp.Id = 60
        Me.tbtnChinese_Simp.Name = "tbtnChinese_Simp"
        '
        'tbtnChinese_tra
        '
        Me.tbtnChinese_tra.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnChinese_tra, "tbtnChinese_tra")
        Me.tbtnChinese_tra.Id = 61
        Me.tbtnChinese_tra.Name = "tbtnChinese_tra"
        '
        'tbtnCroatian
        '
        Me.tbtnCroatian.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnCroatian, "tbtnCroatian")
        Me.tbtnCroatian.Id = 68
        Me.tbtnCroatian.Name = "tbtnCroatian"
        '
        'tbtnCzech
        '
        Me.tbtnCzech.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnCzech, "tbtnCzech")
        Me.tbtnCzech.Id = 59
        Me.tbtnCzech.Name = "tbtnCzech"
        '
        'tbtnDanish
        '
        Me.tbtnDanish.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnDanish, "tbtnDanish")
        Me.tbtnDanish.Id = 62
        Me.tbtnDanish.Name = "tbtnDanish"
        '
        'tbtnDanish_Frak
        '
        Me.tbtnDanish_Frak.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnDanish_Frak, "tbtnDanish_Frak")
        Me.tbtnDanish_Frak.Id = 63
        Me.tbtnDanish_Frak.Name = "tbtnDanish_Frak"
        '
        'tbtnDutch
        '
        Me.tbtnDutch.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnDutch, "tbtnDutch")
        Me.tbtnDutch.Id = 39
        Me.tbtnDutch.Name = "tbtnDutch"
        Me.tbtnDutch.Tag = "Dutch"
        '
        'tbtnEnglish
        '
        Me.tbtnEnglish.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnEnglish, "tbtnEnglish")
        Me.tbtnEnglish.Id = 34
        Me.tbtnEnglish.Name = "tbtnEnglish"
        Me.tbtnEnglish.Tag = "English"
        '
        'tbtnFraktur
        '
        Me.tbtnFraktur.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnFraktur, "tbtnFraktur")
        Me.tbtnFraktur.Id = 40
        Me.tbtnFraktur.Name = "tbtnFraktur"
        Me.tbtnFraktur.Tag = "Fraktur"
        '
        'tbtnFrench
        '
        Me.tbtnFrench.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnFrench, "tbtnFrench")
        Me.tbtnFrench.Id = 37
        Me.tbtnFrench.Name = "tbtnFrench"
        Me.tbtnFrench.Tag = "French"
        '
        'tbtnFinnish
        '
        Me.tbtnFinnish.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnFinnish, "tbtnFinnish")
        Me.tbtnFinnish.Id = 66
        Me.tbtnFinnish.Name = "tbtnFinnish"
        '
        'tbtnGerman
        '
        Me.tbtnGerman.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnGerman, "tbtnGerman")
        Me.tbtnGerman.Id = 36
        Me.tbtnGerman.Name = "tbtnGerman"
        Me.tbtnGerman.Tag = "German"
        '
        'tbtnGreek
        '
        Me.tbtnGreek.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnGreek, "tbtnGreek")
        Me.tbtnGreek.Id = 65
        Me.tbtnGreek.Name = "tbtnGreek"
        '
        'tbtnHebrew
        '
        Me.tbtnHebrew.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnHebrew, "tbtnHebrew")
        Me.tbtnHebrew.Id = 67
        Me.tbtnHebrew.Name = "tbtnHebrew"
        '
        'tbtnHindi
        '
        Me.tbtnHindi.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnHindi, "tbtnHindi")
        Me.tbtnHindi.Id = 69
        Me.tbtnHindi.Name = "tbtnHindi"
        '
        'tbtnHungarian
        '
        Me.tbtnHungarian.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnHungarian, "tbtnHungarian")
        Me.tbtnHungarian.Id = 70
        Me.tbtnHungarian.Name = "tbtnHungarian"
        '
        'tbtnIndonesian
        '
        Me.tbtnIndonesian.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnIndonesian, "tbtnIndonesian")
        Me.tbtnIndonesian.Id = 71
        Me.tbtnIndonesian.Name = "tbtnIndonesian"
        '
        'tbtnItalian
        '
        Me.tbtnItalian.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnItalian, "tbtnItalian")
        Me.tbtnItalian.Id = 38
        Me.tbtnItalian.Name = "tbtnItalian"
        Me.tbtnItalian.Tag = "Italian"
        '
        'tbtnJapanese
        '
        Me.tbtnJapanese.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnJapanese, "tbtnJapanese")
        Me.tbtnJapanese.Id = 72
        Me.tbtnJapanese.Name = "tbtnJapanese"
        '
        'tbtnKorean
        '
        Me.tbtnKorean.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnKorean, "tbtnKorean")
        Me.tbtnKorean.Id = 73
        Me.tbtnKorean.Name = "tbtnKorean"
        '
        'tbtnLatvian
        '
        Me.tbtnLatvian.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnLatvian, "tbtnLatvian")
        Me.tbtnLatvian.Id = 74
        Me.tbtnLatvian.Name = "tbtnLatvian"
        '
        'tbtnLithuanian
        '
        Me.tbtnLithuanian.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnLithuanian, "tbtnLithuanian")
        Me.tbtnLithuanian.Id = 75
        Me.tbtnLithuanian.Name = "tbtnLithuanian"
        '
        'tbtnNorwegian
        '
        Me.tbtnNorwegian.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnNorwegian, "tbtnNorwegian")
        Me.tbtnNorwegian.Id = 76
        Me.tbtnNorwegian.Name = "tbtnNorwegian"
        '
        'tbtnPolish
        '
        Me.tbtnPolish.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnPolish, "tbtnPolish")
        Me.tbtnPolish.Id = 42
        Me.tbtnPolish.Name = "tbtnPolish"
        Me.tbtnPolish.Tag = "Polish"
        '
        'tbtnPortuguese
        '
        Me.tbtnPortuguese.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnPortuguese, "tbtnPortuguese")
        Me.tbtnPortuguese.Id = 43
        Me.tbtnPortuguese.Name = "tbtnPortuguese"
        Me.tbtnPortuguese.Tag = "Portuguese"
        '
        'tbtnRomanian
        '
        Me.tbtnRomanian.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnRomanian, "tbtnRomanian")
        Me.tbtnRomanian.Id = 77
        Me.tbtnRomanian.Name = "tbtnRomanian"
        '
        'tbtnRussian
        '
        Me.tbtnRussian.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnRussian, "tbtnRussian")
        Me.tbtnRussian.Id = 78
        Me.tbtnRussian.Name = "tbtnRussian"
        '
        'tbtnSerbian
        '
        Me.tbtnSerbian.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnSerbian, "tbtnSerbian")
        Me.tbtnSerbian.Id = 82
        Me.tbtnSerbian.Name = "tbtnSerbian"
        '
        'tbtnSlovak_Frak
        '
        Me.tbtnSlovak_Frak.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnSlovak_Frak, "tbtnSlovak_Frak")
        Me.tbtnSlovak_Frak.Id = 80
        Me.tbtnSlovak_Frak.Name = "tbtnSlovak_Frak"
        '
        'tbtnSlovak_sta
        '
        Me.tbtnSlovak_sta.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnSlovak_sta, "tbtnSlovak_sta")
        Me.tbtnSlovak_sta.Id = 79
        Me.tbtnSlovak_sta.Name = "tbtnSlovak_sta"
        '
        'tbtnSlovenian
        '
        Me.tbtnSlovenian.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnSlovenian, "tbtnSlovenian")
        Me.tbtnSlovenian.Id = 81
        Me.tbtnSlovenian.Name = "tbtnSlovenian"
        '
        'tbtnSpanish
        '
        Me.tbtnSpanish.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnSpanish, "tbtnSpanish")
        Me.tbtnSpanish.Id = 41
        Me.tbtnSpanish.Name = "tbtnSpanish"
        Me.tbtnSpanish.Tag = "Spanish"
        '
        'tbtnSwedish
        '
        Me.tbtnSwedish.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnSwedish, "tbtnSwedish")
        Me.tbtnSwedish.Id = 83
        Me.tbtnSwedish.Name = "tbtnSwedish"
        '
        'tbtnTagalog
        '
        Me.tbtnTagalog.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnTagalog, "tbtnTagalog")
        Me.tbtnTagalog.Id = 84
        Me.tbtnTagalog.Name = "tbtnTagalog"
        '
        'tbtnThai
        '
        Me.tbtnThai.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnThai, "tbtnThai")
        Me.tbtnThai.Id = 85
        Me.tbtnThai.Name = "tbtnThai"
        '
        'tbtnTurkish
        '
        Me.tbtnTurkish.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnTurkish, "tbtnTurkish")
        Me.tbtnTurkish.Id = 55
        Me.tbtnTurkish.Name = "tbtnTurkish"
        '
        'tbtnVietnamese
        '
        Me.tbtnVietnamese.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnVietnamese, "tbtnVietnamese")
        Me.tbtnVietnamese.Id = 44
        Me.tbtnVietnamese.Name = "tbtnVietnamese"
        Me.tbtnVietnamese.Tag = "Vietnamese"
        '
        'tbtnUkrainian
        '
        Me.tbtnUkrainian.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnUkrainian, "tbtnUkrainian")
        Me.tbtnUkrainian.Id = 86
        Me.tbtnUkrainian.Name = "tbtnUkrainian"
        '
        'tbtnClose
        '
        Me.tbtnClose.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Far
        resources.ApplyResources(Me.tbtnClose, "tbtnClose")
        Me.tbtnClose.Id = 24
        Me.tbtnClose.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnClose.ImageOptions.ImageIndex"), Integer)
        Me.tbtnClose.Name = "tbtnClose"
        '
        'StandaloneBarDockViewTop
        '
        Me.StandaloneBarDockViewTop.CausesValidation = False
        resources.ApplyResources(Me.StandaloneBarDockViewTop, "StandaloneBarDockViewTop")
        Me.StandaloneBarDockViewTop.Manager = Me.BarMgrFiling
        Me.StandaloneBarDockViewTop.Name = "StandaloneBarDockViewTop"
        '
        'BarViewBottom
        '
        Me.BarViewBottom.BarName = "BarViewBottom"
        Me.BarViewBottom.DockCol = 0
        Me.BarViewBottom.DockRow = 0
        Me.BarViewBottom.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.BarViewBottom.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnPrevPict), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFileName), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnNextPict)})
        Me.BarViewBottom.OptionsBar.AllowQuickCustomization = False
        Me.BarViewBottom.OptionsBar.DisableCustomization = True
        Me.BarViewBottom.OptionsBar.DrawDragBorder = False
        Me.BarViewBottom.OptionsBar.RotateWhenVertical = False
        Me.BarViewBottom.OptionsBar.UseWholeRow = True
        Me.BarViewBottom.StandaloneBarDockControl = Me.StandaloneBarDockViewBottom
        resources.ApplyResources(Me.BarViewBottom, "BarViewBottom")
        '
        'tbtnPrevPict
        '
        Me.tbtnPrevPict.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Far
        resources.ApplyResources(Me.tbtnPrevPict, "tbtnPrevPict")
        Me.tbtnPrevPict.Id = 11
        Me.tbtnPrevPict.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnPrevPict.ImageOptions.ImageIndex"), Integer)
        Me.tbtnPrevPict.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Left), System.Windows.Forms.Keys))
        Me.tbtnPrevPict.Name = "tbtnPrevPict"
        '
        'tbtnFileName
        '
        resources.ApplyResources(Me.tbtnFileName, "tbtnFileName")
        Me.tbtnFileName.Id = 12
        Me.tbtnFileName.Name = "tbtnFileName"
        '
        'tbtnNextPict
        '
        Me.tbtnNextPict.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Far
        resources.ApplyResources(Me.tbtnNextPict, "tbtnNextPict")
        Me.tbtnNextPict.Id = 9
        Me.tbtnNextPict.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnNextPict.ImageOptions.ImageIndex"), Integer)
        Me.tbtnNextPict.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Right), System.Windows.Forms.Keys))
        Me.tbtnNextPict.Name = "tbtnNextPict"
        '
        'StandaloneBarDockViewBottom
        '
        Me.StandaloneBarDockViewBottom.CausesValidation = False
        resources.ApplyResources(Me.StandaloneBarDockViewBottom, "StandaloneBarDockViewBottom")
        Me.StandaloneBarDockViewBottom.Manager = Me.BarMgrFiling
        Me.StandaloneBarDockViewBottom.Name = "StandaloneBarDockViewBottom"
        '
        'MenuBar
        '
        Me.MenuBar.BarName = "Custom 4"
        Me.MenuBar.DockCol = 0
        Me.MenuBar.DockRow = 0
        Me.MenuBar.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.MenuBar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnnew, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnDelete, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnRefresh, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnMode, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.MenuBar.OptionsBar.AllowQuickCustomization = False
        Me.MenuBar.OptionsBar.DisableCustomization = True
        Me.MenuBar.OptionsBar.DrawDragBorder = False
        Me.MenuBar.OptionsBar.RotateWhenVertical = False
        Me.MenuBar.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.MenuBar, "MenuBar")
        '
        'tbtnnew
        '
        resources.ApplyResources(Me.tbtnnew, "tbtnnew")
        Me.tbtnnew.Id = 47
        Me.tbtnnew.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnnew.ImageOptions.ImageIndex"), Integer)
        Me.tbtnnew.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuNewLWFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuViewLWFolder)})
        Me.tbtnnew.Name = "tbtnnew"
        '
        'mnuNewLWFolder
        '
        resources.ApplyResources(Me.mnuNewLWFolder, "mnuNewLWFolder")
        Me.mnuNewLWFolder.Id = 51
        Me.mnuNewLWFolder.Name = "mnuNewLWFolder"
        '
        'mnuViewLWFolder
        '
        resources.ApplyResources(Me.mnuViewLWFolder, "mnuViewLWFolder")
        Me.mnuViewLWFolder.Id = 52
        Me.mnuViewLWFolder.Name = "mnuViewLWFolder"
        '
        'tbtnDelete
        '
        resources.ApplyResources(Me.tbtnDelete, "tbtnDelete")
        Me.tbtnDelete.Id = 48
        Me.tbtnDelete.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnDelete.ImageOptions.ImageIndex"), Integer)
        Me.tbtnDelete.Name = "tbtnDelete"
        '
        'tbtnRefresh
        '
        resources.ApplyResources(Me.tbtnRefresh, "tbtnRefresh")
        Me.tbtnRefresh.Id = 49
        Me.tbtnRefresh.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnRefresh.ImageOptions.ImageIndex"), Integer)
        Me.tbtnRefresh.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tbtnRefresh.Name = "tbtnRefresh"
        '
        'tbtnMode
        '
        resources.ApplyResources(Me.tbtnMode, "tbtnMode")
        Me.tbtnMode.Id = 50
        Me.tbtnMode.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnMode.ImageOptions.ImageIndex"), Integer)
        Me.tbtnMode.Name = "tbtnMode"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        resources.ApplyResources(Me.barDockControlTop, "barDockControlTop")
        Me.barDockControlTop.Manager = Me.BarMgrFiling
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        resources.ApplyResources(Me.barDockControlBottom, "barDockControlBottom")
        Me.barDockControlBottom.Manager = Me.BarMgrFiling
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        resources.ApplyResources(Me.barDockControlLeft, "barDockControlLeft")
        Me.barDockControlLeft.Manager = Me.BarMgrFiling
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        resources.ApplyResources(Me.barDockControlRight, "barDockControlRight")
        Me.barDockControlRight.Manager = Me.BarMgrFiling
        '
        'imglstPreview
        '
        Me.imglstPreview.ImageStream = CType(resources.GetObject("imglstPreview.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imglstPreview.Images.SetKeyName(0, "FirstPage.png")
        Me.imglstPreview.Images.SetKeyName(1, "LastPage.png")
        Me.imglstPreview.Images.SetKeyName(2, "NextPage.png")
        Me.imglstPreview.Images.SetKeyName(3, "Previous.png")
        Me.imglstPreview.Images.SetKeyName(4, "Fit_Page_1.png")
        Me.imglstPreview.Images.SetKeyName(5, "Actual_Size_1.png")
        Me.imglstPreview.Images.SetKeyName(6, "fit-width.png")
        Me.imglstPreview.Images.SetKeyName(7, "rotate_left.png")
        Me.imglstPreview.Images.SetKeyName(8, "rotate_right.png")
        Me.imglstPreview.Images.SetKeyName(9, "zoom-1.png")
        Me.imglstPreview.Images.SetKeyName(10, "zoom-2.png")
        Me.imglstPreview.Images.SetKeyName(11, "mouse-select-wheel.png")
        Me.imglstPreview.Images.SetKeyName(12, "zoom.png")
        Me.imglstPreview.Images.SetKeyName(13, "Audit_Trial1.png")
        Me.imglstPreview.Images.SetKeyName(14, "cross-button.png")
        Me.imglstPreview.Images.SetKeyName(15, "Delete.png")
        Me.imglstPreview.Images.SetKeyName(16, "refresh_16 (3).png")
        Me.imglstPreview.Images.SetKeyName(17, "PageView.png")
        Me.imglstPreview.Images.SetKeyName(18, "NextDocument.png")
        Me.imglstPreview.Images.SetKeyName(19, "PreviousDocument.png")
        Me.imglstPreview.Images.SetKeyName(20, "newWfolder-2.png")
        Me.imglstPreview.Images.SetKeyName(21, "OCR_16.png")
        Me.imglstPreview.Images.SetKeyName(22, "new-16.png")
        Me.imglstPreview.Images.SetKeyName(23, "mouse-select-wheel.png")
        Me.imglstPreview.Images.SetKeyName(24, "icon_pan.png")
        '
        'tbtnBasque
        '
        Me.tbtnBasque.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnBasque, "tbtnBasque")
        Me.tbtnBasque.Id = 35
        Me.tbtnBasque.Name = "tbtnBasque"
        Me.tbtnBasque.Tag = "Basque"
        '
        'BarStaticItem1
        '
        resources.ApplyResources(Me.BarStaticItem1, "BarStaticItem1")
        Me.BarStaticItem1.Id = 45
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'BarCheckItem1
        '
        resources.ApplyResources(Me.BarCheckItem1, "BarCheckItem1")
        Me.BarCheckItem1.Id = 64
        Me.BarCheckItem1.Name = "BarCheckItem1"
        '
        'tbtnFolderNew
        '
        resources.ApplyResources(Me.tbtnFolderNew, "tbtnFolderNew")
        Me.tbtnFolderNew.Id = 87
        Me.tbtnFolderNew.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnFolderNew.ImageOptions.ImageIndex"), Integer)
        Me.tbtnFolderNew.Name = "tbtnFolderNew"
        '
        'tbtnFolderDelete
        '
        resources.ApplyResources(Me.tbtnFolderDelete, "tbtnFolderDelete")
        Me.tbtnFolderDelete.Id = 88
        Me.tbtnFolderDelete.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnFolderDelete.ImageOptions.ImageIndex"), Integer)
        Me.tbtnFolderDelete.Name = "tbtnFolderDelete"
        '
        'tbtnFolderRefresh
        '
        resources.ApplyResources(Me.tbtnFolderRefresh, "tbtnFolderRefresh")
        Me.tbtnFolderRefresh.Id = 89
        Me.tbtnFolderRefresh.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnFolderRefresh.ImageOptions.ImageIndex"), Integer)
        Me.tbtnFolderRefresh.Name = "tbtnFolderRefresh"
        '
        'tbtnFolderRename
        '
        resources.ApplyResources(Me.tbtnFolderRename, "tbtnFolderRename")
        Me.tbtnFolderRename.Id = 90
        Me.tbtnFolderRename.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.tbtnFolderRename.Name = "tbtnFolderRename"
        '
        'SpiltRight
        '
        resources.ApplyResources(Me.SpiltRight, "SpiltRight")
        Me.SpiltRight.Name = "SpiltRight"
        Me.SpiltRight.TabStop = False
        '
        'GrpLeft
        '
        Me.GrpLeft.AllowHtmlText = True
        Me.GrpLeft.Controls.Add(Me.trvWF)
        resources.ApplyResources(Me.GrpLeft, "GrpLeft")
        Me.GrpLeft.Name = "GrpLeft"
        '
        'trvWF
        '
        Me.trvWF.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.trvWF.Appearance.HeaderPanel.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.trvWF.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.trvWF.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.WFFolder, Me.WFPath, Me.WFStatus, Me.IncFolder})
        resources.ApplyResources(Me.trvWF, "trvWF")
        Me.trvWF.Name = "trvWF"
        Me.trvWF.OptionsBehavior.Editable = False
        Me.trvWF.OptionsFind.AllowIncrementalSearch = True
        Me.trvWF.OptionsMenu.EnableColumnMenu = False
        Me.trvWF.OptionsMenu.EnableFooterMenu = False
        Me.trvWF.OptionsSelection.InvertSelection = True
        Me.trvWF.OptionsView.AutoWidth = False
        Me.trvWF.OptionsView.ShowColumns = False
        Me.trvWF.OptionsView.ShowHorzLines = False
        Me.trvWF.OptionsView.ShowIndicator = False
        Me.trvWF.OptionsView.ShowVertLines = False
        '
        'WFFolder
        '
        resources.ApplyResources(Me.WFFolder, "WFFolder")
        Me.WFFolder.FieldName = "WFFOLDER"
        Me.WFFolder.Name = "WFFolder"
        Me.WFFolder.OptionsColumn.AllowEdit = False
        Me.WFFolder.OptionsColumn.AllowMove = False
        Me.WFFolder.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.WFFolder.OptionsColumn.AllowSort = False
        '
        'WFPath
        '
        resources.ApplyResources(Me.WFPath, "WFPath")
        Me.WFPath.FieldName = "WFPATH"
        Me.WFPath.Name = "WFPath"
        '
        'WFStatus
        '
        resources.ApplyResources(Me.WFStatus, "WFStatus")
        Me.WFStatus.FieldName = "WFSTATUS"
        Me.WFStatus.Name = "WFStatus"
        '
        'IncFolder
        '
        resources.ApplyResources(Me.IncFolder, "IncFolder")
        Me.IncFolder.FieldName = "INCFOLDER"
        Me.IncFolder.Name = "IncFolder"
        '
        'SpiltLeft
        '
        resources.ApplyResources(Me.SpiltLeft, "SpiltLeft")
        Me.SpiltLeft.Name = "SpiltLeft"
        Me.SpiltLeft.TabStop = False
        '
        'grpMiddle
        '
        Me.grpMiddle.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpMiddle.Controls.Add(Me.PnlViewer)
        Me.grpMiddle.Controls.Add(Me.pnlGrid)
        resources.ApplyResources(Me.grpMiddle, "grpMiddle")
        Me.grpMiddle.Name = "grpMiddle"
        Me.grpMiddle.ShowCaption = False
        '
        'PnlViewer
        '
        Me.PnlViewer.Controls.Add(Me.GdViewerWatchFolder)
        Me.PnlViewer.Controls.Add(Me.StandaloneBarDockViewBottom)
        Me.PnlViewer.Controls.Add(Me.StandaloneBarDockViewTop)
        resources.ApplyResources(Me.PnlViewer, "PnlViewer")
        Me.PnlViewer.Name = "PnlViewer"
        '
        'GdViewerWatchFolder
        '
        Me.GdViewerWatchFolder.AllowDropFile = False
        Me.GdViewerWatchFolder.AnimateGIF = False
        Me.GdViewerWatchFolder.AnnotationDropShadow = False
        resources.ApplyResources(Me.GdViewerWatchFolder, "GdViewerWatchFolder")
        Me.GdViewerWatchFolder.BackColor = System.Drawing.Color.Gray
        Me.GdViewerWatchFolder.BackgroundImage = Nothing
        Me.GdViewerWatchFolder.ContinuousViewMode = True
        Me.GdViewerWatchFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.GdViewerWatchFolder.DisplayQuality = CType(4, GdPicture10.DisplayQuality)
        Me.GdViewerWatchFolder.DisplayQualityAuto = False
        Me.GdViewerWatchFolder.DocumentAlignment = CType(4, GdPicture10.ViewerDocumentAlignment)
        Me.GdViewerWatchFolder.DocumentPosition = CType(2, GdPicture10.ViewerDocumentPosition)
        Me.GdViewerWatchFolder.EnabledProgressBar = True
        Me.GdViewerWatchFolder.EnableICM = False
        Me.GdViewerWatchFolder.EnableMenu = True
        Me.GdViewerWatchFolder.EnableMouseWheel = True
        Me.GdViewerWatchFolder.ForceScrollBars = False
        Me.GdViewerWatchFolder.ForceTemporaryModeForImage = False
        Me.GdViewerWatchFolder.ForceTemporaryModeForPDF = False
        Me.GdViewerWatchFolder.ForeColor = System.Drawing.Color.Black
        Me.GdViewerWatchFolder.Gamma = 1.0!
        Me.GdViewerWatchFolder.HQAnnotationRendering = True
        Me.GdViewerWatchFolder.IgnoreDocumentResolution = False
        Me.GdViewerWatchFolder.KeepDocumentPosition = False
        Me.GdViewerWatchFolder.LockViewer = False
        Me.GdViewerWatchFolder.MagnifierHeight = 90
        Me.GdViewerWatchFolder.MagnifierWidth = 160
        Me.GdViewerWatchFolder.MagnifierZoomX = 2.0!
        Me.GdViewerWatchFolder.MagnifierZoomY = 2.0!
        Me.GdViewerWatchFolder.MouseButtonForMouseMode = CType(1, GdPicture10.MouseButton)
        Me.GdViewerWatchFolder.MouseMode = CType(2, GdPicture10.ViewerMouseMode)
        Me.GdViewerWatchFolder.MouseWheelMode = CType(0, GdPicture10.ViewerMouseWheelMode)
        Me.GdViewerWatchFolder.Name = "GdViewerWatchFolder"
        Me.GdViewerWatchFolder.OptimizeDrawingSpeed = True
        Me.GdViewerWatchFolder.PdfDisplayFormField = True
        Me.GdViewerWatchFolder.PdfEnableFileLinks = True
        Me.GdViewerWatchFolder.PdfEnableLinks = True
        Me.GdViewerWatchFolder.PdfShowDialogForPassword = True
        Me.GdViewerWatchFolder.PdfVerifyDigitalCertificates = False
        Me.GdViewerWatchFolder.RectBorderColor = System.Drawing.Color.Black
        Me.GdViewerWatchFolder.RectBorderSize = 1
        Me.GdViewerWatchFolder.RectIsEditable = True
        Me.GdViewerWatchFolder.RegionsAreEditable = True
        Me.GdViewerWatchFolder.ScrollBars = True
        Me.GdViewerWatchFolder.ScrollLargeChange = CType(50, Short)
        Me.GdViewerWatchFolder.ScrollSmallChange = CType(1, Short)
        Me.GdViewerWatchFolder.SilentMode = True
        Me.GdViewerWatchFolder.Zoom = 0.001R
        Me.GdViewerWatchFolder.ZoomCenterAtMousePosition = False
        Me.GdViewerWatchFolder.ZoomMode = CType(2, GdPicture10.ViewerZoomMode)
        Me.GdViewerWatchFolder.ZoomStep = 25
        '
        'pnlGrid
        '
        Me.pnlGrid.Controls.Add(Me.gdFileData)
        resources.ApplyResources(Me.pnlGrid, "pnlGrid")
        Me.pnlGrid.Name = "pnlGrid"
        '
        'gdFileData
        '
        Me.gdFileData.AllowDrop = True
        resources.ApplyResources(Me.gdFileData, "gdFileData")
        Me.gdFileData.MainView = Me.gvFiledata
        Me.gdFileData.MenuManager = Me.BarMgrFiling
        Me.gdFileData.Name = "gdFileData"
        Me.gdFileData.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvFiledata})
        '
        'gvFiledata
        '
        Me.gvFiledata.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvFiledata.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvFiledata.GridControl = Me.gdFileData
        Me.gvFiledata.Name = "gvFiledata"
        Me.gvFiledata.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvFiledata.OptionsCustomization.AllowColumnMoving = False
        Me.gvFiledata.OptionsCustomization.AllowQuickHideColumns = False
        Me.gvFiledata.OptionsMenu.EnableColumnMenu = False
        Me.gvFiledata.OptionsMenu.EnableFooterMenu = False
        Me.gvFiledata.OptionsSelection.MultiSelect = True
        '
        'tbtnpan
        '
        Me.tbtnpan.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Near
        resources.ApplyResources(Me.tbtnpan, "tbtnpan")
        Me.tbtnpan.Id = 5
        Me.tbtnpan.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnpan.ImageOptions.ImageIndex"), Integer)
        Me.tbtnpan.Name = "tbtnpan"
        Me.tbtnpan.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'popupWF
        '
        Me.popupWF.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuNewLWFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuViewLWFolder)})
        Me.popupWF.Manager = Me.BarMgrFiling
        Me.popupWF.Name = "popupWF"
        '
        'popupFileLocTree
        '
        Me.popupFileLocTree.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFolderNew), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFolderDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFolderRefresh), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFolderRename)})
        Me.popupFileLocTree.Manager = Me.BarMgrFiling
        Me.popupFileLocTree.Name = "popupFileLocTree"
        '
        'tbtnNewLWFolder
        '
        resources.ApplyResources(Me.tbtnNewLWFolder, "tbtnNewLWFolder")
        Me.tbtnNewLWFolder.Id = 32
        Me.tbtnNewLWFolder.Name = "tbtnNewLWFolder"
        '
        'BarButtonItem32
        '
        Me.BarButtonItem32.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.BarButtonItem32, "BarButtonItem32")
        Me.BarButtonItem32.Id = 44
        Me.BarButtonItem32.Name = "BarButtonItem32"
        '
        'BarButtonItem31
        '
        Me.BarButtonItem31.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.BarButtonItem31, "BarButtonItem31")
        Me.BarButtonItem31.Id = 43
        Me.BarButtonItem31.Name = "BarButtonItem31"
        '
        'BarButtonItem30
        '
        Me.BarButtonItem30.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.BarButtonItem30, "BarButtonItem30")
        Me.BarButtonItem30.Id = 42
        Me.BarButtonItem30.Name = "BarButtonItem30"
        '
        'grpWF
        '
        Me.grpWF.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpWF.Controls.Add(Me.pnlTreeWF)
        Me.grpWF.Controls.Add(Me.pnlFillingMode)
        Me.grpWF.Controls.Add(Me.spiltLocationSection)
        Me.grpWF.Controls.Add(Me.pnlFilingProfile)
        Me.grpWF.Controls.Add(Me.pnlSpacerBelowprofile)
        Me.grpWF.Controls.Add(Me.pnlWFOthers)
        Me.grpWF.Controls.Add(Me.pnlApplyImport)
        resources.ApplyResources(Me.grpWF, "grpWF")
        Me.grpWF.Name = "grpWF"
        Me.grpWF.ShowCaption = False
        '
        'pnlTreeWF
        '
        Me.pnlTreeWF.Controls.Add(Me.trvFilingLoc)
        Me.pnlTreeWF.Controls.Add(Me.TrvTop)
        Me.pnlTreeWF.Controls.Add(Me.PanelControl1)
        Me.pnlTreeWF.Controls.Add(Me.pnlTreeTop)
        Me.pnlTreeWF.Controls.Add(Me.pnllblfilling_locWF)
        resources.ApplyResources(Me.pnlTreeWF, "pnlTreeWF")
        Me.pnlTreeWF.Name = "pnlTreeWF"
        '
        'trvFilingLoc
        '
        Me.trvFilingLoc.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.trvFilingLoc.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.trvFilingLoc.Appearance.HeaderPanel.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.trvFilingLoc.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.trvFilingLoc.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.FOLDER1, Me.PATH1, Me.NOTES1, Me.SEID1, Me.OWNERID1, Me.ICONID1})
        resources.ApplyResources(Me.trvFilingLoc, "trvFilingLoc")
        Me.trvFilingLoc.Name = "trvFilingLoc"
        Me.trvFilingLoc.OptionsBehavior.Editable = False
        Me.trvFilingLoc.OptionsFind.AllowIncrementalSearch = True
        Me.trvFilingLoc.OptionsMenu.EnableColumnMenu = False
        Me.trvFilingLoc.OptionsMenu.EnableFooterMenu = False
        Me.trvFilingLoc.OptionsSelection.InvertSelection = True
        Me.trvFilingLoc.OptionsView.AutoWidth = False
        Me.trvFilingLoc.OptionsView.ShowColumns = False
        Me.trvFilingLoc.OptionsView.ShowHorzLines = False
        Me.trvFilingLoc.OptionsView.ShowIndicator = False
        Me.trvFilingLoc.OptionsView.ShowVertLines = False
        '
        'FOLDER1
        '
        resources.ApplyResources(Me.FOLDER1, "FOLDER1")
        Me.FOLDER1.FieldName = "FOLDER"
        Me.FOLDER1.Name = "FOLDER1"
        Me.FOLDER1.OptionsColumn.AllowEdit = False
        Me.FOLDER1.OptionsColumn.AllowMove = False
        Me.FOLDER1.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.FOLDER1.OptionsColumn.AllowSort = False
        '
        'PATH1
        '
        Me.PATH1.FieldName = "PATH"
        Me.PATH1.Name = "PATH1"
        '
        'NOTES1
        '
        Me.NOTES1.FieldName = "NOTES"
        Me.NOTES1.Name = "NOTES1"
        '
        'SEID1
        '
        Me.SEID1.FieldName = "SEID"
        Me.SEID1.Name = "SEID1"
        '
        'OWNERID1
        '
        Me.OWNERID1.FieldName = "OWNERID"
        Me.OWNERID1.Name = "OWNERID1"
        '
        'ICONID1
        '
        Me.ICONID1.FieldName = "ICONID"
        Me.ICONID1.Name = "ICONID1"
        '
        'TrvTop
        '
        Me.TrvTop.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.FNAME, Me.FPATH, Me.FOLID})
        resources.ApplyResources(Me.TrvTop, "TrvTop")
        Me.TrvTop.Name = "TrvTop"
        Me.TrvTop.OptionsBehavior.Editable = False
        Me.TrvTop.OptionsFind.AllowIncrementalSearch = True
        Me.TrvTop.OptionsMenu.EnableColumnMenu = False
        Me.TrvTop.OptionsMenu.EnableFooterMenu = False
        Me.TrvTop.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.TrvTop.OptionsView.ShowButtons = False
        Me.TrvTop.OptionsView.ShowHorzLines = False
        Me.TrvTop.OptionsView.ShowIndicator = False
        Me.TrvTop.OptionsView.ShowRoot = False
        Me.TrvTop.OptionsView.ShowVertLines = False
        '
        'FNAME
        '
        resources.ApplyResources(Me.FNAME, "FNAME")
        Me.FNAME.FieldName = "Name"
        Me.FNAME.Name = "FNAME"
        Me.FNAME.OptionsColumn.AllowMove = False
        '
        'FPATH
        '
        resources.ApplyResources(Me.FPATH, "FPATH")
        Me.FPATH.FieldName = "FPATH"
        Me.FPATH.Name = "FPATH"
        Me.FPATH.OptionsColumn.AllowMove = False
        '
        'FOLID
        '
        resources.ApplyResources(Me.FOLID, "FOLID")
        Me.FOLID.FieldName = "FOLID"
        Me.FOLID.Name = "FOLID"
        Me.FOLID.OptionsColumn.AllowMove = False
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.lblSection)
        Me.PanelControl1.Controls.Add(Me.lkpBatSection)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'lblSection
        '
        resources.ApplyResources(Me.lblSection, "lblSection")
        Me.lblSection.Name = "lblSection"
        '
        'lkpBatSection
        '
        resources.ApplyResources(Me.lkpBatSection, "lkpBatSection")
        Me.lkpBatSection.Name = "lkpBatSection"
        Me.lkpBatSection.Properties.NullText = resources.GetString("lkpBatSection.Properties.NullText")
        Me.lkpBatSection.Properties.ShowFooter = False
        Me.lkpBatSection.Properties.ShowHeader = False
        Me.lkpBatSection.Properties.ShowLines = False
        '
        'pnlTreeTop
        '
        Me.pnlTreeTop.Controls.Add(Me.mruSrchFldr)
        resources.ApplyResources(Me.pnlTreeTop, "pnlTreeTop")
        Me.pnlTreeTop.Name = "pnlTreeTop"
        '
        'mruSrchFldr
        '
        resources.ApplyResources(Me.mruSrchFldr, "mruSrchFldr")
        Me.mruSrchFldr.Name = "mruSrchFldr"
        Me.mruSrchFldr.Properties.AllowRemoveMRUItems = False
        Me.mruSrchFldr.Properties.Appearance.Font = CType(resources.GetObject("mruSrchFldr.Properties.Appearance.Font"), System.Drawing.Font)
        Me.mruSrchFldr.Properties.Appearance.ForeColor = System.Drawing.Color.LightGray
        Me.mruSrchFldr.Properties.Appearance.Options.UseFont = True
        Me.mruSrchFldr.Properties.Appearance.Options.UseForeColor = True
        Me.mruSrchFldr.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        EditorButtonImageOptions1.Image = My.Resources.Resources.search
        SerializableAppearanceObject1.Image = My.Resources.Resources.search
        SerializableAppearanceObject1.Options.UseImage = True
        SerializableAppearanceObject2.Image = My.Resources.Resources.search
        SerializableAppearanceObject2.Options.UseImage = True
        SerializableAppearanceObject3.Image = My.Resources.Resources.search
        SerializableAppearanceObject3.Options.UseImage = True
        SerializableAppearanceObject4.Image = My.Resources.Resources.search
        SerializableAppearanceObject4.Options.UseImage = True
        Me.mruSrchFldr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("mruSrchFldr.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("mruSrchFldr.Properties.Buttons1"), CType(resources.GetObject("mruSrchFldr.Properties.Buttons2"), Integer), CType(resources.GetObject("mruSrchFldr.Properties.Buttons3"), Boolean), CType(resources.GetObject("mruSrchFldr.Properties.Buttons4"), Boolean), CType(resources.GetObject("mruSrchFldr.Properties.Buttons5"), Boolean), EditorButtonImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, resources.GetString("mruSrchFldr.Properties.Buttons6"), resources.GetString("mruSrchFldr.Properties.Buttons7"), CType(resources.GetObject("mruSrchFldr.Properties.Buttons8"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("mruSrchFldr.Properties.Buttons9"), DevExpress.Utils.ToolTipAnchor)), New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("mruSrchFldr.Properties.Buttons10"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("mruSrchFldr.Properties.Buttons11"), CType(resources.GetObject("mruSrchFldr.Properties.Buttons12"), Integer), CType(resources.GetObject("mruSrchFldr.Properties.Buttons13"), Boolean), CType(resources.GetObject("mruSrchFldr.Properties.Buttons14"), Boolean), CType(resources.GetObject("mruSrchFldr.Properties.Buttons15"), Boolean), EditorButtonImageOptions2, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject5, SerializableAppearanceObject6, SerializableAppearanceObject7, SerializableAppearanceObject8, resources.GetString("mruSrchFldr.Properties.Buttons16"), resources.GetObject("mruSrchFldr.Properties.Buttons17"), CType(resources.GetObject("mruSrchFldr.Properties.Buttons18"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("mruSrchFldr.Properties.Buttons19"), DevExpress.Utils.ToolTipAnchor))})
        Me.mruSrchFldr.Properties.NullText = resources.GetString("mruSrchFldr.Properties.NullText")
        Me.mruSrchFldr.Properties.PopupSizeable = True
        '
        'pnllblfilling_locWF
        '
        Me.pnllblfilling_locWF.Controls.Add(Me.lblImportLocation)
        resources.ApplyResources(Me.pnllblfilling_locWF, "pnllblfilling_locWF")
        Me.pnllblfilling_locWF.Name = "pnllblfilling_locWF"
        '
        'lblImportLocation
        '
        Me.lblImportLocation.AllowHtmlString = True
        Me.lblImportLocation.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblImportLocation.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lblImportLocation, "lblImportLocation")
        Me.lblImportLocation.Name = "lblImportLocation"
        '
        'pnlFillingMode
        '
        Me.pnlFillingMode.Controls.Add(Me.lblfilingmode)
        Me.pnlFillingMode.Controls.Add(Me.rdgFiling)
        resources.ApplyResources(Me.pnlFillingMode, "pnlFillingMode")
        Me.pnlFillingMode.Name = "pnlFillingMode"
        '
        'lblfilingmode
        '
        Me.lblfilingmode.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblfilingmode.Appearance.Options.UseBackColor = True
        Me.lblfilingmode.Appearance.Options.UseTextOptions = True
        Me.lblfilingmode.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblfilingmode.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        resources.ApplyResources(Me.lblfilingmode, "lblfilingmode")
        Me.lblfilingmode.Name = "lblfilingmode"
        '
        'rdgFiling
        '
        resources.ApplyResources(Me.rdgFiling, "rdgFiling")
        Me.rdgFiling.MenuManager = Me.BarMgrFiling
        Me.rdgFiling.Name = "rdgFiling"
        Me.rdgFiling.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdgFiling.Properties.Appearance.Options.UseBackColor = True
        Me.rdgFiling.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdgFiling.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdgFiling.Properties.Items"), resources.GetString("rdgFiling.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdgFiling.Properties.Items2"), resources.GetString("rdgFiling.Properties.Items3"))})
        '
        'spiltLocationSection
        '
        resources.ApplyResources(Me.spiltLocationSection, "spiltLocationSection")
        Me.spiltLocationSection.Name = "spiltLocationSection"
        Me.spiltLocationSection.TabStop = False
        '
        'pnlFilingProfile
        '
        Me.pnlFilingProfile.Controls.Add(Me.ProfPropWF)
        resources.ApplyResources(Me.pnlFilingProfile, "pnlFilingProfile")
        Me.pnlFilingProfile.Name = "pnlFilingProfile"
        Me.pnlFilingProfile.ScrollBarSmallChange = 13
        '
        'ProfPropWF
        '
        Me.ProfPropWF.AdditionFields = Nothing
        Me.ProfPropWF.AddMinusCol_Not_Tabstop = False
        Me.ProfPropWF.AllowBlankValues = False
        Me.ProfPropWF.AllowEdit = False
        Me.ProfPropWF.AutoFillInheritedProps = True
        Me.ProfPropWF.blnFoldrProf = False
        Me.ProfPropWF.ClearDSLKP = False
        Me.ProfPropWF.ConString = ""
        Me.ProfPropWF.Default_ProfileID = Nothing
        Me.ProfPropWF.Desc = Nothing
        resources.ApplyResources(Me.ProfPropWF, "ProfPropWF")
        Me.ProfPropWF.DyanmicProp = True
        Me.ProfPropWF.DynamicFileName = True
        Me.ProfPropWF.DynamicFillingMode = ProfileProperty.ProfileProperty.FillingMode.WatchFolderFilling
        Me.ProfPropWF.Favorites = Nothing
        Me.ProfPropWF.FileName = Nothing
        Me.ProfPropWF.FilenamePath = Nothing
        Me.ProfPropWF.FillAllAvailableProfiles = True
        Me.ProfPropWF.FlagID = CType(0, Short)
        Me.ProfPropWF.FolderNamePath = Nothing
        Me.ProfPropWF.FolderPath = Nothing
        Me.ProfPropWF.GridBorerStyle = False
        Me.ProfPropWF.IsLinkFile = False
        Me.ProfPropWF.Mandatory_indexes = CType(resources.GetObject("ProfPropWF.Mandatory_indexes"), System.Collections.ArrayList)
        Me.ProfPropWF.Name = "ProfPropWF"
        Me.ProfPropWF.Notes = Nothing
        Me.ProfPropWF.OCR = CType(0, Object)
        Me.ProfPropWF.parentid = Nothing
        Me.ProfPropWF.ProfileId = Nothing
        Me.ProfPropWF.ProfProLostfocus = False
        Me.ProfPropWF.RightPanelProfile = False
        Me.ProfPropWF.ScaleFactor = 1.0R
        Me.ProfPropWF.Sectionid = Nothing
        Me.ProfPropWF.Show_lkpProfile = True
        Me.ProfPropWF.Show_profile_link = False
        Me.ProfPropWF.ShowBtnAICapture = True
        Me.ProfPropWF.ShowFavLink = False
        Me.ProfPropWF.ShowFavProfilesButton = True
        Me.ProfPropWF.ShowOnlyMandatoryRows = False
        Me.ProfPropWF.struseremail = Nothing
        Me.ProfPropWF.struserfullname = Nothing
        Me.ProfPropWF.strUserID = Nothing
        Me.ProfPropWF.strusername = Nothing
        Me.ProfPropWF.WFID = Nothing
        '
        'pnlSpacerBelowprofile
        '
        Me.pnlSpacerBelowprofile.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        resources.ApplyResources(Me.pnlSpacerBelowprofile, "pnlSpacerBelowprofile")
        Me.pnlSpacerBelowprofile.Name = "pnlSpacerBelowprofile"
        '
        'pnlWFOthers
        '
        Me.pnlWFOthers.Controls.Add(Me.DvFilenameTemplate1)
        Me.pnlWFOthers.Controls.Add(Me.cmbIcon)
        Me.pnlWFOthers.Controls.Add(Me.LabelControl2)
        Me.pnlWFOthers.Controls.Add(Me.lblWF)
        Me.pnlWFOthers.Controls.Add(Me.lkupWF)
        Me.pnlWFOthers.Controls.Add(Me.txtNotes)
        Me.pnlWFOthers.Controls.Add(Me.lblNotes)
        Me.pnlWFOthers.Controls.Add(Me.mruFlnmWF)
        Me.pnlWFOthers.Controls.Add(Me.lblFilename)
        Me.pnlWFOthers.Controls.Add(Me.txtBatDesc)
        Me.pnlWFOthers.Controls.Add(Me.lblDesc)
        Me.pnlWFOthers.Controls.Add(Me.DvFilenameTemplateListing1)
        resources.ApplyResources(Me.pnlWFOthers, "pnlWFOthers")
        Me.pnlWFOthers.Name = "pnlWFOthers"
        '
        'DvFilenameTemplate1
        '
        resources.ApplyResources(Me.DvFilenameTemplate1, "DvFilenameTemplate1")
        Me.DvFilenameTemplate1.ConnectionString = ""
        Me.DvFilenameTemplate1.Name = "DvFilenameTemplate1"
        Me.DvFilenameTemplate1.ProfileID = Nothing
        Me.DvFilenameTemplate1.ShowFilenameTemplate = False
        Me.DvFilenameTemplate1.UserID = Nothing
        '
        'cmbIcon
        '
        resources.ApplyResources(Me.cmbIcon, "cmbIcon")
        Me.cmbIcon.Name = "cmbIcon"
        Me.cmbIcon.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbIcon.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        '
        'LabelControl2
        '
        resources.ApplyResources(Me.LabelControl2, "LabelControl2")
        Me.LabelControl2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl2.Appearance.Options.UseBackColor = True
        Me.LabelControl2.Name = "LabelControl2"
        '
        'lblWF
        '
        resources.ApplyResources(Me.lblWF, "lblWF")
        Me.lblWF.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblWF.Appearance.Options.UseBackColor = True
        Me.lblWF.Name = "lblWF"
        '
        'lkupWF
        '
        resources.ApplyResources(Me.lkupWF, "lkupWF")
        Me.lkupWF.Name = "lkupWF"
        Me.lkupWF.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkupWF.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkupWF.Properties.MaxLength = 50
        Me.lkupWF.Properties.NullText = resources.GetString("lkupWF.Properties.NullText")
        Me.lkupWF.Properties.ShowFooter = False
        Me.lkupWF.Properties.ShowHeader = False
        Me.lkupWF.Properties.ValidateOnEnterKey = True
        '
        'txtNotes
        '
        resources.ApplyResources(Me.txtNotes, "txtNotes")
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Properties.MaxLength = 500
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtNotes, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtNotes, OptionsSpelling1)
        '
        'lblNotes
        '
        resources.ApplyResources(Me.lblNotes, "lblNotes")
        Me.lblNotes.Name = "lblNotes"
        '
        'mruFlnmWF
        '
        resources.ApplyResources(Me.mruFlnmWF, "mruFlnmWF")
        Me.mruFlnmWF.MenuManager = Me.BarMgrFiling
        Me.mruFlnmWF.Name = "mruFlnmWF"
        Me.mruFlnmWF.Properties.AllowRemoveMRUItems = False
        Me.mruFlnmWF.Properties.MaxLength = 200
        '
        'lblFilename
        '
        resources.ApplyResources(Me.lblFilename, "lblFilename")
        Me.lblFilename.Name = "lblFilename"
        '
        'txtBatDesc
        '
        resources.ApplyResources(Me.txtBatDesc, "txtBatDesc")
        Me.txtBatDesc.Name = "txtBatDesc"
        Me.txtBatDesc.Properties.MaxLength = 500
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtBatDesc, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtBatDesc, OptionsSpelling2)
        '
        'lblDesc
        '
        resources.ApplyResources(Me.lblDesc, "lblDesc")
        Me.lblDesc.Name = "lblDesc"
        '
        'DvFilenameTemplateListing1
        '
        resources.ApplyResources(Me.DvFilenameTemplateListing1, "DvFilenameTemplateListing1")
        Me.DvFilenameTemplateListing1.ConnectionString = ""
        Me.DvFilenameTemplateListing1.dtProp = Nothing
        Me.DvFilenameTemplateListing1.Name = "DvFilenameTemplateListing1"
        Me.DvFilenameTemplateListing1.OriginalFileName = Nothing
        Me.DvFilenameTemplateListing1.ProfileID = Nothing
        Me.DvFilenameTemplateListing1.ShowFilenameTemplate = False
        Me.DvFilenameTemplateListing1.UserID = Nothing
        '
        'pnlApplyImport
        '
        Me.pnlApplyImport.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlApplyImport.Controls.Add(Me.btnFilling)
        Me.pnlApplyImport.Controls.Add(Me.hypapplytoselectedwf)
        resources.ApplyResources(Me.pnlApplyImport, "pnlApplyImport")
        Me.pnlApplyImport.Name = "pnlApplyImport"
        '
        'btnFilling
        '
        resources.ApplyResources(Me.btnFilling, "btnFilling")
        Me.btnFilling.Name = "btnFilling"
        '
        'hypapplytoselectedwf
        '
        resources.ApplyResources(Me.hypapplytoselectedwf, "hypapplytoselectedwf")
        Me.hypapplytoselectedwf.Name = "hypapplytoselectedwf"
        Me.hypapplytoselectedwf.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hypapplytoselectedwf.Properties.Appearance.Options.UseBackColor = True
        Me.hypapplytoselectedwf.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'SpellChecker1
        '
        Me.SpellChecker1.Culture = New System.Globalization.CultureInfo("en-US")
        '
        'pnlAI
        '
        Me.pnlAI.Controls.Add(Me.PictureEdit1)
        Me.pnlAI.Controls.Add(Me.btnCancel)
        Me.pnlAI.Controls.Add(Me.LabelControl5)
        resources.ApplyResources(Me.pnlAI, "pnlAI")
        Me.pnlAI.Name = "pnlAI"
        '
        'PictureEdit1
        '
        resources.ApplyResources(Me.PictureEdit1, "PictureEdit1")
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit1.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.[Auto]
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'LabelControl5
        '
        resources.ApplyResources(Me.LabelControl5, "LabelControl5")
        Me.LabelControl5.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl5.Appearance.Options.UseBackColor = True
        Me.LabelControl5.Appearance.Options.UseTextOptions = True
        Me.LabelControl5.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LabelControl5.Name = "LabelControl5"
        '
        'frmWatchFolderFiling
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.pnlAI)
        Me.Controls.Add(Me.grpMiddle)
        Me.Controls.Add(Me.SpiltRight)
        Me.Controls.Add(Me.grpWF)
        Me.Controls.Add(Me.SpiltLeft)
        Me.Controls.Add(Me.GrpLeft)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmWatchFolderFiling"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        CType(Me.BarMgrFiling, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupOCRLang, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imglstPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpLeft.ResumeLayout(False)
        CType(Me.trvWF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMiddle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMiddle.ResumeLayout(False)
        CType(Me.PnlViewer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlViewer.ResumeLayout(False)
        CType(Me.pnlGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGrid.ResumeLayout(False)
        CType(Me.gdFileData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvFiledata, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupWF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupFileLocTree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpWF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpWF.ResumeLayout(False)
        CType(Me.pnlTreeWF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTreeWF.ResumeLayout(False)
        CType(Me.trvFilingLoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrvTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.lkpBatSection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTreeTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTreeTop.ResumeLayout(False)
        CType(Me.mruSrchFldr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnllblfilling_locWF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnllblfilling_locWF.ResumeLayout(False)
        Me.pnllblfilling_locWF.PerformLayout()
        CType(Me.pnlFillingMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFillingMode.ResumeLayout(False)
        Me.pnlFillingMode.PerformLayout()
        CType(Me.rdgFiling.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlFilingProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFilingProfile.ResumeLayout(False)
        CType(Me.pnlSpacerBelowprofile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlWFOthers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlWFOthers.ResumeLayout(False)
        Me.pnlWFOthers.PerformLayout()
        CType(Me.cmbIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupWF.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mruFlnmWF.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBatDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlApplyImport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlApplyImport.ResumeLayout(False)
        CType(Me.hypapplytoselectedwf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlAI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAI.ResumeLayout(False)
        Me.pnlAI.PerformLayout()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
