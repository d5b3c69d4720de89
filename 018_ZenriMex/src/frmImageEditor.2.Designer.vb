Partial Class frmImageEditor
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImageEditor))
        Me.RibbonControl1 = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.ImageCollectionMain = New DevExpress.Utils.ImageCollection()
        Me.btnUndoCheckout = New DevExpress.XtraBars.BarButtonItem()
        Me.btnCheckIn = New DevExpress.XtraBars.BarButtonItem()
        Me.btnRedact = New DevExpress.XtraBars.BarButtonItem()
        Me.btnRotateleft = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnRotateRight = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnDeletetillend = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnDelBlnPg = New DevExpress.XtraBars.BarButtonItem()
        Me.PopupMenublnkpg = New DevExpress.XtraBars.PopupMenu()
        Me.tspnblnkthresh = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemSpinEditdelblnkpg = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.tbtnDeskew = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnDespeckle = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnCrop = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnRemBorder = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnErase = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnErode = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnDilate = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnNegate = New DevExpress.XtraBars.BarButtonItem()
        Me.PopupMenuNegate = New DevExpress.XtraBars.PopupMenu()
        Me.tbtnSelAreaNegate = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnNegateAll = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnContrast = New DevExpress.XtraBars.BarEditItem()
        Me.rptContrast = New DevExpress.XtraEditors.Repository.RepositoryItemTrackBar()
        Me.tbtnBrightness = New DevExpress.XtraBars.BarEditItem()
        Me.rptBrightness = New DevExpress.XtraEditors.Repository.RepositoryItemTrackBar()
        Me.tbtnGamma = New DevExpress.XtraBars.BarEditItem()
        Me.rptGamma = New DevExpress.XtraEditors.Repository.RepositoryItemTrackBar()
        Me.tbtnCut = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnCopy = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnPaste = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnUndo = New DevExpress.XtraBars.BarButtonItem()
        Me.PopupControlContainerUndo = New DevExpress.XtraBars.PopupControlContainer()
        Me.gdundo = New DevExpress.XtraGrid.GridControl()
        Me.gvUndo = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tbtnReset = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnToBW = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnToGrey = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnToRGB = New DevExpress.XtraBars.BarButtonItem()
        Me.PopupMenuColor = New DevExpress.XtraBars.PopupMenu()
        Me.btnRed = New DevExpress.XtraBars.BarEditItem()
        Me.rptRed = New DevExpress.XtraEditors.Repository.RepositoryItemTrackBar()
        Me.btnGreen = New DevExpress.XtraBars.BarEditItem()
        Me.rptGreen = New DevExpress.XtraEditors.Repository.RepositoryItemTrackBar()
        Me.btnblue = New DevExpress.XtraBars.BarEditItem()
        Me.rptblue = New DevExpress.XtraEditors.Repository.RepositoryItemTrackBar()
        Me.tbtnLine = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnSquare = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnStamp = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnStickynote = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnHolePunch = New DevExpress.XtraBars.BarButtonItem()
        Me.PopupMenuPunchHole = New DevExpress.XtraBars.PopupMenu()
        Me.tbtnApplytoall_punchhole = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnImgSign = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnApplyCleanup = New DevExpress.XtraBars.BarButtonItem()
        Me.popcleanup = New DevExpress.XtraBars.PopupMenu()
        Me.tbtnapplycleanuptoall = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnSettings_EdgeFillup = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnExtractpg = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnInsertPg = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnToColor = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnHighlight = New DevExpress.XtraBars.BarButtonItem()
        Me.popmenuHighlight = New DevExpress.XtraBars.PopupMenu()
        Me.popGreen = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemColorPickEditGreen = New DevExpress.XtraEditors.Repository.RepositoryItemColorPickEdit()
        Me.popYellow = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemColorPickEditYellow = New DevExpress.XtraEditors.Repository.RepositoryItemColorPickEdit()
        Me.tbtnFlip = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnFlipX = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnFlipY = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnEmail = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnSaveas = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.Export = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup12 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup8 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup5 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup4 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup9 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup7 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup6 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup14 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RepositoryItemSpinEdit_top = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.RepositoryItemSpinEdit_bottom = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.RepositoryItemSpinEdit_left = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.RepositoryItemSpinEdit_right = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.RepositoryItemColorPickEdit_edgeclean = New DevExpress.XtraEditors.Repository.RepositoryItemColorPickEdit()
        Me.GdViewer1 = New GdPicture10.GdViewer()
        Me.BarManagerMain = New DevExpress.XtraBars.BarManager()
        Me.BarCrop = New DevExpress.XtraBars.Bar()
        Me.tbtnCropHt = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemSpinEditCropHt = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.tbtnCropWd = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemSpinEditCropWd = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.tbtnApplyCrop = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnResetCrop = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnCloseCrop = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnapplytoallcrop = New DevExpress.XtraBars.BarButtonItem()
        Me.barview = New DevExpress.XtraBars.Bar()
        Me.BarStaticItem3 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarStaticItem2 = New DevExpress.XtraBars.BarStaticItem()
        Me.tbtnpan = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnZoom = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnmousewheel = New DevExpress.XtraBars.BarSubItem()
        Me.tbtnMouseWheelPageScrolling = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnMouseWheelZoomChanging = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnfirstpage = New DevExpress.XtraBars.BarButtonItem()
        Me.btnPrevPg = New DevExpress.XtraBars.BarButtonItem()
        Me.bstpage = New DevExpress.XtraBars.BarStaticItem()
        Me.tspngoto = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemSpinEditGoTo = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.bstGoTo = New DevExpress.XtraBars.BarStaticItem()
        Me.btnNextPg = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnLastPage = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnActualSize = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnfitpage = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnfitwidth = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnfitheight = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.tbtnzoomtrack = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemZoomTrackBarViewer = New DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tbtnAreaSelection = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItem3 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTrackBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemTrackBar()
        Me.tbtnMouseWheelPageChanging = New DevExpress.XtraBars.BarButtonItem()
        Me.SFD1 = New System.Windows.Forms.SaveFileDialog()
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu()
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollectionMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenublnkpg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEditdelblnkpg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuNegate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rptContrast, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rptBrightness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rptGamma, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupControlContainerUndo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PopupControlContainerUndo.SuspendLayout()
        CType(Me.gdundo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvUndo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rptRed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rptGreen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rptblue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuPunchHole, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popcleanup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popmenuHighlight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemColorPickEditGreen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemColorPickEditYellow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit_top, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit_bottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit_left, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit_right, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemColorPickEdit_edgeclean, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManagerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEditCropHt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEditCropWd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEditGoTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemZoomTrackBarViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl1
        '
        Me.RibbonControl1.AllowMinimizeRibbon = False
        Me.RibbonControl1.ExpandCollapseItem.Id = 0
        Me.RibbonControl1.Images = Me.ImageCollectionMain
        Me.RibbonControl1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl1.ExpandCollapseItem, Me.btnUndoCheckout, Me.btnCheckIn, Me.btnRedact, Me.btnRotateleft, Me.tbtnRotateRight, Me.tbtnDelete, Me.tbtnDeletetillend, Me.tbtnDelBlnPg, Me.tspnblnkthresh, Me.tbtnDeskew, Me.tbtnDespeckle, Me.tbtnCrop, Me.tbtnRemBorder, Me.tbtnErase, Me.tbtnErode, Me.tbtnDilate, Me.tbtnNegate, Me.tbtnContrast, Me.tbtnBrightness, Me.tbtnGamma, Me.tbtnCut, Me.tbtnCopy, Me.tbtnPaste, Me.tbtnUndo, Me.tbtnReset, Me.tbtnToBW, Me.tbtnToGrey, Me.tbtnToRGB, Me.btnRed, Me.btnGreen, Me.btnblue, Me.tbtnLine, Me.tbtnSquare, Me.tbtnStamp, Me.tbtnStickynote, Me.tbtnHolePunch, Me.tbtnImgSign, Me.tbtnApplyCleanup, Me.tbtnExtractpg, Me.tbtnInsertPg, Me.BarButtonItem1, Me.BarButtonItem2, Me.BarButtonItem3, Me.tbtnToColor, Me.tbtnapplycleanuptoall, Me.BarButtonItem4, Me.BarButtonItem5, Me.BarButtonItem6, Me.tbtnHighlight, Me.popYellow, Me.popGreen, Me.tbtnSettings_EdgeFillup, Me.tbtnApplytoall_punchhole, Me.tbtnNegateAll, Me.tbtnSelAreaNegate, Me.tbtnFlip, Me.tbtnFlipX, Me.tbtnFlipY, Me.tbtnEmail, Me.tbtnSaveas})
        resources.ApplyResources(Me.RibbonControl1, "RibbonControl1")
        Me.RibbonControl1.MaxItemId = 4
        Me.RibbonControl1.Name = "RibbonControl1"
        Me.RibbonControl1.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemSpinEditdelblnkpg, Me.rptContrast, Me.rptBrightness, Me.rptGamma, Me.rptRed, Me.rptGreen, Me.rptblue, Me.RepositoryItemSpinEdit_top, Me.RepositoryItemSpinEdit_bottom, Me.RepositoryItemSpinEdit_left, Me.RepositoryItemSpinEdit_right, Me.RepositoryItemColorPickEdit_edgeclean, Me.RepositoryItemColorPickEditYellow, Me.RepositoryItemColorPickEditGreen})
        Me.RibbonControl1.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonControlStyle.Office2007
        Me.RibbonControl1.ShowExpandCollapseButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl1.ShowPageHeadersMode = DevExpress.XtraBars.Ribbon.ShowPageHeadersMode.Show
        Me.RibbonControl1.ShowToolbarCustomizeItem = False
        Me.RibbonControl1.Toolbar.ShowCustomizeItem = False
        Me.RibbonControl1.ToolbarLocation = DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbarLocation.Hidden
        '
        'ImageCollectionMain
        '
        Me.ImageCollectionMain.ImageStream = CType(resources.GetObject("ImageCollectionMain.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollectionMain.Images.SetKeyName(0, "Previous.png")
        Me.ImageCollectionMain.Images.SetKeyName(1, "NextPage.png")
        Me.ImageCollectionMain.Images.SetKeyName(2, "check_in.png")
        Me.ImageCollectionMain.Images.SetKeyName(3, "Fit_Page_1.png")
        Me.ImageCollectionMain.Images.SetKeyName(4, "fit-height.png")
        Me.ImageCollectionMain.Images.SetKeyName(5, "fit-width.png")
        Me.ImageCollectionMain.Images.SetKeyName(6, "mouse-select-wheel.png")
        Me.ImageCollectionMain.Images.SetKeyName(7, "Redo.png")
        Me.ImageCollectionMain.Images.SetKeyName(8, "SAVE.png")
        Me.ImageCollectionMain.Images.SetKeyName(9, "zoomi_16.png")
        Me.ImageCollectionMain.Images.SetKeyName(10, "zoomo_16.png")
        Me.ImageCollectionMain.Images.SetKeyName(11, "delAllPg_16.png")
        Me.ImageCollectionMain.Images.SetKeyName(12, "delBlkPg_16.png")
        Me.ImageCollectionMain.Images.SetKeyName(13, "deldoc_16.png")
        Me.ImageCollectionMain.Images.SetKeyName(14, "rotate_left.png")
        Me.ImageCollectionMain.Images.SetKeyName(15, "rotate_right.png")
        Me.ImageCollectionMain.Images.SetKeyName(16, "blue_16.png")
        Me.ImageCollectionMain.Images.SetKeyName(17, "brightness.png")
        Me.ImageCollectionMain.Images.SetKeyName(18, "contrast.png")
        Me.ImageCollectionMain.Images.SetKeyName(19, "Gamma.png")
        Me.ImageCollectionMain.Images.SetKeyName(20, "green_16.png")
        Me.ImageCollectionMain.Images.SetKeyName(21, "red_16 (3).png")
        Me.ImageCollectionMain.Images.SetKeyName(22, "1black_whitescale.png")
        Me.ImageCollectionMain.Images.SetKeyName(23, "2blackwhitescale.png")
        Me.ImageCollectionMain.Images.SetKeyName(24, "3colorscale.png")
        Me.ImageCollectionMain.Images.SetKeyName(25, "services (2).png")
        Me.ImageCollectionMain.Images.SetKeyName(26, "del_16.png")
        Me.ImageCollectionMain.Images.SetKeyName(27, "Scan_And_Insert_Pages.png")
        Me.ImageCollectionMain.Images.SetKeyName(28, "Scan_And_Replace_First_Page.png")
        Me.ImageCollectionMain.Images.SetKeyName(29, "FirstPage.png")
        Me.ImageCollectionMain.Images.SetKeyName(30, "LastPage.png")
        Me.ImageCollectionMain.Images.SetKeyName(31, "Actual_Size_1.png")
        Me.ImageCollectionMain.Images.SetKeyName(32, "icon_pan.png")
        Me.ImageCollectionMain.Images.SetKeyName(33, "zoom.png")
        Me.ImageCollectionMain.Images.SetKeyName(34, "selectarea-2.png")
        Me.ImageCollectionMain.Images.SetKeyName(35, "discard.png")
        Me.ImageCollectionMain.Images.SetKeyName(36, "despeckle.png")
        Me.ImageCollectionMain.Images.SetKeyName(37, "dilate.png")
        Me.ImageCollectionMain.Images.SetKeyName(38, "eraser.png")
        Me.ImageCollectionMain.Images.SetKeyName(39, "erode.png")
        Me.ImageCollectionMain.Images.SetKeyName(40, "negate.png")
        Me.ImageCollectionMain.Images.SetKeyName(41, "remove_border2.png")
        Me.ImageCollectionMain.Images.SetKeyName(42, "Undo_Check_Out.png")
        Me.ImageCollectionMain.Images.SetKeyName(43, "colors_16.png")
        Me.ImageCollectionMain.Images.SetKeyName(44, "save-16.png")
        Me.ImageCollectionMain.Images.SetKeyName(45, "save-cancel-16-1.png")
        '
        'btnUndoCheckout
        '
        resources.ApplyResources(Me.btnUndoCheckout, "btnUndoCheckout")
        Me.btnUndoCheckout.Id = 3
        Me.btnUndoCheckout.ImageOptions.ImageIndex = 45
        Me.btnUndoCheckout.Name = "btnUndoCheckout"
        Me.btnUndoCheckout.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'btnCheckIn
        '
        resources.ApplyResources(Me.btnCheckIn, "btnCheckIn")
        Me.btnCheckIn.Id = 4
        Me.btnCheckIn.ImageOptions.ImageIndex = 44
        Me.btnCheckIn.Name = "btnCheckIn"
        Me.btnCheckIn.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'btnRedact
        '
        Me.btnRedact.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.btnRedact, "btnRedact")
        Me.btnRedact.Id = 6
        Me.btnRedact.ImageOptions.LargeImage = CType(resources.GetObject("btnRedact.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.btnRedact.Name = "btnRedact"
        Me.btnRedact.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'btnRotateleft
        '
        resources.ApplyResources(Me.btnRotateleft, "btnRotateleft")
        Me.btnRotateleft.Id = 8
        Me.btnRotateleft.ImageOptions.ImageIndex = 14
        Me.btnRotateleft.Name = "btnRotateleft"
        Me.btnRotateleft.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'tbtnRotateRight
        '
        resources.ApplyResources(Me.tbtnRotateRight, "tbtnRotateRight")
        Me.tbtnRotateRight.Id = 9
        Me.tbtnRotateRight.ImageOptions.ImageIndex = 15
        Me.tbtnRotateRight.Name = "tbtnRotateRight"
        Me.tbtnRotateRight.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'tbtnDelete
        '
        resources.ApplyResources(Me.tbtnDelete, "tbtnDelete")
        Me.tbtnDelete.Id = 10
        Me.tbtnDelete.ImageOptions.ImageIndex = 13
        Me.tbtnDelete.Name = "tbtnDelete"
        Me.tbtnDelete.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.tbtnDelete.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'tbtnDeletetillend
        '
        resources.ApplyResources(Me.tbtnDeletetillend, "tbtnDeletetillend")
        Me.tbtnDeletetillend.Id = 11
        Me.tbtnDeletetillend.ImageOptions.ImageIndex = 11
        Me.tbtnDeletetillend.Name = "tbtnDeletetillend"
        Me.tbtnDeletetillend.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.tbtnDeletetillend.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'tbtnDelBlnPg
        '
        Me.tbtnDelBlnPg.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        resources.ApplyResources(Me.tbtnDelBlnPg, "tbtnDelBlnPg")
        Me.tbtnDelBlnPg.DropDownControl = Me.PopupMenublnkpg
        Me.tbtnDelBlnPg.Id = 12
        Me.tbtnDelBlnPg.ImageOptions.ImageIndex = 12
        Me.tbtnDelBlnPg.Name = "tbtnDelBlnPg"
        Me.tbtnDelBlnPg.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.tbtnDelBlnPg.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'PopupMenublnkpg
        '
        Me.PopupMenublnkpg.ItemLinks.Add(Me.tspnblnkthresh)
        Me.PopupMenublnkpg.Name = "PopupMenublnkpg"
        Me.PopupMenublnkpg.Ribbon = Me.RibbonControl1
        '
        'tspnblnkthresh
        '
        resources.ApplyResources(Me.tspnblnkthresh, "tspnblnkthresh")
        Me.tspnblnkthresh.Edit = Me.RepositoryItemSpinEditdelblnkpg
        Me.tspnblnkthresh.EditValue = "99.9"
        Me.tspnblnkthresh.Id = 13
        Me.tspnblnkthresh.Name = "tspnblnkthresh"
        '
        'RepositoryItemSpinEditdelblnkpg
        '
        resources.ApplyResources(Me.RepositoryItemSpinEditdelblnkpg, "RepositoryItemSpinEditdelblnkpg")
        Me.RepositoryItemSpinEditdelblnkpg.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemSpinEditdelblnkpg.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        Me.RepositoryItemSpinEditdelblnkpg.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RepositoryItemSpinEditdelblnkpg.Name = "RepositoryItemSpinEditdelblnkpg"
        '
        'tbtnDeskew
        '
        resources.ApplyResources(Me.tbtnDeskew, "tbtnDeskew")
        Me.tbtnDeskew.Id = 14
        Me.tbtnDeskew.ImageOptions.Image = CType(resources.GetObject("tbtnDeskew.ImageOptions.Image"), System.Drawing.Image)
        Me.tbtnDeskew.Name = "tbtnDeskew"
        Me.tbtnDeskew.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'tbtnDespeckle
        '
        resources.ApplyResources(Me.tbtnDespeckle, "tbtnDespeckle")
        Me.tbtnDespeckle.Id = 15
        Me.tbtnDespeckle.ImageOptions.ImageIndex = 36
        Me.tbtnDespeckle.Name = "tbtnDespeckle"
        Me.tbtnDespeckle.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'tbtnCrop
        '
        Me.tbtnCrop.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnCrop, "tbtnCrop")
        Me.tbtnCrop.Id = 16
        Me.tbtnCrop.ImageOptions.Image = CType(resources.GetObject("tbtnCrop.ImageOptions.Image"), System.Drawing.Image)
        Me.tbtnCrop.Name = "tbtnCrop"
        Me.tbtnCrop.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'tbtnRemBorder
        '
        resources.ApplyResources(Me.tbtnRemBorder, "tbtnRemBorder")
        Me.tbtnRemBorder.Id = 17
        Me.tbtnRemBorder.ImageOptions.ImageIndex = 41
        Me.tbtnRemBorder.Name = "tbtnRemBorder"
        Me.tbtnRemBorder.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'tbtnErase
        '
        Me.tbtnErase.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnErase, "tbtnErase")
        Me.tbtnErase.Id = 18
        Me.tbtnErase.ImageOptions.ImageIndex = 38
        Me.tbtnErase.Name = "tbtnErase"
        Me.tbtnErase.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'tbtnErode
        '
        resources.ApplyResources(Me.tbtnErode, "tbtnErode")
        Me.tbtnErode.Id = 19
        Me.tbtnErode.ImageOptions.ImageIndex = 39
        Me.tbtnErode.Name = "tbtnErode"
        Me.tbtnErode.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'tbtnDilate
        '
        resources.ApplyResources(Me.tbtnDilate, "tbtnDilate")
        Me.tbtnDilate.Id = 20
        Me.tbtnDilate.ImageOptions.ImageIndex = 37
        Me.tbtnDilate.Name = "tbtnDilate"
        Me.tbtnDilate.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'tbtnNegate
        '
        Me.tbtnNegate.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        resources.ApplyResources(Me.tbtnNegate, "tbtnNegate")
        Me.tbtnNegate.DropDownControl = Me.PopupMenuNegate
        Me.tbtnNegate.Id = 21
        Me.tbtnNegate.ImageOptions.ImageIndex = 40
        Me.tbtnNegate.Name = "tbtnNegate"
        Me.tbtnNegate.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'PopupMenuNegate
        '
        Me.PopupMenuNegate.ItemLinks.Add(Me.tbtnSelAreaNegate)
        Me.PopupMenuNegate.ItemLinks.Add(Me.tbtnNegateAll)
        Me.PopupMenuNegate.Name = "PopupMenuNegate"
        Me.PopupMenuNegate.Ribbon = Me.RibbonControl1
        '
        'tbtnSelAreaNegate
        '
        resources.ApplyResources(Me.tbtnSelAreaNegate, "tbtnSelAreaNegate")
        Me.tbtnSelAreaNegate.Id = 113
        Me.tbtnSelAreaNegate.Name = "tbtnSelAreaNegate"
        '
        'tbtnNegateAll
        '
        resources.ApplyResources(Me.tbtnNegateAll, "tbtnNegateAll")
        Me.tbtnNegateAll.Id = 112
        Me.tbtnNegateAll.Name = "tbtnNegateAll"
        '
        'tbtnContrast
        '
        resources.ApplyResources(Me.tbtnContrast, "tbtnContrast")
        Me.tbtnContrast.Edit = Me.rptContrast
        Me.tbtnContrast.EditValue = "0"
        Me.tbtnContrast.Id = 22
        Me.tbtnContrast.ImageOptions.ImageIndex = 18
        Me.tbtnContrast.Name = "tbtnContrast"
        '
        'rptContrast
        '
        Me.rptContrast.Maximum = 100
        Me.rptContrast.Minimum = -100
        Me.rptContrast.Name = "rptContrast"
        '
        'tbtnBrightness
        '
        resources.ApplyResources(Me.tbtnBrightness, "tbtnBrightness")
        Me.tbtnBrightness.Edit = Me.rptBrightness
        Me.tbtnBrightness.EditValue = "0"
        Me.tbtnBrightness.Id = 23
        Me.tbtnBrightness.ImageOptions.ImageIndex = 17
        Me.tbtnBrightness.Name = "tbtnBrightness"
        '
        'rptBrightness
        '
        Me.rptBrightness.Maximum = 100
        Me.rptBrightness.Minimum = -100
        Me.rptBrightness.Name = "rptBrightness"
        '
        'tbtnGamma
        '
        resources.ApplyResources(Me.tbtnGamma, "tbtnGamma")
        Me.tbtnGamma.Edit = Me.rptGamma
        Me.tbtnGamma.EditValue = "0"
        Me.tbtnGamma.Id = 24
        Me.tbtnGamma.ImageOptions.ImageIndex = 19
        Me.tbtnGamma.Name = "tbtnGamma"
        '
        'rptGamma
        '
        Me.rptGamma.Maximum = 100
        Me.rptGamma.Minimum = -100
        Me.rptGamma.Name = "rptGamma"
        '
        'tbtnCut
        '
        resources.ApplyResources(Me.tbtnCut, "tbtnCut")
        Me.tbtnCut.Id = 25
        Me.tbtnCut.Name = "tbtnCut"
        '
        'tbtnCopy
        '
        resources.ApplyResources(Me.tbtnCopy, "tbtnCopy")
        Me.tbtnCopy.Id = 26
        Me.tbtnCopy.Name = "tbtnCopy"
        '
        'tbtnPaste
        '
        resources.ApplyResources(Me.tbtnPaste, "tbtnPaste")
        Me.tbtnPaste.Id = 27
        Me.tbtnPaste.Name = "tbtnPaste"
        '
        'tbtnUndo
        '
        Me.tbtnUndo.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        resources.ApplyResources(Me.tbtnUndo, "tbtnUndo")
        Me.tbtnUndo.DropDownControl = Me.PopupControlContainerUndo
        Me.tbtnUndo.Enabled = False
        Me.tbtnUndo.Id = 28
        Me.tbtnUndo.ImageOptions.ImageIndex = 7
        Me.tbtnUndo.ItemShortcut = New DevExpress.XtraBars.BarShortcut((CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)))
        Me.tbtnUndo.Name = "tbtnUndo"
        '
        'PopupControlContainerUndo
        '
        Me.PopupControlContainerUndo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PopupControlContainerUndo.Controls.Add(Me.gdundo)
        resources.ApplyResources(Me.PopupControlContainerUndo, "PopupControlContainerUndo")
        Me.PopupControlContainerUndo.Name = "PopupControlContainerUndo"
        Me.PopupControlContainerUndo.Ribbon = Me.RibbonControl1
        '
        'gdundo
        '
        resources.ApplyResources(Me.gdundo, "gdundo")
        Me.gdundo.MainView = Me.gvUndo
        Me.gdundo.MenuManager = Me.RibbonControl1
        Me.gdundo.Name = "gdundo"
        Me.gdundo.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvUndo})
        '
        'gvUndo
        '
        Me.gvUndo.GridControl = Me.gdundo
        Me.gvUndo.Name = "gvUndo"
        Me.gvUndo.OptionsBehavior.Editable = False
        Me.gvUndo.OptionsCustomization.AllowColumnMoving = False
        Me.gvUndo.OptionsCustomization.AllowColumnResizing = False
        Me.gvUndo.OptionsCustomization.AllowFilter = False
        Me.gvUndo.OptionsCustomization.AllowGroup = False
        Me.gvUndo.OptionsCustomization.AllowQuickHideColumns = False
        Me.gvUndo.OptionsCustomization.AllowSort = False
        Me.gvUndo.OptionsMenu.EnableColumnMenu = False
        Me.gvUndo.OptionsMenu.EnableFooterMenu = False
        Me.gvUndo.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvUndo.OptionsSelection.MultiSelect = True
        Me.gvUndo.OptionsView.ShowColumnHeaders = False
        Me.gvUndo.OptionsView.ShowDetailButtons = False
        Me.gvUndo.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvUndo.OptionsView.ShowGroupExpandCollapseButtons = False
        Me.gvUndo.OptionsView.ShowGroupPanel = False
        Me.gvUndo.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvUndo.OptionsView.ShowIndicator = False
        Me.gvUndo.OptionsView.ShowPreviewRowLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvUndo.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'tbtnReset
        '
        resources.ApplyResources(Me.tbtnReset, "tbtnReset")
        Me.tbtnReset.Id = 29
        Me.tbtnReset.ImageOptions.Image = CType(resources.GetObject("tbtnReset.ImageOptions.Image"), System.Drawing.Image)
        Me.tbtnReset.Name = "tbtnReset"
        Me.tbtnReset.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'tbtnToBW
        '
        resources.ApplyResources(Me.tbtnToBW, "tbtnToBW")
        Me.tbtnToBW.Id = 30
        Me.tbtnToBW.ImageOptions.ImageIndex = 23
        Me.tbtnToBW.Name = "tbtnToBW"
        Me.tbtnToBW.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'tbtnToGrey
        '
        resources.ApplyResources(Me.tbtnToGrey, "tbtnToGrey")
        Me.tbtnToGrey.Id = 31
        Me.tbtnToGrey.ImageOptions.ImageIndex = 22
        Me.tbtnToGrey.Name = "tbtnToGrey"
        Me.tbtnToGrey.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        '
        'tbtnToRGB
        '
        Me.tbtnToRGB.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        resources.ApplyResources(Me.tbtnToRGB, "tbtnToRGB")
        Me.tbtnToRGB.DropDownControl = Me.PopupMenuColor
        Me.tbtnToRGB.Id = 32
        Me.tbtnToRGB.Name = "tbtnToRGB"
        '
        'PopupMenuColor
        '
        Me.PopupMenuColor.ItemLinks.Add(Me.btnRed)
        Me.PopupMenuColor.ItemLinks.Add(Me.btnGreen)
        Me.PopupMenuColor.ItemLinks.Add(Me.btnblue)
        Me.PopupMenuColor.Name = "PopupMenuColor"
        Me.PopupMenuColor.Ribbon = Me.RibbonControl1
        '
        'btnRed
        '
        resources.ApplyResources(Me.btnRed, "btnRed")
        Me.btnRed.Edit = Me.rptRed
        Me.btnRed.Id = 33
        Me.btnRed.ImageOptions.ImageIndex = 21
        Me.btnRed.Name = "btnRed"
        '
        'rptRed
        '
        Me.rptRed.Name = "rptRed"
        '
        'btnGreen
        '
        resources.ApplyResources(Me.btnGreen, "btnGreen")
        Me.btnGreen.Edit = Me.rptGreen
        Me.btnGreen.Id = 34
        Me.btnGreen.ImageOptions.ImageIndex = 20
        Me.btnGreen.Name = "btnGreen"
        '
        'rptGreen
        '
        Me.rptGreen.Name = "rptGreen"
        '
        'btnblue
        '
        resources.ApplyResources(Me.btnblue, "btnblue")
        Me.btnblue.Edit = Me.rptblue
        Me.btnblue.Id = 35
        Me.btnblue.ImageOptions.ImageIndex = 16
        Me.btnblue.Name = "btnblue"
        '
        'rptblue
        '
        Me.rptblue.Name = "rptblue"
        '
        'tbtnLine
        '
        resources.ApplyResources(Me.tbtnLine, "tbtnLine")
        Me.tbtnLine.Id = 36
        Me.tbtnLine.Name = "tbtnLine"
        Me.tbtnLine.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'tbtnSquare
        '
        resources.ApplyResources(Me.tbtnSquare, "tbtnSquare")
        Me.tbtnSquare.Id = 37
        Me.tbtnSquare.Name = "tbtnSquare"
        Me.tbtnSquare.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'tbtnStamp
        '
        resources.ApplyResources(Me.tbtnStamp, "tbtnStamp")
        Me.tbtnStamp.Id = 38
        Me.tbtnStamp.Name = "tbtnStamp"
        Me.tbtnStamp.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'tbtnStickynote
        '
        resources.ApplyResources(Me.tbtnStickynote, "tbtnStickynote")
        Me.tbtnStickynote.Id = 39
        Me.tbtnStickynote.Name = "tbtnStickynote"
        Me.tbtnStickynote.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'tbtnHolePunch
        '
        Me.tbtnHolePunch.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        resources.ApplyResources(Me.tbtnHolePunch, "tbtnHolePunch")
        Me.tbtnHolePunch.DropDownControl = Me.PopupMenuPunchHole
        Me.tbtnHolePunch.Id = 40
        Me.tbtnHolePunch.ImageOptions.LargeImage = CType(resources.GetObject("tbtnHolePunch.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tbtnHolePunch.Name = "tbtnHolePunch"
        Me.tbtnHolePunch.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'PopupMenuPunchHole
        '
        Me.PopupMenuPunchHole.ItemLinks.Add(Me.tbtnApplytoall_punchhole)
        Me.PopupMenuPunchHole.Name = "PopupMenuPunchHole"
        Me.PopupMenuPunchHole.Ribbon = Me.RibbonControl1
        '
        'tbtnApplytoall_punchhole
        '
        resources.ApplyResources(Me.tbtnApplytoall_punchhole, "tbtnApplytoall_punchhole")
        Me.tbtnApplytoall_punchhole.Id = 108
        Me.tbtnApplytoall_punchhole.Name = "tbtnApplytoall_punchhole"
        '
        'tbtnImgSign
        '
        Me.tbtnImgSign.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnImgSign, "tbtnImgSign")
        Me.tbtnImgSign.Id = 42
        Me.tbtnImgSign.ImageOptions.LargeImage = CType(resources.GetObject("tbtnImgSign.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tbtnImgSign.Name = "tbtnImgSign"
        Me.tbtnImgSign.RibbonStyle = CType((DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large Or DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithoutText), DevExpress.XtraBars.Ribbon.RibbonItemStyles)
        Me.tbtnImgSign.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnApplyCleanup
        '
        Me.tbtnApplyCleanup.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        resources.ApplyResources(Me.tbtnApplyCleanup, "tbtnApplyCleanup")
        Me.tbtnApplyCleanup.DropDownControl = Me.popcleanup
        Me.tbtnApplyCleanup.Id = 47
        Me.tbtnApplyCleanup.ImageOptions.LargeImage = CType(resources.GetObject("tbtnApplyCleanup.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tbtnApplyCleanup.ItemAppearance.Normal.Options.UseBorderColor = True
        Me.tbtnApplyCleanup.Name = "tbtnApplyCleanup"
        Me.tbtnApplyCleanup.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'popcleanup
        '
        Me.popcleanup.ItemLinks.Add(Me.tbtnapplycleanuptoall)
        Me.popcleanup.ItemLinks.Add(Me.tbtnSettings_EdgeFillup)
        Me.popcleanup.Name = "popcleanup"
        Me.popcleanup.Ribbon = Me.RibbonControl1
        '
        'tbtnapplycleanuptoall
        '
        resources.ApplyResources(Me.tbtnapplycleanuptoall, "tbtnapplycleanuptoall")
        Me.tbtnapplycleanuptoall.Id = 85
        Me.tbtnapplycleanuptoall.Name = "tbtnapplycleanuptoall"
        '
        'tbtnSettings_EdgeFillup
        '
        resources.ApplyResources(Me.tbtnSettings_EdgeFillup, "tbtnSettings_EdgeFillup")
        Me.tbtnSettings_EdgeFillup.Id = 105
        Me.tbtnSettings_EdgeFillup.Name = "tbtnSettings_EdgeFillup"
        '
        'tbtnExtractpg
        '
        resources.ApplyResources(Me.tbtnExtractpg, "tbtnExtractpg")
        Me.tbtnExtractpg.Id = 49
        Me.tbtnExtractpg.Name = "tbtnExtractpg"
        Me.tbtnExtractpg.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        Me.tbtnExtractpg.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnInsertPg
        '
        resources.ApplyResources(Me.tbtnInsertPg, "tbtnInsertPg")
        Me.tbtnInsertPg.Id = 50
        Me.tbtnInsertPg.Name = "tbtnInsertPg"
        Me.tbtnInsertPg.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        Me.tbtnInsertPg.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarButtonItem1
        '
        resources.ApplyResources(Me.BarButtonItem1, "BarButtonItem1")
        Me.BarButtonItem1.Id = 51
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarButtonItem2
        '
        resources.ApplyResources(Me.BarButtonItem2, "BarButtonItem2")
        Me.BarButtonItem2.Id = 52
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarButtonItem3
        '
        resources.ApplyResources(Me.BarButtonItem3, "BarButtonItem3")
        Me.BarButtonItem3.Id = 53
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'tbtnToColor
        '
        Me.tbtnToColor.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        resources.ApplyResources(Me.tbtnToColor, "tbtnToColor")
        Me.tbtnToColor.DropDownControl = Me.PopupMenuColor
        Me.tbtnToColor.Id = 55
        Me.tbtnToColor.ImageOptions.ImageIndex = 24
        Me.tbtnToColor.Name = "tbtnToColor"
        Me.tbtnToColor.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        Me.tbtnToColor.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarButtonItem4
        '
        resources.ApplyResources(Me.BarButtonItem4, "BarButtonItem4")
        Me.BarButtonItem4.Id = 89
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'BarButtonItem5
        '
        resources.ApplyResources(Me.BarButtonItem5, "BarButtonItem5")
        Me.BarButtonItem5.Id = 90
        Me.BarButtonItem5.Name = "BarButtonItem5"
        '
        'BarButtonItem6
        '
        resources.ApplyResources(Me.BarButtonItem6, "BarButtonItem6")
        Me.BarButtonItem6.Id = 91
        Me.BarButtonItem6.Name = "BarButtonItem6"
        '
        'tbtnHighlight
        '
        Me.tbtnHighlight.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        resources.ApplyResources(Me.tbtnHighlight, "tbtnHighlight")
        Me.tbtnHighlight.DropDownControl = Me.popmenuHighlight
        Me.tbtnHighlight.Id = 92
        Me.tbtnHighlight.ImageOptions.Image = My.Resources.Resources.highlight_yellow
        Me.tbtnHighlight.Name = "tbtnHighlight"
        Me.tbtnHighlight.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'popmenuHighlight
        '
        Me.popmenuHighlight.ItemLinks.Add(Me.popGreen)
        Me.popmenuHighlight.ItemLinks.Add(Me.popYellow)
        Me.popmenuHighlight.Name = "popmenuHighlight"
        Me.popmenuHighlight.Ribbon = Me.RibbonControl1
        '
        'popGreen
        '
        resources.ApplyResources(Me.popGreen, "popGreen")
        Me.popGreen.Edit = Me.RepositoryItemColorPickEditGreen
        Me.popGreen.EditValue = "128, 255, 128"
        Me.popGreen.Id = 94
        Me.popGreen.Name = "popGreen"
        '
        'RepositoryItemColorPickEditGreen
        '
        Me.RepositoryItemColorPickEditGreen.Appearance.BackColor = CType(resources.GetObject("RepositoryItemColorPickEditGreen.Appearance.BackColor"), System.Drawing.Color)
        Me.RepositoryItemColorPickEditGreen.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.RepositoryItemColorPickEditGreen, "RepositoryItemColorPickEditGreen")
        Me.RepositoryItemColorPickEditGreen.AutomaticColor = System.Drawing.Color.Black
        Me.RepositoryItemColorPickEditGreen.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemColorPickEditGreen.ButtonsStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemColorPickEditGreen.ColorAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.RepositoryItemColorPickEditGreen.Name = "RepositoryItemColorPickEditGreen"
        Me.RepositoryItemColorPickEditGreen.ReadOnly = True
        Me.RepositoryItemColorPickEditGreen.ShowColorDialog = False
        Me.RepositoryItemColorPickEditGreen.ShowCustomColors = False
        Me.RepositoryItemColorPickEditGreen.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.Never
        '
        'popYellow
        '
        resources.ApplyResources(Me.popYellow, "popYellow")
        Me.popYellow.Edit = Me.RepositoryItemColorPickEditYellow
        Me.popYellow.EditValue = "255, 255, 128"
        Me.popYellow.Id = 93
        Me.popYellow.Name = "popYellow"
        '
        'RepositoryItemColorPickEditYellow
        '
        resources.ApplyResources(Me.RepositoryItemColorPickEditYellow, "RepositoryItemColorPickEditYellow")
        Me.RepositoryItemColorPickEditYellow.AutomaticColor = System.Drawing.Color.Black
        Me.RepositoryItemColorPickEditYellow.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemColorPickEditYellow.ColorAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.RepositoryItemColorPickEditYellow.Name = "RepositoryItemColorPickEditYellow"
        Me.RepositoryItemColorPickEditYellow.ReadOnly = True
        Me.RepositoryItemColorPickEditYellow.ShowColorDialog = False
        Me.RepositoryItemColorPickEditYellow.ShowCustomColors = False
        Me.RepositoryItemColorPickEditYellow.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.Never
        '
        'tbtnFlip
        '
        resources.ApplyResources(Me.tbtnFlip, "tbtnFlip")
        Me.tbtnFlip.Id = 118
        Me.tbtnFlip.ImageOptions.Image = CType(resources.GetObject("tbtnFlip.ImageOptions.Image"), System.Drawing.Image)
        Me.tbtnFlip.ImageOptions.LargeImage = CType(resources.GetObject("tbtnFlip.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tbtnFlip.Name = "tbtnFlip"
        Me.tbtnFlip.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'tbtnFlipX
        '
        resources.ApplyResources(Me.tbtnFlipX, "tbtnFlipX")
        Me.tbtnFlipX.Id = 119
        Me.tbtnFlipX.Name = "tbtnFlipX"
        '
        'tbtnFlipY
        '
        resources.ApplyResources(Me.tbtnFlipY, "tbtnFlipY")
        Me.tbtnFlipY.Id = 120
        Me.tbtnFlipY.Name = "tbtnFlipY"
        '
        'tbtnEmail
        '
        resources.ApplyResources(Me.tbtnEmail, "tbtnEmail")
        Me.tbtnEmail.CategoryGuid = New System.Guid("6ffddb2b-9015-4d97-a4c1-91613e0ef537")
        Me.tbtnEmail.Id = 1
        Me.tbtnEmail.ImageOptions.Image = CType(resources.GetObject("tbtnEmail.ImageOptions.Image"), System.Drawing.Image)
        Me.tbtnEmail.ImageOptions.LargeImage = CType(resources.GetObject("tbtnEmail.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tbtnEmail.Name = "tbtnEmail"
        Me.tbtnEmail.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'tbtnSaveas
        '
        resources.ApplyResources(Me.tbtnSaveas, "tbtnSaveas")
        Me.tbtnSaveas.CategoryGuid = New System.Guid("6ffddb2b-9015-4d97-a4c1-91613e0ef537")
        Me.tbtnSaveas.Id = 2
        Me.tbtnSaveas.ImageOptions.Image = CType(resources.GetObject("tbtnSaveas.ImageOptions.Image"), System.Drawing.Image)
        Me.tbtnSaveas.ImageOptions.LargeImage = CType(resources.GetObject("tbtnSaveas.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tbtnSaveas.Name = "tbtnSaveas"
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1, Me.Export, Me.RibbonPageGroup12, Me.RibbonPageGroup8, Me.RibbonPageGroup5, Me.RibbonPageGroup3, Me.RibbonPageGroup4, Me.RibbonPageGroup2, Me.RibbonPageGroup9, Me.RibbonPageGroup7, Me.RibbonPageGroup6, Me.RibbonPageGroup14})
        Me.RibbonPage1.Name = "RibbonPage1"
        resources.ApplyResources(Me.RibbonPage1, "RibbonPage1")
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.btnCheckIn)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.btnUndoCheckout)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        '
        'Export
        '
        Me.Export.AllowMinimize = False
        Me.Export.ItemLinks.Add(Me.tbtnSaveas)
        Me.Export.ItemLinks.Add(Me.tbtnEmail)
        Me.Export.Name = "Export"
        resources.ApplyResources(Me.Export, "Export")
        '
        'RibbonPageGroup12
        '
        Me.RibbonPageGroup12.AllowMinimize = False
        Me.RibbonPageGroup12.AllowTextClipping = False
        Me.RibbonPageGroup12.ItemLinks.Add(Me.tbtnImgSign)
        Me.RibbonPageGroup12.ItemLinks.Add(Me.btnRedact)
        Me.RibbonPageGroup12.Name = "RibbonPageGroup12"
        resources.ApplyResources(Me.RibbonPageGroup12, "RibbonPageGroup12")
        '
        'RibbonPageGroup8
        '
        Me.RibbonPageGroup8.ItemLinks.Add(Me.tbtnApplyCleanup)
        Me.RibbonPageGroup8.ItemLinks.Add(Me.tbtnHolePunch)
        Me.RibbonPageGroup8.ItemLinks.Add(Me.tbtnDespeckle)
        Me.RibbonPageGroup8.ItemLinks.Add(Me.tbtnErase)
        Me.RibbonPageGroup8.ItemLinks.Add(Me.tbtnRemBorder)
        Me.RibbonPageGroup8.Name = "RibbonPageGroup8"
        resources.ApplyResources(Me.RibbonPageGroup8, "RibbonPageGroup8")
        '
        'RibbonPageGroup5
        '
        Me.RibbonPageGroup5.AllowMinimize = False
        Me.RibbonPageGroup5.ItemLinks.Add(Me.tbtnDeskew)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.tbtnCrop)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.tbtnDilate)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.tbtnErode)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.tbtnNegate)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.tbtnFlip)
        Me.RibbonPageGroup5.Name = "RibbonPageGroup5"
        resources.ApplyResources(Me.RibbonPageGroup5, "RibbonPageGroup5")
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.AllowMinimize = False
        Me.RibbonPageGroup3.ItemLinks.Add(Me.btnRotateleft)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.tbtnRotateRight)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        resources.ApplyResources(Me.RibbonPageGroup3, "RibbonPageGroup3")
        '
        'RibbonPageGroup4
        '
        Me.RibbonPageGroup4.AllowMinimize = False
        Me.RibbonPageGroup4.ImageIndex = 13
        Me.RibbonPageGroup4.ItemLinks.Add(Me.tbtnDelete)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.tbtnDeletetillend)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.tbtnDelBlnPg)
        Me.RibbonPageGroup4.Name = "RibbonPageGroup4"
        Me.RibbonPageGroup4.ShowCaptionButton = False
        resources.ApplyResources(Me.RibbonPageGroup4, "RibbonPageGroup4")
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.AllowMinimize = False
        Me.RibbonPageGroup2.AllowTextClipping = False
        Me.RibbonPageGroup2.ItemLinks.Add(Me.tbtnHighlight)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.ShowCaptionButton = False
        resources.ApplyResources(Me.RibbonPageGroup2, "RibbonPageGroup2")
        '
        'RibbonPageGroup9
        '
        Me.RibbonPageGroup9.AllowMinimize = False
        Me.RibbonPageGroup9.ItemLinks.Add(Me.tbtnUndo)
        Me.RibbonPageGroup9.ItemLinks.Add(Me.tbtnReset)
        Me.RibbonPageGroup9.Name = "RibbonPageGroup9"
        Me.RibbonPageGroup9.ShowCaptionButton = False
        resources.ApplyResources(Me.RibbonPageGroup9, "RibbonPageGroup9")
        '
        'RibbonPageGroup7
        '
        Me.RibbonPageGroup7.Glyph = CType(resources.GetObject("RibbonPageGroup7.Glyph"), System.Drawing.Image)
        Me.RibbonPageGroup7.ItemLinks.Add(Me.tbtnToBW)
        Me.RibbonPageGroup7.ItemLinks.Add(Me.tbtnToGrey)
        Me.RibbonPageGroup7.ItemLinks.Add(Me.tbtnToColor)
        Me.RibbonPageGroup7.Name = "RibbonPageGroup7"
        resources.ApplyResources(Me.RibbonPageGroup7, "RibbonPageGroup7")
        '
        'RibbonPageGroup6
        '
        Me.RibbonPageGroup6.Glyph = CType(resources.GetObject("RibbonPageGroup6.Glyph"), System.Drawing.Image)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.tbtnContrast)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.tbtnBrightness)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.tbtnGamma)
        Me.RibbonPageGroup6.Name = "RibbonPageGroup6"
        resources.ApplyResources(Me.RibbonPageGroup6, "RibbonPageGroup6")
        '
        'RibbonPageGroup14
        '
        Me.RibbonPageGroup14.AllowMinimize = False
        Me.RibbonPageGroup14.AllowTextClipping = False
        Me.RibbonPageGroup14.ItemLinks.Add(Me.tbtnExtractpg)
        Me.RibbonPageGroup14.ItemLinks.Add(Me.tbtnInsertPg)
        Me.RibbonPageGroup14.Name = "RibbonPageGroup14"
        Me.RibbonPageGroup14.ShowCaptionButton = False
        resources.ApplyResources(Me.RibbonPageGroup14, "RibbonPageGroup14")
        Me.RibbonPageGroup14.Visible = False
        '
        'RepositoryItemSpinEdit_top
        '
        resources.ApplyResources(Me.RepositoryItemSpinEdit_top, "RepositoryItemSpinEdit_top")
        Me.RepositoryItemSpinEdit_top.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemSpinEdit_top.Name = "RepositoryItemSpinEdit_top"
        '
        'RepositoryItemSpinEdit_bottom
        '
        resources.ApplyResources(Me.RepositoryItemSpinEdit_bottom, "RepositoryItemSpinEdit_bottom")
        Me.RepositoryItemSpinEdit_bottom.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemSpinEdit_bottom.Name = "RepositoryItemSpinEdit_bottom"
        '
        'RepositoryItemSpinEdit_left
        '
        resources.ApplyResources(Me.RepositoryItemSpinEdit_left, "RepositoryItemSpinEdit_left")
        Me.RepositoryItemSpinEdit_left.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemSpinEdit_left.Name = "RepositoryItemSpinEdit_left"
        '
        'RepositoryItemSpinEdit_right
        '
        resources.ApplyResources(Me.RepositoryItemSpinEdit_right, "RepositoryItemSpinEdit_right")
        Me.RepositoryItemSpinEdit_right.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemSpinEdit_right.Name = "RepositoryItemSpinEdit_right"
        '
        'RepositoryItemColorPickEdit_edgeclean
        '
        resources.ApplyResources(Me.RepositoryItemColorPickEdit_edgeclean, "RepositoryItemColorPickEdit_edgeclean")
        Me.RepositoryItemColorPickEdit_edgeclean.AutomaticColor = System.Drawing.Color.Black
        Me.RepositoryItemColorPickEdit_edgeclean.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemColorPickEdit_edgeclean.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemColorPickEdit_edgeclean.Name = "RepositoryItemColorPickEdit_edgeclean"
        '
        'GdViewer1
        '
        Me.GdViewer1.AllowDropFile = False
        Me.GdViewer1.AnimateGIF = False
        Me.GdViewer1.AnnotationDropShadow = False
        resources.ApplyResources(Me.GdViewer1, "GdViewer1")
        Me.GdViewer1.BackColor = System.Drawing.Color.Silver
        Me.GdViewer1.BackgroundImage = Nothing
        Me.GdViewer1.ContinuousViewMode = True
        Me.GdViewer1.Cursor = System.Windows.Forms.Cursors.Default
        Me.GdViewer1.DisplayQuality = CType(2, GdPicture10.DisplayQuality)
        Me.GdViewer1.DisplayQualityAuto = False
        Me.GdViewer1.DocumentAlignment = CType(2, GdPicture10.ViewerDocumentAlignment)
        Me.GdViewer1.DocumentPosition = CType(2, GdPicture10.ViewerDocumentPosition)
        Me.GdViewer1.EnabledProgressBar = True
        Me.GdViewer1.EnableICM = False
        Me.GdViewer1.EnableMenu = False
        Me.GdViewer1.EnableMouseWheel = True
        Me.GdViewer1.ForceScrollBars = False
        Me.GdViewer1.ForceTemporaryModeForImage = False
        Me.GdViewer1.ForceTemporaryModeForPDF = False
        Me.GdViewer1.ForeColor = System.Drawing.Color.Black
        Me.GdViewer1.Gamma = 1.0!
        Me.GdViewer1.HQAnnotationRendering = True
        Me.GdViewer1.IgnoreDocumentResolution = False
        Me.GdViewer1.KeepDocumentPosition = True
        Me.GdViewer1.LockViewer = False
        Me.GdViewer1.MagnifierHeight = 90
        Me.GdViewer1.MagnifierWidth = 160
        Me.GdViewer1.MagnifierZoomX = 2.0!
        Me.GdViewer1.MagnifierZoomY = 2.0!
        Me.GdViewer1.MouseButtonForMouseMode = CType(1, GdPicture10.MouseButton)
        Me.GdViewer1.MouseMode = CType(2, GdPicture10.ViewerMouseMode)
        Me.GdViewer1.MouseWheelMode = CType(1, GdPicture10.ViewerMouseWheelMode)
        Me.GdViewer1.Name = "GdViewer1"
        Me.GdViewer1.OptimizeDrawingSpeed = True
        Me.GdViewer1.PdfDisplayFormField = True
        Me.GdViewer1.PdfEnableFileLinks = True
        Me.GdViewer1.PdfEnableLinks = True
        Me.GdViewer1.PdfShowDialogForPassword = True
        Me.GdViewer1.PdfVerifyDigitalCertificates = False
        Me.GdViewer1.RectBorderColor = System.Drawing.Color.Blue
        Me.GdViewer1.RectBorderSize = 1
        Me.GdViewer1.RectIsEditable = True
        Me.GdViewer1.RegionsAreEditable = True
        Me.GdViewer1.ScrollBars = True
        Me.GdViewer1.ScrollLargeChange = CType(50, Short)
        Me.GdViewer1.ScrollSmallChange = CType(1, Short)
        Me.GdViewer1.SilentMode = False
        Me.GdViewer1.Zoom = 0.001R
        Me.GdViewer1.ZoomCenterAtMousePosition = False
        Me.GdViewer1.ZoomMode = CType(2, GdPicture10.ViewerZoomMode)
        Me.GdViewer1.ZoomStep = 25
        '
        'BarManagerMain
        '
        Me.BarManagerMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.BarCrop, Me.barview})
        Me.BarManagerMain.DockControls.Add(Me.barDockControlTop)
        Me.BarManagerMain.DockControls.Add(Me.barDockControlBottom)
        Me.BarManagerMain.DockControls.Add(Me.barDockControlLeft)
        Me.BarManagerMain.DockControls.Add(Me.barDockControlRight)
        Me.BarManagerMain.Form = Me
        Me.BarManagerMain.Images = Me.ImageCollectionMain
        Me.BarManagerMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnPrevPg, Me.btnNextPg, Me.bstpage, Me.tbtnCropHt, Me.tbtnCropWd, Me.tbtnApplyCrop, Me.tbtnResetCrop, Me.tbtnCloseCrop, Me.tbtnapplytoallcrop, Me.tbtnLastPage, Me.tbtnfirstpage, Me.tbtnActualSize, Me.tbtnfitpage, Me.tbtnfitwidth, Me.tbtnfitheight, Me.tbtnpan, Me.tbtnZoom, Me.tbtnAreaSelection, Me.BarEditItem3, Me.tbtnzoomtrack, Me.tbtnmousewheel, Me.BarStaticItem2, Me.tbtnMouseWheelPageChanging, Me.tbtnMouseWheelPageScrolling, Me.tbtnMouseWheelZoomChanging, Me.tspngoto, Me.bstGoTo, Me.BarStaticItem1, Me.BarStaticItem3})
        Me.BarManagerMain.MaxItemId = 32
        Me.BarManagerMain.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemSpinEditCropHt, Me.RepositoryItemSpinEditCropWd, Me.RepositoryItemTrackBar1, Me.RepositoryItemZoomTrackBarViewer, Me.RepositoryItemSpinEditGoTo})
        Me.BarManagerMain.StatusBar = Me.barview
        '
        'BarCrop
        '
        Me.BarCrop.BarName = "BarCrop"
        Me.BarCrop.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Floating
        Me.BarCrop.DockCol = 0
        Me.BarCrop.DockRow = 0
        Me.BarCrop.FloatLocation = New System.Drawing.Point(879, 626)
        Me.BarCrop.FloatSize = New System.Drawing.Size(206, 76)
        Me.BarCrop.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnCropHt), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnCropWd), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnApplyCrop), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnResetCrop), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnCloseCrop), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnapplytoallcrop)})
        Me.BarCrop.OptionsBar.AllowQuickCustomization = False
        Me.BarCrop.OptionsBar.DisableClose = True
        Me.BarCrop.OptionsBar.DisableCustomization = True
        Me.BarCrop.OptionsBar.RotateWhenVertical = False
        resources.ApplyResources(Me.BarCrop, "BarCrop")
        Me.BarCrop.Visible = False
        '
        'tbtnCropHt
        '
        resources.ApplyResources(Me.tbtnCropHt, "tbtnCropHt")
        Me.tbtnCropHt.Edit = Me.RepositoryItemSpinEditCropHt
        Me.tbtnCropHt.Id = 5
        Me.tbtnCropHt.Name = "tbtnCropHt"
        Me.tbtnCropHt.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'RepositoryItemSpinEditCropHt
        '
        resources.ApplyResources(Me.RepositoryItemSpinEditCropHt, "RepositoryItemSpinEditCropHt")
        Me.RepositoryItemSpinEditCropHt.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemSpinEditCropHt.IsFloatValue = False
        Me.RepositoryItemSpinEditCropHt.Mask.EditMask = resources.GetString("RepositoryItemSpinEditCropHt.Mask.EditMask")
        Me.RepositoryItemSpinEditCropHt.MaxValue = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.RepositoryItemSpinEditCropHt.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RepositoryItemSpinEditCropHt.Name = "RepositoryItemSpinEditCropHt"
        '
        'tbtnCropWd
        '
        resources.ApplyResources(Me.tbtnCropWd, "tbtnCropWd")
        Me.tbtnCropWd.Edit = Me.RepositoryItemSpinEditCropWd
        Me.tbtnCropWd.Id = 6
        Me.tbtnCropWd.Name = "tbtnCropWd"
        Me.tbtnCropWd.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'RepositoryItemSpinEditCropWd
        '
        resources.ApplyResources(Me.RepositoryItemSpinEditCropWd, "RepositoryItemSpinEditCropWd")
        Me.RepositoryItemSpinEditCropWd.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemSpinEditCropWd.IsFloatValue = False
        Me.RepositoryItemSpinEditCropWd.Mask.EditMask = resources.GetString("RepositoryItemSpinEditCropWd.Mask.EditMask")
        Me.RepositoryItemSpinEditCropWd.MaxValue = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.RepositoryItemSpinEditCropWd.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RepositoryItemSpinEditCropWd.Name = "RepositoryItemSpinEditCropWd"
        '
        'tbtnApplyCrop
        '
        resources.ApplyResources(Me.tbtnApplyCrop, "tbtnApplyCrop")
        Me.tbtnApplyCrop.Id = 7
        Me.tbtnApplyCrop.Name = "tbtnApplyCrop"
        Me.tbtnApplyCrop.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'tbtnResetCrop
        '
        resources.ApplyResources(Me.tbtnResetCrop, "tbtnResetCrop")
        Me.tbtnResetCrop.Id = 8
        Me.tbtnResetCrop.Name = "tbtnResetCrop"
        Me.tbtnResetCrop.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'tbtnCloseCrop
        '
        resources.ApplyResources(Me.tbtnCloseCrop, "tbtnCloseCrop")
        Me.tbtnCloseCrop.Id = 9
        Me.tbtnCloseCrop.ImageOptions.ImageIndex = 26
        Me.tbtnCloseCrop.Name = "tbtnCloseCrop"
        Me.tbtnCloseCrop.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'tbtnapplytoallcrop
        '
        resources.ApplyResources(Me.tbtnapplytoallcrop, "tbtnapplytoallcrop")
        Me.tbtnapplytoallcrop.Id = 10
        Me.tbtnapplytoallcrop.Name = "tbtnapplytoallcrop"
        Me.tbtnapplytoallcrop.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'barview
        '
        Me.barview.BarName = "barview"
        Me.barview.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.barview.DockCol = 0
        Me.barview.DockRow = 0
        Me.barview.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.barview.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem3), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnpan), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnZoom), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnmousewheel), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnfirstpage), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPrevPg), New DevExpress.XtraBars.LinkPersistInfo(Me.bstpage), New DevExpress.XtraBars.LinkPersistInfo(Me.tspngoto), New DevExpress.XtraBars.LinkPersistInfo(Me.bstGoTo), New DevExpress.XtraBars.LinkPersistInfo(Me.btnNextPg), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnLastPage), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnActualSize), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnfitpage), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnfitwidth), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnfitheight), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnzoomtrack)})
        Me.barview.OptionsBar.AllowQuickCustomization = False
        Me.barview.OptionsBar.DisableClose = True
        Me.barview.OptionsBar.DisableCustomization = True
        Me.barview.OptionsBar.DrawDragBorder = False
        Me.barview.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.barview, "barview")
        '
        'BarStaticItem3
        '
        Me.BarStaticItem3.AutoSize = DevExpress.XtraBars.BarStaticItemSize.None
        Me.BarStaticItem3.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem3.Id = 31
        Me.BarStaticItem3.Name = "BarStaticItem3"
        resources.ApplyResources(Me.BarStaticItem3, "BarStaticItem3")
        Me.BarStaticItem3.TextAlignment = System.Drawing.StringAlignment.Near
        Me.BarStaticItem3.Width = 120
        '
        'BarStaticItem2
        '
        Me.BarStaticItem2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarStaticItem2.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.BarStaticItem2.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem2.Id = 23
        Me.BarStaticItem2.Name = "BarStaticItem2"
        resources.ApplyResources(Me.BarStaticItem2, "BarStaticItem2")
        Me.BarStaticItem2.TextAlignment = System.Drawing.StringAlignment.Near
        Me.BarStaticItem2.Width = 300
        '
        'tbtnpan
        '
        resources.ApplyResources(Me.tbtnpan, "tbtnpan")
        Me.tbtnpan.Id = 17
        Me.tbtnpan.ImageOptions.ImageIndex = 32
        Me.tbtnpan.Name = "tbtnpan"
        '
        'tbtnZoom
        '
        resources.ApplyResources(Me.tbtnZoom, "tbtnZoom")
        Me.tbtnZoom.Id = 18
        Me.tbtnZoom.ImageOptions.ImageIndex = 33
        Me.tbtnZoom.Name = "tbtnZoom"
        '
        'tbtnmousewheel
        '
        Me.tbtnmousewheel.Id = 22
        Me.tbtnmousewheel.ImageOptions.ImageIndex = 6
        Me.tbtnmousewheel.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnMouseWheelPageScrolling), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnMouseWheelZoomChanging)})
        Me.tbtnmousewheel.Name = "tbtnmousewheel"
        Me.tbtnmousewheel.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'tbtnMouseWheelPageScrolling
        '
        Me.tbtnMouseWheelPageScrolling.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnMouseWheelPageScrolling, "tbtnMouseWheelPageScrolling")
        Me.tbtnMouseWheelPageScrolling.Id = 25
        Me.tbtnMouseWheelPageScrolling.Name = "tbtnMouseWheelPageScrolling"
        '
        'tbtnMouseWheelZoomChanging
        '
        Me.tbtnMouseWheelZoomChanging.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnMouseWheelZoomChanging, "tbtnMouseWheelZoomChanging")
        Me.tbtnMouseWheelZoomChanging.Id = 26
        Me.tbtnMouseWheelZoomChanging.Name = "tbtnMouseWheelZoomChanging"
        '
        'tbtnfirstpage
        '
        resources.ApplyResources(Me.tbtnfirstpage, "tbtnfirstpage")
        Me.tbtnfirstpage.Id = 12
        Me.tbtnfirstpage.ImageOptions.ImageIndex = 29
        Me.tbtnfirstpage.Name = "tbtnfirstpage"
        '
        'btnPrevPg
        '
        resources.ApplyResources(Me.btnPrevPg, "btnPrevPg")
        Me.btnPrevPg.Id = 0
        Me.btnPrevPg.ImageOptions.ImageIndex = 0
        Me.btnPrevPg.Name = "btnPrevPg"
        '
        'bstpage
        '
        Me.bstpage.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        resources.ApplyResources(Me.bstpage, "bstpage")
        Me.bstpage.Id = 2
        Me.bstpage.Name = "bstpage"
        Me.bstpage.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'tspngoto
        '
        resources.ApplyResources(Me.tspngoto, "tspngoto")
        Me.tspngoto.Edit = Me.RepositoryItemSpinEditGoTo
        Me.tspngoto.Id = 28
        Me.tspngoto.Name = "tspngoto"
        '
        'RepositoryItemSpinEditGoTo
        '
        resources.ApplyResources(Me.RepositoryItemSpinEditGoTo, "RepositoryItemSpinEditGoTo")
        Me.RepositoryItemSpinEditGoTo.IsFloatValue = False
        Me.RepositoryItemSpinEditGoTo.Mask.EditMask = resources.GetString("RepositoryItemSpinEditGoTo.Mask.EditMask")
        Me.RepositoryItemSpinEditGoTo.MaxValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RepositoryItemSpinEditGoTo.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RepositoryItemSpinEditGoTo.Name = "RepositoryItemSpinEditGoTo"
        '
        'bstGoTo
        '
        resources.ApplyResources(Me.bstGoTo, "bstGoTo")
        Me.bstGoTo.Id = 29
        Me.bstGoTo.Name = "bstGoTo"
        Me.bstGoTo.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'btnNextPg
        '
        resources.ApplyResources(Me.btnNextPg, "btnNextPg")
        Me.btnNextPg.Id = 1
        Me.btnNextPg.ImageOptions.ImageIndex = 1
        Me.btnNextPg.Name = "btnNextPg"
        '
        'tbtnLastPage
        '
        resources.ApplyResources(Me.tbtnLastPage, "tbtnLastPage")
        Me.tbtnLastPage.Id = 11
        Me.tbtnLastPage.ImageOptions.ImageIndex = 30
        Me.tbtnLastPage.Name = "tbtnLastPage"
        '
        'tbtnActualSize
        '
        resources.ApplyResources(Me.tbtnActualSize, "tbtnActualSize")
        Me.tbtnActualSize.Id = 13
        Me.tbtnActualSize.ImageOptions.ImageIndex = 31
        Me.tbtnActualSize.Name = "tbtnActualSize"
        '
        'tbtnfitpage
        '
        resources.ApplyResources(Me.tbtnfitpage, "tbtnfitpage")
        Me.tbtnfitpage.Id = 14
        Me.tbtnfitpage.ImageOptions.ImageIndex = 3
        Me.tbtnfitpage.Name = "tbtnfitpage"
        '
        'tbtnfitwidth
        '
        resources.ApplyResources(Me.tbtnfitwidth, "tbtnfitwidth")
        Me.tbtnfitwidth.Id = 15
        Me.tbtnfitwidth.ImageOptions.ImageIndex = 5
        Me.tbtnfitwidth.Name = "tbtnfitwidth"
        '
        'tbtnfitheight
        '
        resources.ApplyResources(Me.tbtnfitheight, "tbtnfitheight")
        Me.tbtnfitheight.Id = 16
        Me.tbtnfitheight.ImageOptions.ImageIndex = 4
        Me.tbtnfitheight.Name = "tbtnfitheight"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.BarStaticItem1.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem1.Id = 30
        Me.BarStaticItem1.Name = "BarStaticItem1"
        resources.ApplyResources(Me.BarStaticItem1, "BarStaticItem1")
        Me.BarStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        Me.BarStaticItem1.Width = 32
        '
        'tbtnzoomtrack
        '
        Me.tbtnzoomtrack.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        resources.ApplyResources(Me.tbtnzoomtrack, "tbtnzoomtrack")
        Me.tbtnzoomtrack.Edit = Me.RepositoryItemZoomTrackBarViewer
        Me.tbtnzoomtrack.EditValue = "100"
        Me.tbtnzoomtrack.Id = 21
        Me.tbtnzoomtrack.Name = "tbtnzoomtrack"
        Me.tbtnzoomtrack.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'RepositoryItemZoomTrackBarViewer
        '
        Me.RepositoryItemZoomTrackBarViewer.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemZoomTrackBarViewer.Maximum = 250
        Me.RepositoryItemZoomTrackBarViewer.Middle = 125
        Me.RepositoryItemZoomTrackBarViewer.Name = "RepositoryItemZoomTrackBarViewer"
        Me.RepositoryItemZoomTrackBarViewer.ScrollThumbStyle = DevExpress.XtraEditors.Repository.ScrollThumbStyle.ArrowDownRight
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        resources.ApplyResources(Me.barDockControlTop, "barDockControlTop")
        Me.barDockControlTop.Manager = Me.BarManagerMain
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        resources.ApplyResources(Me.barDockControlBottom, "barDockControlBottom")
        Me.barDockControlBottom.Manager = Me.BarManagerMain
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        resources.ApplyResources(Me.barDockControlLeft, "barDockControlLeft")
        Me.barDockControlLeft.Manager = Me.BarManagerMain
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        resources.ApplyResources(Me.barDockControlRight, "barDockControlRight")
        Me.barDockControlRight.Manager = Me.BarManagerMain
        '
        'tbtnAreaSelection
        '
        Me.tbtnAreaSelection.Id = 19
        Me.tbtnAreaSelection.ImageOptions.ImageIndex = 34
        Me.tbtnAreaSelection.Name = "tbtnAreaSelection"
        '
        'BarEditItem3
        '
        Me.BarEditItem3.Edit = Me.RepositoryItemTrackBar1
        Me.BarEditItem3.Id = 20
        Me.BarEditItem3.Name = "BarEditItem3"
        '
        'RepositoryItemTrackBar1
        '
        Me.RepositoryItemTrackBar1.Name = "RepositoryItemTrackBar1"
        '
        'tbtnMouseWheelPageChanging
        '
        Me.tbtnMouseWheelPageChanging.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnMouseWheelPageChanging, "tbtnMouseWheelPageChanging")
        Me.tbtnMouseWheelPageChanging.Id = 24
        Me.tbtnMouseWheelPageChanging.Name = "tbtnMouseWheelPageChanging"
        '
        'PopupMenu1
        '
        Me.PopupMenu1.Name = "PopupMenu1"
        Me.PopupMenu1.Ribbon = Me.RibbonControl1
        '
        'frmImageEditor
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.GdViewer1)
        Me.Controls.Add(Me.PopupControlContainerUndo)
        Me.Controls.Add(Me.RibbonControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmImageEditor"
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollectionMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenublnkpg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEditdelblnkpg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuNegate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rptContrast, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rptBrightness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rptGamma, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupControlContainerUndo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PopupControlContainerUndo.ResumeLayout(False)
        CType(Me.gdundo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvUndo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rptRed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rptGreen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rptblue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuPunchHole, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popcleanup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popmenuHighlight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemColorPickEditGreen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemColorPickEditYellow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit_top, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit_bottom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit_left, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit_right, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemColorPickEdit_edgeclean, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManagerMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEditCropHt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEditCropWd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEditGoTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemZoomTrackBarViewer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
