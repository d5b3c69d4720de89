Partial Class frmSignDocument
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSignDocument))
        Me.ImageCollectionMain = New DevExpress.Utils.ImageCollection(Me.components)
        Me.GdViewerSign = New GdPicture10.GdViewer()
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.btnZoomin = New DevExpress.XtraBars.BarButtonItem()
        Me.btnzoomout = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem2 = New DevExpress.XtraBars.BarStaticItem()
        Me.tbtnThumb = New DevExpress.XtraBars.BarButtonItem()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.tbtnSignDoc = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnAddInitials = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnAddName = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnAddEmail = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnAddCompany = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnAddDesignation = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnDelSign = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem7 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem8 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarListItem1 = New DevExpress.XtraBars.BarListItem()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.btnInitial = New DevExpress.XtraEditors.SimpleButton()
        Me.btnManageSign = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSign = New DevExpress.XtraEditors.SimpleButton()
        Me.btnmytext = New DevExpress.XtraEditors.SimpleButton()
        Me.btnmydate = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCross = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCheckbox = New DevExpress.XtraEditors.SimpleButton()
        Me.btnTitle = New DevExpress.XtraEditors.SimpleButton()
        Me.btnmyCompany = New DevExpress.XtraEditors.SimpleButton()
        Me.btnmyemail = New DevExpress.XtraEditors.SimpleButton()
        Me.btnmylastname = New DevExpress.XtraEditors.SimpleButton()
        Me.btnmyfirstname = New DevExpress.XtraEditors.SimpleButton()
        Me.btnmyFullname = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlLeft = New DevExpress.XtraEditors.PanelControl()
        Me.PopupMenu2 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.PopupMenu3 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.lblSign_Text = New DevExpress.XtraEditors.LabelControl()
        Me.txtSign_Text = New DevExpress.XtraEditors.TextEdit()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.pnlright = New DevExpress.XtraEditors.PanelControl()
        Me.grpaddtext = New DevExpress.XtraEditors.GroupControl()
        Me.spnfontsize = New DevExpress.XtraEditors.SpinEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.btncancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.btnCancel_UndoCheckout = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.ImageCollectionMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLeft.SuspendLayout()
        CType(Me.PopupMenu2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSign_Text.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.pnlright, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlright.SuspendLayout()
        CType(Me.grpaddtext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpaddtext.SuspendLayout()
        CType(Me.spnfontsize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageCollectionMain
        '
        Me.ImageCollectionMain.ImageStream = CType(resources.GetObject("ImageCollectionMain.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollectionMain.Images.SetKeyName(0, "Previous.png")
        Me.ImageCollectionMain.Images.SetKeyName(1, "NextPage.png")
        Me.ImageCollectionMain.Images.SetKeyName(2, "check-in.png")
        Me.ImageCollectionMain.Images.SetKeyName(3, "Fit_Page_1.png")
        Me.ImageCollectionMain.Images.SetKeyName(4, "fit-height.png")
        Me.ImageCollectionMain.Images.SetKeyName(5, "fit-width.png")
        Me.ImageCollectionMain.Images.SetKeyName(6, "mouse-select-wheel.png")
        Me.ImageCollectionMain.Images.SetKeyName(7, "zoomi_16.png")
        Me.ImageCollectionMain.Images.SetKeyName(8, "zoomo_16.png")
        Me.ImageCollectionMain.Images.SetKeyName(9, "rotate_left.png")
        Me.ImageCollectionMain.Images.SetKeyName(10, "rotate_right.png")
        Me.ImageCollectionMain.Images.SetKeyName(11, "FirstPage.png")
        Me.ImageCollectionMain.Images.SetKeyName(12, "LastPage.png")
        Me.ImageCollectionMain.Images.SetKeyName(13, "Actual_Size_1.png")
        Me.ImageCollectionMain.Images.SetKeyName(14, "icon_pan.png")
        Me.ImageCollectionMain.Images.SetKeyName(15, "zoom.png")
        Me.ImageCollectionMain.Images.SetKeyName(16, "selectarea-2.png")
        Me.ImageCollectionMain.Images.SetKeyName(17, "signature2.png")
        Me.ImageCollectionMain.Images.SetKeyName(18, "printicon.gif")
        Me.ImageCollectionMain.Images.SetKeyName(19, "adv-sign2.png")
        Me.ImageCollectionMain.Images.SetKeyName(20, "sign-certified-blue-16.png")
        Me.ImageCollectionMain.Images.SetKeyName(21, "badge-blue.png")
        Me.ImageCollectionMain.Images.SetKeyName(22, "invalid-sign-16.png")
        Me.ImageCollectionMain.Images.SetKeyName(23, "valid-sign-2-16.png")
        Me.ImageCollectionMain.Images.SetKeyName(24, "sign-unknown-16.png")
        Me.ImageCollectionMain.Images.SetKeyName(25, "company.png")
        Me.ImageCollectionMain.Images.SetKeyName(26, "date.png")
        Me.ImageCollectionMain.Images.SetKeyName(27, "email.png")
        Me.ImageCollectionMain.Images.SetKeyName(28, "initial.png")
        Me.ImageCollectionMain.Images.SetKeyName(29, "name.png")
        Me.ImageCollectionMain.Images.SetKeyName(30, "sign.png")
        Me.ImageCollectionMain.Images.SetKeyName(31, "surname.png")
        Me.ImageCollectionMain.Images.SetKeyName(32, "text.png")
        Me.ImageCollectionMain.Images.SetKeyName(33, "text1.png")
        Me.ImageCollectionMain.Images.SetKeyName(34, "time.png")
        Me.ImageCollectionMain.Images.SetKeyName(35, "company.png")
        Me.ImageCollectionMain.Images.SetKeyName(36, "company-blue.png")
        Me.ImageCollectionMain.Images.SetKeyName(37, "date.png")
        Me.ImageCollectionMain.Images.SetKeyName(38, "date-blue.png")
        Me.ImageCollectionMain.Images.SetKeyName(39, "email.png")
        Me.ImageCollectionMain.Images.SetKeyName(40, "email-blue.png")
        Me.ImageCollectionMain.Images.SetKeyName(41, "initial.png")
        Me.ImageCollectionMain.Images.SetKeyName(42, "initial-blue.png")
        Me.ImageCollectionMain.Images.SetKeyName(43, "name.png")
        Me.ImageCollectionMain.Images.SetKeyName(44, "name-blue.png")
        Me.ImageCollectionMain.Images.SetKeyName(45, "sign.png")
        Me.ImageCollectionMain.Images.SetKeyName(46, "sign-blue.png")
        Me.ImageCollectionMain.Images.SetKeyName(47, "surname.png")
        Me.ImageCollectionMain.Images.SetKeyName(48, "surname-blue.png")
        Me.ImageCollectionMain.Images.SetKeyName(49, "text.png")
        Me.ImageCollectionMain.Images.SetKeyName(50, "text1.png")
        Me.ImageCollectionMain.Images.SetKeyName(51, "text-blue.png")
        Me.ImageCollectionMain.Images.SetKeyName(52, "time.png")
        Me.ImageCollectionMain.Images.SetKeyName(53, "discard.png")
        Me.ImageCollectionMain.Images.SetKeyName(54, "checkmark-1.png")
        Me.ImageCollectionMain.Images.SetKeyName(55, "cog-1.png")
        Me.ImageCollectionMain.Images.SetKeyName(56, "company.png")
        Me.ImageCollectionMain.Images.SetKeyName(57, "date.png")
        Me.ImageCollectionMain.Images.SetKeyName(58, "fullname-1.png")
        Me.ImageCollectionMain.Images.SetKeyName(59, "initials-1.png")
        Me.ImageCollectionMain.Images.SetKeyName(60, "mail.png")
        Me.ImageCollectionMain.Images.SetKeyName(61, "manage.png")
        Me.ImageCollectionMain.Images.SetKeyName(62, "select-sign.png")
        Me.ImageCollectionMain.Images.SetKeyName(63, "settings.png")
        Me.ImageCollectionMain.Images.SetKeyName(64, "sign.png")
        Me.ImageCollectionMain.Images.SetKeyName(65, "text-1.png")
        Me.ImageCollectionMain.Images.SetKeyName(66, "cross-1.png")
        Me.ImageCollectionMain.Images.SetKeyName(67, "Thumbnail.png")
        Me.ImageCollectionMain.Images.SetKeyName(68, "title.png")
        Me.ImageCollectionMain.Images.SetKeyName(69, "upload.png")
        Me.ImageCollectionMain.Images.SetKeyName(70, "user-firstname-o1.png")
        Me.ImageCollectionMain.Images.SetKeyName(71, "user-lastname-o1.png")
        Me.ImageCollectionMain.Images.SetKeyName(72, "zoom-in.png")
        Me.ImageCollectionMain.Images.SetKeyName(73, "zoom-out.png")
        '
        'GdViewerSign
        '
        Me.GdViewerSign.AllowDropFile = False
        Me.GdViewerSign.AnimateGIF = False
        Me.GdViewerSign.AnnotationDropShadow = False
        resources.ApplyResources(Me.GdViewerSign, "GdViewerSign")
        Me.GdViewerSign.BackColor = System.Drawing.Color.Silver
        Me.GdViewerSign.BackgroundImage = Nothing
        Me.GdViewerSign.ContinuousViewMode = True
        Me.GdViewerSign.Cursor = System.Windows.Forms.Cursors.Default
        Me.GdViewerSign.DisplayQuality = CType(4, GdPicture10.DisplayQuality)
        Me.GdViewerSign.DisplayQualityAuto = False
        Me.GdViewerSign.DocumentAlignment = CType(6, GdPicture10.ViewerDocumentAlignment)
        Me.GdViewerSign.DocumentPosition = CType(2, GdPicture10.ViewerDocumentPosition)
        Me.GdViewerSign.EnabledProgressBar = True
        Me.GdViewerSign.EnableICM = False
        Me.GdViewerSign.EnableMenu = True
        Me.GdViewerSign.EnableMouseWheel = True
        Me.GdViewerSign.ForceScrollBars = False
        Me.GdViewerSign.ForceTemporaryModeForImage = False
        Me.GdViewerSign.ForceTemporaryModeForPDF = False
        Me.GdViewerSign.ForeColor = System.Drawing.Color.Black
        Me.GdViewerSign.Gamma = 1.0!
        Me.GdViewerSign.HQAnnotationRendering = True
        Me.GdViewerSign.IgnoreDocumentResolution = False
        Me.GdViewerSign.KeepDocumentPosition = False
        Me.GdViewerSign.LockViewer = False
        Me.GdViewerSign.MagnifierHeight = 90
        Me.GdViewerSign.MagnifierWidth = 160
        Me.GdViewerSign.MagnifierZoomX = 2.0!
        Me.GdViewerSign.MagnifierZoomY = 2.0!
        Me.GdViewerSign.MouseButtonForMouseMode = CType(1, GdPicture10.MouseButton)
        Me.GdViewerSign.MouseMode = CType(2, GdPicture10.ViewerMouseMode)
        Me.GdViewerSign.MouseWheelMode = CType(1, GdPicture10.ViewerMouseWheelMode)
        Me.GdViewerSign.Name = "GdViewerSign"
        Me.GdViewerSign.OptimizeDrawingSpeed = False
        Me.GdViewerSign.PdfDisplayFormField = True
        Me.GdViewerSign.PdfEnableFileLinks = True
        Me.GdViewerSign.PdfEnableLinks = True
        Me.GdViewerSign.PdfShowDialogForPassword = True
        Me.GdViewerSign.PdfVerifyDigitalCertificates = False
        Me.GdViewerSign.RectBorderColor = System.Drawing.Color.ForestGreen
        Me.GdViewerSign.RectBorderSize = 1
        Me.GdViewerSign.RectIsEditable = True
        Me.GdViewerSign.RegionsAreEditable = True
        Me.GdViewerSign.ScrollBars = True
        Me.GdViewerSign.ScrollLargeChange = CType(50, Short)
        Me.GdViewerSign.ScrollSmallChange = CType(1, Short)
        Me.GdViewerSign.SilentMode = True
        Me.GdViewerSign.Zoom = 1.0R
        Me.GdViewerSign.ZoomCenterAtMousePosition = False
        Me.GdViewerSign.ZoomMode = CType(1, GdPicture10.ViewerZoomMode)
        Me.GdViewerSign.ZoomStep = 25
        '
        'PopupMenu1
        '
        Me.PopupMenu1.Manager = Me.BarManager1
        Me.PopupMenu1.Name = "PopupMenu1"
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.DockManager = Me.DockManager1
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.ImageCollectionMain
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tbtnSignDoc, Me.tbtnAddInitials, Me.tbtnAddName, Me.tbtnAddEmail, Me.tbtnAddCompany, Me.tbtnAddDesignation, Me.tbtnDelSign, Me.BarButtonItem1, Me.BarButtonItem4, Me.BarButtonItem5, Me.BarButtonItem6, Me.BarButtonItem7, Me.BarButtonItem8, Me.btnZoomin, Me.btnzoomout, Me.BarListItem1, Me.BarStaticItem1, Me.BarStaticItem2, Me.tbtnThumb})
        Me.BarManager1.MaxItemId = 19
        '
        'Bar1
        '
        Me.Bar1.BarName = "Custom 2"
        Me.Bar1.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Standalone
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.btnZoomin), New DevExpress.XtraBars.LinkPersistInfo(Me.btnzoomout, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnThumb)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableClose = True
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawBorder = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.RotateWhenVertical = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        resources.ApplyResources(Me.Bar1, "Bar1")
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.BarStaticItem1.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem1.Id = 16
        Me.BarStaticItem1.Name = "BarStaticItem1"
        '
        'btnZoomin
        '
        resources.ApplyResources(Me.btnZoomin, "btnZoomin")
        Me.btnZoomin.Id = 13
        Me.btnZoomin.ImageOptions.ImageIndex = CType(resources.GetObject("btnZoomin.ImageOptions.ImageIndex"), Integer)
        Me.btnZoomin.Name = "btnZoomin"
        '
        'btnzoomout
        '
        resources.ApplyResources(Me.btnzoomout, "btnzoomout")
        Me.btnzoomout.Id = 14
        Me.btnzoomout.ImageOptions.ImageIndex = CType(resources.GetObject("btnzoomout.ImageOptions.ImageIndex"), Integer)
        Me.btnzoomout.Name = "btnzoomout"
        '
        'BarStaticItem2
        '
        Me.BarStaticItem2.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.BarStaticItem2.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem2.Id = 17
        Me.BarStaticItem2.Name = "BarStaticItem2"
        '
        'tbtnThumb
        '
        resources.ApplyResources(Me.tbtnThumb, "tbtnThumb")
        Me.tbtnThumb.Id = 18
        Me.tbtnThumb.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnThumb.ImageOptions.ImageIndex"), Integer)
        Me.tbtnThumb.Name = "tbtnThumb"
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        resources.ApplyResources(Me.StandaloneBarDockControl1, "StandaloneBarDockControl1")
        Me.StandaloneBarDockControl1.Manager = Me.BarManager1
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        resources.ApplyResources(Me.barDockControlTop, "barDockControlTop")
        Me.barDockControlTop.Manager = Me.BarManager1
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        resources.ApplyResources(Me.barDockControlBottom, "barDockControlBottom")
        Me.barDockControlBottom.Manager = Me.BarManager1
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        resources.ApplyResources(Me.barDockControlLeft, "barDockControlLeft")
        Me.barDockControlLeft.Manager = Me.BarManager1
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        resources.ApplyResources(Me.barDockControlRight, "barDockControlRight")
        Me.barDockControlRight.Manager = Me.BarManager1
        '
        'DockManager1
        '
        Me.DockManager1.Form = Me
        Me.DockManager1.MenuManager = Me.BarManager1
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "System.Windows.Forms.MenuStrip", "System.Windows.Forms.StatusStrip", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl"})
        '
        'tbtnSignDoc
        '
        resources.ApplyResources(Me.tbtnSignDoc, "tbtnSignDoc")
        Me.tbtnSignDoc.Id = 0
        Me.tbtnSignDoc.Name = "tbtnSignDoc"
        '
        'tbtnAddInitials
        '
        resources.ApplyResources(Me.tbtnAddInitials, "tbtnAddInitials")
        Me.tbtnAddInitials.Id = 1
        Me.tbtnAddInitials.Name = "tbtnAddInitials"
        '
        'tbtnAddName
        '
        resources.ApplyResources(Me.tbtnAddName, "tbtnAddName")
        Me.tbtnAddName.Id = 2
        Me.tbtnAddName.Name = "tbtnAddName"
        '
        'tbtnAddEmail
        '
        resources.ApplyResources(Me.tbtnAddEmail, "tbtnAddEmail")
        Me.tbtnAddEmail.Id = 3
        Me.tbtnAddEmail.Name = "tbtnAddEmail"
        '
        'tbtnAddCompany
        '
        resources.ApplyResources(Me.tbtnAddCompany, "tbtnAddCompany")
        Me.tbtnAddCompany.Id = 4
        Me.tbtnAddCompany.Name = "tbtnAddCompany"
        '
        'tbtnAddDesignation
        '
        resources.ApplyResources(Me.tbtnAddDesignation, "tbtnAddDesignation")
        Me.tbtnAddDesignation.Id = 5
        Me.tbtnAddDesignation.Name = "tbtnAddDesignation"
        '
        'tbtnDelSign
        '
        resources.ApplyResources(Me.tbtnDelSign, "tbtnDelSign")
        Me.tbtnDelSign.Id = 6
        Me.tbtnDelSign.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Delete)
        Me.tbtnDelSign.Name = "tbtnDelSign"
        '
        'BarButtonItem1
        '
        resources.ApplyResources(Me.BarButtonItem1, "BarButtonItem1")
        Me.BarButtonItem1.Id = 7
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarButtonItem4
        '
        resources.ApplyResources(Me.BarButtonItem4, "BarButtonItem4")
        Me.BarButtonItem4.Id = 8
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'BarButtonItem5
        '
        resources.ApplyResources(Me.BarButtonItem5, "BarButtonItem5")
        Me.BarButtonItem5.Id = 9
        Me.BarButtonItem5.Name = "BarButtonItem5"
        '
        'BarButtonItem6
        '
        resources.ApplyResources(Me.BarButtonItem6, "BarButtonItem6")
        Me.BarButtonItem6.Id = 10
        Me.BarButtonItem6.Name = "BarButtonItem6"
        '
        'BarButtonItem7
        '
        resources.ApplyResources(Me.BarButtonItem7, "BarButtonItem7")
        Me.BarButtonItem7.Id = 11
        Me.BarButtonItem7.ImageOptions.Image = My.Resources.Resources.editProfile
        Me.BarButtonItem7.Name = "BarButtonItem7"
        '
        'BarButtonItem8
        '
        resources.ApplyResources(Me.BarButtonItem8, "BarButtonItem8")
        Me.BarButtonItem8.Id = 12
        Me.BarButtonItem8.ImageOptions.Image = My.Resources.Resources.Color
        Me.BarButtonItem8.Name = "BarButtonItem8"
        '
        'BarListItem1
        '
        resources.ApplyResources(Me.BarListItem1, "BarListItem1")
        Me.BarListItem1.Id = 15
        Me.BarListItem1.Name = "BarListItem1"
        '
        'ListView1
        '
        Me.ListView1.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.ListView1.AutoArrange = False
        Me.ListView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.ListView1, "ListView1")
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListView1.HideSelection = False
        Me.ListView1.LargeImageList = Me.ImageList1
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.SmallImageList = Me.ImageList1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        resources.ApplyResources(Me.ImageList1, "ImageList1")
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'LabelControl4
        '
        resources.ApplyResources(Me.LabelControl4, "LabelControl4")
        Me.LabelControl4.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl4.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.LabelControl4.LineOrientation = DevExpress.XtraEditors.LabelLineOrientation.Horizontal
        Me.LabelControl4.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.LabelControl4.LineVisible = True
        Me.LabelControl4.Name = "LabelControl4"
        '
        'LabelControl3
        '
        resources.ApplyResources(Me.LabelControl3, "LabelControl3")
        Me.LabelControl3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl3.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.LabelControl3.LineOrientation = DevExpress.XtraEditors.LabelLineOrientation.Horizontal
        Me.LabelControl3.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.LabelControl3.LineVisible = True
        Me.LabelControl3.Name = "LabelControl3"
        '
        'LabelControl2
        '
        resources.ApplyResources(Me.LabelControl2, "LabelControl2")
        Me.LabelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl2.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.LabelControl2.LineOrientation = DevExpress.XtraEditors.LabelLineOrientation.Horizontal
        Me.LabelControl2.LineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.LabelControl2.LineVisible = True
        Me.LabelControl2.Name = "LabelControl2"
        '
        'btnInitial
        '
        Me.btnInitial.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnInitial.ImageOptions.ImageIndex = CType(resources.GetObject("btnInitial.ImageOptions.ImageIndex"), Integer)
        Me.btnInitial.ImageOptions.ImageList = Me.ImageCollectionMain
        resources.ApplyResources(Me.btnInitial, "btnInitial")
        Me.btnInitial.Name = "btnInitial"
        '
        'btnManageSign
        '
        Me.btnManageSign.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnManageSign.ImageOptions.ImageIndex = CType(resources.GetObject("btnManageSign.ImageOptions.ImageIndex"), Integer)
        Me.btnManageSign.ImageOptions.ImageList = Me.ImageCollectionMain
        resources.ApplyResources(Me.btnManageSign, "btnManageSign")
        Me.btnManageSign.Name = "btnManageSign"
        '
        'btnSign
        '
        Me.btnSign.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnSign.ImageOptions.ImageIndex = CType(resources.GetObject("btnSign.ImageOptions.ImageIndex"), Integer)
        Me.btnSign.ImageOptions.ImageList = Me.ImageCollectionMain
        resources.ApplyResources(Me.btnSign, "btnSign")
        Me.btnSign.Name = "btnSign"
        '
        'btnmytext
        '
        Me.btnmytext.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnmytext.ImageOptions.ImageIndex = CType(resources.GetObject("btnmytext.ImageOptions.ImageIndex"), Integer)
        Me.btnmytext.ImageOptions.ImageList = Me.ImageCollectionMain
        Me.btnmytext.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        resources.ApplyResources(Me.btnmytext, "btnmytext")
        Me.btnmytext.Name = "btnmytext"
        '
        'btnmydate
        '
        Me.btnmydate.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnmydate.ImageOptions.ImageIndex = CType(resources.GetObject("btnmydate.ImageOptions.ImageIndex"), Integer)
        Me.btnmydate.ImageOptions.ImageList = Me.ImageCollectionMain
        resources.ApplyResources(Me.btnmydate, "btnmydate")
        Me.btnmydate.Name = "btnmydate"
        '
        'btnCross
        '
        Me.btnCross.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnCross.ImageOptions.ImageIndex = CType(resources.GetObject("btnCross.ImageOptions.ImageIndex"), Integer)
        Me.btnCross.ImageOptions.ImageList = Me.ImageCollectionMain
        Me.btnCross.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        resources.ApplyResources(Me.btnCross, "btnCross")
        Me.btnCross.Name = "btnCross"
        '
        'btnCheckbox
        '
        Me.btnCheckbox.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnCheckbox.ImageOptions.ImageIndex = CType(resources.GetObject("btnCheckbox.ImageOptions.ImageIndex"), Integer)
        Me.btnCheckbox.ImageOptions.ImageList = Me.ImageCollectionMain
        Me.btnCheckbox.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        resources.ApplyResources(Me.btnCheckbox, "btnCheckbox")
        Me.btnCheckbox.Name = "btnCheckbox"
        '
        'btnTitle
        '
        Me.btnTitle.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnTitle.ImageOptions.ImageIndex = CType(resources.GetObject("btnTitle.ImageOptions.ImageIndex"), Integer)
        Me.btnTitle.ImageOptions.ImageList = Me.ImageCollectionMain
        Me.btnTitle.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        resources.ApplyResources(Me.btnTitle, "btnTitle")
        Me.btnTitle.Name = "btnTitle"
        '
        'btnmyCompany
        '
        Me.btnmyCompany.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnmyCompany.ImageOptions.ImageIndex = CType(resources.GetObject("btnmyCompany.ImageOptions.ImageIndex"), Integer)
        Me.btnmyCompany.ImageOptions.ImageList = Me.ImageCollectionMain
        Me.btnmyCompany.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        resources.ApplyResources(Me.btnmyCompany, "btnmyCompany")
        Me.btnmyCompany.Name = "btnmyCompany"
        '
        'btnmyemail
        '
        Me.btnmyemail.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnmyemail.ImageOptions.ImageIndex = CType(resources.GetObject("btnmyemail.ImageOptions.ImageIndex"), Integer)
        Me.btnmyemail.ImageOptions.ImageList = Me.ImageCollectionMain
        Me.btnmyemail.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        resources.ApplyResources(Me.btnmyemail, "btnmyemail")
        Me.btnmyemail.Name = "btnmyemail"
        '
        'btnmylastname
        '
        Me.btnmylastname.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnmylastname.ImageOptions.ImageIndex = CType(resources.GetObject("btnmylastname.ImageOptions.ImageIndex"), Integer)
        Me.btnmylastname.ImageOptions.ImageList = Me.ImageCollectionMain
        Me.btnmylastname.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        resources.ApplyResources(Me.btnmylastname, "btnmylastname")
        Me.btnmylastname.Name = "btnmylastname"
        '
        'btnmyfirstname
        '
        Me.btnmyfirstname.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnmyfirstname.ImageOptions.ImageIndex = CType(resources.GetObject("btnmyfirstname.ImageOptions.ImageIndex"), Integer)
        Me.btnmyfirstname.ImageOptions.ImageList = Me.ImageCollectionMain
        resources.ApplyResources(Me.btnmyfirstname, "btnmyfirstname")
        Me.btnmyfirstname.Name = "btnmyfirstname"
        '
        'btnmyFullname
        '
        Me.btnmyFullname.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.btnmyFullname.ImageOptions.ImageIndex = CType(resources.GetObject("btnmyFullname.ImageOptions.ImageIndex"), Integer)
        Me.btnmyFullname.ImageOptions.ImageList = Me.ImageCollectionMain
        resources.ApplyResources(Me.btnmyFullname, "btnmyFullname")
        Me.btnmyFullname.Name = "btnmyFullname"
        '
        'pnlLeft
        '
        Me.pnlLeft.Controls.Add(Me.btnManageSign)
        Me.pnlLeft.Controls.Add(Me.LabelControl4)
        Me.pnlLeft.Controls.Add(Me.LabelControl3)
        Me.pnlLeft.Controls.Add(Me.LabelControl2)
        Me.pnlLeft.Controls.Add(Me.btnInitial)
        Me.pnlLeft.Controls.Add(Me.btnSign)
        Me.pnlLeft.Controls.Add(Me.btnmytext)
        Me.pnlLeft.Controls.Add(Me.btnmydate)
        Me.pnlLeft.Controls.Add(Me.btnCross)
        Me.pnlLeft.Controls.Add(Me.btnCheckbox)
        Me.pnlLeft.Controls.Add(Me.btnTitle)
        Me.pnlLeft.Controls.Add(Me.btnmyCompany)
        Me.pnlLeft.Controls.Add(Me.btnmyemail)
        Me.pnlLeft.Controls.Add(Me.btnmylastname)
        Me.pnlLeft.Controls.Add(Me.btnmyfirstname)
        Me.pnlLeft.Controls.Add(Me.btnmyFullname)
        resources.ApplyResources(Me.pnlLeft, "pnlLeft")
        Me.pnlLeft.Name = "pnlLeft"
        '
        'PopupMenu2
        '
        Me.PopupMenu2.Manager = Me.BarManager1
        Me.PopupMenu2.Name = "PopupMenu2"
        '
        'PopupMenu3
        '
        Me.PopupMenu3.Manager = Me.BarManager1
        Me.PopupMenu3.MenuCaption = "Signature Position"
        Me.PopupMenu3.Name = "PopupMenu3"
        '
        'lblSign_Text
        '
        resources.ApplyResources(Me.lblSign_Text, "lblSign_Text")
        Me.lblSign_Text.Name = "lblSign_Text"
        '
        'txtSign_Text
        '
        resources.ApplyResources(Me.txtSign_Text, "txtSign_Text")
        Me.txtSign_Text.Name = "txtSign_Text"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.GdViewerSign)
        Me.PanelControl1.Controls.Add(Me.pnlright)
        Me.PanelControl1.Controls.Add(Me.StandaloneBarDockControl1)
        Me.PanelControl1.Controls.Add(Me.grpaddtext)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'pnlright
        '
        Me.pnlright.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.pnlright.Appearance.Options.UseBackColor = True
        Me.pnlright.Controls.Add(Me.ListView1)
        resources.ApplyResources(Me.pnlright, "pnlright")
        Me.pnlright.Name = "pnlright"
        '
        'grpaddtext
        '
        Me.grpaddtext.AppearanceCaption.Font = CType(resources.GetObject("grpaddtext.AppearanceCaption.Font"), System.Drawing.Font)
        Me.grpaddtext.AppearanceCaption.Options.UseFont = True
        Me.grpaddtext.Controls.Add(Me.spnfontsize)
        Me.grpaddtext.Controls.Add(Me.LabelControl1)
        Me.grpaddtext.Controls.Add(Me.btncancel)
        Me.grpaddtext.Controls.Add(Me.btnOK)
        Me.grpaddtext.Controls.Add(Me.lblSign_Text)
        Me.grpaddtext.Controls.Add(Me.txtSign_Text)
        resources.ApplyResources(Me.grpaddtext, "grpaddtext")
        Me.grpaddtext.Name = "grpaddtext"
        '
        'spnfontsize
        '
        resources.ApplyResources(Me.spnfontsize, "spnfontsize")
        Me.spnfontsize.Name = "spnfontsize"
        Me.spnfontsize.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("spnfontsize.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.spnfontsize.Properties.IsFloatValue = False
        Me.spnfontsize.Properties.Mask.EditMask = resources.GetString("spnfontsize.Properties.Mask.EditMask")
        Me.spnfontsize.Properties.MaxValue = New Decimal(New Integer() {52, 0, 0, 0})
        Me.spnfontsize.Properties.MinValue = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'LabelControl1
        '
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'btncancel
        '
        resources.ApplyResources(Me.btncancel, "btncancel")
        Me.btncancel.Name = "btncancel"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.CaptionButtonVisible = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.State = DevExpress.XtraBars.Ribbon.RibbonPageGroupState.Expanded
        '
        'btnCancel_UndoCheckout
        '
        resources.ApplyResources(Me.btnCancel_UndoCheckout, "btnCancel_UndoCheckout")
        Me.btnCancel_UndoCheckout.ImageOptions.ImageList = Me.ImageCollectionMain
        Me.btnCancel_UndoCheckout.Name = "btnCancel_UndoCheckout"
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.ImageOptions.ImageList = Me.ImageCollectionMain
        Me.btnSave.Name = "btnSave"
        '
        'frmSignDocument
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.btnCancel_UndoCheckout)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.pnlLeft)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmSignDocument"
        CType(Me.ImageCollectionMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLeft.ResumeLayout(False)
        CType(Me.PopupMenu2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSign_Text.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.pnlright, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlright.ResumeLayout(False)
        CType(Me.grpaddtext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpaddtext.ResumeLayout(False)
        Me.grpaddtext.PerformLayout()
        CType(Me.spnfontsize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
