Partial Class frmAddFileFolder
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddFileFolder))
        Dim OptionsSpelling1 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling2 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling3 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling4 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Me.gcsource = New DevExpress.XtraEditors.GroupControl()
        Me.btnRightDropDown = New DevExpress.XtraEditors.DropDownButton()
        Me.popupOptions = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.popNewVersion = New DevExpress.XtraBars.BarButtonItem()
        Me.popSplit = New DevExpress.XtraBars.BarButtonItem()
        Me.popCopyProfile = New DevExpress.XtraBars.BarButtonItem()
        Me.barViewer = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.dcPanelPreview = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.pnlDocPrev = New System.Windows.Forms.Panel()
        Me.DvPDFViewer1 = New DVDevPDFViewer.PDFViewer()
        Me.DvDocViewer1 = New dvDocViewer.dvDocViewer()
        Me.imgViewer = New DevExpress.Utils.ImageCollection(Me.components)
        Me.bbiRotateLeft = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiRotateRight = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiZoonIn = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiZoomOut = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiAutoZoom = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiFitToScreen = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiPan = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiFirstPage = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiNextPage = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiPreviousPage = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiLastPage = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiWheel = New DevExpress.XtraBars.BarSubItem()
        Me.bbiPageChanging = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiPageScrolling = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiZoomChanging = New DevExpress.XtraBars.BarButtonItem()
        Me.popRename = New DevExpress.XtraBars.BarButtonItem()
        Me.popRemove = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnOCR = New DevExpress.XtraBars.BarButtonItem()
        Me.PopupOCRLang = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.btnSplitPDF = New DevExpress.XtraBars.BarButtonItem()
        Me.btnPreview = New DevExpress.XtraEditors.SimpleButton()
        Me.lblfilingmode = New DevExpress.XtraEditors.LabelControl()
        Me.rdgFiling = New DevExpress.XtraEditors.RadioGroup()
        Me.chkImportDelete = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOriSystem = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOCR = New DevExpress.XtraEditors.CheckEdit()
        Me.txtVersionNote = New DevExpress.XtraEditors.TextEdit()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cmdPath = New DevExpress.XtraEditors.ButtonEdit()
        Me.lblPath = New DevExpress.XtraEditors.LabelControl()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdImport = New DevExpress.XtraEditors.SimpleButton()
        Me.trvAdd = New DevExpress.XtraTreeList.TreeList()
        Me.Name_Tree = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.Path = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.Dir = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.FileFolder = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.toolTipsAddTree = New DevExpress.Utils.ToolTipController(Me.components)
        Me.grpProfProp = New DevExpress.XtraEditors.GroupControl()
        Me.gcpp = New DevExpress.XtraEditors.GroupControl()
        Me.btnApply = New DevExpress.XtraEditors.SimpleButton()
        Me.PropProf = New ProfileProperty.ProfileProperty()
        Me.Panel1 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.DvFilenameTemplate1 = New dvFilenameTemplate.dvFilenameTemplate()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.txtFilename = New DevExpress.XtraEditors.TextEdit()
        Me.cmbIcon = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.txtNotes = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.lblWF = New DevExpress.XtraEditors.LabelControl()
        Me.lkupWF = New DevExpress.XtraEditors.LookUpEdit()
        Me.btnApplytoSubFolders = New DevExpress.XtraEditors.SimpleButton()
        Me.lblSection = New DevExpress.XtraEditors.LabelControl()
        Me.lkupSection = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblDescription = New DevExpress.XtraEditors.LabelControl()
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit()
        Me.DvFilenameTemplateListing1 = New dvFilenameTemplateListing.dvFilenameTemplateListing()
        Me.pnlMain = New DevExpress.XtraEditors.PanelControl()
        Me.pnlAI = New DevExpress.XtraEditors.PanelControl()
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.pnlmiddle = New DevExpress.XtraEditors.PanelControl()
        Me.pnlbottom = New DevExpress.XtraEditors.PanelControl()
        Me.splitLeft = New DevExpress.XtraEditors.SplitterControl()
        Me.pnlTree = New DevExpress.XtraEditors.PanelControl()
        Me.lblTreeBottomLine = New DevExpress.XtraEditors.LabelControl()
        Me.lblTreeTopLine = New DevExpress.XtraEditors.LabelControl()
        Me.pnlTreeBottom = New DevExpress.XtraEditors.PanelControl()
        Me.lblCount = New DevExpress.XtraEditors.LabelControl()
        Me.pnlTreeTop = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.btnAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.btnRemove = New DevExpress.XtraEditors.SimpleButton()
        Me.PopupRename = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.SpellChecker1 = New DevExpress.XtraSpellChecker.SpellChecker(Me.components)
        CType(Me.gcsource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcsource.SuspendLayout()
        CType(Me.popupOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dcPanelPreview.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        Me.pnlDocPrev.SuspendLayout()
        CType(Me.imgViewer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupOCRLang, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdgFiling.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkImportDelete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOriSystem.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOCR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVersionNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trvAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProfProp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProfProp.SuspendLayout()
        CType(Me.gcpp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcpp.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.txtFilename.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupWF.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupSection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.pnlAI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAI.SuspendLayout()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlmiddle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlmiddle.SuspendLayout()
        CType(Me.pnlbottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlbottom.SuspendLayout()
        CType(Me.pnlTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTree.SuspendLayout()
        CType(Me.pnlTreeBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTreeBottom.SuspendLayout()
        CType(Me.pnlTreeTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTreeTop.SuspendLayout()
        CType(Me.PopupRename, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcsource
        '
        Me.gcsource.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gcsource.Controls.Add(Me.btnRightDropDown)
        Me.gcsource.Controls.Add(Me.btnPreview)
        Me.gcsource.Controls.Add(Me.lblfilingmode)
        Me.gcsource.Controls.Add(Me.rdgFiling)
        Me.gcsource.Controls.Add(Me.chkImportDelete)
        Me.gcsource.Controls.Add(Me.chkOriSystem)
        Me.gcsource.Controls.Add(Me.chkOCR)
        Me.gcsource.Controls.Add(Me.txtVersionNote)
        resources.ApplyResources(Me.gcsource, "gcsource")
        Me.gcsource.Name = "gcsource"
        Me.gcsource.ShowCaption = False
        '
        'btnRightDropDown
        '
        resources.ApplyResources(Me.btnRightDropDown, "btnRightDropDown")
        Me.btnRightDropDown.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnRightDropDown.Appearance.BorderColor = System.Drawing.Color.Transparent
        Me.btnRightDropDown.Appearance.Font = CType(resources.GetObject("btnRightDropDown.Appearance.Font"), System.Drawing.Font)
        Me.btnRightDropDown.Appearance.Options.UseBackColor = True
        Me.btnRightDropDown.Appearance.Options.UseBorderColor = True
        Me.btnRightDropDown.Appearance.Options.UseFont = True
        Me.btnRightDropDown.DropDownArrowStyle = DevExpress.XtraEditors.DropDownArrowStyle.Hide
        Me.btnRightDropDown.DropDownControl = Me.popupOptions
        Me.btnRightDropDown.ImageOptions.ImageIndex = CType(resources.GetObject("btnRightDropDown.ImageOptions.ImageIndex"), Integer)
        Me.btnRightDropDown.ImageOptions.ImageList = Me.imgViewer
        Me.btnRightDropDown.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnRightDropDown.MenuManager = Me.barViewer
        Me.btnRightDropDown.Name = "btnRightDropDown"
        Me.btnRightDropDown.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        '
        'popupOptions
        '
        Me.popupOptions.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popNewVersion), New DevExpress.XtraBars.LinkPersistInfo(Me.popSplit), New DevExpress.XtraBars.LinkPersistInfo(Me.popCopyProfile)})
        Me.popupOptions.Manager = Me.barViewer
        Me.popupOptions.Name = "popupOptions"
        '
        'popNewVersion
        '
        resources.ApplyResources(Me.popNewVersion, "popNewVersion")
        Me.popNewVersion.Id = 86
        Me.popNewVersion.Name = "popNewVersion"
        '
        'popSplit
        '
        resources.ApplyResources(Me.popSplit, "popSplit")
        Me.popSplit.Id = 85
        Me.popSplit.Name = "popSplit"
        '
        'popCopyProfile
        '
        resources.ApplyResources(Me.popCopyProfile, "popCopyProfile")
        Me.popCopyProfile.Id = 87
        Me.popCopyProfile.Name = "popCopyProfile"
        '
        'barViewer
        '
        Me.barViewer.AllowCustomization = False
        Me.barViewer.AllowQuickCustomization = False
        Me.barViewer.AllowShowToolbarsPopup = False
        Me.barViewer.DockControls.Add(Me.barDockControlTop)
        Me.barViewer.DockControls.Add(Me.barDockControlBottom)
        Me.barViewer.DockControls.Add(Me.barDockControlLeft)
        Me.barViewer.DockControls.Add(Me.barDockControlRight)
        Me.barViewer.DockManager = Me.DockManager1
        Me.barViewer.Form = Me
        Me.barViewer.Images = Me.imgViewer
        Me.barViewer.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiRotateLeft, Me.bbiRotateRight, Me.bbiZoonIn, Me.bbiZoomOut, Me.bbiAutoZoom, Me.bbiFitToScreen, Me.bbiPan, Me.bbiFirstPage, Me.bbiNextPage, Me.bbiPreviousPage, Me.bbiLastPage, Me.bbiWheel, Me.bbiPageChanging, Me.bbiPageScrolling, Me.bbiZoomChanging, Me.popRename, Me.popRemove, Me.tbtnOCR, Me.btnSplitPDF, Me.popSplit, Me.popNewVersion, Me.popCopyProfile})
        Me.barViewer.MaxItemId = 88
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        resources.ApplyResources(Me.barDockControlTop, "barDockControlTop")
        Me.barDockControlTop.Manager = Me.barViewer
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        resources.ApplyResources(Me.barDockControlBottom, "barDockControlBottom")
        Me.barDockControlBottom.Manager = Me.barViewer
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        resources.ApplyResources(Me.barDockControlLeft, "barDockControlLeft")
        Me.barDockControlLeft.Manager = Me.barViewer
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        resources.ApplyResources(Me.barDockControlRight, "barDockControlRight")
        Me.barDockControlRight.Manager = Me.barViewer
        '
        'DockManager1
        '
        Me.DockManager1.Form = Me
        Me.DockManager1.MenuManager = Me.barViewer
        Me.DockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.dcPanelPreview})
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.MenuStrip", "System.Windows.Forms.StatusStrip", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl", "DevExpress.XtraBars.Navigation.OfficeNavigationBar", "DevExpress.XtraBars.Navigation.TileNavPane", "DevExpress.XtraBars.TabFormControl", "DevExpress.XtraBars.FluentDesignSystem.FluentDesignFormControl", "DevExpress.XtraBars.ToolbarForm.ToolbarFormControl"})
        '
        'dcPanelPreview
        '
        Me.dcPanelPreview.Controls.Add(Me.DockPanel1_Container)
        Me.dcPanelPreview.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.dcPanelPreview.ID = New System.Guid("e6a75d2e-51a9-4665-939d-67e9d457d04c")
        resources.ApplyResources(Me.dcPanelPreview, "dcPanelPreview")
        Me.dcPanelPreview.Name = "dcPanelPreview"
        Me.dcPanelPreview.Options.AllowDockAsTabbedDocument = False
        Me.dcPanelPreview.Options.AllowDockBottom = False
        Me.dcPanelPreview.Options.AllowDockFill = False
        Me.dcPanelPreview.Options.AllowDockLeft = False
        Me.dcPanelPreview.Options.AllowDockTop = False
        Me.dcPanelPreview.Options.AllowFloating = False
        Me.dcPanelPreview.Options.FloatOnDblClick = False
        Me.dcPanelPreview.Options.ShowAutoHideButton = False
        Me.dcPanelPreview.Options.ShowCloseButton = False
        Me.dcPanelPreview.Options.ShowMaximizeButton = False
        Me.dcPanelPreview.Options.ShowMinimizeButton = False
        Me.dcPanelPreview.OriginalSize = New System.Drawing.Size(138, 200)
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.pnlDocPrev)
        resources.ApplyResources(Me.DockPanel1_Container, "DockPanel1_Container")
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        '
        'pnlDocPrev
        '
        Me.pnlDocPrev.Controls.Add(Me.DvPDFViewer1)
        Me.pnlDocPrev.Controls.Add(Me.DvDocViewer1)
        resources.ApplyResources(Me.pnlDocPrev, "pnlDocPrev")
        Me.pnlDocPrev.Name = "pnlDocPrev"
        '
        'DvPDFViewer1
        '
        Me.DvPDFViewer1.ConnectionString = ""
        resources.ApplyResources(Me.DvPDFViewer1, "DvPDFViewer1")
        Me.DvPDFViewer1.DocumentLoadType = DVDevPDFViewer.PDFViewer.DocLoadType.ByID
        Me.DvPDFViewer1.FileID = Nothing
        Me.DvPDFViewer1.LookandFeel = Nothing
        Me.DvPDFViewer1.Name = "DvPDFViewer1"
        Me.DvPDFViewer1.ScaleFactor = 1.0R
        Me.DvPDFViewer1.ShowCaption = False
        Me.DvPDFViewer1.ShowDVCheckOutButton = False
        Me.DvPDFViewer1.ShowDVPrintButton = False
        Me.DvPDFViewer1.ShowDVSaveAsButton = False
        Me.DvPDFViewer1.ShowSplitButton = True
        '
        'DvDocViewer1
        '
        resources.ApplyResources(Me.DvDocViewer1, "DvDocViewer1")
        Me.DvDocViewer1.ConnectionString = ""
        Me.DvDocViewer1.DisableCheckOut = False
        Me.DvDocViewer1.DocumentLoadType = DVCommon.ModMain.DocLoadType.ByID
        Me.DvDocViewer1.FileID = Nothing
        Me.DvDocViewer1.LookandFeel = Nothing
        Me.DvDocViewer1.Name = "DvDocViewer1"
        Me.DvDocViewer1.ScaleFactor = 1.0R
        Me.DvDocViewer1.ShowCaption = False
        '
        'imgViewer
        '
        Me.imgViewer.ImageStream = CType(resources.GetObject("imgViewer.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgViewer.Images.SetKeyName(0, "FirstPage.png")
        Me.imgViewer.Images.SetKeyName(1, "LastPage.png")
        Me.imgViewer.Images.SetKeyName(2, "NextPage.png")
        Me.imgViewer.Images.SetKeyName(3, "Previous.png")
        Me.imgViewer.Images.SetKeyName(4, "rotate_left.png")
        Me.imgViewer.Images.SetKeyName(5, "rotate_right.png")
        Me.imgViewer.Images.SetKeyName(6, "zoom-1.png")
        Me.imgViewer.Images.SetKeyName(7, "zoom-2.png")
        Me.imgViewer.Images.SetKeyName(8, "Actual_Size_1.png")
        Me.imgViewer.Images.SetKeyName(9, "rubber_bandZoom.png")
        Me.imgViewer.Images.SetKeyName(10, "icon_pan.png")
        Me.imgViewer.Images.SetKeyName(11, "Delete.png")
        Me.imgViewer.Images.SetKeyName(12, "Scan_And_Insert_Pages (2).png")
        Me.imgViewer.Images.SetKeyName(13, "mouse-wheel.png")
        Me.imgViewer.Images.SetKeyName(14, "OCR_16.png")
        Me.imgViewer.Images.SetKeyName(15, "preview.png")
        Me.imgViewer.Images.SetKeyName(16, "vertical-ellipsis-circle3.png")
        Me.imgViewer.Images.SetKeyName(17, "hamburger-menu.png")
        Me.imgViewer.Images.SetKeyName(18, "horizontal-ellipsis-circle-1.png")
        Me.imgViewer.Images.SetKeyName(19, "hamburger-menu-1.png")
        '
        'bbiRotateLeft
        '
        resources.ApplyResources(Me.bbiRotateLeft, "bbiRotateLeft")
        Me.bbiRotateLeft.Id = 1
        Me.bbiRotateLeft.ImageOptions.ImageIndex = CType(resources.GetObject("bbiRotateLeft.ImageOptions.ImageIndex"), Integer)
        Me.bbiRotateLeft.Name = "bbiRotateLeft"
        '
        'bbiRotateRight
        '
        resources.ApplyResources(Me.bbiRotateRight, "bbiRotateRight")
        Me.bbiRotateRight.Id = 2
        Me.bbiRotateRight.ImageOptions.ImageIndex = CType(resources.GetObject("bbiRotateRight.ImageOptions.ImageIndex"), Integer)
        Me.bbiRotateRight.Name = "bbiRotateRight"
        '
        'bbiZoonIn
        '
        resources.ApplyResources(Me.bbiZoonIn, "bbiZoonIn")
        Me.bbiZoonIn.Id = 3
        Me.bbiZoonIn.ImageOptions.ImageIndex = CType(resources.GetObject("bbiZoonIn.ImageOptions.ImageIndex"), Integer)
        Me.bbiZoonIn.Name = "bbiZoonIn"
        '
        'bbiZoomOut
        '
        resources.ApplyResources(Me.bbiZoomOut, "bbiZoomOut")
        Me.bbiZoomOut.Id = 4
        Me.bbiZoomOut.ImageOptions.ImageIndex = CType(resources.GetObject("bbiZoomOut.ImageOptions.ImageIndex"), Integer)
        Me.bbiZoomOut.Name = "bbiZoomOut"
        '
        'bbiAutoZoom
        '
        resources.ApplyResources(Me.bbiAutoZoom, "bbiAutoZoom")
        Me.bbiAutoZoom.Id = 5
        Me.bbiAutoZoom.ImageOptions.ImageIndex = CType(resources.GetObject("bbiAutoZoom.ImageOptions.ImageIndex"), Integer)
        Me.bbiAutoZoom.Name = "bbiAutoZoom"
        '
        'bbiFitToScreen
        '
        resources.ApplyResources(Me.bbiFitToScreen, "bbiFitToScreen")
        Me.bbiFitToScreen.Id = 6
        Me.bbiFitToScreen.ImageOptions.ImageIndex = CType(resources.GetObject("bbiFitToScreen.ImageOptions.ImageIndex"), Integer)
        Me.bbiFitToScreen.Name = "bbiFitToScreen"
        '
        'bbiPan
        '
        resources.ApplyResources(Me.bbiPan, "bbiPan")
        Me.bbiPan.Id = 7
        Me.bbiPan.ImageOptions.ImageIndex = CType(resources.GetObject("bbiPan.ImageOptions.ImageIndex"), Integer)
        Me.bbiPan.Name = "bbiPan"
        '
        'bbiFirstPage
        '
        resources.ApplyResources(Me.bbiFirstPage, "bbiFirstPage")
        Me.bbiFirstPage.Id = 8
        Me.bbiFirstPage.ImageOptions.ImageIndex = CType(resources.GetObject("bbiFirstPage.ImageOptions.ImageIndex"), Integer)
        Me.bbiFirstPage.Name = "bbiFirstPage"
        '
        'bbiNextPage
        '
        resources.ApplyResources(Me.bbiNextPage, "bbiNextPage")
        Me.bbiNextPage.Id = 9
        Me.bbiNextPage.ImageOptions.ImageIndex = CType(resources.GetObject("bbiNextPage.ImageOptions.ImageIndex"), Integer)
        Me.bbiNextPage.Name = "bbiNextPage"
        '
        'bbiPreviousPage
        '
        resources.ApplyResources(Me.bbiPreviousPage, "bbiPreviousPage")
        Me.bbiPreviousPage.Id = 10
        Me.bbiPreviousPage.ImageOptions.ImageIndex = CType(resources.GetObject("bbiPreviousPage.ImageOptions.ImageIndex"), Integer)
        Me.bbiPreviousPage.Name = "bbiPreviousPage"
        '
        'bbiLastPage
        '
        resources.ApplyResources(Me.bbiLastPage, "bbiLastPage")
        Me.bbiLastPage.Id = 11
        Me.bbiLastPage.ImageOptions.ImageIndex = CType(resources.GetObject("bbiLastPage.ImageOptions.ImageIndex"), Integer)
        Me.bbiLastPage.Name = "bbiLastPage"
        '
        'bbiWheel
        '
        resources.ApplyResources(Me.bbiWheel, "bbiWheel")
        Me.bbiWheel.Id = 12
        Me.bbiWheel.ImageOptions.ImageIndex = CType(resources.GetObject("bbiWheel.ImageOptions.ImageIndex"), Integer)
        Me.bbiWheel.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPageChanging), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPageScrolling), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiZoomChanging)})
        Me.bbiWheel.Name = "bbiWheel"
        '
        'bbiPageChanging
        '
        Me.bbiPageChanging.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.bbiPageChanging, "bbiPageChanging")
        Me.bbiPageChanging.Id = 13
        Me.bbiPageChanging.Name = "bbiPageChanging"
        '
        'bbiPageScrolling
        '
        Me.bbiPageScrolling.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.bbiPageScrolling, "bbiPageScrolling")
        Me.bbiPageScrolling.Id = 14
        Me.bbiPageScrolling.Name = "bbiPageScrolling"
        '
        'bbiZoomChanging
        '
        Me.bbiZoomChanging.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.bbiZoomChanging, "bbiZoomChanging")
        Me.bbiZoomChanging.Id = 15
        Me.bbiZoomChanging.Name = "bbiZoomChanging"
        '
        'popRename
        '
        resources.ApplyResources(Me.popRename, "popRename")
        Me.popRename.Id = 18
        Me.popRename.Name = "popRename"
        '
        'popRemove
        '
        resources.ApplyResources(Me.popRemove, "popRemove")
        Me.popRemove.Id = 19
        Me.popRemove.Name = "popRemove"
        '
        'tbtnOCR
        '
        Me.tbtnOCR.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        resources.ApplyResources(Me.tbtnOCR, "tbtnOCR")
        Me.tbtnOCR.DropDownControl = Me.PopupOCRLang
        Me.tbtnOCR.Id = 83
        Me.tbtnOCR.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnOCR.ImageOptions.ImageIndex"), Integer)
        Me.tbtnOCR.Name = "tbtnOCR"
        Me.tbtnOCR.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'PopupOCRLang
        '
        Me.PopupOCRLang.Name = "PopupOCRLang"
        '
        'btnSplitPDF
        '
        resources.ApplyResources(Me.btnSplitPDF, "btnSplitPDF")
        Me.btnSplitPDF.Id = 84
        Me.btnSplitPDF.Name = "btnSplitPDF"
        '
        'btnPreview
        '
        resources.ApplyResources(Me.btnPreview, "btnPreview")
        Me.btnPreview.ImageOptions.ImageIndex = CType(resources.GetObject("btnPreview.ImageOptions.ImageIndex"), Integer)
        Me.btnPreview.ImageOptions.ImageList = Me.imgViewer
        Me.btnPreview.Name = "btnPreview"
        '
        'lblfilingmode
        '
        Me.lblfilingmode.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblfilingmode.Appearance.Options.UseBackColor = True
        Me.lblfilingmode.Appearance.Options.UseTextOptions = True
        Me.lblfilingmode.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.lblfilingmode, "lblfilingmode")
        Me.lblfilingmode.Name = "lblfilingmode"
        '
        'rdgFiling
        '
        resources.ApplyResources(Me.rdgFiling, "rdgFiling")
        Me.rdgFiling.MenuManager = Me.barViewer
        Me.rdgFiling.Name = "rdgFiling"
        Me.rdgFiling.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdgFiling.Properties.Appearance.Options.UseBackColor = True
        Me.rdgFiling.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdgFiling.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdgFiling.Properties.Items"), resources.GetString("rdgFiling.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdgFiling.Properties.Items2"), resources.GetString("rdgFiling.Properties.Items3"))})
        '
        'chkImportDelete
        '
        resources.ApplyResources(Me.chkImportDelete, "chkImportDelete")
        Me.chkImportDelete.Name = "chkImportDelete"
        Me.chkImportDelete.Properties.Appearance.Options.UseTextOptions = True
        Me.chkImportDelete.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkImportDelete.Properties.AutoHeight = CType(resources.GetObject("chkImportDelete.Properties.AutoHeight"), Boolean)
        Me.chkImportDelete.Properties.Caption = resources.GetString("chkImportDelete.Properties.Caption")
        Me.chkImportDelete.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        '
        'chkOriSystem
        '
        resources.ApplyResources(Me.chkOriSystem, "chkOriSystem")
        Me.chkOriSystem.Name = "chkOriSystem"
        Me.chkOriSystem.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOriSystem.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkOriSystem.Properties.AutoHeight = CType(resources.GetObject("chkOriSystem.Properties.AutoHeight"), Boolean)
        Me.chkOriSystem.Properties.Caption = resources.GetString("chkOriSystem.Properties.Caption")
        Me.chkOriSystem.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        '
        'chkOCR
        '
        resources.ApplyResources(Me.chkOCR, "chkOCR")
        Me.chkOCR.MenuManager = Me.barViewer
        Me.chkOCR.Name = "chkOCR"
        Me.chkOCR.Properties.Caption = resources.GetString("chkOCR.Properties.Caption")
        Me.chkOCR.Properties.ValueChecked = 1
        Me.chkOCR.Properties.ValueGrayed = 0
        Me.chkOCR.Properties.ValueUnchecked = 0
        '
        'txtVersionNote
        '
        resources.ApplyResources(Me.txtVersionNote, "txtVersionNote")
        Me.txtVersionNote.Name = "txtVersionNote"
        Me.txtVersionNote.Properties.MaxLength = 249
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtVersionNote, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtVersionNote, OptionsSpelling1)
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'cmdPath
        '
        resources.ApplyResources(Me.cmdPath, "cmdPath")
        Me.cmdPath.MenuManager = Me.barViewer
        Me.cmdPath.Name = "cmdPath"
        Me.cmdPath.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.cmdPath.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'lblPath
        '
        Me.lblPath.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblPath.Appearance.Options.UseBackColor = True
        Me.lblPath.Appearance.Options.UseTextOptions = True
        Me.lblPath.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.lblPath, "lblPath")
        Me.lblPath.Name = "lblPath"
        '
        'cmdCancel
        '
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Name = "cmdCancel"
        '
        'cmdImport
        '
        resources.ApplyResources(Me.cmdImport, "cmdImport")
        Me.cmdImport.Name = "cmdImport"
        '
        'trvAdd
        '
        Me.trvAdd.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.trvAdd.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.Name_Tree, Me.Path, Me.Dir, Me.FileFolder})
        resources.ApplyResources(Me.trvAdd, "trvAdd")
        Me.trvAdd.Name = "trvAdd"
        Me.trvAdd.OptionsBehavior.Editable = False
        Me.trvAdd.OptionsSelection.InvertSelection = True
        Me.trvAdd.OptionsSelection.MultiSelect = True
        Me.trvAdd.OptionsView.ShowColumns = False
        Me.trvAdd.OptionsView.ShowHorzLines = False
        Me.trvAdd.OptionsView.ShowIndicator = False
        Me.trvAdd.OptionsView.ShowVertLines = False
        Me.trvAdd.ToolTipController = Me.toolTipsAddTree
        '
        'Name_Tree
        '
        resources.ApplyResources(Me.Name_Tree, "Name_Tree")
        Me.Name_Tree.FieldName = "NAME"
        Me.Name_Tree.Name = "Name_Tree"
        Me.Name_Tree.OptionsColumn.AllowEdit = False
        Me.Name_Tree.OptionsColumn.AllowMove = False
        Me.Name_Tree.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.Name_Tree.OptionsColumn.AllowSize = False
        Me.Name_Tree.OptionsColumn.AllowSort = False
        '
        'Path
        '
        resources.ApplyResources(Me.Path, "Path")
        Me.Path.FieldName = "PATH"
        Me.Path.Name = "Path"
        '
        'Dir
        '
        resources.ApplyResources(Me.Dir, "Dir")
        Me.Dir.FieldName = "DIR"
        Me.Dir.Name = "Dir"
        '
        'FileFolder
        '
        resources.ApplyResources(Me.FileFolder, "FileFolder")
        Me.FileFolder.FieldName = "FILEFOLDER"
        Me.FileFolder.Name = "FileFolder"
        '
        'grpProfProp
        '
        Me.grpProfProp.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.grpProfProp.Controls.Add(Me.gcpp)
        Me.grpProfProp.Controls.Add(Me.Panel1)
        resources.ApplyResources(Me.grpProfProp, "grpProfProp")
        Me.grpProfProp.Name = "grpProfProp"
        Me.grpProfProp.ShowCaption = False
        '
        'gcpp
        '
        Me.gcpp.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gcpp.Controls.Add(Me.btnApply)
        Me.gcpp.Controls.Add(Me.PropProf)
        Me.gcpp.Controls.Add(Me.gcsource)
        resources.ApplyResources(Me.gcpp, "gcpp")
        Me.gcpp.Name = "gcpp"
        Me.gcpp.ShowCaption = False
        '
        'btnApply
        '
        resources.ApplyResources(Me.btnApply, "btnApply")
        Me.btnApply.ImageOptions.Image = CType(resources.GetObject("btnApply.ImageOptions.Image"), System.Drawing.Image)
        Me.btnApply.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnApply.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnApply.Name = "btnApply"
        '
        'PropProf
        '
        Me.PropProf.AdditionFields = Nothing
        Me.PropProf.AddMinusCol_Not_Tabstop = True
        Me.PropProf.AllowBlankValues = False
        Me.PropProf.AllowEdit = True
        Me.PropProf.AutoFillInheritedProps = False
        Me.PropProf.blnFoldrProf = False
        Me.PropProf.ClearDSLKP = False
        Me.PropProf.ConString = ""
        Me.PropProf.Default_ProfileID = Nothing
        Me.PropProf.Desc = Nothing
        resources.ApplyResources(Me.PropProf, "PropProf")
        Me.PropProf.DyanmicProp = False
        Me.PropProf.DynamicFileName = False
        Me.PropProf.DynamicFillingMode = ProfileProperty.ProfileProperty.FillingMode.FILE
        Me.PropProf.Favorites = Nothing
        Me.PropProf.FileName = Nothing
        Me.PropProf.FilenamePath = Nothing
        Me.PropProf.FillAllAvailableProfiles = False
        Me.PropProf.FlagID = CType(0, Short)
        Me.PropProf.FolderNamePath = Nothing
        Me.PropProf.FolderPath = Nothing
        Me.PropProf.GridBorerStyle = False
        Me.PropProf.IsLinkFile = False
        Me.PropProf.Mandatory_indexes = CType(resources.GetObject("PropProf.Mandatory_indexes"), System.Collections.ArrayList)
        Me.PropProf.Name = "PropProf"
        Me.PropProf.Notes = Nothing
        Me.PropProf.OCR = 0
        Me.PropProf.parentid = Nothing
        Me.PropProf.ProfileId = Nothing
        Me.PropProf.ProfProLostfocus = False
        Me.PropProf.RightPanelProfile = False
        Me.PropProf.ScaleFactor = 1.0R
        Me.PropProf.Sectionid = Nothing
        Me.PropProf.Show_lkpProfile = True
        Me.PropProf.Show_profile_link = False
        Me.PropProf.ShowBtnAICapture = True
        Me.PropProf.ShowFavLink = True
        Me.PropProf.ShowFavProfilesButton = True
        Me.PropProf.ShowOnlyMandatoryRows = False
        Me.PropProf.struseremail = Nothing
        Me.PropProf.struserfullname = Nothing
        Me.PropProf.strUserID = Nothing
        Me.PropProf.strusername = Nothing
        Me.PropProf.WFID = Nothing
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.DvFilenameTemplate1)
        Me.Panel1.Controls.Add(Me.LabelControl4)
        Me.Panel1.Controls.Add(Me.txtFilename)
        Me.Panel1.Controls.Add(Me.cmbIcon)
        Me.Panel1.Controls.Add(Me.txtNotes)
        Me.Panel1.Controls.Add(Me.LabelControl3)
        Me.Panel1.Controls.Add(Me.LabelControl2)
        Me.Panel1.Controls.Add(Me.lblWF)
        Me.Panel1.Controls.Add(Me.lkupWF)
        Me.Panel1.Controls.Add(Me.btnApplytoSubFolders)
        Me.Panel1.Controls.Add(Me.lblSection)
        Me.Panel1.Controls.Add(Me.lkupSection)
        Me.Panel1.Controls.Add(Me.lblDescription)
        Me.Panel1.Controls.Add(Me.txtDesc)
        Me.Panel1.Controls.Add(Me.DvFilenameTemplateListing1)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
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
        'LabelControl4
        '
        resources.ApplyResources(Me.LabelControl4, "LabelControl4")
        Me.LabelControl4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl4.Appearance.Options.UseBackColor = True
        Me.LabelControl4.Appearance.Options.UseTextOptions = True
        Me.LabelControl4.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl4.Name = "LabelControl4"
        '
        'txtFilename
        '
        resources.ApplyResources(Me.txtFilename, "txtFilename")
        Me.txtFilename.MenuManager = Me.barViewer
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.Properties.MaxLength = 150
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtFilename, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtFilename, OptionsSpelling2)
        '
        'cmbIcon
        '
        resources.ApplyResources(Me.cmbIcon, "cmbIcon")
        Me.cmbIcon.MenuManager = Me.barViewer
        Me.cmbIcon.Name = "cmbIcon"
        Me.cmbIcon.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbIcon.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        '
        'txtNotes
        '
        resources.ApplyResources(Me.txtNotes, "txtNotes")
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Properties.MaxLength = 249
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtNotes, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtNotes, OptionsSpelling3)
        '
        'LabelControl3
        '
        resources.ApplyResources(Me.LabelControl3, "LabelControl3")
        Me.LabelControl3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl3.Appearance.Options.UseBackColor = True
        Me.LabelControl3.Name = "LabelControl3"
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
        'btnApplytoSubFolders
        '
        resources.ApplyResources(Me.btnApplytoSubFolders, "btnApplytoSubFolders")
        Me.btnApplytoSubFolders.Name = "btnApplytoSubFolders"
        '
        'lblSection
        '
        resources.ApplyResources(Me.lblSection, "lblSection")
        Me.lblSection.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblSection.Appearance.Options.UseBackColor = True
        Me.lblSection.Name = "lblSection"
        '
        'lkupSection
        '
        resources.ApplyResources(Me.lkupSection, "lkupSection")
        Me.lkupSection.Name = "lkupSection"
        Me.lkupSection.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkupSection.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkupSection.Properties.MaxLength = 50
        Me.lkupSection.Properties.NullText = resources.GetString("lkupSection.Properties.NullText")
        Me.lkupSection.Properties.ShowFooter = False
        Me.lkupSection.Properties.ShowHeader = False
        Me.lkupSection.Properties.ValidateOnEnterKey = True
        '
        'lblDescription
        '
        resources.ApplyResources(Me.lblDescription, "lblDescription")
        Me.lblDescription.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblDescription.Appearance.Options.UseBackColor = True
        Me.lblDescription.Appearance.Options.UseTextOptions = True
        Me.lblDescription.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblDescription.Name = "lblDescription"
        '
        'txtDesc
        '
        resources.ApplyResources(Me.txtDesc, "txtDesc")
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Properties.MaxLength = 249
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtDesc, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtDesc, OptionsSpelling4)
        '
        'DvFilenameTemplateListing1
        '
        resources.ApplyResources(Me.DvFilenameTemplateListing1, "DvFilenameTemplateListing1")
        Me.DvFilenameTemplateListing1.CausesValidation = False
        Me.DvFilenameTemplateListing1.ConnectionString = ""
        Me.DvFilenameTemplateListing1.dtProp = Nothing
        Me.DvFilenameTemplateListing1.Name = "DvFilenameTemplateListing1"
        Me.DvFilenameTemplateListing1.OriginalFileName = Nothing
        Me.DvFilenameTemplateListing1.ProfileID = Nothing
        Me.DvFilenameTemplateListing1.ShowFilenameTemplate = False
        Me.DvFilenameTemplateListing1.UserID = Nothing
        '
        'pnlMain
        '
        Me.pnlMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlMain.Controls.Add(Me.pnlAI)
        Me.pnlMain.Controls.Add(Me.pnlmiddle)
        Me.pnlMain.Controls.Add(Me.pnlbottom)
        Me.pnlMain.Controls.Add(Me.splitLeft)
        Me.pnlMain.Controls.Add(Me.pnlTree)
        Me.pnlMain.Controls.Add(Me.barDockControlLeft)
        Me.pnlMain.Controls.Add(Me.barDockControlRight)
        Me.pnlMain.Controls.Add(Me.barDockControlBottom)
        Me.pnlMain.Controls.Add(Me.barDockControlTop)
        resources.ApplyResources(Me.pnlMain, "pnlMain")
        Me.pnlMain.Name = "pnlMain"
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
        Me.PictureEdit1.MenuManager = Me.barViewer
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit1.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        '
        'LabelControl5
        '
        resources.ApplyResources(Me.LabelControl5, "LabelControl5")
        Me.LabelControl5.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl5.Appearance.Options.UseBackColor = True
        Me.LabelControl5.Appearance.Options.UseTextOptions = True
        Me.LabelControl5.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControl5.Name = "LabelControl5"
        '
        'pnlmiddle
        '
        Me.pnlmiddle.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlmiddle.Controls.Add(Me.grpProfProp)
        resources.ApplyResources(Me.pnlmiddle, "pnlmiddle")
        Me.pnlmiddle.Name = "pnlmiddle"
        '
        'pnlbottom
        '
        Me.pnlbottom.Controls.Add(Me.cmdPath)
        Me.pnlbottom.Controls.Add(Me.cmdCancel)
        Me.pnlbottom.Controls.Add(Me.lblPath)
        Me.pnlbottom.Controls.Add(Me.cmdImport)
        resources.ApplyResources(Me.pnlbottom, "pnlbottom")
        Me.pnlbottom.Name = "pnlbottom"
        '
        'splitLeft
        '
        resources.ApplyResources(Me.splitLeft, "splitLeft")
        Me.splitLeft.Name = "splitLeft"
        Me.splitLeft.TabStop = False
        '
        'pnlTree
        '
        Me.pnlTree.Controls.Add(Me.trvAdd)
        Me.pnlTree.Controls.Add(Me.lblTreeBottomLine)
        Me.pnlTree.Controls.Add(Me.lblTreeTopLine)
        Me.pnlTree.Controls.Add(Me.pnlTreeBottom)
        Me.pnlTree.Controls.Add(Me.pnlTreeTop)
        resources.ApplyResources(Me.pnlTree, "pnlTree")
        Me.pnlTree.Name = "pnlTree"
        '
        'lblTreeBottomLine
        '
        resources.ApplyResources(Me.lblTreeBottomLine, "lblTreeBottomLine")
        Me.lblTreeBottomLine.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.lblTreeBottomLine.Name = "lblTreeBottomLine"
        '
        'lblTreeTopLine
        '
        resources.ApplyResources(Me.lblTreeTopLine, "lblTreeTopLine")
        Me.lblTreeTopLine.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.lblTreeTopLine.Name = "lblTreeTopLine"
        '
        'pnlTreeBottom
        '
        Me.pnlTreeBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTreeBottom.Controls.Add(Me.lblCount)
        resources.ApplyResources(Me.pnlTreeBottom, "pnlTreeBottom")
        Me.pnlTreeBottom.Name = "pnlTreeBottom"
        '
        'lblCount
        '
        Me.lblCount.Appearance.Options.UseTextOptions = True
        Me.lblCount.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.lblCount, "lblCount")
        Me.lblCount.Name = "lblCount"
        '
        'pnlTreeTop
        '
        Me.pnlTreeTop.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTreeTop.Controls.Add(Me.LabelControl1)
        Me.pnlTreeTop.Controls.Add(Me.btnAdd)
        Me.pnlTreeTop.Controls.Add(Me.btnRemove)
        resources.ApplyResources(Me.pnlTreeTop, "pnlTreeTop")
        Me.pnlTreeTop.Name = "pnlTreeTop"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl1.Appearance.Font = CType(resources.GetObject("LabelControl1.Appearance.Font"), System.Drawing.Font)
        Me.LabelControl1.Appearance.Options.UseBackColor = True
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseTextOptions = True
        Me.LabelControl1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.LabelControl1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.LabelControl1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl1.AutoEllipsis = True
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'btnAdd
        '
        Me.btnAdd.Appearance.Options.UseTextOptions = True
        Me.btnAdd.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.ImageOptions.Image = CType(resources.GetObject("btnAdd.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAdd.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnAdd.Name = "btnAdd"
        '
        'btnRemove
        '
        Me.btnRemove.Appearance.Options.UseTextOptions = True
        Me.btnRemove.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.btnRemove.ImageOptions.ImageIndex = CType(resources.GetObject("btnRemove.ImageOptions.ImageIndex"), Integer)
        Me.btnRemove.ImageOptions.ImageList = Me.imgViewer
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Me.btnRemove.Name = "btnRemove"
        '
        'PopupRename
        '
        Me.PopupRename.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popRename), New DevExpress.XtraBars.LinkPersistInfo(Me.popRemove), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSplitPDF)})
        Me.PopupRename.Manager = Me.barViewer
        Me.PopupRename.Name = "PopupRename"
        '
        'SpellChecker1
        '
        Me.SpellChecker1.Culture = New System.Globalization.CultureInfo("en-US")
        Me.SpellChecker1.ParentContainer = CType(Me, System.Windows.Forms.Control)
        '
        'frmAddFileFolder
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.dcPanelPreview)
        Me.KeyPreview = True
        Me.Name = "frmAddFileFolder"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        CType(Me.gcsource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcsource.ResumeLayout(False)
        Me.gcsource.PerformLayout()
        CType(Me.popupOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barViewer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dcPanelPreview.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        Me.pnlDocPrev.ResumeLayout(False)
        CType(Me.imgViewer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupOCRLang, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdgFiling.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkImportDelete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOriSystem.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOCR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVersionNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trvAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProfProp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProfProp.ResumeLayout(False)
        CType(Me.gcpp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcpp.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtFilename.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupWF.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupSection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        CType(Me.pnlAI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAI.ResumeLayout(False)
        Me.pnlAI.PerformLayout()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlmiddle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlmiddle.ResumeLayout(False)
        CType(Me.pnlbottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlbottom.ResumeLayout(False)
        Me.pnlbottom.PerformLayout()
        CType(Me.pnlTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTree.ResumeLayout(False)
        CType(Me.pnlTreeBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTreeBottom.ResumeLayout(False)
        Me.pnlTreeBottom.PerformLayout()
        CType(Me.pnlTreeTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTreeTop.ResumeLayout(False)
        Me.pnlTreeTop.PerformLayout()
        CType(Me.PopupRename, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
