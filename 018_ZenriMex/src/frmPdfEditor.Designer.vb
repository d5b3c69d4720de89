Partial Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPdfEditor))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barMenu = New DevExpress.XtraBars.Bar()
        Me.btnfile = New DevExpress.XtraBars.BarSubItem()
        Me.btnsave = New DevExpress.XtraBars.BarButtonItem()
        Me.btnCheck_In = New DevExpress.XtraBars.BarButtonItem()
        Me.btnprint = New DevExpress.XtraBars.BarButtonItem()
        Me.btnPrintOptions = New DevExpress.XtraBars.BarButtonItem()
        Me.btnProperties = New DevExpress.XtraBars.BarButtonItem()
        Me.Btnexit = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem()
        Me.btnedit = New DevExpress.XtraBars.BarSubItem()
        Me.btncut = New DevExpress.XtraBars.BarButtonItem()
        Me.btncopy = New DevExpress.XtraBars.BarButtonItem()
        Me.btnpaste = New DevExpress.XtraBars.BarButtonItem()
        Me.btndeleteobj = New DevExpress.XtraBars.BarButtonItem()
        Me.btnredo = New DevExpress.XtraBars.BarButtonItem()
        Me.btnUndo = New DevExpress.XtraBars.BarButtonItem()
        Me.btnselectTxt = New DevExpress.XtraBars.BarButtonItem()
        Me.btnselectObj = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem9 = New DevExpress.XtraBars.BarSubItem()
        Me.btnBringFront = New DevExpress.XtraBars.BarButtonItem()
        Me.btnSendBack = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem10 = New DevExpress.XtraBars.BarSubItem()
        Me.btnGroup = New DevExpress.XtraBars.BarButtonItem()
        Me.btnUnGroup = New DevExpress.XtraBars.BarButtonItem()
        Me.btnObjProp = New DevExpress.XtraBars.BarButtonItem()
        Me.btnSearch = New DevExpress.XtraBars.BarButtonItem()
        Me.btnview = New DevExpress.XtraBars.BarSubItem()
        Me.btnrotateleft = New DevExpress.XtraBars.BarButtonItem()
        Me.btnrotateleftAll = New DevExpress.XtraBars.BarButtonItem()
        Me.btnrotateright = New DevExpress.XtraBars.BarButtonItem()
        Me.btnrotaterightall = New DevExpress.XtraBars.BarButtonItem()
        Me.btnzoomin = New DevExpress.XtraBars.BarButtonItem()
        Me.btnzoomout = New DevExpress.XtraBars.BarButtonItem()
        Me.btnfitwidth = New DevExpress.XtraBars.BarButtonItem()
        Me.btnfitwindow = New DevExpress.XtraBars.BarButtonItem()
        Me.btnactualsize = New DevExpress.XtraBars.BarButtonItem()
        Me.btngoto = New DevExpress.XtraBars.BarSubItem()
        Me.btnfirstpg = New DevExpress.XtraBars.BarButtonItem()
        Me.btnlastpg = New DevExpress.XtraBars.BarButtonItem()
        Me.btnnextpg = New DevExpress.XtraBars.BarButtonItem()
        Me.btnprevpg = New DevExpress.XtraBars.BarButtonItem()
        Me.btnGotoPage = New DevExpress.XtraBars.BarButtonItem()
        Me.btnlayout = New DevExpress.XtraBars.BarSubItem()
        Me.btnsingle = New DevExpress.XtraBars.BarButtonItem()
        Me.btncontinuous = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.btnShowProfile = New DevExpress.XtraBars.BarCheckItem()
        Me.btnShowDoc = New DevExpress.XtraBars.BarCheckItem()
        Me.BarSubItem4 = New DevExpress.XtraBars.BarSubItem()
        Me.btnellipse = New DevExpress.XtraBars.BarButtonItem()
        Me.btnrectangle = New DevExpress.XtraBars.BarButtonItem()
        Me.btnbezier = New DevExpress.XtraBars.BarButtonItem()
        Me.btnLine = New DevExpress.XtraBars.BarButtonItem()
        Me.btnimage = New DevExpress.XtraBars.BarButtonItem()
        Me.btntext = New DevExpress.XtraBars.BarButtonItem()
        Me.btnSnapshot = New DevExpress.XtraBars.BarButtonItem()
        Me.btnflatt = New DevExpress.XtraBars.BarButtonItem()
        Me.mnuStamp = New DevExpress.XtraBars.BarSubItem()
        Me.btnannotation = New DevExpress.XtraBars.BarButtonItem()
        Me.btnhigh = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem5 = New DevExpress.XtraBars.BarSubItem()
        Me.btnAddPg = New DevExpress.XtraBars.BarButtonItem()
        Me.btndeletepg = New DevExpress.XtraBars.BarButtonItem()
        Me.btnreorder = New DevExpress.XtraBars.BarButtonItem()
        Me.btnCrop = New DevExpress.XtraBars.BarButtonItem()
        Me.btnSpltfl = New DevExpress.XtraBars.BarButtonItem()
        Me.btnExtractPgs = New DevExpress.XtraBars.BarButtonItem()
        Me.btnMerge = New DevExpress.XtraBars.BarButtonItem()
        Me.btnexprtJPG = New DevExpress.XtraBars.BarButtonItem()
        Me.btnexprtJPGall = New DevExpress.XtraBars.BarButtonItem()
        Me.btnExtracttext = New DevExpress.XtraBars.BarButtonItem()
        Me.btnExtracttextAll = New DevExpress.XtraBars.BarButtonItem()
        Me.barSavenEdit = New DevExpress.XtraBars.Bar()
        Me.tbtnSave = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnCheck_In = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtncut = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtncopy = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnPaste = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnundo = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnredo = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtndeleteobj = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnsearch = New DevExpress.XtraBars.BarButtonItem()
        Me.btnGrpSelection = New DevExpress.XtraBars.BarButtonItem()
        Me.btnuUnGrpSelection = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnFront = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnsendback = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnrotateleft = New DevExpress.XtraBars.BarButtonItem()
        Me.popRotateLeft = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.mnuAllPagesL = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnrotateright = New DevExpress.XtraBars.BarButtonItem()
        Me.popRotateRight = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.mnuAllPages = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnzoomin = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnzoomout2 = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnfitwidth = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnActualSize = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnfitWindows = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnFirstpg = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnprevpg = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnNextpg = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnLastpg = New DevExpress.XtraBars.BarButtonItem()
        Me.Bar3 = New DevExpress.XtraBars.Bar()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.btnStFirstPg = New DevExpress.XtraBars.BarButtonItem()
        Me.btnStPrevPg = New DevExpress.XtraBars.BarButtonItem()
        Me.bstStPageno = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.btnStNextPg = New DevExpress.XtraBars.BarButtonItem()
        Me.btnstLastPg = New DevExpress.XtraBars.BarButtonItem()
        Me.btnstSingle = New DevExpress.XtraBars.BarButtonItem()
        Me.btnstcontinuous = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem2 = New DevExpress.XtraBars.BarStaticItem()
        Me.barTools = New DevExpress.XtraBars.Bar()
        Me.tbtnsnapshot = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnseltxt = New DevExpress.XtraBars.BarButtonItem()
        Me.btnpaning = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnSelectObject1 = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnText1 = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnInsImg = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnnotes = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnFileLink = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnhigh = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnstamp = New DevExpress.XtraBars.BarSubItem()
        Me.tbtnShapes = New DevExpress.XtraBars.BarSubItem()
        Me.tbtnEllipse = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnRectangle = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnBezier = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnLine = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnNewPage = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnDeletePg = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnReorder = New DevExpress.XtraBars.BarButtonItem()
        Me.btnCropPage = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnSplit = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnMerge = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnExportJpg = New DevExpress.XtraBars.BarButtonItem()
        Me.popExport = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.btnAllExportImage = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnextractText = New DevExpress.XtraBars.BarButtonItem()
        Me.popExtract = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.mnuAllPagesExtract = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.hideContainerBottom = New DevExpress.XtraBars.Docking.AutoHideContainer()
        Me.dcpnlProperty = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.grpAnnotation = New DevExpress.XtraEditors.GroupControl()
        Me.lblIconType = New DevExpress.XtraEditors.LabelControl()
        Me.cmbIconType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label3 = New DevExpress.XtraEditors.LabelControl()
        Me.TrackBarControl1 = New DevExpress.XtraEditors.TrackBarControl()
        Me.txtappcontents = New DevExpress.XtraEditors.MemoEdit()
        Me.txttitle = New DevExpress.XtraEditors.TextEdit()
        Me.txtsubject = New DevExpress.XtraEditors.TextEdit()
        Me.lblsub = New DevExpress.XtraEditors.LabelControl()
        Me.lbltitle = New DevExpress.XtraEditors.LabelControl()
        Me.lblanncontent = New DevExpress.XtraEditors.LabelControl()
        Me.grpOther = New DevExpress.XtraEditors.GroupControl()
        Me.spnRoundness = New DevExpress.XtraEditors.SpinEdit()
        Me.lblRoundness = New DevExpress.XtraEditors.LabelControl()
        Me.lblpnwd = New DevExpress.XtraEditors.LabelControl()
        Me.lblpnclr = New DevExpress.XtraEditors.LabelControl()
        Me.clrpnclr = New DevExpress.XtraEditors.ColorEdit()
        Me.spnPenWd = New DevExpress.XtraEditors.SpinEdit()
        Me.lblFlClr = New DevExpress.XtraEditors.LabelControl()
        Me.clrflclr = New DevExpress.XtraEditors.ColorEdit()
        Me.grpFont = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.clrFont = New DevExpress.XtraEditors.ColorEdit()
        Me.spnWordspc = New DevExpress.XtraEditors.SpinEdit()
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.lblfont = New DevExpress.XtraEditors.LabelControl()
        Me.btnfontstyle = New DevExpress.XtraEditors.ButtonEdit()
        Me.spnchrspc = New DevExpress.XtraEditors.SpinEdit()
        Me.lbltxtchrspac = New DevExpress.XtraEditors.LabelControl()
        Me.grpLocSize = New DevExpress.XtraEditors.GroupControl()
        Me.spnY = New DevExpress.XtraEditors.SpinEdit()
        Me.spnwd = New DevExpress.XtraEditors.SpinEdit()
        Me.lblHt = New DevExpress.XtraEditors.LabelControl()
        Me.lblx = New DevExpress.XtraEditors.LabelControl()
        Me.spnx = New DevExpress.XtraEditors.SpinEdit()
        Me.lblWd = New DevExpress.XtraEditors.LabelControl()
        Me.spnht = New DevExpress.XtraEditors.SpinEdit()
        Me.lbly = New DevExpress.XtraEditors.LabelControl()
        Me.grpProperty = New DevExpress.XtraEditors.GroupControl()
        Me.txtPHt = New System.Windows.Forms.TextBox()
        Me.Label12 = New DevExpress.XtraEditors.LabelControl()
        Me.txtPWd = New System.Windows.Forms.TextBox()
        Me.Label11 = New DevExpress.XtraEditors.LabelControl()
        Me.txtcancopy = New System.Windows.Forms.TextBox()
        Me.lblcancopy = New DevExpress.XtraEditors.LabelControl()
        Me.txtcanPrnt = New System.Windows.Forms.TextBox()
        Me.Label8 = New DevExpress.XtraEditors.LabelControl()
        Me.txtflname = New System.Windows.Forms.TextBox()
        Me.lblflname = New DevExpress.XtraEditors.LabelControl()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label9 = New DevExpress.XtraEditors.LabelControl()
        Me.txtsub = New System.Windows.Forms.TextBox()
        Me.Label10 = New DevExpress.XtraEditors.LabelControl()
        Me.txtkeywrds = New System.Windows.Forms.TextBox()
        Me.Label6 = New DevExpress.XtraEditors.LabelControl()
        Me.txtprod = New System.Windows.Forms.TextBox()
        Me.txtcrt = New System.Windows.Forms.TextBox()
        Me.txtauthor = New System.Windows.Forms.TextBox()
        Me.Label4 = New DevExpress.XtraEditors.LabelControl()
        Me.Label5 = New DevExpress.XtraEditors.LabelControl()
        Me.Label7 = New DevExpress.XtraEditors.LabelControl()
        Me.grpImage = New DevExpress.XtraEditors.GroupControl()
        Me.Label2 = New DevExpress.XtraEditors.LabelControl()
        Me.btnImgFrmFile = New DevExpress.XtraEditors.ButtonEdit()
        Me.grpLink = New DevExpress.XtraEditors.GroupControl()
        Me.pnlLinkOthers = New DevExpress.XtraEditors.PanelControl()
        Me.pnlURL = New DevExpress.XtraEditors.PanelControl()
        Me.Label14 = New DevExpress.XtraEditors.LabelControl()
        Me.txtURL = New DevExpress.XtraEditors.TextEdit()
        Me.pnlPage = New DevExpress.XtraEditors.PanelControl()
        Me.spnPages = New DevExpress.XtraEditors.SpinEdit()
        Me.Label13 = New DevExpress.XtraEditors.LabelControl()
        Me.pnlAction = New DevExpress.XtraEditors.PanelControl()
        Me.cmbLinkAction = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label15 = New DevExpress.XtraEditors.LabelControl()
        Me.dcProfileProp = New DevExpress.XtraBars.Docking.DockPanel()
        Me.ControlContainer1 = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.ProfileWindow = New DevExpress.XtraEditors.GroupControl()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditProfile = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSaveProfile = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCloseProfile = New DevExpress.XtraEditors.SimpleButton()
        Me.ProfileProperties1 = New ProfileProperty.ProfileProperty()
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl()
        Me.DocNotesWindow = New ctlDocumentNotes()
        Me.BarSubItem6 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItem9 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem10 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem11 = New DevExpress.XtraBars.BarButtonItem()
        Me.btnstampcustom = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem3 = New DevExpress.XtraBars.BarSubItem()
        Me.BarSubItem7 = New DevExpress.XtraBars.BarSubItem()
        Me.btnstampDynAprv = New DevExpress.XtraBars.BarButtonItem()
        Me.btnstampDynConf = New DevExpress.XtraBars.BarButtonItem()
        Me.btnStampDynaRcvd = New DevExpress.XtraBars.BarButtonItem()
        Me.btnstampDynaRvwd = New DevExpress.XtraBars.BarButtonItem()
        Me.btnStampDynaRvsd = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem12 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem8 = New DevExpress.XtraBars.BarSubItem()
        Me.btnstampaprvd = New DevExpress.XtraBars.BarButtonItem()
        Me.btnstampcom = New DevExpress.XtraBars.BarButtonItem()
        Me.btnstampCon = New DevExpress.XtraBars.BarButtonItem()
        Me.btnstampdrf = New DevExpress.XtraBars.BarButtonItem()
        Me.btnstampfnl = New DevExpress.XtraBars.BarButtonItem()
        Me.btnstampforcom = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem19 = New DevExpress.XtraBars.BarButtonItem()
        Me.btnstampInfo = New DevExpress.XtraBars.BarButtonItem()
        Me.btnstampNAprv = New DevExpress.XtraBars.BarButtonItem()
        Me.btnstampNtpub = New DevExpress.XtraBars.BarButtonItem()
        Me.btnstampPrel = New DevExpress.XtraBars.BarButtonItem()
        Me.btnstampPub = New DevExpress.XtraBars.BarButtonItem()
        Me.btnstampvoid = New DevExpress.XtraBars.BarButtonItem()
        Me.BarCheckItem1 = New DevExpress.XtraBars.BarCheckItem()
        Me.tbtndelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnselecttext = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnselectObject = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnzoomout = New DevExpress.XtraBars.BarButtonItem()
        Me.bstpageno = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.tbtnSingle = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtncontinuous = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnHighlight = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnzoomout1 = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtntext = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnstampAprvd = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnstampcom = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnstampconf = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnstampdrft = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnstampFinal = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnstampforcom = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnstamppubr = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnstampinfo = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnstampntaprv = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnstampntpub = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnstamppre = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnstampvoid = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnstampdyn_rvsd = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnstampdynaprvd = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnstampDyn_conf = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnstampdyn_rcvd = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnstampDyn_rvwd = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnselectObj = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtnhighlt = New DevExpress.XtraBars.BarButtonItem()
        Me.btnshapes = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem()
        Me.btnProp = New DevExpress.XtraBars.BarButtonItem()
        Me.btnprop1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem3 = New DevExpress.XtraBars.BarStaticItem()
        Me.tbtnCheckIn = New DevExpress.XtraBars.BarLargeButtonItem()
        Me.BarButtonItem8 = New DevExpress.XtraBars.BarButtonItem()
        Me.btnbookmark = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem()
        Me.popupDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.popupCut = New DevExpress.XtraBars.BarButtonItem()
        Me.tbStamp = New DevExpress.XtraBars.BarButtonItem()
        Me.btnFFButton = New DevExpress.XtraBars.BarButtonItem()
        Me.btnFFText = New DevExpress.XtraBars.BarButtonItem()
        Me.btnFFcombo = New DevExpress.XtraBars.BarButtonItem()
        Me.btnFFList = New DevExpress.XtraBars.BarButtonItem()
        Me.btnFFCheck = New DevExpress.XtraBars.BarButtonItem()
        Me.btnFFRadio = New DevExpress.XtraBars.BarButtonItem()
        Me.btnFFEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.popupCopy = New DevExpress.XtraBars.BarButtonItem()
        Me.popupPaste = New DevExpress.XtraBars.BarButtonItem()
        Me.popupProp = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem7 = New DevExpress.XtraBars.BarButtonItem()
        Me.RepositoryItemComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.AxVSPDFEdit1 = New AxVSPDFEditorX.AxVSPDFEdit()
        Me.btnSaveAs = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popRotateLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popRotateRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popExport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popExtract, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.hideContainerBottom.SuspendLayout()
        Me.dcpnlProperty.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        CType(Me.grpAnnotation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAnnotation.SuspendLayout()
        CType(Me.cmbIconType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBarControl1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtappcontents.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txttitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtsubject.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOther, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOther.SuspendLayout()
        CType(Me.spnRoundness.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clrpnclr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnPenWd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clrflclr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFont, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFont.SuspendLayout()
        CType(Me.clrFont.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnWordspc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnfontstyle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnchrspc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLocSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLocSize.SuspendLayout()
        CType(Me.spnY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnx.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnht.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProperty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProperty.SuspendLayout()
        CType(Me.grpImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpImage.SuspendLayout()
        CType(Me.btnImgFrmFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLink, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLink.SuspendLayout()
        CType(Me.pnlLinkOthers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlURL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlURL.SuspendLayout()
        CType(Me.txtURL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlPage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPage.SuspendLayout()
        CType(Me.spnPages.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlAction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAction.SuspendLayout()
        CType(Me.cmbLinkAction.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.dcProfileProp.SuspendLayout()
        Me.ControlContainer1.SuspendLayout()
        CType(Me.ProfileWindow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ProfileWindow.SuspendLayout()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxVSPDFEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowMoveBarOnToolbar = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.barMenu, Me.barSavenEdit, Me.Bar3, Me.barTools})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockManager = Me.DockManager1
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btnfile, Me.btnedit, Me.btnview, Me.BarSubItem4, Me.BarSubItem5, Me.btnsave, Me.btnprint, Me.BarSubItem6, Me.Btnexit, Me.btncut, Me.btncopy, Me.btnpaste, Me.btnredo, Me.btnUndo, Me.btnselectTxt, Me.btnselectObj, Me.btnSearch, Me.btnProperties, Me.btnrotateleft, Me.btnrotateright, Me.btnzoomin, Me.btnzoomout, Me.btnfitwidth, Me.btnfitwindow, Me.btnactualsize, Me.btngoto, Me.btnfirstpg, Me.btnlastpg, Me.btnnextpg, Me.btnprevpg, Me.btnlayout, Me.btnsingle, Me.btncontinuous, Me.btnreorder, Me.btnellipse, Me.btnrectangle, Me.btnimage, Me.btnbezier, Me.btntext, Me.btnLine, Me.btnflatt, Me.mnuStamp, Me.BarSubItem2, Me.btnstampcustom, Me.BarSubItem3, Me.BarSubItem7, Me.BarButtonItem9, Me.BarButtonItem10, Me.BarButtonItem11, Me.BarButtonItem12, Me.BarSubItem8, Me.btnstampaprvd, Me.btnstampdrf, Me.btnstampcom, Me.btnstampCon, Me.btnstampfnl, Me.btnstampforcom, Me.BarButtonItem19, Me.btnstampInfo, Me.btnstampNAprv, Me.btnstampNtpub, Me.btnstampPrel, Me.btnstampvoid, Me.btnstampDynAprv, Me.btnstampDynConf, Me.btnStampDynaRcvd, Me.btnstampDynaRvwd, Me.btnStampDynaRvsd, Me.BarCheckItem1, Me.btnstampPub, Me.btnannotation, Me.btnhigh, Me.btnAddPg, Me.btnSpltfl, Me.btnExtractPgs, Me.btnMerge, Me.btndeletepg, Me.btnExtracttext, Me.btnexprtJPG, Me.tbtnSave, Me.tbtnPrint, Me.tbtncut, Me.tbtncopy, Me.tbtnPaste, Me.tbtndelete, Me.btndeleteobj, Me.tbtnredo, Me.tbtnundo, Me.tbtndeleteobj, Me.tbtnselecttext, Me.tbtnselectObject, Me.tbtnsearch, Me.tbtnrotateleft, Me.tbtnrotateright, Me.tbtnzoomin, Me.tbtnzoomout, Me.tbtnfitwidth, Me.tbtnActualSize, Me.tbtnfitWindows, Me.tbtnprevpg, Me.bstpageno, Me.tbtnNextpg, Me.tbtnLastpg, Me.tbtnSingle, Me.tbtncontinuous, Me.tbtnnotes, Me.tbtnHighlight, Me.tbtnzoomout1, Me.tbtnzoomout2, Me.tbtntext, Me.tbtnstamp, Me.tbtnstampAprvd, Me.tbtnstampcom, Me.tbtnstampconf, Me.tbtnstampdrft, Me.tbtnstampFinal, Me.tbtnstampforcom, Me.tbtnstamppubr, Me.tbtnstampinfo, Me.tbtnstampntaprv, Me.tbtnstampntpub, Me.tbtnstamppre, Me.tbtnstampvoid, Me.tbtnstampdyn_rvsd, Me.tbtnstampdynaprvd, Me.tbtnstampDyn_conf, Me.tbtnstampdyn_rcvd, Me.tbtnstampDyn_rvwd, Me.tbtnShapes, Me.tbtnFileLink, Me.tbtnInsImg, Me.tbtnseltxt, Me.tbtnselectObj, Me.tbtnEllipse, Me.tbtnRectangle, Me.tbtnBezier, Me.tbtnLine, Me.btnpaning, Me.btnStFirstPg, Me.btnStPrevPg, Me.bstStPageno, Me.btnStNextPg, Me.btnstLastPg, Me.btnstSingle, Me.btnstcontinuous, Me.BarStaticItem1, Me.BarStaticItem2, Me.tbtnFirstpg, Me.tbtnhighlt, Me.btnshapes, Me.BarButtonItem1, Me.tbtnText1, Me.tbtnSelectObject1, Me.BarButtonItem2, Me.BarButtonItem3, Me.BarButtonItem4, Me.btnProp, Me.btnprop1, Me.BarButtonItem5, Me.tbtnhigh, Me.BarStaticItem3, Me.tbtnCheckIn, Me.btnPrintOptions, Me.tbtnSplit, Me.tbtnNewPage, Me.BarButtonItem8, Me.tbtnMerge, Me.tbtnReorder, Me.tbtnExportJpg, Me.tbtnDeletePg, Me.tbtnextractText, Me.tbtnCheck_In, Me.btnCheck_In, Me.btnbookmark, Me.tbtnsnapshot, Me.btnGrpSelection, Me.btnuUnGrpSelection, Me.tbtnFront, Me.tbtnsendback, Me.btnObjProp, Me.btnGroup, Me.btnUnGroup, Me.btnSnapshot, Me.btnBringFront, Me.btnSendBack, Me.BarButtonItem6, Me.btnGotoPage, Me.BarSubItem9, Me.BarSubItem10, Me.popupDelete, Me.popupCut, Me.mnuAllPages, Me.mnuAllPagesL, Me.tbStamp, Me.mnuAllPagesExtract, Me.btnFFButton, Me.btnFFText, Me.btnFFcombo, Me.btnFFList, Me.btnFFCheck, Me.btnFFRadio, Me.btnFFEdit, Me.popupCopy, Me.popupPaste, Me.popupProp, Me.btnCropPage, Me.btnCrop, Me.btnAllExportImage, Me.btnShowProfile, Me.btnShowDoc, Me.btnexprtJPGall, Me.btnExtracttextAll, Me.btnrotateleftAll, Me.btnrotaterightall, Me.BarButtonItem7, Me.BarSubItem1, Me.btnSaveAs})
        Me.BarManager1.MainMenu = Me.barMenu
        Me.BarManager1.MaxItemId = 234
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1, Me.RepositoryItemTextEdit2, Me.RepositoryItemComboBox1})
        Me.BarManager1.StatusBar = Me.Bar3
        '
        'barMenu
        '
        Me.barMenu.BarName = "barMenu"
        Me.barMenu.DockCol = 0
        Me.barMenu.DockRow = 0
        Me.barMenu.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.barMenu.FloatLocation = New System.Drawing.Point(507, 116)
        Me.barMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnfile, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnedit), New DevExpress.XtraBars.LinkPersistInfo(Me.btnview), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem4), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem5)})
        Me.barMenu.OptionsBar.AllowQuickCustomization = False
        Me.barMenu.OptionsBar.DisableClose = True
        Me.barMenu.OptionsBar.DisableCustomization = True
        Me.barMenu.OptionsBar.DrawDragBorder = False
        Me.barMenu.OptionsBar.MultiLine = True
        Me.barMenu.OptionsBar.RotateWhenVertical = False
        Me.barMenu.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.barMenu, "barMenu")
        '
        'btnfile
        '
        resources.ApplyResources(Me.btnfile, "btnfile")
        Me.btnfile.Id = 0
        Me.btnfile.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnsave), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSaveAs), New DevExpress.XtraBars.LinkPersistInfo(Me.btnCheck_In, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnprint, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPrintOptions), New DevExpress.XtraBars.LinkPersistInfo(Me.btnProperties, True), New DevExpress.XtraBars.LinkPersistInfo(Me.Btnexit, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem5)})
        Me.btnfile.Name = "btnfile"
        '
        'btnsave
        '
        resources.ApplyResources(Me.btnsave, "btnsave")
        Me.btnsave.Id = 5
        Me.btnsave.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.S Or System.Windows.Forms.Keys.Control)
        Me.btnsave.Name = "btnsave"
        '
        'btnCheck_In
        '
        resources.ApplyResources(Me.btnCheck_In, "btnCheck_In")
        Me.btnCheck_In.Id = 179
        Me.btnCheck_In.Name = "btnCheck_In"
        '
        'btnprint
        '
        resources.ApplyResources(Me.btnprint, "btnprint")
        Me.btnprint.Id = 6
        Me.btnprint.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.P Or System.Windows.Forms.Keys.Control)
        Me.btnprint.Name = "btnprint"
        '
        'btnPrintOptions
        '
        resources.ApplyResources(Me.btnPrintOptions, "btnPrintOptions")
        Me.btnPrintOptions.Id = 169
        Me.btnPrintOptions.Name = "btnPrintOptions"
        '
        'btnProperties
        '
        resources.ApplyResources(Me.btnProperties, "btnProperties")
        Me.btnProperties.Id = 17
        Me.btnProperties.Name = "btnProperties"
        '
        'Btnexit
        '
        resources.ApplyResources(Me.Btnexit, "Btnexit")
        Me.Btnexit.Id = 8
        Me.Btnexit.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4)
        Me.Btnexit.Name = "Btnexit"
        '
        'BarButtonItem5
        '
        resources.ApplyResources(Me.BarButtonItem5, "BarButtonItem5")
        Me.BarButtonItem5.Id = 165
        Me.BarButtonItem5.Name = "BarButtonItem5"
        Me.BarButtonItem5.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'btnedit
        '
        resources.ApplyResources(Me.btnedit, "btnedit")
        Me.btnedit.Id = 1
        Me.btnedit.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btncut), New DevExpress.XtraBars.LinkPersistInfo(Me.btncopy), New DevExpress.XtraBars.LinkPersistInfo(Me.btnpaste), New DevExpress.XtraBars.LinkPersistInfo(Me.btndeleteobj), New DevExpress.XtraBars.LinkPersistInfo(Me.btnredo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnUndo), New DevExpress.XtraBars.LinkPersistInfo(Me.btnselectTxt, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnselectObj), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem9, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem10), New DevExpress.XtraBars.LinkPersistInfo(Me.btnObjProp, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSearch, True)})
        Me.btnedit.Name = "btnedit"
        '
        'btncut
        '
        resources.ApplyResources(Me.btncut, "btncut")
        Me.btncut.Id = 9
        Me.btncut.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.X Or System.Windows.Forms.Keys.Control)
        Me.btncut.Name = "btncut"
        '
        'btncopy
        '
        resources.ApplyResources(Me.btncopy, "btncopy")
        Me.btncopy.Id = 10
        Me.btncopy.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.C Or System.Windows.Forms.Keys.Control)
        Me.btncopy.Name = "btncopy"
        '
        'btnpaste
        '
        resources.ApplyResources(Me.btnpaste, "btnpaste")
        Me.btnpaste.Id = 11
        Me.btnpaste.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.V Or System.Windows.Forms.Keys.Control)
        Me.btnpaste.Name = "btnpaste"
        '
        'btndeleteobj
        '
        resources.ApplyResources(Me.btndeleteobj, "btndeleteobj")
        Me.btndeleteobj.Id = 85
        Me.btndeleteobj.Name = "btndeleteobj"
        '
        'btnredo
        '
        resources.ApplyResources(Me.btnredo, "btnredo")
        Me.btnredo.Id = 12
        Me.btnredo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Y Or System.Windows.Forms.Keys.Control)
        Me.btnredo.Name = "btnredo"
        '
        'btnUndo
        '
        resources.ApplyResources(Me.btnUndo, "btnUndo")
        Me.btnUndo.Id = 13
        Me.btnUndo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Z Or System.Windows.Forms.Keys.Control)
        Me.btnUndo.Name = "btnUndo"
        '
        'btnselectTxt
        '
        resources.ApplyResources(Me.btnselectTxt, "btnselectTxt")
        Me.btnselectTxt.Id = 14
        Me.btnselectTxt.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.E Or System.Windows.Forms.Keys.Control)
        Me.btnselectTxt.Name = "btnselectTxt"
        '
        'btnselectObj
        '
        resources.ApplyResources(Me.btnselectObj, "btnselectObj")
        Me.btnselectObj.Id = 15
        Me.btnselectObj.Name = "btnselectObj"
        '
        'BarSubItem9
        '
        resources.ApplyResources(Me.BarSubItem9, "BarSubItem9")
        Me.BarSubItem9.Id = 196
        Me.BarSubItem9.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnBringFront), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSendBack)})
        Me.BarSubItem9.Name = "BarSubItem9"
        '
        'btnBringFront
        '
        resources.ApplyResources(Me.btnBringFront, "btnBringFront")
        Me.btnBringFront.Id = 192
        Me.btnBringFront.Name = "btnBringFront"
        '
        'btnSendBack
        '
        resources.ApplyResources(Me.btnSendBack, "btnSendBack")
        Me.btnSendBack.Id = 193
        Me.btnSendBack.Name = "btnSendBack"
        '
        'BarSubItem10
        '
        resources.ApplyResources(Me.BarSubItem10, "BarSubItem10")
        Me.BarSubItem10.Id = 197
        Me.BarSubItem10.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnGroup), New DevExpress.XtraBars.LinkPersistInfo(Me.btnUnGroup)})
        Me.BarSubItem10.Name = "BarSubItem10"
        '
        'btnGroup
        '
        resources.ApplyResources(Me.btnGroup, "btnGroup")
        Me.btnGroup.Id = 189
        Me.btnGroup.Name = "btnGroup"
        '
        'btnUnGroup
        '
        resources.ApplyResources(Me.btnUnGroup, "btnUnGroup")
        Me.btnUnGroup.Id = 190
        Me.btnUnGroup.Name = "btnUnGroup"
        '
        'btnObjProp
        '
        resources.ApplyResources(Me.btnObjProp, "btnObjProp")
        Me.btnObjProp.Id = 188
        Me.btnObjProp.Name = "btnObjProp"
        '
        'btnSearch
        '
        resources.ApplyResources(Me.btnSearch, "btnSearch")
        Me.btnSearch.Id = 16
        Me.btnSearch.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F Or System.Windows.Forms.Keys.Control)
        Me.btnSearch.Name = "btnSearch"
        '
        'btnview
        '
        resources.ApplyResources(Me.btnview, "btnview")
        Me.btnview.Id = 2
        Me.btnview.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnrotateleft), New DevExpress.XtraBars.LinkPersistInfo(Me.btnrotateleftAll), New DevExpress.XtraBars.LinkPersistInfo(Me.btnrotateright, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnrotaterightall), New DevExpress.XtraBars.LinkPersistInfo(Me.btnzoomin, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnzoomout), New DevExpress.XtraBars.LinkPersistInfo(Me.btnfitwidth, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnfitwindow), New DevExpress.XtraBars.LinkPersistInfo(Me.btnactualsize), New DevExpress.XtraBars.LinkPersistInfo(Me.btngoto, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnlayout), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1, True)})
        Me.btnview.Name = "btnview"
        '
        'btnrotateleft
        '
        resources.ApplyResources(Me.btnrotateleft, "btnrotateleft")
        Me.btnrotateleft.Id = 18
        Me.btnrotateleft.Name = "btnrotateleft"
        '
        'btnrotateleftAll
        '
        resources.ApplyResources(Me.btnrotateleftAll, "btnrotateleftAll")
        Me.btnrotateleftAll.Id = 229
        Me.btnrotateleftAll.Name = "btnrotateleftAll"
        '
        'btnrotateright
        '
        resources.ApplyResources(Me.btnrotateright, "btnrotateright")
        Me.btnrotateright.Id = 19
        Me.btnrotateright.Name = "btnrotateright"
        '
        'btnrotaterightall
        '
        resources.ApplyResources(Me.btnrotaterightall, "btnrotaterightall")
        Me.btnrotaterightall.Id = 230
        Me.btnrotaterightall.Name = "btnrotaterightall"
        '
        'btnzoomin
        '
        resources.ApplyResources(Me.btnzoomin, "btnzoomin")
        Me.btnzoomin.Id = 20
        Me.btnzoomin.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Add Or System.Windows.Forms.Keys.Control)
        Me.btnzoomin.Name = "btnzoomin"
        '
        'btnzoomout
        '
        resources.ApplyResources(Me.btnzoomout, "btnzoomout")
        Me.btnzoomout.Id = 21
        Me.btnzoomout.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Subtract Or System.Windows.Forms.Keys.Control)
        Me.btnzoomout.Name = "btnzoomout"
        '
        'btnfitwidth
        '
        resources.ApplyResources(Me.btnfitwidth, "btnfitwidth")
        Me.btnfitwidth.Id = 22
        Me.btnfitwidth.Name = "btnfitwidth"
        '
        'btnfitwindow
        '
        resources.ApplyResources(Me.btnfitwindow, "btnfitwindow")
        Me.btnfitwindow.Id = 23
        Me.btnfitwindow.Name = "btnfitwindow"
        '
        'btnactualsize
        '
        resources.ApplyResources(Me.btnactualsize, "btnactualsize")
        Me.btnactualsize.Id = 24
        Me.btnactualsize.Name = "btnactualsize"
        '
        'btngoto
        '
        resources.ApplyResources(Me.btngoto, "btngoto")
        Me.btngoto.Id = 25
        Me.btngoto.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnfirstpg), New DevExpress.XtraBars.LinkPersistInfo(Me.btnlastpg), New DevExpress.XtraBars.LinkPersistInfo(Me.btnnextpg), New DevExpress.XtraBars.LinkPersistInfo(Me.btnprevpg), New DevExpress.XtraBars.LinkPersistInfo(Me.btnGotoPage)})
        Me.btngoto.Name = "btngoto"
        '
        'btnfirstpg
        '
        resources.ApplyResources(Me.btnfirstpg, "btnfirstpg")
        Me.btnfirstpg.Id = 26
        Me.btnfirstpg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Home Or System.Windows.Forms.Keys.Control)
        Me.btnfirstpg.Name = "btnfirstpg"
        '
        'btnlastpg
        '
        resources.ApplyResources(Me.btnlastpg, "btnlastpg")
        Me.btnlastpg.Id = 27
        Me.btnlastpg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.End Or System.Windows.Forms.Keys.Control)
        Me.btnlastpg.Name = "btnlastpg"
        '
        'btnnextpg
        '
        resources.ApplyResources(Me.btnnextpg, "btnnextpg")
        Me.btnnextpg.Id = 28
        Me.btnnextpg.Name = "btnnextpg"
        '
        'btnprevpg
        '
        resources.ApplyResources(Me.btnprevpg, "btnprevpg")
        Me.btnprevpg.Id = 29
        Me.btnprevpg.Name = "btnprevpg"
        '
        'btnGotoPage
        '
        resources.ApplyResources(Me.btnGotoPage, "btnGotoPage")
        Me.btnGotoPage.Id = 195
        Me.btnGotoPage.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys))
        Me.btnGotoPage.Name = "btnGotoPage"
        '
        'btnlayout
        '
        resources.ApplyResources(Me.btnlayout, "btnlayout")
        Me.btnlayout.Id = 30
        Me.btnlayout.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnsingle), New DevExpress.XtraBars.LinkPersistInfo(Me.btncontinuous)})
        Me.btnlayout.Name = "btnlayout"
        '
        'btnsingle
        '
        resources.ApplyResources(Me.btnsingle, "btnsingle")
        Me.btnsingle.Id = 31
        Me.btnsingle.Name = "btnsingle"
        '
        'btncontinuous
        '
        resources.ApplyResources(Me.btncontinuous, "btncontinuous")
        Me.btncontinuous.Id = 32
        Me.btncontinuous.Name = "btncontinuous"
        '
        'BarSubItem1
        '
        resources.ApplyResources(Me.BarSubItem1, "BarSubItem1")
        Me.BarSubItem1.Id = 232
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowProfile), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowDoc)})
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'btnShowProfile
        '
        resources.ApplyResources(Me.btnShowProfile, "btnShowProfile")
        Me.btnShowProfile.Id = 225
        Me.btnShowProfile.Name = "btnShowProfile"
        '
        'btnShowDoc
        '
        resources.ApplyResources(Me.btnShowDoc, "btnShowDoc")
        Me.btnShowDoc.Id = 226
        Me.btnShowDoc.Name = "btnShowDoc"
        '
        'BarSubItem4
        '
        resources.ApplyResources(Me.BarSubItem4, "BarSubItem4")
        Me.BarSubItem4.Id = 3
        Me.BarSubItem4.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnellipse), New DevExpress.XtraBars.LinkPersistInfo(Me.btnrectangle), New DevExpress.XtraBars.LinkPersistInfo(Me.btnbezier), New DevExpress.XtraBars.LinkPersistInfo(Me.btnLine), New DevExpress.XtraBars.LinkPersistInfo(Me.btnimage, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btntext), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSnapshot), New DevExpress.XtraBars.LinkPersistInfo(Me.btnflatt, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuStamp), New DevExpress.XtraBars.LinkPersistInfo(Me.btnannotation), New DevExpress.XtraBars.LinkPersistInfo(Me.btnhigh)})
        Me.BarSubItem4.Name = "BarSubItem4"
        '
        'btnellipse
        '
        resources.ApplyResources(Me.btnellipse, "btnellipse")
        Me.btnellipse.Id = 34
        Me.btnellipse.Name = "btnellipse"
        '
        'btnrectangle
        '
        resources.ApplyResources(Me.btnrectangle, "btnrectangle")
        Me.btnrectangle.Id = 35
        Me.btnrectangle.Name = "btnrectangle"
        '
        'btnbezier
        '
        resources.ApplyResources(Me.btnbezier, "btnbezier")
        Me.btnbezier.Id = 37
        Me.btnbezier.Name = "btnbezier"
        '
        'btnLine
        '
        resources.ApplyResources(Me.btnLine, "btnLine")
        Me.btnLine.Id = 39
        Me.btnLine.Name = "btnLine"
        '
        'btnimage
        '
        resources.ApplyResources(Me.btnimage, "btnimage")
        Me.btnimage.Id = 36
        Me.btnimage.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.G Or System.Windows.Forms.Keys.Control)
        Me.btnimage.Name = "btnimage"
        '
        'btntext
        '
        resources.ApplyResources(Me.btntext, "btntext")
        Me.btntext.Id = 38
        Me.btntext.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.T Or System.Windows.Forms.Keys.Control)
        Me.btntext.Name = "btntext"
        '
        'btnSnapshot
        '
        resources.ApplyResources(Me.btnSnapshot, "btnSnapshot")
        Me.btnSnapshot.Id = 191
        Me.btnSnapshot.Name = "btnSnapshot"
        '
        'btnflatt
        '
        resources.ApplyResources(Me.btnflatt, "btnflatt")
        Me.btnflatt.Id = 40
        Me.btnflatt.Name = "btnflatt"
        Me.btnflatt.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'mnuStamp
        '
        resources.ApplyResources(Me.mnuStamp, "mnuStamp")
        Me.mnuStamp.Id = 41
        Me.mnuStamp.Name = "mnuStamp"
        '
        'btnannotation
        '
        resources.ApplyResources(Me.btnannotation, "btnannotation")
        Me.btnannotation.Id = 70
        Me.btnannotation.Name = "btnannotation"
        '
        'btnhigh
        '
        resources.ApplyResources(Me.btnhigh, "btnhigh")
        Me.btnhigh.Id = 71
        Me.btnhigh.Name = "btnhigh"
        '
        'BarSubItem5
        '
        resources.ApplyResources(Me.BarSubItem5, "BarSubItem5")
        Me.BarSubItem5.Id = 4
        Me.BarSubItem5.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnAddPg), New DevExpress.XtraBars.LinkPersistInfo(Me.btndeletepg), New DevExpress.XtraBars.LinkPersistInfo(Me.btnreorder, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnCrop), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSpltfl, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExtractPgs), New DevExpress.XtraBars.LinkPersistInfo(Me.btnMerge), New DevExpress.XtraBars.LinkPersistInfo(Me.btnexprtJPG, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnexprtJPGall), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExtracttext, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnExtracttextAll)})
        Me.BarSubItem5.Name = "BarSubItem5"
        '
        'btnAddPg
        '
        resources.ApplyResources(Me.btnAddPg, "btnAddPg")
        Me.btnAddPg.Id = 72
        Me.btnAddPg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.N Or System.Windows.Forms.Keys.Control)
        Me.btnAddPg.Name = "btnAddPg"
        '
        'btndeletepg
        '
        resources.ApplyResources(Me.btndeletepg, "btndeletepg")
        Me.btndeletepg.Id = 76
        Me.btndeletepg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.D Or System.Windows.Forms.Keys.Control)
        Me.btndeletepg.Name = "btndeletepg"
        '
        'btnreorder
        '
        resources.ApplyResources(Me.btnreorder, "btnreorder")
        Me.btnreorder.Id = 33
        Me.btnreorder.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.R Or System.Windows.Forms.Keys.Control)
        Me.btnreorder.Name = "btnreorder"
        '
        'btnCrop
        '
        resources.ApplyResources(Me.btnCrop, "btnCrop")
        Me.btnCrop.Id = 219
        Me.btnCrop.Name = "btnCrop"
        '
        'btnSpltfl
        '
        resources.ApplyResources(Me.btnSpltfl, "btnSpltfl")
        Me.btnSpltfl.Id = 73
        Me.btnSpltfl.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.L Or System.Windows.Forms.Keys.Control)
        Me.btnSpltfl.Name = "btnSpltfl"
        '
        'btnExtractPgs
        '
        resources.ApplyResources(Me.btnExtractPgs, "btnExtractPgs")
        Me.btnExtractPgs.Id = 74
        Me.btnExtractPgs.Name = "btnExtractPgs"
        Me.btnExtractPgs.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'btnMerge
        '
        resources.ApplyResources(Me.btnMerge, "btnMerge")
        Me.btnMerge.Id = 75
        Me.btnMerge.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.M Or System.Windows.Forms.Keys.Control)
        Me.btnMerge.Name = "btnMerge"
        '
        'btnexprtJPG
        '
        resources.ApplyResources(Me.btnexprtJPG, "btnexprtJPG")
        Me.btnexprtJPG.Id = 78
        Me.btnexprtJPG.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.I Or System.Windows.Forms.Keys.Control)
        Me.btnexprtJPG.Name = "btnexprtJPG"
        '
        'btnexprtJPGall
        '
        resources.ApplyResources(Me.btnexprtJPGall, "btnexprtJPGall")
        Me.btnexprtJPGall.Id = 227
        Me.btnexprtJPGall.Name = "btnexprtJPGall"
        '
        'btnExtracttext
        '
        resources.ApplyResources(Me.btnExtracttext, "btnExtracttext")
        Me.btnExtracttext.Id = 77
        Me.btnExtracttext.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.H Or System.Windows.Forms.Keys.Control)
        Me.btnExtracttext.Name = "btnExtracttext"
        '
        'btnExtracttextAll
        '
        resources.ApplyResources(Me.btnExtracttextAll, "btnExtracttextAll")
        Me.btnExtracttextAll.Id = 228
        Me.btnExtracttextAll.Name = "btnExtracttextAll"
        '
        'barSavenEdit
        '
        Me.barSavenEdit.BarItemHorzIndent = 7
        Me.barSavenEdit.BarName = "Edit"
        Me.barSavenEdit.DockCol = 0
        Me.barSavenEdit.DockRow = 1
        Me.barSavenEdit.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.barSavenEdit.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnSave), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnCheck_In), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnPrint), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtncut, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtncopy), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnPaste), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnundo), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnredo), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtndeleteobj), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnsearch), New DevExpress.XtraBars.LinkPersistInfo(Me.btnGrpSelection, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btnuUnGrpSelection), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFront), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnsendback), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnrotateleft, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnrotateright), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnzoomin, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnzoomout2), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnfitwidth), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnActualSize), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnfitWindows), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFirstpg), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnprevpg), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnNextpg), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnLastpg)})
        Me.barSavenEdit.OptionsBar.AllowQuickCustomization = False
        Me.barSavenEdit.OptionsBar.DisableClose = True
        Me.barSavenEdit.OptionsBar.DisableCustomization = True
        Me.barSavenEdit.OptionsBar.DrawDragBorder = False
        Me.barSavenEdit.OptionsBar.RotateWhenVertical = False
        Me.barSavenEdit.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.barSavenEdit, "barSavenEdit")
        '
        'tbtnSave
        '
        Me.tbtnSave.Glyph = CType(resources.GetObject("tbtnSave.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnSave, "tbtnSave")
        Me.tbtnSave.Id = 79
        Me.tbtnSave.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.S Or System.Windows.Forms.Keys.Control)
        Me.tbtnSave.Name = "tbtnSave"
        '
        'tbtnCheck_In
        '
        Me.tbtnCheck_In.Glyph = CType(resources.GetObject("tbtnCheck_In.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnCheck_In, "tbtnCheck_In")
        Me.tbtnCheck_In.Id = 178
        Me.tbtnCheck_In.Name = "tbtnCheck_In"
        '
        'tbtnPrint
        '
        Me.tbtnPrint.Glyph = CType(resources.GetObject("tbtnPrint.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnPrint, "tbtnPrint")
        Me.tbtnPrint.Id = 80
        Me.tbtnPrint.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.P Or System.Windows.Forms.Keys.Control)
        Me.tbtnPrint.Name = "tbtnPrint"
        '
        'tbtncut
        '
        Me.tbtncut.Glyph = CType(resources.GetObject("tbtncut.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtncut, "tbtncut")
        Me.tbtncut.Id = 81
        Me.tbtncut.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.X Or System.Windows.Forms.Keys.Control)
        Me.tbtncut.Name = "tbtncut"
        '
        'tbtncopy
        '
        Me.tbtncopy.Glyph = CType(resources.GetObject("tbtncopy.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtncopy, "tbtncopy")
        Me.tbtncopy.Id = 82
        Me.tbtncopy.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.C Or System.Windows.Forms.Keys.Control)
        Me.tbtncopy.Name = "tbtncopy"
        '
        'tbtnPaste
        '
        Me.tbtnPaste.Glyph = CType(resources.GetObject("tbtnPaste.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnPaste, "tbtnPaste")
        Me.tbtnPaste.Id = 83
        Me.tbtnPaste.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.V Or System.Windows.Forms.Keys.Control)
        Me.tbtnPaste.Name = "tbtnPaste"
        '
        'tbtnundo
        '
        Me.tbtnundo.Glyph = CType(resources.GetObject("tbtnundo.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnundo, "tbtnundo")
        Me.tbtnundo.Id = 87
        Me.tbtnundo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Z Or System.Windows.Forms.Keys.Control)
        Me.tbtnundo.Name = "tbtnundo"
        '
        'tbtnredo
        '
        Me.tbtnredo.Glyph = CType(resources.GetObject("tbtnredo.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnredo, "tbtnredo")
        Me.tbtnredo.Id = 86
        Me.tbtnredo.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Y Or System.Windows.Forms.Keys.Control)
        Me.tbtnredo.Name = "tbtnredo"
        '
        'tbtndeleteobj
        '
        Me.tbtndeleteobj.Glyph = CType(resources.GetObject("tbtndeleteobj.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtndeleteobj, "tbtndeleteobj")
        Me.tbtndeleteobj.Id = 88
        Me.tbtndeleteobj.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Delete Or System.Windows.Forms.Keys.Control)
        Me.tbtndeleteobj.Name = "tbtndeleteobj"
        '
        'tbtnsearch
        '
        Me.tbtnsearch.Glyph = CType(resources.GetObject("tbtnsearch.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnsearch, "tbtnsearch")
        Me.tbtnsearch.Id = 91
        Me.tbtnsearch.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F Or System.Windows.Forms.Keys.Control)
        Me.tbtnsearch.Name = "tbtnsearch"
        '
        'btnGrpSelection
        '
        Me.btnGrpSelection.Glyph = CType(resources.GetObject("btnGrpSelection.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.btnGrpSelection, "btnGrpSelection")
        Me.btnGrpSelection.Id = 183
        Me.btnGrpSelection.Name = "btnGrpSelection"
        '
        'btnuUnGrpSelection
        '
        Me.btnuUnGrpSelection.Glyph = CType(resources.GetObject("btnuUnGrpSelection.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.btnuUnGrpSelection, "btnuUnGrpSelection")
        Me.btnuUnGrpSelection.Id = 184
        Me.btnuUnGrpSelection.Name = "btnuUnGrpSelection"
        '
        'tbtnFront
        '
        Me.tbtnFront.Glyph = CType(resources.GetObject("tbtnFront.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnFront, "tbtnFront")
        Me.tbtnFront.Id = 185
        Me.tbtnFront.Name = "tbtnFront"
        '
        'tbtnsendback
        '
        Me.tbtnsendback.Glyph = CType(resources.GetObject("tbtnsendback.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnsendback, "tbtnsendback")
        Me.tbtnsendback.Id = 186
        Me.tbtnsendback.Name = "tbtnsendback"
        '
        'tbtnrotateleft
        '
        Me.tbtnrotateleft.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tbtnrotateleft.DropDownControl = Me.popRotateLeft
        Me.tbtnrotateleft.Glyph = CType(resources.GetObject("tbtnrotateleft.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnrotateleft, "tbtnrotateleft")
        Me.tbtnrotateleft.Id = 92
        Me.tbtnrotateleft.Name = "tbtnrotateleft"
        '
        'popRotateLeft
        '
        Me.popRotateLeft.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuAllPagesL)})
        Me.popRotateLeft.Manager = Me.BarManager1
        Me.popRotateLeft.Name = "popRotateLeft"
        '
        'mnuAllPagesL
        '
        resources.ApplyResources(Me.mnuAllPagesL, "mnuAllPagesL")
        Me.mnuAllPagesL.Id = 203
        Me.mnuAllPagesL.Name = "mnuAllPagesL"
        '
        'tbtnrotateright
        '
        Me.tbtnrotateright.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tbtnrotateright.DropDownControl = Me.popRotateRight
        Me.tbtnrotateright.Glyph = CType(resources.GetObject("tbtnrotateright.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnrotateright, "tbtnrotateright")
        Me.tbtnrotateright.Id = 93
        Me.tbtnrotateright.Name = "tbtnrotateright"
        '
        'popRotateRight
        '
        Me.popRotateRight.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuAllPages)})
        Me.popRotateRight.Manager = Me.BarManager1
        Me.popRotateRight.Name = "popRotateRight"
        '
        'mnuAllPages
        '
        resources.ApplyResources(Me.mnuAllPages, "mnuAllPages")
        Me.mnuAllPages.Id = 201
        Me.mnuAllPages.Name = "mnuAllPages"
        '
        'tbtnzoomin
        '
        Me.tbtnzoomin.Glyph = CType(resources.GetObject("tbtnzoomin.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnzoomin, "tbtnzoomin")
        Me.tbtnzoomin.Id = 94
        Me.tbtnzoomin.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Add Or System.Windows.Forms.Keys.Control)
        Me.tbtnzoomin.Name = "tbtnzoomin"
        '
        'tbtnzoomout2
        '
        Me.tbtnzoomout2.Glyph = CType(resources.GetObject("tbtnzoomout2.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnzoomout2, "tbtnzoomout2")
        Me.tbtnzoomout2.Id = 109
        Me.tbtnzoomout2.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Subtract Or System.Windows.Forms.Keys.Control)
        Me.tbtnzoomout2.Name = "tbtnzoomout2"
        '
        'tbtnfitwidth
        '
        Me.tbtnfitwidth.Glyph = CType(resources.GetObject("tbtnfitwidth.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnfitwidth, "tbtnfitwidth")
        Me.tbtnfitwidth.Id = 96
        Me.tbtnfitwidth.Name = "tbtnfitwidth"
        '
        'tbtnActualSize
        '
        Me.tbtnActualSize.Glyph = CType(resources.GetObject("tbtnActualSize.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnActualSize, "tbtnActualSize")
        Me.tbtnActualSize.Id = 97
        Me.tbtnActualSize.Name = "tbtnActualSize"
        '
        'tbtnfitWindows
        '
        Me.tbtnfitWindows.Glyph = CType(resources.GetObject("tbtnfitWindows.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnfitWindows, "tbtnfitWindows")
        Me.tbtnfitWindows.Id = 98
        Me.tbtnfitWindows.Name = "tbtnfitWindows"
        '
        'tbtnFirstpg
        '
        Me.tbtnFirstpg.Glyph = CType(resources.GetObject("tbtnFirstpg.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnFirstpg, "tbtnFirstpg")
        Me.tbtnFirstpg.Id = 153
        Me.tbtnFirstpg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Home)
        Me.tbtnFirstpg.Name = "tbtnFirstpg"
        Me.tbtnFirstpg.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnprevpg
        '
        Me.tbtnprevpg.Glyph = CType(resources.GetObject("tbtnprevpg.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnprevpg, "tbtnprevpg")
        Me.tbtnprevpg.Id = 100
        Me.tbtnprevpg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.PageUp)
        Me.tbtnprevpg.Name = "tbtnprevpg"
        Me.tbtnprevpg.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnNextpg
        '
        Me.tbtnNextpg.Glyph = CType(resources.GetObject("tbtnNextpg.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnNextpg, "tbtnNextpg")
        Me.tbtnNextpg.Id = 102
        Me.tbtnNextpg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.PageDown)
        Me.tbtnNextpg.Name = "tbtnNextpg"
        Me.tbtnNextpg.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnLastpg
        '
        Me.tbtnLastpg.Glyph = CType(resources.GetObject("tbtnLastpg.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnLastpg, "tbtnLastpg")
        Me.tbtnLastpg.Id = 103
        Me.tbtnLastpg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.[End])
        Me.tbtnLastpg.Name = "tbtnLastpg"
        Me.tbtnLastpg.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'Bar3
        '
        Me.Bar3.BarAppearance.Normal.Options.UseTextOptions = True
        Me.Bar3.BarAppearance.Normal.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.Bar3.BarName = "Custom 3"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.btnStFirstPg), New DevExpress.XtraBars.LinkPersistInfo(Me.btnStPrevPg), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.bstStPageno, "", False, True, True, 102), New DevExpress.XtraBars.LinkPersistInfo(Me.btnStNextPg), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstLastPg), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstSingle), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstcontinuous), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem2)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.Bar3, "Bar3")
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.BarStaticItem1.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem1.Id = 151
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        resources.ApplyResources(Me.BarStaticItem1, "BarStaticItem1")
        '
        'btnStFirstPg
        '
        Me.btnStFirstPg.Glyph = CType(resources.GetObject("btnStFirstPg.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.btnStFirstPg, "btnStFirstPg")
        Me.btnStFirstPg.Id = 144
        Me.btnStFirstPg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Home)
        Me.btnStFirstPg.Name = "btnStFirstPg"
        '
        'btnStPrevPg
        '
        Me.btnStPrevPg.Glyph = CType(resources.GetObject("btnStPrevPg.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.btnStPrevPg, "btnStPrevPg")
        Me.btnStPrevPg.Id = 145
        Me.btnStPrevPg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.PageUp)
        Me.btnStPrevPg.Name = "btnStPrevPg"
        '
        'bstStPageno
        '
        resources.ApplyResources(Me.bstStPageno, "bstStPageno")
        Me.bstStPageno.Edit = Me.RepositoryItemTextEdit2
        Me.bstStPageno.EditValue = "Page:"
        Me.bstStPageno.Id = 146
        Me.bstStPageno.Name = "bstStPageno"
        '
        'RepositoryItemTextEdit2
        '
        resources.ApplyResources(Me.RepositoryItemTextEdit2, "RepositoryItemTextEdit2")
        Me.RepositoryItemTextEdit2.Name = "RepositoryItemTextEdit2"
        Me.RepositoryItemTextEdit2.ReadOnly = True
        '
        'btnStNextPg
        '
        Me.btnStNextPg.Glyph = CType(resources.GetObject("btnStNextPg.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.btnStNextPg, "btnStNextPg")
        Me.btnStNextPg.Id = 147
        Me.btnStNextPg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.PageDown)
        Me.btnStNextPg.Name = "btnStNextPg"
        '
        'btnstLastPg
        '
        Me.btnstLastPg.Glyph = CType(resources.GetObject("btnstLastPg.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.btnstLastPg, "btnstLastPg")
        Me.btnstLastPg.Id = 148
        Me.btnstLastPg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.[End])
        Me.btnstLastPg.Name = "btnstLastPg"
        '
        'btnstSingle
        '
        Me.btnstSingle.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.btnstSingle.Glyph = CType(resources.GetObject("btnstSingle.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.btnstSingle, "btnstSingle")
        Me.btnstSingle.Id = 149
        Me.btnstSingle.Name = "btnstSingle"
        '
        'btnstcontinuous
        '
        Me.btnstcontinuous.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.btnstcontinuous.Down = True
        Me.btnstcontinuous.Glyph = CType(resources.GetObject("btnstcontinuous.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.btnstcontinuous, "btnstcontinuous")
        Me.btnstcontinuous.Id = 150
        Me.btnstcontinuous.Name = "btnstcontinuous"
        '
        'BarStaticItem2
        '
        Me.BarStaticItem2.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.BarStaticItem2.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem2.Id = 152
        Me.BarStaticItem2.Name = "BarStaticItem2"
        Me.BarStaticItem2.TextAlignment = System.Drawing.StringAlignment.Near
        resources.ApplyResources(Me.BarStaticItem2, "BarStaticItem2")
        '
        'barTools
        '
        Me.barTools.BarItemHorzIndent = 7
        Me.barTools.BarName = "Tools"
        Me.barTools.DockCol = 0
        Me.barTools.DockRow = 2
        Me.barTools.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.barTools.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnsnapshot), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnseltxt), New DevExpress.XtraBars.LinkPersistInfo(Me.btnpaning), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnSelectObject1, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnText1, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnInsImg), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnnotes, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFileLink), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnhigh), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnstamp, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnShapes, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnNewPage, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnDeletePg), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnReorder), New DevExpress.XtraBars.LinkPersistInfo(Me.btnCropPage), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnSplit, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnMerge, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnExportJpg, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnextractText)})
        Me.barTools.OptionsBar.AllowQuickCustomization = False
        Me.barTools.OptionsBar.DisableClose = True
        Me.barTools.OptionsBar.DisableCustomization = True
        Me.barTools.OptionsBar.DrawDragBorder = False
        Me.barTools.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.barTools, "barTools")
        '
        'tbtnsnapshot
        '
        Me.tbtnsnapshot.Glyph = CType(resources.GetObject("tbtnsnapshot.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnsnapshot, "tbtnsnapshot")
        Me.tbtnsnapshot.Id = 182
        Me.tbtnsnapshot.Name = "tbtnsnapshot"
        '
        'tbtnseltxt
        '
        Me.tbtnseltxt.Glyph = CType(resources.GetObject("tbtnseltxt.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnseltxt, "tbtnseltxt")
        Me.tbtnseltxt.Id = 136
        Me.tbtnseltxt.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.E Or System.Windows.Forms.Keys.Control)
        Me.tbtnseltxt.Name = "tbtnseltxt"
        '
        'btnpaning
        '
        Me.btnpaning.Glyph = CType(resources.GetObject("btnpaning.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.btnpaning, "btnpaning")
        Me.btnpaning.Id = 142
        Me.btnpaning.Name = "btnpaning"
        '
        'tbtnSelectObject1
        '
        resources.ApplyResources(Me.tbtnSelectObject1, "tbtnSelectObject1")
        Me.tbtnSelectObject1.Glyph = CType(resources.GetObject("tbtnSelectObject1.Glyph"), System.Drawing.Image)
        Me.tbtnSelectObject1.Id = 158
        Me.tbtnSelectObject1.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.O Or System.Windows.Forms.Keys.Control)
        Me.tbtnSelectObject1.Name = "tbtnSelectObject1"
        '
        'tbtnText1
        '
        resources.ApplyResources(Me.tbtnText1, "tbtnText1")
        Me.tbtnText1.Glyph = CType(resources.GetObject("tbtnText1.Glyph"), System.Drawing.Image)
        Me.tbtnText1.Id = 157
        Me.tbtnText1.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.T Or System.Windows.Forms.Keys.Control)
        Me.tbtnText1.Name = "tbtnText1"
        '
        'tbtnInsImg
        '
        Me.tbtnInsImg.Glyph = CType(resources.GetObject("tbtnInsImg.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnInsImg, "tbtnInsImg")
        Me.tbtnInsImg.Id = 135
        Me.tbtnInsImg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.G Or System.Windows.Forms.Keys.Control)
        Me.tbtnInsImg.Name = "tbtnInsImg"
        '
        'tbtnnotes
        '
        Me.tbtnnotes.Glyph = CType(resources.GetObject("tbtnnotes.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnnotes, "tbtnnotes")
        Me.tbtnnotes.Id = 106
        Me.tbtnnotes.Name = "tbtnnotes"
        '
        'tbtnFileLink
        '
        Me.tbtnFileLink.Glyph = CType(resources.GetObject("tbtnFileLink.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnFileLink, "tbtnFileLink")
        Me.tbtnFileLink.Id = 134
        Me.tbtnFileLink.Name = "tbtnFileLink"
        Me.tbtnFileLink.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnhigh
        '
        Me.tbtnhigh.Glyph = CType(resources.GetObject("tbtnhigh.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnhigh, "tbtnhigh")
        Me.tbtnhigh.Id = 166
        Me.tbtnhigh.Name = "tbtnhigh"
        '
        'tbtnstamp
        '
        resources.ApplyResources(Me.tbtnstamp, "tbtnstamp")
        Me.tbtnstamp.Glyph = CType(resources.GetObject("tbtnstamp.Glyph"), System.Drawing.Image)
        Me.tbtnstamp.Id = 112
        Me.tbtnstamp.Name = "tbtnstamp"
        '
        'tbtnShapes
        '
        resources.ApplyResources(Me.tbtnShapes, "tbtnShapes")
        Me.tbtnShapes.Glyph = CType(resources.GetObject("tbtnShapes.Glyph"), System.Drawing.Image)
        Me.tbtnShapes.Id = 133
        Me.tbtnShapes.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnEllipse), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnRectangle), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnBezier), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnLine)})
        Me.tbtnShapes.Name = "tbtnShapes"
        '
        'tbtnEllipse
        '
        resources.ApplyResources(Me.tbtnEllipse, "tbtnEllipse")
        Me.tbtnEllipse.Glyph = CType(resources.GetObject("tbtnEllipse.Glyph"), System.Drawing.Image)
        Me.tbtnEllipse.Id = 138
        Me.tbtnEllipse.Name = "tbtnEllipse"
        '
        'tbtnRectangle
        '
        resources.ApplyResources(Me.tbtnRectangle, "tbtnRectangle")
        Me.tbtnRectangle.Glyph = CType(resources.GetObject("tbtnRectangle.Glyph"), System.Drawing.Image)
        Me.tbtnRectangle.Id = 139
        Me.tbtnRectangle.Name = "tbtnRectangle"
        '
        'tbtnBezier
        '
        resources.ApplyResources(Me.tbtnBezier, "tbtnBezier")
        Me.tbtnBezier.Glyph = CType(resources.GetObject("tbtnBezier.Glyph"), System.Drawing.Image)
        Me.tbtnBezier.Id = 140
        Me.tbtnBezier.Name = "tbtnBezier"
        '
        'tbtnLine
        '
        resources.ApplyResources(Me.tbtnLine, "tbtnLine")
        Me.tbtnLine.Glyph = CType(resources.GetObject("tbtnLine.Glyph"), System.Drawing.Image)
        Me.tbtnLine.Id = 141
        Me.tbtnLine.Name = "tbtnLine"
        '
        'tbtnNewPage
        '
        Me.tbtnNewPage.Glyph = CType(resources.GetObject("tbtnNewPage.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnNewPage, "tbtnNewPage")
        Me.tbtnNewPage.Id = 171
        Me.tbtnNewPage.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.N Or System.Windows.Forms.Keys.Control)
        Me.tbtnNewPage.Name = "tbtnNewPage"
        '
        'tbtnDeletePg
        '
        Me.tbtnDeletePg.Glyph = CType(resources.GetObject("tbtnDeletePg.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnDeletePg, "tbtnDeletePg")
        Me.tbtnDeletePg.Id = 176
        Me.tbtnDeletePg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.D Or System.Windows.Forms.Keys.Control)
        Me.tbtnDeletePg.Name = "tbtnDeletePg"
        '
        'tbtnReorder
        '
        Me.tbtnReorder.Glyph = CType(resources.GetObject("tbtnReorder.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnReorder, "tbtnReorder")
        Me.tbtnReorder.Id = 174
        Me.tbtnReorder.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.R Or System.Windows.Forms.Keys.Control)
        Me.tbtnReorder.Name = "tbtnReorder"
        '
        'btnCropPage
        '
        Me.btnCropPage.Glyph = CType(resources.GetObject("btnCropPage.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.btnCropPage, "btnCropPage")
        Me.btnCropPage.Id = 218
        Me.btnCropPage.Name = "btnCropPage"
        '
        'tbtnSplit
        '
        resources.ApplyResources(Me.tbtnSplit, "tbtnSplit")
        Me.tbtnSplit.Glyph = CType(resources.GetObject("tbtnSplit.Glyph"), System.Drawing.Image)
        Me.tbtnSplit.Id = 170
        Me.tbtnSplit.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.L Or System.Windows.Forms.Keys.Control)
        Me.tbtnSplit.Name = "tbtnSplit"
        '
        'tbtnMerge
        '
        resources.ApplyResources(Me.tbtnMerge, "tbtnMerge")
        Me.tbtnMerge.Glyph = CType(resources.GetObject("tbtnMerge.Glyph"), System.Drawing.Image)
        Me.tbtnMerge.Id = 173
        Me.tbtnMerge.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.A Or System.Windows.Forms.Keys.Control)
        Me.tbtnMerge.Name = "tbtnMerge"
        '
        'tbtnExportJpg
        '
        Me.tbtnExportJpg.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tbtnExportJpg.DropDownControl = Me.popExport
        Me.tbtnExportJpg.Glyph = CType(resources.GetObject("tbtnExportJpg.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnExportJpg, "tbtnExportJpg")
        Me.tbtnExportJpg.Id = 175
        Me.tbtnExportJpg.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.I Or System.Windows.Forms.Keys.Control)
        Me.tbtnExportJpg.Name = "tbtnExportJpg"
        '
        'popExport
        '
        Me.popExport.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnAllExportImage)})
        Me.popExport.Manager = Me.BarManager1
        Me.popExport.Name = "popExport"
        '
        'btnAllExportImage
        '
        resources.ApplyResources(Me.btnAllExportImage, "btnAllExportImage")
        Me.btnAllExportImage.Id = 220
        Me.btnAllExportImage.Name = "btnAllExportImage"
        '
        'tbtnextractText
        '
        Me.tbtnextractText.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tbtnextractText.DropDownControl = Me.popExtract
        Me.tbtnextractText.Glyph = CType(resources.GetObject("tbtnextractText.Glyph"), System.Drawing.Image)
        resources.ApplyResources(Me.tbtnextractText, "tbtnextractText")
        Me.tbtnextractText.Id = 177
        Me.tbtnextractText.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.H Or System.Windows.Forms.Keys.Control)
        Me.tbtnextractText.Name = "tbtnextractText"
        '
        'popExtract
        '
        Me.popExtract.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuAllPagesExtract)})
        Me.popExtract.Manager = Me.BarManager1
        Me.popExtract.Name = "popExtract"
        '
        'mnuAllPagesExtract
        '
        resources.ApplyResources(Me.mnuAllPagesExtract, "mnuAllPagesExtract")
        Me.mnuAllPagesExtract.Glyph = CType(resources.GetObject("mnuAllPagesExtract.Glyph"), System.Drawing.Image)
        Me.mnuAllPagesExtract.Id = 207
        Me.mnuAllPagesExtract.Name = "mnuAllPagesExtract"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        resources.ApplyResources(Me.barDockControlTop, "barDockControlTop")
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        resources.ApplyResources(Me.barDockControlBottom, "barDockControlBottom")
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        resources.ApplyResources(Me.barDockControlLeft, "barDockControlLeft")
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        resources.ApplyResources(Me.barDockControlRight, "barDockControlRight")
        '
        'DockManager1
        '
        Me.DockManager1.AutoHideContainers.AddRange(New DevExpress.XtraBars.Docking.AutoHideContainer() {Me.hideContainerBottom})
        Me.DockManager1.Form = Me
        Me.DockManager1.MenuManager = Me.BarManager1
        Me.DockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.dcProfileProp})
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl"})
        '
        'hideContainerBottom
        '
        Me.hideContainerBottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.hideContainerBottom.Controls.Add(Me.dcpnlProperty)
        resources.ApplyResources(Me.hideContainerBottom, "hideContainerBottom")
        Me.hideContainerBottom.Name = "hideContainerBottom"
        '
        'dcpnlProperty
        '
        Me.dcpnlProperty.Appearance.BackColor = CType(resources.GetObject("dcpnlProperty.Appearance.BackColor"), System.Drawing.Color)
        Me.dcpnlProperty.Appearance.Options.UseBackColor = True
        Me.dcpnlProperty.Appearance.Options.UseFont = True
        Me.dcpnlProperty.Controls.Add(Me.DockPanel1_Container)
        Me.dcpnlProperty.Dock = DevExpress.XtraBars.Docking.DockingStyle.Bottom
        Me.dcpnlProperty.FloatVertical = True
        Me.dcpnlProperty.ID = New System.Guid("d7ee301c-ee4f-404a-961f-17e4f74f806e")
        resources.ApplyResources(Me.dcpnlProperty, "dcpnlProperty")
        Me.dcpnlProperty.Name = "dcpnlProperty"
        Me.dcpnlProperty.Options.AllowDockFill = False
        Me.dcpnlProperty.Options.AllowDockLeft = False
        Me.dcpnlProperty.Options.AllowDockRight = False
        Me.dcpnlProperty.Options.AllowDockTop = False
        Me.dcpnlProperty.Options.AllowFloating = False
        Me.dcpnlProperty.Options.FloatOnDblClick = False
        Me.dcpnlProperty.Options.ShowMaximizeButton = False
        Me.dcpnlProperty.OriginalSize = New System.Drawing.Size(1162, 159)
        Me.dcpnlProperty.SavedDock = DevExpress.XtraBars.Docking.DockingStyle.Bottom
        Me.dcpnlProperty.SavedIndex = 0
        Me.dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.grpAnnotation)
        Me.DockPanel1_Container.Controls.Add(Me.grpOther)
        Me.DockPanel1_Container.Controls.Add(Me.grpFont)
        Me.DockPanel1_Container.Controls.Add(Me.grpLocSize)
        Me.DockPanel1_Container.Controls.Add(Me.grpProperty)
        Me.DockPanel1_Container.Controls.Add(Me.grpImage)
        Me.DockPanel1_Container.Controls.Add(Me.grpLink)
        resources.ApplyResources(Me.DockPanel1_Container, "DockPanel1_Container")
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        '
        'grpAnnotation
        '
        Me.grpAnnotation.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpAnnotation.Controls.Add(Me.lblIconType)
        Me.grpAnnotation.Controls.Add(Me.cmbIconType)
        Me.grpAnnotation.Controls.Add(Me.Label3)
        Me.grpAnnotation.Controls.Add(Me.TrackBarControl1)
        Me.grpAnnotation.Controls.Add(Me.txtappcontents)
        Me.grpAnnotation.Controls.Add(Me.txttitle)
        Me.grpAnnotation.Controls.Add(Me.txtsubject)
        Me.grpAnnotation.Controls.Add(Me.lblsub)
        Me.grpAnnotation.Controls.Add(Me.lbltitle)
        Me.grpAnnotation.Controls.Add(Me.lblanncontent)
        resources.ApplyResources(Me.grpAnnotation, "grpAnnotation")
        Me.grpAnnotation.Name = "grpAnnotation"
        Me.grpAnnotation.ShowCaption = False
        '
        'lblIconType
        '
        resources.ApplyResources(Me.lblIconType, "lblIconType")
        Me.lblIconType.Name = "lblIconType"
        '
        'cmbIconType
        '
        resources.ApplyResources(Me.cmbIconType, "cmbIconType")
        Me.cmbIconType.MenuManager = Me.BarManager1
        Me.cmbIconType.Name = "cmbIconType"
        Me.cmbIconType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbIconType.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbIconType.Properties.Items.AddRange(New Object() {resources.GetString("cmbIconType.Properties.Items"), resources.GetString("cmbIconType.Properties.Items1"), resources.GetString("cmbIconType.Properties.Items2"), resources.GetString("cmbIconType.Properties.Items3"), resources.GetString("cmbIconType.Properties.Items4"), resources.GetString("cmbIconType.Properties.Items5"), resources.GetString("cmbIconType.Properties.Items6")})
        Me.cmbIconType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'TrackBarControl1
        '
        resources.ApplyResources(Me.TrackBarControl1, "TrackBarControl1")
        Me.TrackBarControl1.Name = "TrackBarControl1"
        Me.TrackBarControl1.Properties.LargeChange = 1
        Me.TrackBarControl1.Properties.Maximum = 100
        Me.TrackBarControl1.Properties.Minimum = 1
        Me.TrackBarControl1.Properties.ShowValueToolTip = True
        Me.TrackBarControl1.Properties.TickStyle = System.Windows.Forms.TickStyle.None
        Me.TrackBarControl1.Tag = "-1"
        Me.TrackBarControl1.Value = 1
        '
        'txtappcontents
        '
        resources.ApplyResources(Me.txtappcontents, "txtappcontents")
        Me.txtappcontents.Name = "txtappcontents"
        '
        'txttitle
        '
        resources.ApplyResources(Me.txttitle, "txttitle")
        Me.txttitle.Name = "txttitle"
        '
        'txtsubject
        '
        resources.ApplyResources(Me.txtsubject, "txtsubject")
        Me.txtsubject.Name = "txtsubject"
        '
        'lblsub
        '
        resources.ApplyResources(Me.lblsub, "lblsub")
        Me.lblsub.Name = "lblsub"
        '
        'lbltitle
        '
        resources.ApplyResources(Me.lbltitle, "lbltitle")
        Me.lbltitle.Name = "lbltitle"
        '
        'lblanncontent
        '
        resources.ApplyResources(Me.lblanncontent, "lblanncontent")
        Me.lblanncontent.Name = "lblanncontent"
        '
        'grpOther
        '
        Me.grpOther.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpOther.Controls.Add(Me.spnRoundness)
        Me.grpOther.Controls.Add(Me.lblRoundness)
        Me.grpOther.Controls.Add(Me.lblpnwd)
        Me.grpOther.Controls.Add(Me.lblpnclr)
        Me.grpOther.Controls.Add(Me.clrpnclr)
        Me.grpOther.Controls.Add(Me.spnPenWd)
        Me.grpOther.Controls.Add(Me.lblFlClr)
        Me.grpOther.Controls.Add(Me.clrflclr)
        resources.ApplyResources(Me.grpOther, "grpOther")
        Me.grpOther.Name = "grpOther"
        Me.grpOther.ShowCaption = False
        '
        'spnRoundness
        '
        resources.ApplyResources(Me.spnRoundness, "spnRoundness")
        Me.spnRoundness.Name = "spnRoundness"
        Me.spnRoundness.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnRoundness.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnRoundness.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnRoundness.Properties.IsFloatValue = False
        Me.spnRoundness.Properties.Mask.EditMask = resources.GetString("spnRoundness.Properties.Mask.EditMask")
        Me.spnRoundness.Properties.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'lblRoundness
        '
        resources.ApplyResources(Me.lblRoundness, "lblRoundness")
        Me.lblRoundness.Name = "lblRoundness"
        '
        'lblpnwd
        '
        resources.ApplyResources(Me.lblpnwd, "lblpnwd")
        Me.lblpnwd.Name = "lblpnwd"
        '
        'lblpnclr
        '
        resources.ApplyResources(Me.lblpnclr, "lblpnclr")
        Me.lblpnclr.Name = "lblpnclr"
        '
        'clrpnclr
        '
        resources.ApplyResources(Me.clrpnclr, "clrpnclr")
        Me.clrpnclr.Name = "clrpnclr"
        Me.clrpnclr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("clrpnclr.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        '
        'spnPenWd
        '
        resources.ApplyResources(Me.spnPenWd, "spnPenWd")
        Me.spnPenWd.Name = "spnPenWd"
        Me.spnPenWd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnPenWd.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnPenWd.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnPenWd.Properties.IsFloatValue = False
        Me.spnPenWd.Properties.Mask.EditMask = resources.GetString("spnPenWd.Properties.Mask.EditMask")
        '
        'lblFlClr
        '
        resources.ApplyResources(Me.lblFlClr, "lblFlClr")
        Me.lblFlClr.Name = "lblFlClr"
        '
        'clrflclr
        '
        resources.ApplyResources(Me.clrflclr, "clrflclr")
        Me.clrflclr.Name = "clrflclr"
        Me.clrflclr.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("clrflclr.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.clrflclr.Properties.CustomColors = New System.Drawing.Color() {System.Drawing.Color.Transparent, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        '
        'grpFont
        '
        Me.grpFont.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpFont.Controls.Add(Me.LabelControl1)
        Me.grpFont.Controls.Add(Me.clrFont)
        Me.grpFont.Controls.Add(Me.spnWordspc)
        Me.grpFont.Controls.Add(Me.Label1)
        Me.grpFont.Controls.Add(Me.lblfont)
        Me.grpFont.Controls.Add(Me.btnfontstyle)
        Me.grpFont.Controls.Add(Me.spnchrspc)
        Me.grpFont.Controls.Add(Me.lbltxtchrspac)
        resources.ApplyResources(Me.grpFont, "grpFont")
        Me.grpFont.Name = "grpFont"
        Me.grpFont.ShowCaption = False
        '
        'LabelControl1
        '
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'clrFont
        '
        resources.ApplyResources(Me.clrFont, "clrFont")
        Me.clrFont.Name = "clrFont"
        Me.clrFont.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("clrFont.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.clrFont.Properties.CustomColors = New System.Drawing.Color() {System.Drawing.Color.Transparent, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty, System.Drawing.Color.Empty}
        '
        'spnWordspc
        '
        resources.ApplyResources(Me.spnWordspc, "spnWordspc")
        Me.spnWordspc.Name = "spnWordspc"
        Me.spnWordspc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnWordspc.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnWordspc.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnWordspc.Properties.IsFloatValue = False
        Me.spnWordspc.Properties.Mask.EditMask = resources.GetString("spnWordspc.Properties.Mask.EditMask")
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lblfont
        '
        resources.ApplyResources(Me.lblfont, "lblfont")
        Me.lblfont.Name = "lblfont"
        '
        'btnfontstyle
        '
        resources.ApplyResources(Me.btnfontstyle, "btnfontstyle")
        Me.btnfontstyle.Name = "btnfontstyle"
        Me.btnfontstyle.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.btnfontstyle.Properties.ReadOnly = True
        '
        'spnchrspc
        '
        resources.ApplyResources(Me.spnchrspc, "spnchrspc")
        Me.spnchrspc.Name = "spnchrspc"
        Me.spnchrspc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnchrspc.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnchrspc.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnchrspc.Properties.IsFloatValue = False
        Me.spnchrspc.Properties.Mask.EditMask = resources.GetString("spnchrspc.Properties.Mask.EditMask")
        '
        'lbltxtchrspac
        '
        resources.ApplyResources(Me.lbltxtchrspac, "lbltxtchrspac")
        Me.lbltxtchrspac.Name = "lbltxtchrspac"
        '
        'grpLocSize
        '
        Me.grpLocSize.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpLocSize.Controls.Add(Me.spnY)
        Me.grpLocSize.Controls.Add(Me.spnwd)
        Me.grpLocSize.Controls.Add(Me.lblHt)
        Me.grpLocSize.Controls.Add(Me.lblx)
        Me.grpLocSize.Controls.Add(Me.spnx)
        Me.grpLocSize.Controls.Add(Me.lblWd)
        Me.grpLocSize.Controls.Add(Me.spnht)
        Me.grpLocSize.Controls.Add(Me.lbly)
        resources.ApplyResources(Me.grpLocSize, "grpLocSize")
        Me.grpLocSize.Name = "grpLocSize"
        Me.grpLocSize.ShowCaption = False
        '
        'spnY
        '
        resources.ApplyResources(Me.spnY, "spnY")
        Me.spnY.Name = "spnY"
        Me.spnY.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnY.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnY.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnY.Properties.IsFloatValue = False
        Me.spnY.Properties.Mask.EditMask = resources.GetString("spnY.Properties.Mask.EditMask")
        '
        'spnwd
        '
        resources.ApplyResources(Me.spnwd, "spnwd")
        Me.spnwd.Name = "spnwd"
        Me.spnwd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnwd.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnwd.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnwd.Properties.IsFloatValue = False
        Me.spnwd.Properties.Mask.EditMask = resources.GetString("spnwd.Properties.Mask.EditMask")
        '
        'lblHt
        '
        resources.ApplyResources(Me.lblHt, "lblHt")
        Me.lblHt.Name = "lblHt"
        '
        'lblx
        '
        resources.ApplyResources(Me.lblx, "lblx")
        Me.lblx.Name = "lblx"
        '
        'spnx
        '
        resources.ApplyResources(Me.spnx, "spnx")
        Me.spnx.Name = "spnx"
        Me.spnx.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnx.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnx.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnx.Properties.IsFloatValue = False
        Me.spnx.Properties.Mask.EditMask = resources.GetString("spnx.Properties.Mask.EditMask")
        '
        'lblWd
        '
        resources.ApplyResources(Me.lblWd, "lblWd")
        Me.lblWd.Name = "lblWd"
        '
        'spnht
        '
        resources.ApplyResources(Me.spnht, "spnht")
        Me.spnht.Name = "spnht"
        Me.spnht.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnht.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnht.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnht.Properties.IsFloatValue = False
        Me.spnht.Properties.Mask.EditMask = resources.GetString("spnht.Properties.Mask.EditMask")
        '
        'lbly
        '
        resources.ApplyResources(Me.lbly, "lbly")
        Me.lbly.Name = "lbly"
        '
        'grpProperty
        '
        Me.grpProperty.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpProperty.Controls.Add(Me.txtPHt)
        Me.grpProperty.Controls.Add(Me.Label12)
        Me.grpProperty.Controls.Add(Me.txtPWd)
        Me.grpProperty.Controls.Add(Me.Label11)
        Me.grpProperty.Controls.Add(Me.txtcancopy)
        Me.grpProperty.Controls.Add(Me.lblcancopy)
        Me.grpProperty.Controls.Add(Me.txtcanPrnt)
        Me.grpProperty.Controls.Add(Me.Label8)
        Me.grpProperty.Controls.Add(Me.txtflname)
        Me.grpProperty.Controls.Add(Me.lblflname)
        Me.grpProperty.Controls.Add(Me.TextBox1)
        Me.grpProperty.Controls.Add(Me.Label9)
        Me.grpProperty.Controls.Add(Me.txtsub)
        Me.grpProperty.Controls.Add(Me.Label10)
        Me.grpProperty.Controls.Add(Me.txtkeywrds)
        Me.grpProperty.Controls.Add(Me.Label6)
        Me.grpProperty.Controls.Add(Me.txtprod)
        Me.grpProperty.Controls.Add(Me.txtcrt)
        Me.grpProperty.Controls.Add(Me.txtauthor)
        Me.grpProperty.Controls.Add(Me.Label4)
        Me.grpProperty.Controls.Add(Me.Label5)
        Me.grpProperty.Controls.Add(Me.Label7)
        resources.ApplyResources(Me.grpProperty, "grpProperty")
        Me.grpProperty.Name = "grpProperty"
        Me.grpProperty.ShowCaption = False
        '
        'txtPHt
        '
        resources.ApplyResources(Me.txtPHt, "txtPHt")
        Me.txtPHt.Name = "txtPHt"
        Me.txtPHt.ReadOnly = True
        Me.txtPHt.TabStop = False
        '
        'Label12
        '
        Me.Label12.Appearance.BackColor = CType(resources.GetObject("Label12.Appearance.BackColor"), System.Drawing.Color)
        Me.Label12.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'txtPWd
        '
        resources.ApplyResources(Me.txtPWd, "txtPWd")
        Me.txtPWd.Name = "txtPWd"
        Me.txtPWd.ReadOnly = True
        Me.txtPWd.TabStop = False
        '
        'Label11
        '
        Me.Label11.Appearance.BackColor = CType(resources.GetObject("Label11.Appearance.BackColor"), System.Drawing.Color)
        Me.Label11.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'txtcancopy
        '
        resources.ApplyResources(Me.txtcancopy, "txtcancopy")
        Me.txtcancopy.Name = "txtcancopy"
        Me.txtcancopy.ReadOnly = True
        Me.txtcancopy.TabStop = False
        '
        'lblcancopy
        '
        Me.lblcancopy.Appearance.BackColor = CType(resources.GetObject("lblcancopy.Appearance.BackColor"), System.Drawing.Color)
        Me.lblcancopy.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.lblcancopy, "lblcancopy")
        Me.lblcancopy.Name = "lblcancopy"
        '
        'txtcanPrnt
        '
        resources.ApplyResources(Me.txtcanPrnt, "txtcanPrnt")
        Me.txtcanPrnt.Name = "txtcanPrnt"
        Me.txtcanPrnt.ReadOnly = True
        Me.txtcanPrnt.TabStop = False
        '
        'Label8
        '
        Me.Label8.Appearance.BackColor = CType(resources.GetObject("Label8.Appearance.BackColor"), System.Drawing.Color)
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'txtflname
        '
        resources.ApplyResources(Me.txtflname, "txtflname")
        Me.txtflname.Name = "txtflname"
        Me.txtflname.ReadOnly = True
        Me.txtflname.TabStop = False
        '
        'lblflname
        '
        Me.lblflname.Appearance.BackColor = CType(resources.GetObject("lblflname.Appearance.BackColor"), System.Drawing.Color)
        resources.ApplyResources(Me.lblflname, "lblflname")
        Me.lblflname.Name = "lblflname"
        '
        'TextBox1
        '
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.TabStop = False
        '
        'Label9
        '
        Me.Label9.Appearance.BackColor = CType(resources.GetObject("Label9.Appearance.BackColor"), System.Drawing.Color)
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'txtsub
        '
        resources.ApplyResources(Me.txtsub, "txtsub")
        Me.txtsub.Name = "txtsub"
        Me.txtsub.ReadOnly = True
        Me.txtsub.TabStop = False
        '
        'Label10
        '
        Me.Label10.Appearance.BackColor = CType(resources.GetObject("Label10.Appearance.BackColor"), System.Drawing.Color)
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'txtkeywrds
        '
        resources.ApplyResources(Me.txtkeywrds, "txtkeywrds")
        Me.txtkeywrds.Name = "txtkeywrds"
        Me.txtkeywrds.ReadOnly = True
        Me.txtkeywrds.TabStop = False
        '
        'Label6
        '
        Me.Label6.Appearance.BackColor = CType(resources.GetObject("Label6.Appearance.BackColor"), System.Drawing.Color)
        Me.Label6.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'txtprod
        '
        resources.ApplyResources(Me.txtprod, "txtprod")
        Me.txtprod.Name = "txtprod"
        Me.txtprod.ReadOnly = True
        Me.txtprod.TabStop = False
        '
        'txtcrt
        '
        resources.ApplyResources(Me.txtcrt, "txtcrt")
        Me.txtcrt.Name = "txtcrt"
        Me.txtcrt.ReadOnly = True
        Me.txtcrt.TabStop = False
        '
        'txtauthor
        '
        resources.ApplyResources(Me.txtauthor, "txtauthor")
        Me.txtauthor.Name = "txtauthor"
        Me.txtauthor.ReadOnly = True
        Me.txtauthor.TabStop = False
        '
        'Label4
        '
        Me.Label4.Appearance.BackColor = CType(resources.GetObject("Label4.Appearance.BackColor"), System.Drawing.Color)
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        Me.Label5.Appearance.BackColor = CType(resources.GetObject("Label5.Appearance.BackColor"), System.Drawing.Color)
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label7
        '
        Me.Label7.Appearance.BackColor = CType(resources.GetObject("Label7.Appearance.BackColor"), System.Drawing.Color)
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'grpImage
        '
        Me.grpImage.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpImage.Controls.Add(Me.Label2)
        Me.grpImage.Controls.Add(Me.btnImgFrmFile)
        resources.ApplyResources(Me.grpImage, "grpImage")
        Me.grpImage.Name = "grpImage"
        Me.grpImage.ShowCaption = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'btnImgFrmFile
        '
        resources.ApplyResources(Me.btnImgFrmFile, "btnImgFrmFile")
        Me.btnImgFrmFile.Name = "btnImgFrmFile"
        Me.btnImgFrmFile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.btnImgFrmFile.Properties.ReadOnly = True
        '
        'grpLink
        '
        Me.grpLink.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpLink.Controls.Add(Me.pnlLinkOthers)
        Me.grpLink.Controls.Add(Me.pnlURL)
        Me.grpLink.Controls.Add(Me.pnlPage)
        Me.grpLink.Controls.Add(Me.pnlAction)
        resources.ApplyResources(Me.grpLink, "grpLink")
        Me.grpLink.Name = "grpLink"
        Me.grpLink.ShowCaption = False
        '
        'pnlLinkOthers
        '
        resources.ApplyResources(Me.pnlLinkOthers, "pnlLinkOthers")
        Me.pnlLinkOthers.Name = "pnlLinkOthers"
        '
        'pnlURL
        '
        Me.pnlURL.Controls.Add(Me.Label14)
        Me.pnlURL.Controls.Add(Me.txtURL)
        resources.ApplyResources(Me.pnlURL, "pnlURL")
        Me.pnlURL.Name = "pnlURL"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'txtURL
        '
        resources.ApplyResources(Me.txtURL, "txtURL")
        Me.txtURL.Name = "txtURL"
        '
        'pnlPage
        '
        Me.pnlPage.Controls.Add(Me.spnPages)
        Me.pnlPage.Controls.Add(Me.Label13)
        resources.ApplyResources(Me.pnlPage, "pnlPage")
        Me.pnlPage.Name = "pnlPage"
        '
        'spnPages
        '
        resources.ApplyResources(Me.spnPages, "spnPages")
        Me.spnPages.Name = "spnPages"
        Me.spnPages.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnPages.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnPages.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.spnPages.Properties.IsFloatValue = False
        Me.spnPages.Properties.Mask.EditMask = resources.GetString("spnPages.Properties.Mask.EditMask")
        Me.spnPages.Properties.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'pnlAction
        '
        Me.pnlAction.Controls.Add(Me.cmbLinkAction)
        Me.pnlAction.Controls.Add(Me.Label15)
        resources.ApplyResources(Me.pnlAction, "pnlAction")
        Me.pnlAction.Name = "pnlAction"
        '
        'cmbLinkAction
        '
        resources.ApplyResources(Me.cmbLinkAction, "cmbLinkAction")
        Me.cmbLinkAction.MenuManager = Me.BarManager1
        Me.cmbLinkAction.Name = "cmbLinkAction"
        Me.cmbLinkAction.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbLinkAction.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbLinkAction.Properties.Items.AddRange(New Object() {resources.GetString("cmbLinkAction.Properties.Items"), resources.GetString("cmbLinkAction.Properties.Items1")})
        Me.cmbLinkAction.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'dcProfileProp
        '
        Me.dcProfileProp.Appearance.BackColor = CType(resources.GetObject("dcProfileProp.Appearance.BackColor"), System.Drawing.Color)
        Me.dcProfileProp.Appearance.Options.UseBackColor = True
        Me.dcProfileProp.Controls.Add(Me.ControlContainer1)
        Me.dcProfileProp.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.dcProfileProp.ID = New System.Guid("6d2f692e-626f-4b2f-80ff-0ef4b92b2923")
        resources.ApplyResources(Me.dcProfileProp, "dcProfileProp")
        Me.dcProfileProp.Name = "dcProfileProp"
        Me.dcProfileProp.Options.AllowDockBottom = False
        Me.dcProfileProp.Options.AllowDockFill = False
        Me.dcProfileProp.Options.AllowDockLeft = False
        Me.dcProfileProp.Options.AllowDockTop = False
        Me.dcProfileProp.Options.AllowFloating = False
        Me.dcProfileProp.Options.FloatOnDblClick = False
        Me.dcProfileProp.Options.ShowMaximizeButton = False
        Me.dcProfileProp.OriginalSize = New System.Drawing.Size(240, 200)
        '
        'ControlContainer1
        '
        Me.ControlContainer1.Controls.Add(Me.ProfileWindow)
        Me.ControlContainer1.Controls.Add(Me.SplitterControl1)
        Me.ControlContainer1.Controls.Add(Me.DocNotesWindow)
        resources.ApplyResources(Me.ControlContainer1, "ControlContainer1")
        Me.ControlContainer1.Name = "ControlContainer1"
        '
        'ProfileWindow
        '
        Me.ProfileWindow.AppearanceCaption.Font = CType(resources.GetObject("ProfileWindow.AppearanceCaption.Font"), System.Drawing.Font)
        Me.ProfileWindow.AppearanceCaption.Options.UseFont = True
        Me.ProfileWindow.Controls.Add(Me.btnCancel)
        Me.ProfileWindow.Controls.Add(Me.cmdEditProfile)
        Me.ProfileWindow.Controls.Add(Me.btnSaveProfile)
        Me.ProfileWindow.Controls.Add(Me.cmdCloseProfile)
        Me.ProfileWindow.Controls.Add(Me.ProfileProperties1)
        resources.ApplyResources(Me.ProfileWindow, "ProfileWindow")
        Me.ProfileWindow.Name = "ProfileWindow"
        '
        'btnCancel
        '
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'cmdEditProfile
        '
        Me.cmdEditProfile.AllowFocus = False
        resources.ApplyResources(Me.cmdEditProfile, "cmdEditProfile")
        Me.cmdEditProfile.Appearance.Font = CType(resources.GetObject("cmdEditProfile.Appearance.Font"), System.Drawing.Font)
        Me.cmdEditProfile.Appearance.Options.UseFont = True
        Me.cmdEditProfile.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmdEditProfile.Image = CType(resources.GetObject("cmdEditProfile.Image"), System.Drawing.Image)
        Me.cmdEditProfile.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.cmdEditProfile.Name = "cmdEditProfile"
        '
        'btnSaveProfile
        '
        Me.btnSaveProfile.Image = CType(resources.GetObject("btnSaveProfile.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.btnSaveProfile, "btnSaveProfile")
        Me.btnSaveProfile.Name = "btnSaveProfile"
        '
        'cmdCloseProfile
        '
        resources.ApplyResources(Me.cmdCloseProfile, "cmdCloseProfile")
        Me.cmdCloseProfile.Appearance.BackColor = CType(resources.GetObject("cmdCloseProfile.Appearance.BackColor"), System.Drawing.Color)
        Me.cmdCloseProfile.Appearance.Font = CType(resources.GetObject("cmdCloseProfile.Appearance.Font"), System.Drawing.Font)
        Me.cmdCloseProfile.Appearance.ForeColor = CType(resources.GetObject("cmdCloseProfile.Appearance.ForeColor"), System.Drawing.Color)
        Me.cmdCloseProfile.Appearance.Options.UseBackColor = True
        Me.cmdCloseProfile.Appearance.Options.UseFont = True
        Me.cmdCloseProfile.Appearance.Options.UseForeColor = True
        Me.cmdCloseProfile.Appearance.Options.UseTextOptions = True
        Me.cmdCloseProfile.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdCloseProfile.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdCloseProfile.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmdCloseProfile.Image = CType(resources.GetObject("cmdCloseProfile.Image"), System.Drawing.Image)
        Me.cmdCloseProfile.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.cmdCloseProfile.Name = "cmdCloseProfile"
        '
        'ProfileProperties1
        '
        Me.ProfileProperties1.AddMinusCol_Not_Tabstop = True
        Me.ProfileProperties1.AllowEdit = False
        Me.ProfileProperties1.blnFoldrProf = False
        Me.ProfileProperties1.ConString = ""
        Me.ProfileProperties1.Default_ProfileID = ""
        Me.ProfileProperties1.Desc = Nothing
        resources.ApplyResources(Me.ProfileProperties1, "ProfileProperties1")
        Me.ProfileProperties1.FileName = Nothing
        Me.ProfileProperties1.FilenamePath = Nothing
        Me.ProfileProperties1.FolderPath = Nothing
        Me.ProfileProperties1.GridBorerStyle = False
        Me.ProfileProperties1.Name = "ProfileProperties1"
        Me.ProfileProperties1.OCR = 0
        Me.ProfileProperties1.ProfileId = ""
        Me.ProfileProperties1.ProfProLostfocus = False
        Me.ProfileProperties1.RightPanelProfile = False
        Me.ProfileProperties1.Sectionid = Nothing
        Me.ProfileProperties1.Show_lkpProfile = True
        Me.ProfileProperties1.Show_profile_link = False
        Me.ProfileProperties1.strUserID = Nothing
        '
        'SplitterControl1
        '
        resources.ApplyResources(Me.SplitterControl1, "SplitterControl1")
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.TabStop = False
        '
        'DocNotesWindow
        '
        Me.DocNotesWindow.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.DocNotesWindow, "DocNotesWindow")
        Me.DocNotesWindow.EnableEditButton = True
        Me.DocNotesWindow.FileFolderId = Nothing
        Me.DocNotesWindow.IsMainForm = False
        Me.DocNotesWindow.MinimumSize = New System.Drawing.Size(197, 120)
        Me.DocNotesWindow.Name = "DocNotesWindow"
        Me.DocNotesWindow.Notes = Nothing
        Me.DocNotesWindow.OWNERID = Nothing
        Me.DocNotesWindow.SecurityID = Nothing
        Me.DocNotesWindow.Tag = ""
        '
        'BarSubItem6
        '
        resources.ApplyResources(Me.BarSubItem6, "BarSubItem6")
        Me.BarSubItem6.Id = 7
        Me.BarSubItem6.Name = "BarSubItem6"
        '
        'BarSubItem2
        '
        resources.ApplyResources(Me.BarSubItem2, "BarSubItem2")
        Me.BarSubItem2.Id = 42
        Me.BarSubItem2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem9), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem10), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem11)})
        Me.BarSubItem2.Name = "BarSubItem2"
        '
        'BarButtonItem9
        '
        resources.ApplyResources(Me.BarButtonItem9, "BarButtonItem9")
        Me.BarButtonItem9.Id = 46
        Me.BarButtonItem9.Name = "BarButtonItem9"
        '
        'BarButtonItem10
        '
        resources.ApplyResources(Me.BarButtonItem10, "BarButtonItem10")
        Me.BarButtonItem10.Id = 47
        Me.BarButtonItem10.Name = "BarButtonItem10"
        '
        'BarButtonItem11
        '
        resources.ApplyResources(Me.BarButtonItem11, "BarButtonItem11")
        Me.BarButtonItem11.Id = 48
        Me.BarButtonItem11.Name = "BarButtonItem11"
        '
        'btnstampcustom
        '
        resources.ApplyResources(Me.btnstampcustom, "btnstampcustom")
        Me.btnstampcustom.Id = 43
        Me.btnstampcustom.Name = "btnstampcustom"
        '
        'BarSubItem3
        '
        resources.ApplyResources(Me.BarSubItem3, "BarSubItem3")
        Me.BarSubItem3.Id = 44
        Me.BarSubItem3.Name = "BarSubItem3"
        '
        'BarSubItem7
        '
        resources.ApplyResources(Me.BarSubItem7, "BarSubItem7")
        Me.BarSubItem7.Id = 45
        Me.BarSubItem7.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampDynAprv), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampDynConf), New DevExpress.XtraBars.LinkPersistInfo(Me.btnStampDynaRcvd), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampDynaRvwd), New DevExpress.XtraBars.LinkPersistInfo(Me.btnStampDynaRvsd)})
        Me.BarSubItem7.Name = "BarSubItem7"
        '
        'btnstampDynAprv
        '
        resources.ApplyResources(Me.btnstampDynAprv, "btnstampDynAprv")
        Me.btnstampDynAprv.Id = 63
        Me.btnstampDynAprv.Name = "btnstampDynAprv"
        '
        'btnstampDynConf
        '
        resources.ApplyResources(Me.btnstampDynConf, "btnstampDynConf")
        Me.btnstampDynConf.Id = 64
        Me.btnstampDynConf.Name = "btnstampDynConf"
        '
        'btnStampDynaRcvd
        '
        resources.ApplyResources(Me.btnStampDynaRcvd, "btnStampDynaRcvd")
        Me.btnStampDynaRcvd.Id = 65
        Me.btnStampDynaRcvd.Name = "btnStampDynaRcvd"
        '
        'btnstampDynaRvwd
        '
        resources.ApplyResources(Me.btnstampDynaRvwd, "btnstampDynaRvwd")
        Me.btnstampDynaRvwd.Id = 66
        Me.btnstampDynaRvwd.Name = "btnstampDynaRvwd"
        '
        'btnStampDynaRvsd
        '
        resources.ApplyResources(Me.btnStampDynaRvsd, "btnStampDynaRvsd")
        Me.btnStampDynaRvsd.Id = 67
        Me.btnStampDynaRvsd.Name = "btnStampDynaRvsd"
        '
        'BarButtonItem12
        '
        resources.ApplyResources(Me.BarButtonItem12, "BarButtonItem12")
        Me.BarButtonItem12.Id = 49
        Me.BarButtonItem12.Name = "BarButtonItem12"
        '
        'BarSubItem8
        '
        resources.ApplyResources(Me.BarSubItem8, "BarSubItem8")
        Me.BarSubItem8.Id = 50
        Me.BarSubItem8.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampaprvd), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampcom), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampCon), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampdrf), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampfnl), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampforcom), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem19), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampInfo), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampNAprv), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampNtpub), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampPrel), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampPub), New DevExpress.XtraBars.LinkPersistInfo(Me.btnstampvoid)})
        Me.BarSubItem8.Name = "BarSubItem8"
        '
        'btnstampaprvd
        '
        resources.ApplyResources(Me.btnstampaprvd, "btnstampaprvd")
        Me.btnstampaprvd.Id = 51
        Me.btnstampaprvd.Name = "btnstampaprvd"
        '
        'btnstampcom
        '
        resources.ApplyResources(Me.btnstampcom, "btnstampcom")
        Me.btnstampcom.Id = 53
        Me.btnstampcom.Name = "btnstampcom"
        '
        'btnstampCon
        '
        resources.ApplyResources(Me.btnstampCon, "btnstampCon")
        Me.btnstampCon.Id = 54
        Me.btnstampCon.Name = "btnstampCon"
        '
        'btnstampdrf
        '
        resources.ApplyResources(Me.btnstampdrf, "btnstampdrf")
        Me.btnstampdrf.Id = 52
        Me.btnstampdrf.Name = "btnstampdrf"
        '
        'btnstampfnl
        '
        resources.ApplyResources(Me.btnstampfnl, "btnstampfnl")
        Me.btnstampfnl.Id = 55
        Me.btnstampfnl.Name = "btnstampfnl"
        '
        'btnstampforcom
        '
        resources.ApplyResources(Me.btnstampforcom, "btnstampforcom")
        Me.btnstampforcom.Id = 56
        Me.btnstampforcom.Name = "btnstampforcom"
        '
        'BarButtonItem19
        '
        resources.ApplyResources(Me.BarButtonItem19, "BarButtonItem19")
        Me.BarButtonItem19.Id = 57
        Me.BarButtonItem19.Name = "BarButtonItem19"
        '
        'btnstampInfo
        '
        resources.ApplyResources(Me.btnstampInfo, "btnstampInfo")
        Me.btnstampInfo.Id = 58
        Me.btnstampInfo.Name = "btnstampInfo"
        '
        'btnstampNAprv
        '
        resources.ApplyResources(Me.btnstampNAprv, "btnstampNAprv")
        Me.btnstampNAprv.Id = 59
        Me.btnstampNAprv.Name = "btnstampNAprv"
        '
        'btnstampNtpub
        '
        resources.ApplyResources(Me.btnstampNtpub, "btnstampNtpub")
        Me.btnstampNtpub.Id = 60
        Me.btnstampNtpub.Name = "btnstampNtpub"
        '
        'btnstampPrel
        '
        resources.ApplyResources(Me.btnstampPrel, "btnstampPrel")
        Me.btnstampPrel.Id = 61
        Me.btnstampPrel.Name = "btnstampPrel"
        '
        'btnstampPub
        '
        resources.ApplyResources(Me.btnstampPub, "btnstampPub")
        Me.btnstampPub.Id = 69
        Me.btnstampPub.Name = "btnstampPub"
        '
        'btnstampvoid
        '
        resources.ApplyResources(Me.btnstampvoid, "btnstampvoid")
        Me.btnstampvoid.Id = 62
        Me.btnstampvoid.Name = "btnstampvoid"
        '
        'BarCheckItem1
        '
        resources.ApplyResources(Me.BarCheckItem1, "BarCheckItem1")
        Me.BarCheckItem1.Id = 68
        Me.BarCheckItem1.Name = "BarCheckItem1"
        '
        'tbtndelete
        '
        resources.ApplyResources(Me.tbtndelete, "tbtndelete")
        Me.tbtndelete.Glyph = CType(resources.GetObject("tbtndelete.Glyph"), System.Drawing.Image)
        Me.tbtndelete.Id = 84
        Me.tbtndelete.Name = "tbtndelete"
        '
        'tbtnselecttext
        '
        resources.ApplyResources(Me.tbtnselecttext, "tbtnselecttext")
        Me.tbtnselecttext.Glyph = CType(resources.GetObject("tbtnselecttext.Glyph"), System.Drawing.Image)
        Me.tbtnselecttext.Id = 89
        Me.tbtnselecttext.Name = "tbtnselecttext"
        '
        'tbtnselectObject
        '
        resources.ApplyResources(Me.tbtnselectObject, "tbtnselectObject")
        Me.tbtnselectObject.Glyph = CType(resources.GetObject("tbtnselectObject.Glyph"), System.Drawing.Image)
        Me.tbtnselectObject.Id = 90
        Me.tbtnselectObject.Name = "tbtnselectObject"
        '
        'tbtnzoomout
        '
        resources.ApplyResources(Me.tbtnzoomout, "tbtnzoomout")
        Me.tbtnzoomout.Glyph = CType(resources.GetObject("tbtnzoomout.Glyph"), System.Drawing.Image)
        Me.tbtnzoomout.Id = 95
        Me.tbtnzoomout.Name = "tbtnzoomout"
        '
        'bstpageno
        '
        resources.ApplyResources(Me.bstpageno, "bstpageno")
        Me.bstpageno.Edit = Me.RepositoryItemTextEdit1
        Me.bstpageno.EditValue = "Page: "
        Me.bstpageno.Id = 101
        Me.bstpageno.Name = "bstpageno"
        Me.bstpageno.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'RepositoryItemTextEdit1
        '
        resources.ApplyResources(Me.RepositoryItemTextEdit1, "RepositoryItemTextEdit1")
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'tbtnSingle
        '
        resources.ApplyResources(Me.tbtnSingle, "tbtnSingle")
        Me.tbtnSingle.Glyph = CType(resources.GetObject("tbtnSingle.Glyph"), System.Drawing.Image)
        Me.tbtnSingle.Id = 104
        Me.tbtnSingle.Name = "tbtnSingle"
        '
        'tbtncontinuous
        '
        resources.ApplyResources(Me.tbtncontinuous, "tbtncontinuous")
        Me.tbtncontinuous.Glyph = CType(resources.GetObject("tbtncontinuous.Glyph"), System.Drawing.Image)
        Me.tbtncontinuous.Id = 105
        Me.tbtncontinuous.Name = "tbtncontinuous"
        '
        'tbtnHighlight
        '
        resources.ApplyResources(Me.tbtnHighlight, "tbtnHighlight")
        Me.tbtnHighlight.Glyph = CType(resources.GetObject("tbtnHighlight.Glyph"), System.Drawing.Image)
        Me.tbtnHighlight.Id = 107
        Me.tbtnHighlight.Name = "tbtnHighlight"
        '
        'tbtnzoomout1
        '
        resources.ApplyResources(Me.tbtnzoomout1, "tbtnzoomout1")
        Me.tbtnzoomout1.Id = 108
        Me.tbtnzoomout1.Name = "tbtnzoomout1"
        '
        'tbtntext
        '
        resources.ApplyResources(Me.tbtntext, "tbtntext")
        Me.tbtntext.Glyph = CType(resources.GetObject("tbtntext.Glyph"), System.Drawing.Image)
        Me.tbtntext.Id = 111
        Me.tbtntext.Name = "tbtntext"
        '
        'tbtnstampAprvd
        '
        resources.ApplyResources(Me.tbtnstampAprvd, "tbtnstampAprvd")
        Me.tbtnstampAprvd.Id = 116
        Me.tbtnstampAprvd.Name = "tbtnstampAprvd"
        '
        'tbtnstampcom
        '
        resources.ApplyResources(Me.tbtnstampcom, "tbtnstampcom")
        Me.tbtnstampcom.Id = 117
        Me.tbtnstampcom.Name = "tbtnstampcom"
        '
        'tbtnstampconf
        '
        resources.ApplyResources(Me.tbtnstampconf, "tbtnstampconf")
        Me.tbtnstampconf.Id = 118
        Me.tbtnstampconf.Name = "tbtnstampconf"
        '
        'tbtnstampdrft
        '
        resources.ApplyResources(Me.tbtnstampdrft, "tbtnstampdrft")
        Me.tbtnstampdrft.Id = 119
        Me.tbtnstampdrft.Name = "tbtnstampdrft"
        '
        'tbtnstampFinal
        '
        resources.ApplyResources(Me.tbtnstampFinal, "tbtnstampFinal")
        Me.tbtnstampFinal.Id = 120
        Me.tbtnstampFinal.Name = "tbtnstampFinal"
        '
        'tbtnstampforcom
        '
        resources.ApplyResources(Me.tbtnstampforcom, "tbtnstampforcom")
        Me.tbtnstampforcom.Id = 121
        Me.tbtnstampforcom.Name = "tbtnstampforcom"
        '
        'tbtnstamppubr
        '
        resources.ApplyResources(Me.tbtnstamppubr, "tbtnstamppubr")
        Me.tbtnstamppubr.Id = 122
        Me.tbtnstamppubr.Name = "tbtnstamppubr"
        '
        'tbtnstampinfo
        '
        resources.ApplyResources(Me.tbtnstampinfo, "tbtnstampinfo")
        Me.tbtnstampinfo.Id = 123
        Me.tbtnstampinfo.Name = "tbtnstampinfo"
        '
        'tbtnstampntaprv
        '
        resources.ApplyResources(Me.tbtnstampntaprv, "tbtnstampntaprv")
        Me.tbtnstampntaprv.Id = 124
        Me.tbtnstampntaprv.Name = "tbtnstampntaprv"
        '
        'tbtnstampntpub
        '
        resources.ApplyResources(Me.tbtnstampntpub, "tbtnstampntpub")
        Me.tbtnstampntpub.Id = 125
        Me.tbtnstampntpub.Name = "tbtnstampntpub"
        '
        'tbtnstamppre
        '
        resources.ApplyResources(Me.tbtnstamppre, "tbtnstamppre")
        Me.tbtnstamppre.Id = 126
        Me.tbtnstamppre.Name = "tbtnstamppre"
        '
        'tbtnstampvoid
        '
        resources.ApplyResources(Me.tbtnstampvoid, "tbtnstampvoid")
        Me.tbtnstampvoid.Id = 127
        Me.tbtnstampvoid.Name = "tbtnstampvoid"
        '
        'tbtnstampdyn_rvsd
        '
        resources.ApplyResources(Me.tbtnstampdyn_rvsd, "tbtnstampdyn_rvsd")
        Me.tbtnstampdyn_rvsd.Id = 128
        Me.tbtnstampdyn_rvsd.Name = "tbtnstampdyn_rvsd"
        '
        'tbtnstampdynaprvd
        '
        resources.ApplyResources(Me.tbtnstampdynaprvd, "tbtnstampdynaprvd")
        Me.tbtnstampdynaprvd.Id = 129
        Me.tbtnstampdynaprvd.Name = "tbtnstampdynaprvd"
        '
        'tbtnstampDyn_conf
        '
        resources.ApplyResources(Me.tbtnstampDyn_conf, "tbtnstampDyn_conf")
        Me.tbtnstampDyn_conf.Id = 130
        Me.tbtnstampDyn_conf.Name = "tbtnstampDyn_conf"
        '
        'tbtnstampdyn_rcvd
        '
        resources.ApplyResources(Me.tbtnstampdyn_rcvd, "tbtnstampdyn_rcvd")
        Me.tbtnstampdyn_rcvd.Id = 131
        Me.tbtnstampdyn_rcvd.Name = "tbtnstampdyn_rcvd"
        '
        'tbtnstampDyn_rvwd
        '
        resources.ApplyResources(Me.tbtnstampDyn_rvwd, "tbtnstampDyn_rvwd")
        Me.tbtnstampDyn_rvwd.Id = 132
        Me.tbtnstampDyn_rvwd.Name = "tbtnstampDyn_rvwd"
        '
        'tbtnselectObj
        '
        resources.ApplyResources(Me.tbtnselectObj, "tbtnselectObj")
        Me.tbtnselectObj.Glyph = CType(resources.GetObject("tbtnselectObj.Glyph"), System.Drawing.Image)
        Me.tbtnselectObj.Id = 137
        Me.tbtnselectObj.Name = "tbtnselectObj"
        '
        'tbtnhighlt
        '
        resources.ApplyResources(Me.tbtnhighlt, "tbtnhighlt")
        Me.tbtnhighlt.Glyph = CType(resources.GetObject("tbtnhighlt.Glyph"), System.Drawing.Image)
        Me.tbtnhighlt.Id = 154
        Me.tbtnhighlt.Name = "tbtnhighlt"
        '
        'btnshapes
        '
        resources.ApplyResources(Me.btnshapes, "btnshapes")
        Me.btnshapes.Glyph = CType(resources.GetObject("btnshapes.Glyph"), System.Drawing.Image)
        Me.btnshapes.Id = 155
        Me.btnshapes.Name = "btnshapes"
        '
        'BarButtonItem1
        '
        resources.ApplyResources(Me.BarButtonItem1, "BarButtonItem1")
        Me.BarButtonItem1.Id = 156
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarButtonItem2
        '
        resources.ApplyResources(Me.BarButtonItem2, "BarButtonItem2")
        Me.BarButtonItem2.Id = 160
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarButtonItem3
        '
        resources.ApplyResources(Me.BarButtonItem3, "BarButtonItem3")
        Me.BarButtonItem3.Id = 161
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'BarButtonItem4
        '
        resources.ApplyResources(Me.BarButtonItem4, "BarButtonItem4")
        Me.BarButtonItem4.Id = 162
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'btnProp
        '
        resources.ApplyResources(Me.btnProp, "btnProp")
        Me.btnProp.Id = 163
        Me.btnProp.Name = "btnProp"
        '
        'btnprop1
        '
        Me.btnprop1.Border = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        resources.ApplyResources(Me.btnprop1, "btnprop1")
        Me.btnprop1.Enabled = False
        Me.btnprop1.Id = 164
        Me.btnprop1.Name = "btnprop1"
        '
        'BarStaticItem3
        '
        Me.BarStaticItem3.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        resources.ApplyResources(Me.BarStaticItem3, "BarStaticItem3")
        Me.BarStaticItem3.Id = 167
        Me.BarStaticItem3.Name = "BarStaticItem3"
        Me.BarStaticItem3.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'tbtnCheckIn
        '
        resources.ApplyResources(Me.tbtnCheckIn, "tbtnCheckIn")
        Me.tbtnCheckIn.Id = 168
        Me.tbtnCheckIn.Name = "tbtnCheckIn"
        '
        'BarButtonItem8
        '
        resources.ApplyResources(Me.BarButtonItem8, "BarButtonItem8")
        Me.BarButtonItem8.Id = 172
        Me.BarButtonItem8.Name = "BarButtonItem8"
        '
        'btnbookmark
        '
        resources.ApplyResources(Me.btnbookmark, "btnbookmark")
        Me.btnbookmark.Id = 180
        Me.btnbookmark.Name = "btnbookmark"
        '
        'BarButtonItem6
        '
        resources.ApplyResources(Me.BarButtonItem6, "BarButtonItem6")
        Me.BarButtonItem6.Id = 194
        Me.BarButtonItem6.Name = "BarButtonItem6"
        '
        'popupDelete
        '
        resources.ApplyResources(Me.popupDelete, "popupDelete")
        Me.popupDelete.Glyph = CType(resources.GetObject("popupDelete.Glyph"), System.Drawing.Image)
        Me.popupDelete.Id = 198
        Me.popupDelete.Name = "popupDelete"
        '
        'popupCut
        '
        resources.ApplyResources(Me.popupCut, "popupCut")
        Me.popupCut.Glyph = CType(resources.GetObject("popupCut.Glyph"), System.Drawing.Image)
        Me.popupCut.Id = 199
        Me.popupCut.Name = "popupCut"
        '
        'tbStamp
        '
        resources.ApplyResources(Me.tbStamp, "tbStamp")
        Me.tbStamp.Id = 205
        Me.tbStamp.Name = "tbStamp"
        '
        'btnFFButton
        '
        resources.ApplyResources(Me.btnFFButton, "btnFFButton")
        Me.btnFFButton.Glyph = CType(resources.GetObject("btnFFButton.Glyph"), System.Drawing.Image)
        Me.btnFFButton.Id = 208
        Me.btnFFButton.Name = "btnFFButton"
        '
        'btnFFText
        '
        resources.ApplyResources(Me.btnFFText, "btnFFText")
        Me.btnFFText.Glyph = CType(resources.GetObject("btnFFText.Glyph"), System.Drawing.Image)
        Me.btnFFText.Id = 209
        Me.btnFFText.Name = "btnFFText"
        '
        'btnFFcombo
        '
        resources.ApplyResources(Me.btnFFcombo, "btnFFcombo")
        Me.btnFFcombo.Glyph = CType(resources.GetObject("btnFFcombo.Glyph"), System.Drawing.Image)
        Me.btnFFcombo.Id = 210
        Me.btnFFcombo.Name = "btnFFcombo"
        '
        'btnFFList
        '
        resources.ApplyResources(Me.btnFFList, "btnFFList")
        Me.btnFFList.Glyph = CType(resources.GetObject("btnFFList.Glyph"), System.Drawing.Image)
        Me.btnFFList.Id = 211
        Me.btnFFList.Name = "btnFFList"
        '
        'btnFFCheck
        '
        resources.ApplyResources(Me.btnFFCheck, "btnFFCheck")
        Me.btnFFCheck.Glyph = CType(resources.GetObject("btnFFCheck.Glyph"), System.Drawing.Image)
        Me.btnFFCheck.Id = 212
        Me.btnFFCheck.Name = "btnFFCheck"
        '
        'btnFFRadio
        '
        resources.ApplyResources(Me.btnFFRadio, "btnFFRadio")
        Me.btnFFRadio.Glyph = CType(resources.GetObject("btnFFRadio.Glyph"), System.Drawing.Image)
        Me.btnFFRadio.Id = 213
        Me.btnFFRadio.Name = "btnFFRadio"
        '
        'btnFFEdit
        '
        Me.btnFFEdit.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.btnFFEdit, "btnFFEdit")
        Me.btnFFEdit.Glyph = CType(resources.GetObject("btnFFEdit.Glyph"), System.Drawing.Image)
        Me.btnFFEdit.Id = 214
        Me.btnFFEdit.Name = "btnFFEdit"
        '
        'popupCopy
        '
        resources.ApplyResources(Me.popupCopy, "popupCopy")
        Me.popupCopy.Glyph = CType(resources.GetObject("popupCopy.Glyph"), System.Drawing.Image)
        Me.popupCopy.Id = 215
        Me.popupCopy.Name = "popupCopy"
        '
        'popupPaste
        '
        resources.ApplyResources(Me.popupPaste, "popupPaste")
        Me.popupPaste.Glyph = CType(resources.GetObject("popupPaste.Glyph"), System.Drawing.Image)
        Me.popupPaste.Id = 216
        Me.popupPaste.Name = "popupPaste"
        '
        'popupProp
        '
        resources.ApplyResources(Me.popupProp, "popupProp")
        Me.popupProp.Glyph = CType(resources.GetObject("popupProp.Glyph"), System.Drawing.Image)
        Me.popupProp.Id = 217
        Me.popupProp.Name = "popupProp"
        '
        'BarButtonItem7
        '
        resources.ApplyResources(Me.BarButtonItem7, "BarButtonItem7")
        Me.BarButtonItem7.Id = 231
        Me.BarButtonItem7.Name = "BarButtonItem7"
        '
        'RepositoryItemComboBox1
        '
        resources.ApplyResources(Me.RepositoryItemComboBox1, "RepositoryItemComboBox1")
        Me.RepositoryItemComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemComboBox1.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemComboBox1.Name = "RepositoryItemComboBox1"
        Me.RepositoryItemComboBox1.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'PopupMenu1
        '
        Me.PopupMenu1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popupDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.popupCut, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popupCopy), New DevExpress.XtraBars.LinkPersistInfo(Me.popupPaste), New DevExpress.XtraBars.LinkPersistInfo(Me.popupProp, True)})
        Me.PopupMenu1.Manager = Me.BarManager1
        Me.PopupMenu1.Name = "PopupMenu1"
        '
        'AxVSPDFEdit1
        '
        resources.ApplyResources(Me.AxVSPDFEdit1, "AxVSPDFEdit1")
        Me.AxVSPDFEdit1.Name = "AxVSPDFEdit1"
        Me.AxVSPDFEdit1.OcxState = CType(resources.GetObject("AxVSPDFEdit1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxVSPDFEdit1.TabStop = False
        '
        'btnSaveAs
        '
        resources.ApplyResources(Me.btnSaveAs, "btnSaveAs")
        Me.btnSaveAs.Id = 233
        Me.btnSaveAs.Name = "btnSaveAs"
        '
        'frmPdfEditor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.AxVSPDFEdit1)
        Me.Controls.Add(Me.dcProfileProp)
        Me.Controls.Add(Me.hideContainerBottom)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmPdfEditor"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popRotateLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popRotateRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popExport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popExtract, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.hideContainerBottom.ResumeLayout(False)
        Me.dcpnlProperty.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        CType(Me.grpAnnotation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAnnotation.ResumeLayout(False)
        Me.grpAnnotation.PerformLayout()
        CType(Me.cmbIconType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarControl1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtappcontents.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txttitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtsubject.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOther, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOther.ResumeLayout(False)
        Me.grpOther.PerformLayout()
        CType(Me.spnRoundness.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clrpnclr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnPenWd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clrflclr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFont, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFont.ResumeLayout(False)
        Me.grpFont.PerformLayout()
        CType(Me.clrFont.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnWordspc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnfontstyle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnchrspc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLocSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLocSize.ResumeLayout(False)
        Me.grpLocSize.PerformLayout()
        CType(Me.spnY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnx.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnht.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProperty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProperty.ResumeLayout(False)
        Me.grpProperty.PerformLayout()
        CType(Me.grpImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpImage.ResumeLayout(False)
        Me.grpImage.PerformLayout()
        CType(Me.btnImgFrmFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLink, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLink.ResumeLayout(False)
        CType(Me.pnlLinkOthers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlURL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlURL.ResumeLayout(False)
        Me.pnlURL.PerformLayout()
        CType(Me.txtURL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlPage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPage.ResumeLayout(False)
        Me.pnlPage.PerformLayout()
        CType(Me.spnPages.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlAction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAction.ResumeLayout(False)
        Me.pnlAction.PerformLayout()
        CType(Me.cmbLinkAction.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.dcProfileProp.ResumeLayout(False)
        Me.ControlContainer1.ResumeLayout(False)
        CType(Me.ProfileWindow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ProfileWindow.ResumeLayout(False)
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxVSPDFEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
