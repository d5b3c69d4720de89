Partial Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditCabinetFolder))
        Dim OptionsSpelling6 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling1 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling2 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling3 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling4 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim OptionsSpelling5 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling7 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Me.tabctrlNew = New DevExpress.XtraTab.XtraTabControl()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.tabPageGeneral = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlIcon = New DevExpress.XtraEditors.PanelControl()
        Me.gdIcon = New DevExpress.XtraGrid.GridControl()
        Me.layoutIcon = New DevExpress.XtraGrid.Views.Layout.LayoutView()
        Me.layoutIconCard = New DevExpress.XtraGrid.Views.Layout.LayoutViewCard()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.cmdIconOk = New DevExpress.XtraEditors.SimpleButton()
        Me.hypAddRemove = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.cmdIconClose = New DevExpress.XtraEditors.SimpleButton()
        Me.txtUnqID = New DevExpress.XtraEditors.LabelControl()
        Me.picDVRL = New DevExpress.XtraEditors.PictureEdit()
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl()
        Me.hlFolderUsage = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.grpDociD = New DevExpress.XtraEditors.GroupControl()
        Me.btnDeleteDocid = New DevExpress.XtraEditors.SimpleButton()
        Me.txtDocid = New DevExpress.XtraEditors.TextEdit()
        Me.btnEditDocid = New DevExpress.XtraEditors.SimpleButton()
        Me.chkDisplayProf = New DevExpress.XtraEditors.CheckEdit()
        Me.lblDigitalSignStatus = New DevExpress.XtraEditors.LabelControl()
        Me.lblDigitalSign = New DevExpress.XtraEditors.LabelControl()
        Me.pnlTemplate = New DevExpress.XtraEditors.GroupControl()
        Me.hylClearIcon = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.lnkChangeIconFolder = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.PictIconFolder = New DevExpress.XtraEditors.PictureEdit()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.lkupFolderTemplate = New DevExpress.XtraEditors.LookUpEdit()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.lbltempateval = New DevExpress.XtraEditors.LabelControl()
        Me.lbltempate = New DevExpress.XtraEditors.LabelControl()
        Me.txtVer = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.chkReOCR = New DevExpress.XtraEditors.CheckEdit()
        Me.lblReocr = New DevExpress.XtraEditors.LabelControl()
        Me.lblOCRStatusVal = New DevExpress.XtraEditors.LabelControl()
        Me.lblOCRStatus = New DevExpress.XtraEditors.LabelControl()
        Me.grpSectionAssign = New DevExpress.XtraEditors.GroupControl()
        Me.lkupSection = New DevExpress.XtraEditors.LookUpEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.PictIcon = New DevExpress.XtraEditors.PictureEdit()
        Me.HypChangeIcon = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.hkLinkTo = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.lblLocation = New DevExpress.XtraEditors.LabelControl()
        Me.lblLoc = New DevExpress.XtraEditors.TextEdit()
        Me.lblVersion = New DevExpress.XtraEditors.LabelControl()
        Me.lblName = New DevExpress.XtraEditors.LabelControl()
        Me.lblDescription = New DevExpress.XtraEditors.LabelControl()
        Me.txtDescr = New DevExpress.XtraEditors.TextEdit()
        Me.txtName = New DevExpress.XtraEditors.TextEdit()
        Me.lblline3 = New DevExpress.XtraEditors.LabelControl()
        Me.lblCkOut = New DevExpress.XtraEditors.LabelControl()
        Me.lblChOut = New DevExpress.XtraEditors.LabelControl()
        Me.lblFileFol = New DevExpress.XtraEditors.LabelControl()
        Me.lblbyte = New DevExpress.XtraEditors.LabelControl()
        Me.lblFile = New DevExpress.XtraEditors.LabelControl()
        Me.lblContain = New DevExpress.XtraEditors.LabelControl()
        Me.lblCreate = New DevExpress.XtraEditors.LabelControl()
        Me.lblSizelable = New DevExpress.XtraEditors.LabelControl()
        Me.lblType = New DevExpress.XtraEditors.LabelControl()
        Me.lblline1 = New DevExpress.XtraEditors.LabelControl()
        Me.lblline2 = New DevExpress.XtraEditors.LabelControl()
        Me.lblCrt = New DevExpress.XtraEditors.LabelControl()
        Me.lblModify = New DevExpress.XtraEditors.LabelControl()
        Me.lblAccess = New DevExpress.XtraEditors.LabelControl()
        Me.tabpagProf = New DevExpress.XtraTab.XtraTabPage()
        Me.pbxDeletePT = New DevExpress.XtraEditors.ButtonEdit()
        Me.lkupProfieTemplate = New DevExpress.XtraEditors.LookUpEdit()
        Me.chkSubsettingProfile = New DevExpress.XtraEditors.CheckEdit()
        Me.gdProfile = New DevExpress.XtraGrid.GridControl()
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gvprofile1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.lblPTTitle = New DevExpress.XtraEditors.LabelControl()
        Me.rdoProfileOption = New DevExpress.XtraEditors.RadioGroup()
        Me.tabProperty = New DevExpress.XtraTab.XtraTabPage()
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl()
        Me.rdgIndex = New DevExpress.XtraEditors.RadioGroup()
        Me.chkIndex = New DevExpress.XtraEditors.CheckEdit()
        Me.ProfileProperties1 = New ProfileProperty.ProfileProperty()
        Me.tabpageSec = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdEdit = New DevExpress.XtraEditors.SimpleButton()
        Me.pbxDeleteST = New DevExpress.XtraEditors.ButtonEdit()
        Me.pnlOwner = New DevExpress.XtraEditors.PanelControl()
        Me.lblOwnerName = New DevExpress.XtraEditors.LabelControl()
        Me.lblOwnershipText = New DevExpress.XtraEditors.LabelControl()
        Me.lblOwnership = New DevExpress.XtraEditors.LabelControl()
        Me.HypChangeOwnership = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.lblOwner = New DevExpress.XtraEditors.LabelControl()
        Me.HypChangeOwner = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.lkupSecurityTemplate = New DevExpress.XtraEditors.LookUpEdit()
        Me.chkSubsettingSecurity = New DevExpress.XtraEditors.CheckEdit()
        Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdRemove = New DevExpress.XtraEditors.SimpleButton()
        Me.gdRight = New DevExpress.XtraGrid.GridControl()
        Me.gvRight = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblSTTitle = New DevExpress.XtraEditors.LabelControl()
        Me.rdoSecurityOption = New DevExpress.XtraEditors.RadioGroup()
        Me.tabpageAud = New DevExpress.XtraTab.XtraTabPage()
        Me.pbxDeleteAT = New DevExpress.XtraEditors.ButtonEdit()
        Me.lkupAuditTemplate = New DevExpress.XtraEditors.LookUpEdit()
        Me.ChkAuditSub = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlAuditSetting = New DevExpress.XtraEditors.PanelControl()
        Me.scrAudit = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.chkSharedSpace = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFComplete = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFCancel = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAssignFlag = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFInitiate = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShare = New DevExpress.XtraEditors.CheckEdit()
        Me.chkUndoCheckout = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNotes = New DevExpress.XtraEditors.CheckEdit()
        Me.chkPrint = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOverWrite = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExport = New DevExpress.XtraEditors.CheckEdit()
        Me.ChkAudit = New DevExpress.XtraEditors.CheckEdit()
        Me.chkVersion = New DevExpress.XtraEditors.CheckEdit()
        Me.chkView = New DevExpress.XtraEditors.CheckEdit()
        Me.chkRoute = New DevExpress.XtraEditors.CheckEdit()
        Me.chkRestore = New DevExpress.XtraEditors.CheckEdit()
        Me.chkRename = New DevExpress.XtraEditors.CheckEdit()
        Me.chkPerDeleted = New DevExpress.XtraEditors.CheckEdit()
        Me.chkProfile = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMoved2Trash = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCheckedout = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMove = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCopy = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCheckedin = New DevExpress.XtraEditors.CheckEdit()
        Me.chkChangedOwner = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSecurity = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAdd = New DevExpress.XtraEditors.CheckEdit()
        Me.chkScanned = New DevExpress.XtraEditors.CheckEdit()
        Me.lblAuditEvents = New DevExpress.XtraEditors.LabelControl()
        Me.chkAll = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSubsettingsAudit = New DevExpress.XtraEditors.CheckEdit()
        Me.lblATTitle = New DevExpress.XtraEditors.LabelControl()
        Me.rdoAuditOption = New DevExpress.XtraEditors.RadioGroup()
        Me.tabColumnChoser = New DevExpress.XtraTab.XtraTabPage()
        Me.chkApplyToAllUsers = New DevExpress.XtraEditors.CheckEdit()
        Me.grpDefProp = New DevExpress.XtraEditors.GroupControl()
        Me.gdAvailProp = New DevExpress.XtraGrid.GridControl()
        Me.gvAvailProp = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdDefCol = New DevExpress.XtraGrid.GridControl()
        Me.gvDefCol = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grpAssgProp = New DevExpress.XtraEditors.GroupControl()
        Me.gdAssgProp = New DevExpress.XtraGrid.GridControl()
        Me.gvAssgProp = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.chkSubFolderCustomize = New DevExpress.XtraEditors.CheckEdit()
        Me.cmdRemoveAll = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdRemoveProperty = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAddAll = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAddProperty = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDown = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdUp = New DevExpress.XtraEditors.SimpleButton()
        Me.ChkPropertyDisplay = New DevExpress.XtraEditors.CheckEdit()
        Me.tabEmailAlert = New DevExpress.XtraTab.XtraTabPage()
        Me.txtUserEmail = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.btnEditAlert = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlAlert1 = New DevExpress.XtraEditors.PanelControl()
        Me.cmbNotifyType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label5 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbDay = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblAt = New DevExpress.XtraEditors.LabelControl()
        Me.cmbAlertTime = New DevExpress.XtraEditors.TimeEdit()
        Me.cmdDelAlert = New DevExpress.XtraEditors.SimpleButton()
        Me.txtEmailAlertName = New DevExpress.XtraEditors.TextEdit()
        Me.Label4 = New DevExpress.XtraEditors.LabelControl()
        Me.pnlAlert = New DevExpress.XtraEditors.PanelControl()
        Me.scrAlert = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.chkSharedSpaceE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFCompleteE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFCancelE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAssignFlagE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFInitiateE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShareE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkUndoCheckOutE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNotesE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkPrintE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOverwriteE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExportE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAuditE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkVersionE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkViewE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkRouteE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkRestoreE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkRenameE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkPerDeletedE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkProfileE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMoved2TrashE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCheckedoutE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMoveE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCopyE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCheckedInE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkChangedOwnerE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSecurityE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAddE = New DevExpress.XtraEditors.CheckEdit()
        Me.Label7 = New DevExpress.XtraEditors.LabelControl()
        Me.chkAllE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkScannedE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSubsettingsEmail = New DevExpress.XtraEditors.CheckEdit()
        Me.tabSection = New DevExpress.XtraTab.XtraTabPage()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.RdoSectype = New DevExpress.XtraEditors.RadioGroup()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.grpSection = New DevExpress.XtraEditors.GroupControl()
        Me.cmdRemAllSec = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDownSec = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdUpSec = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditSection = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdRemoveSection = New DevExpress.XtraEditors.SimpleButton()
        Me.gdSection = New DevExpress.XtraGrid.GridControl()
        Me.gvSection = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.cmdAddSection = New DevExpress.XtraEditors.SimpleButton()
        Me.tpWorkflow = New DevExpress.XtraTab.XtraTabPage()
        Me.lkpWorkflow = New DevExpress.XtraEditors.LookUpEdit()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.imgUser = New DevExpress.Utils.ImageCollection(Me.components)
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.CmdApply = New DevExpress.XtraEditors.SimpleButton()
        Me.imglist = New DevExpress.Utils.ImageCollection(Me.components)
        Me.SpellChecker1 = New DevExpress.XtraSpellChecker.SpellChecker(Me.components)
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.cmdOK = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.cmdNewProfile = New DevExpress.XtraEditors.SimpleButton()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        CType(Me.tabctrlNew, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabctrlNew.SuspendLayout()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageGeneral.SuspendLayout()
        CType(Me.pnlIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlIcon.SuspendLayout()
        CType(Me.gdIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutIconCard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hypAddRemove.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDVRL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hlFolderUsage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDociD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDociD.SuspendLayout()
        CType(Me.txtDocid.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDisplayProf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTemplate.SuspendLayout()
        CType(Me.hylClearIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lnkChangeIconFolder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictIconFolder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupFolderTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReOCR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSectionAssign, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSectionAssign.SuspendLayout()
        CType(Me.lkupSection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HypChangeIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hkLinkTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpagProf.SuspendLayout()
        CType(Me.pbxDeletePT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupProfieTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubsettingProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvprofile1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoProfileOption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabProperty.SuspendLayout()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        CType(Me.rdgIndex.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIndex.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpageSec.SuspendLayout()
        CType(Me.pbxDeleteST.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlOwner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOwner.SuspendLayout()
        CType(Me.HypChangeOwnership.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HypChangeOwner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupSecurityTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubsettingSecurity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoSecurityOption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpageAud.SuspendLayout()
        CType(Me.pbxDeleteAT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupAuditTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkAuditSub.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlAuditSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAuditSetting.SuspendLayout()
        Me.scrAudit.SuspendLayout()
        CType(Me.chkSharedSpace.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFComplete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFCancel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssignFlag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFInitiate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShare.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUndoCheckout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverWrite.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExport.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkAudit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVersion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkView.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRoute.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRestore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRename.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPerDeleted.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMoved2Trash.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckedout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMove.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCopy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckedin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChangedOwner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSecurity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAdd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkScanned.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubsettingsAudit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoAuditOption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabColumnChoser.SuspendLayout()
        CType(Me.chkApplyToAllUsers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDefProp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDefProp.SuspendLayout()
        CType(Me.gdAvailProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAvailProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdDefCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvDefCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAssgProp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAssgProp.SuspendLayout()
        CType(Me.gdAssgProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAssgProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubFolderCustomize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkPropertyDisplay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEmailAlert.SuspendLayout()
        CType(Me.txtUserEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlAlert1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAlert1.SuspendLayout()
        CType(Me.cmbNotifyType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAlertTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmailAlertName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAlert.SuspendLayout()
        Me.scrAlert.SuspendLayout()
        CType(Me.chkSharedSpaceE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFCompleteE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFCancelE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssignFlagE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFInitiateE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShareE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUndoCheckOutE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNotesE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverwriteE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAuditE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVersionE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkViewE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRouteE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRestoreE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRenameE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPerDeletedE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProfileE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMoved2TrashE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckedoutE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMoveE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCopyE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckedInE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChangedOwnerE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSecurityE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAddE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkScannedE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubsettingsEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSection.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.RdoSectype.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.grpSection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSection.SuspendLayout()
        CType(Me.gdSection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvSection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpWorkflow.SuspendLayout()
        CType(Me.lkpWorkflow.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imglist, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabctrlNew
        '
        Me.tabctrlNew.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.tabctrlNew.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.tabctrlNew, "tabctrlNew")
        Me.tabctrlNew.Images = Me.ImageCollection1
        Me.tabctrlNew.Name = "tabctrlNew"
        Me.tabctrlNew.SelectedTabPage = Me.tabPageGeneral
        Me.tabctrlNew.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabPageGeneral, Me.tabpagProf, Me.tabProperty, Me.tabpageSec, Me.tabpageAud, Me.tabColumnChoser, Me.tabEmailAlert, Me.tabSection, Me.tpWorkflow})
        Me.tabctrlNew.TabStop = False
        Me.tabctrlNew.Tag = ""
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "checkbox.png")
        Me.ImageCollection1.Images.SetKeyName(1, "uncheckbox.png")
        '
        'tabPageGeneral
        '
        Me.tabPageGeneral.Controls.Add(Me.pnlIcon)
        Me.tabPageGeneral.Controls.Add(Me.txtUnqID)
        Me.tabPageGeneral.Controls.Add(Me.picDVRL)
        Me.tabPageGeneral.Controls.Add(Me.LabelControl15)
        Me.tabPageGeneral.Controls.Add(Me.hlFolderUsage)
        Me.tabPageGeneral.Controls.Add(Me.grpDociD)
        Me.tabPageGeneral.Controls.Add(Me.chkDisplayProf)
        Me.tabPageGeneral.Controls.Add(Me.lblDigitalSignStatus)
        Me.tabPageGeneral.Controls.Add(Me.lblDigitalSign)
        Me.tabPageGeneral.Controls.Add(Me.pnlTemplate)
        Me.tabPageGeneral.Controls.Add(Me.lbltempateval)
        Me.tabPageGeneral.Controls.Add(Me.lbltempate)
        Me.tabPageGeneral.Controls.Add(Me.txtVer)
        Me.tabPageGeneral.Controls.Add(Me.LabelControl4)
        Me.tabPageGeneral.Controls.Add(Me.LabelControl1)
        Me.tabPageGeneral.Controls.Add(Me.chkReOCR)
        Me.tabPageGeneral.Controls.Add(Me.lblReocr)
        Me.tabPageGeneral.Controls.Add(Me.lblOCRStatusVal)
        Me.tabPageGeneral.Controls.Add(Me.lblOCRStatus)
        Me.tabPageGeneral.Controls.Add(Me.grpSectionAssign)
        Me.tabPageGeneral.Controls.Add(Me.PictIcon)
        Me.tabPageGeneral.Controls.Add(Me.HypChangeIcon)
        Me.tabPageGeneral.Controls.Add(Me.hkLinkTo)
        Me.tabPageGeneral.Controls.Add(Me.lblLocation)
        Me.tabPageGeneral.Controls.Add(Me.lblLoc)
        Me.tabPageGeneral.Controls.Add(Me.lblVersion)
        Me.tabPageGeneral.Controls.Add(Me.lblName)
        Me.tabPageGeneral.Controls.Add(Me.lblDescription)
        Me.tabPageGeneral.Controls.Add(Me.txtDescr)
        Me.tabPageGeneral.Controls.Add(Me.txtName)
        Me.tabPageGeneral.Controls.Add(Me.lblline3)
        Me.tabPageGeneral.Controls.Add(Me.lblCkOut)
        Me.tabPageGeneral.Controls.Add(Me.lblChOut)
        Me.tabPageGeneral.Controls.Add(Me.lblFileFol)
        Me.tabPageGeneral.Controls.Add(Me.lblbyte)
        Me.tabPageGeneral.Controls.Add(Me.lblFile)
        Me.tabPageGeneral.Controls.Add(Me.lblContain)
        Me.tabPageGeneral.Controls.Add(Me.lblCreate)
        Me.tabPageGeneral.Controls.Add(Me.lblSizelable)
        Me.tabPageGeneral.Controls.Add(Me.lblType)
        Me.tabPageGeneral.Controls.Add(Me.lblline1)
        Me.tabPageGeneral.Controls.Add(Me.lblline2)
        Me.tabPageGeneral.Controls.Add(Me.lblCrt)
        Me.tabPageGeneral.Controls.Add(Me.lblModify)
        Me.tabPageGeneral.Controls.Add(Me.lblAccess)
        resources.ApplyResources(Me.tabPageGeneral, "tabPageGeneral")
        Me.tabPageGeneral.Name = "tabPageGeneral"
        Me.tabPageGeneral.Tag = "0"
        '
        'pnlIcon
        '
        Me.pnlIcon.Controls.Add(Me.gdIcon)
        Me.pnlIcon.Controls.Add(Me.cmdIconOk)
        Me.pnlIcon.Controls.Add(Me.hypAddRemove)
        Me.pnlIcon.Controls.Add(Me.cmdIconClose)
        resources.ApplyResources(Me.pnlIcon, "pnlIcon")
        Me.pnlIcon.Name = "pnlIcon"
        '
        'gdIcon
        '
        Me.gdIcon.EmbeddedNavigator.Margin = CType(resources.GetObject("gdIcon.EmbeddedNavigator.Margin"), System.Windows.Forms.Padding)
        resources.ApplyResources(Me.gdIcon, "gdIcon")
        Me.gdIcon.MainView = Me.layoutIcon
        Me.gdIcon.Name = "gdIcon"
        Me.gdIcon.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.layoutIcon, Me.GridView1})
        '
        'layoutIcon
        '
        Me.layoutIcon.ActiveFilterEnabled = False
        Me.layoutIcon.Appearance.FieldValue.BackColor = System.Drawing.Color.Transparent
        Me.layoutIcon.Appearance.FieldValue.Options.UseBackColor = True
        Me.layoutIcon.CardMinSize = New System.Drawing.Size(20, 20)
        Me.layoutIcon.DetailHeight = 50
        Me.layoutIcon.GridControl = Me.gdIcon
        Me.layoutIcon.Name = "layoutIcon"
        Me.layoutIcon.OptionsBehavior.ScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
        Me.layoutIcon.OptionsCustomization.AllowFilter = False
        Me.layoutIcon.OptionsCustomization.AllowSort = False
        Me.layoutIcon.OptionsHeaderPanel.ShowCustomizeButton = False
        Me.layoutIcon.OptionsHeaderPanel.ShowPanButton = False
        Me.layoutIcon.OptionsMultiRecordMode.MultiRowScrollBarOrientation = DevExpress.XtraGrid.Views.Layout.ScrollBarOrientation.Vertical
        Me.layoutIcon.OptionsSelection.MultiSelect = True
        Me.layoutIcon.OptionsView.AllowHotTrackFields = False
        Me.layoutIcon.OptionsView.CardArrangeRule = DevExpress.XtraGrid.Views.Layout.LayoutCardArrangeRule.AllowPartialCards
        Me.layoutIcon.OptionsView.ContentAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.layoutIcon.OptionsView.ShowCardCaption = False
        Me.layoutIcon.OptionsView.ShowCardExpandButton = False
        Me.layoutIcon.OptionsView.ShowCardLines = False
        Me.layoutIcon.OptionsView.ShowFieldHints = False
        Me.layoutIcon.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.layoutIcon.OptionsView.ShowHeaderPanel = False
        Me.layoutIcon.OptionsView.ViewMode = DevExpress.XtraGrid.Views.Layout.LayoutViewMode.MultiRow
        Me.layoutIcon.SynchronizeClones = False
        Me.layoutIcon.TemplateCard = Me.layoutIconCard
        '
        'layoutIconCard
        '
        Me.layoutIconCard.GroupBordersVisible = False
        Me.layoutIconCard.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.layoutIconCard.Name = "layoutViewTemplateCard"
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.gdIcon
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AllowIncrementalSearch = True
        '
        'cmdIconOk
        '
        resources.ApplyResources(Me.cmdIconOk, "cmdIconOk")
        Me.cmdIconOk.Name = "cmdIconOk"
        '
        'hypAddRemove
        '
        resources.ApplyResources(Me.hypAddRemove, "hypAddRemove")
        Me.hypAddRemove.Name = "hypAddRemove"
        Me.hypAddRemove.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hypAddRemove.Properties.Appearance.Options.UseBackColor = True
        '
        'cmdIconClose
        '
        resources.ApplyResources(Me.cmdIconClose, "cmdIconClose")
        Me.cmdIconClose.Name = "cmdIconClose"
        '
        'txtUnqID
        '
        resources.ApplyResources(Me.txtUnqID, "txtUnqID")
        Me.txtUnqID.Name = "txtUnqID"
        '
        'picDVRL
        '
        Me.picDVRL.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.picDVRL, "picDVRL")
        Me.picDVRL.Name = "picDVRL"
        Me.picDVRL.Properties.AllowFocused = False
        Me.picDVRL.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picDVRL.Properties.Appearance.Options.UseBackColor = True
        Me.picDVRL.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picDVRL.Properties.ShowMenu = False
        Me.picDVRL.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        '
        'LabelControl15
        '
        resources.ApplyResources(Me.LabelControl15, "LabelControl15")
        Me.LabelControl15.Name = "LabelControl15"
        '
        'hlFolderUsage
        '
        resources.ApplyResources(Me.hlFolderUsage, "hlFolderUsage")
        Me.hlFolderUsage.Name = "hlFolderUsage"
        Me.hlFolderUsage.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hlFolderUsage.Properties.Appearance.Options.UseBackColor = True
        Me.hlFolderUsage.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'grpDociD
        '
        Me.grpDociD.Controls.Add(Me.btnDeleteDocid)
        Me.grpDociD.Controls.Add(Me.txtDocid)
        Me.grpDociD.Controls.Add(Me.btnEditDocid)
        resources.ApplyResources(Me.grpDociD, "grpDociD")
        Me.grpDociD.Name = "grpDociD"
        '
        'btnDeleteDocid
        '
        Me.btnDeleteDocid.ImageOptions.Image = CType(resources.GetObject("btnDeleteDocid.ImageOptions.Image"), System.Drawing.Image)
        Me.btnDeleteDocid.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        resources.ApplyResources(Me.btnDeleteDocid, "btnDeleteDocid")
        Me.btnDeleteDocid.Name = "btnDeleteDocid"
        '
        'txtDocid
        '
        resources.ApplyResources(Me.txtDocid, "txtDocid")
        Me.txtDocid.Name = "txtDocid"
        Me.txtDocid.Properties.AllowFocused = False
        Me.txtDocid.Properties.AllowMouseWheel = False
        Me.txtDocid.Properties.ReadOnly = True
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtDocid, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtDocid, OptionsSpelling6)
        '
        'btnEditDocid
        '
        Me.btnEditDocid.ImageOptions.Image = CType(resources.GetObject("btnEditDocid.ImageOptions.Image"), System.Drawing.Image)
        Me.btnEditDocid.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        resources.ApplyResources(Me.btnEditDocid, "btnEditDocid")
        Me.btnEditDocid.Name = "btnEditDocid"
        '
        'chkDisplayProf
        '
        resources.ApplyResources(Me.chkDisplayProf, "chkDisplayProf")
        Me.chkDisplayProf.Name = "chkDisplayProf"
        Me.chkDisplayProf.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDisplayProf.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDisplayProf.Properties.AutoHeight = CType(resources.GetObject("chkDisplayProf.Properties.AutoHeight"), Boolean)
        Me.chkDisplayProf.Properties.Caption = resources.GetString("chkDisplayProf.Properties.Caption")
        '
        'lblDigitalSignStatus
        '
        resources.ApplyResources(Me.lblDigitalSignStatus, "lblDigitalSignStatus")
        Me.lblDigitalSignStatus.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblDigitalSignStatus.Appearance.Options.UseBackColor = True
        Me.lblDigitalSignStatus.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblDigitalSignStatus.Name = "lblDigitalSignStatus"
        '
        'lblDigitalSign
        '
        Me.lblDigitalSign.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblDigitalSign.Appearance.Options.UseBackColor = True
        Me.lblDigitalSign.Appearance.Options.UseTextOptions = True
        Me.lblDigitalSign.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.lblDigitalSign, "lblDigitalSign")
        Me.lblDigitalSign.Name = "lblDigitalSign"
        '
        'pnlTemplate
        '
        Me.pnlTemplate.AllowHtmlText = True
        Me.pnlTemplate.Controls.Add(Me.hylClearIcon)
        Me.pnlTemplate.Controls.Add(Me.lnkChangeIconFolder)
        Me.pnlTemplate.Controls.Add(Me.PictIconFolder)
        Me.pnlTemplate.Controls.Add(Me.LabelControl12)
        Me.pnlTemplate.Controls.Add(Me.LabelControl13)
        Me.pnlTemplate.Controls.Add(Me.lkupFolderTemplate)
        Me.pnlTemplate.Controls.Add(Me.LabelControl14)
        resources.ApplyResources(Me.pnlTemplate, "pnlTemplate")
        Me.pnlTemplate.Name = "pnlTemplate"
        '
        'hylClearIcon
        '
        resources.ApplyResources(Me.hylClearIcon, "hylClearIcon")
        Me.hylClearIcon.Name = "hylClearIcon"
        Me.hylClearIcon.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hylClearIcon.Properties.Appearance.Options.UseBackColor = True
        Me.hylClearIcon.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'lnkChangeIconFolder
        '
        resources.ApplyResources(Me.lnkChangeIconFolder, "lnkChangeIconFolder")
        Me.lnkChangeIconFolder.Name = "lnkChangeIconFolder"
        Me.lnkChangeIconFolder.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lnkChangeIconFolder.Properties.Appearance.Options.UseBackColor = True
        Me.lnkChangeIconFolder.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'PictIconFolder
        '
        Me.PictIconFolder.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.PictIconFolder, "PictIconFolder")
        Me.PictIconFolder.Name = "PictIconFolder"
        Me.PictIconFolder.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictIconFolder.Properties.Appearance.Options.UseBackColor = True
        Me.PictIconFolder.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictIconFolder.Properties.ShowMenu = False
        Me.PictIconFolder.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        '
        'LabelControl12
        '
        resources.ApplyResources(Me.LabelControl12, "LabelControl12")
        Me.LabelControl12.Name = "LabelControl12"
        '
        'LabelControl13
        '
        resources.ApplyResources(Me.LabelControl13, "LabelControl13")
        Me.LabelControl13.Name = "LabelControl13"
        '
        'lkupFolderTemplate
        '
        resources.ApplyResources(Me.lkupFolderTemplate, "lkupFolderTemplate")
        Me.lkupFolderTemplate.Name = "lkupFolderTemplate"
        Me.lkupFolderTemplate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkupFolderTemplate.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkupFolderTemplate.Properties.NullText = resources.GetString("lkupFolderTemplate.Properties.NullText")
        Me.lkupFolderTemplate.Properties.PopupFormMinSize = New System.Drawing.Size(300, 0)
        '
        'LabelControl14
        '
        resources.ApplyResources(Me.LabelControl14, "LabelControl14")
        Me.LabelControl14.Name = "LabelControl14"
        '
        'lbltempateval
        '
        resources.ApplyResources(Me.lbltempateval, "lbltempateval")
        Me.lbltempateval.Name = "lbltempateval"
        Me.lbltempateval.UseMnemonic = False
        '
        'lbltempate
        '
        resources.ApplyResources(Me.lbltempate, "lbltempate")
        Me.lbltempate.Name = "lbltempate"
        '
        'txtVer
        '
        resources.ApplyResources(Me.txtVer, "txtVer")
        Me.txtVer.Name = "txtVer"
        Me.txtVer.Properties.MaxLength = 500
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtVer, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtVer, OptionsSpelling1)
        '
        'LabelControl4
        '
        resources.ApplyResources(Me.LabelControl4, "LabelControl4")
        Me.LabelControl4.Name = "LabelControl4"
        '
        'LabelControl1
        '
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'chkReOCR
        '
        resources.ApplyResources(Me.chkReOCR, "chkReOCR")
        Me.chkReOCR.Name = "chkReOCR"
        Me.chkReOCR.Properties.Caption = resources.GetString("chkReOCR.Properties.Caption")
        '
        'lblReocr
        '
        resources.ApplyResources(Me.lblReocr, "lblReocr")
        Me.lblReocr.Name = "lblReocr"
        '
        'lblOCRStatusVal
        '
        resources.ApplyResources(Me.lblOCRStatusVal, "lblOCRStatusVal")
        Me.lblOCRStatusVal.Name = "lblOCRStatusVal"
        '
        'lblOCRStatus
        '
        resources.ApplyResources(Me.lblOCRStatus, "lblOCRStatus")
        Me.lblOCRStatus.Name = "lblOCRStatus"
        '
        'grpSectionAssign
        '
        Me.grpSectionAssign.Controls.Add(Me.lkupSection)
        Me.grpSectionAssign.Controls.Add(Me.LabelControl3)
        resources.ApplyResources(Me.grpSectionAssign, "grpSectionAssign")
        Me.grpSectionAssign.Name = "grpSectionAssign"
        '
        'lkupSection
        '
        resources.ApplyResources(Me.lkupSection, "lkupSection")
        Me.lkupSection.Name = "lkupSection"
        Me.lkupSection.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkupSection.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkupSection.Properties.NullText = resources.GetString("lkupSection.Properties.NullText")
        '
        'LabelControl3
        '
        resources.ApplyResources(Me.LabelControl3, "LabelControl3")
        Me.LabelControl3.Name = "LabelControl3"
        '
        'PictIcon
        '
        Me.PictIcon.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.PictIcon, "PictIcon")
        Me.PictIcon.Name = "PictIcon"
        Me.PictIcon.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictIcon.Properties.Appearance.Options.UseBackColor = True
        Me.PictIcon.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictIcon.Properties.ShowMenu = False
        Me.PictIcon.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        '
        'HypChangeIcon
        '
        resources.ApplyResources(Me.HypChangeIcon, "HypChangeIcon")
        Me.HypChangeIcon.Name = "HypChangeIcon"
        Me.HypChangeIcon.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.HypChangeIcon.Properties.Appearance.Options.UseBackColor = True
        Me.HypChangeIcon.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'hkLinkTo
        '
        resources.ApplyResources(Me.hkLinkTo, "hkLinkTo")
        Me.hkLinkTo.Name = "hkLinkTo"
        Me.hkLinkTo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hkLinkTo.Properties.Appearance.Options.UseBackColor = True
        Me.hkLinkTo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'lblLocation
        '
        resources.ApplyResources(Me.lblLocation, "lblLocation")
        Me.lblLocation.Name = "lblLocation"
        '
        'lblLoc
        '
        resources.ApplyResources(Me.lblLoc, "lblLoc")
        Me.lblLoc.Name = "lblLoc"
        Me.lblLoc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblLoc.Properties.Appearance.Options.UseBackColor = True
        Me.lblLoc.Properties.Appearance.Options.UseFont = True
        Me.lblLoc.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblLoc.Properties.ReadOnly = True
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.lblLoc, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.lblLoc, OptionsSpelling2)
        '
        'lblVersion
        '
        resources.ApplyResources(Me.lblVersion, "lblVersion")
        Me.lblVersion.Name = "lblVersion"
        '
        'lblName
        '
        resources.ApplyResources(Me.lblName, "lblName")
        Me.lblName.Name = "lblName"
        '
        'lblDescription
        '
        resources.ApplyResources(Me.lblDescription, "lblDescription")
        Me.lblDescription.Name = "lblDescription"
        '
        'txtDescr
        '
        resources.ApplyResources(Me.txtDescr, "txtDescr")
        Me.txtDescr.Name = "txtDescr"
        Me.txtDescr.Properties.MaxLength = 500
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtDescr, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtDescr, OptionsSpelling3)
        '
        'txtName
        '
        resources.ApplyResources(Me.txtName, "txtName")
        Me.txtName.Name = "txtName"
        Me.txtName.Properties.MaxLength = 200
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtName, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtName, OptionsSpelling4)
        '
        'lblline3
        '
        Me.lblline3.Appearance.BackColor = System.Drawing.Color.White
        Me.lblline3.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lblline3, "lblline3")
        Me.lblline3.Name = "lblline3"
        '
        'lblCkOut
        '
        resources.ApplyResources(Me.lblCkOut, "lblCkOut")
        Me.lblCkOut.Name = "lblCkOut"
        '
        'lblChOut
        '
        resources.ApplyResources(Me.lblChOut, "lblChOut")
        Me.lblChOut.Name = "lblChOut"
        '
        'lblFileFol
        '
        resources.ApplyResources(Me.lblFileFol, "lblFileFol")
        Me.lblFileFol.Name = "lblFileFol"
        '
        'lblbyte
        '
        Me.lblbyte.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblbyte.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lblbyte, "lblbyte")
        Me.lblbyte.Name = "lblbyte"
        '
        'lblFile
        '
        resources.ApplyResources(Me.lblFile, "lblFile")
        Me.lblFile.Name = "lblFile"
        '
        'lblContain
        '
        resources.ApplyResources(Me.lblContain, "lblContain")
        Me.lblContain.Name = "lblContain"
        '
        'lblCreate
        '
        resources.ApplyResources(Me.lblCreate, "lblCreate")
        Me.lblCreate.Name = "lblCreate"
        '
        'lblSizelable
        '
        resources.ApplyResources(Me.lblSizelable, "lblSizelable")
        Me.lblSizelable.Name = "lblSizelable"
        '
        'lblType
        '
        resources.ApplyResources(Me.lblType, "lblType")
        Me.lblType.Name = "lblType"
        '
        'lblline1
        '
        Me.lblline1.Appearance.BackColor = System.Drawing.Color.White
        Me.lblline1.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lblline1, "lblline1")
        Me.lblline1.Name = "lblline1"
        '
        'lblline2
        '
        Me.lblline2.Appearance.BackColor = System.Drawing.Color.White
        Me.lblline2.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lblline2, "lblline2")
        Me.lblline2.Name = "lblline2"
        '
        'lblCrt
        '
        resources.ApplyResources(Me.lblCrt, "lblCrt")
        Me.lblCrt.Name = "lblCrt"
        '
        'lblModify
        '
        resources.ApplyResources(Me.lblModify, "lblModify")
        Me.lblModify.Name = "lblModify"
        '
        'lblAccess
        '
        resources.ApplyResources(Me.lblAccess, "lblAccess")
        Me.lblAccess.Name = "lblAccess"
        '
        'tabpagProf
        '
        Me.tabpagProf.Controls.Add(Me.pbxDeletePT)
        Me.tabpagProf.Controls.Add(Me.lkupProfieTemplate)
        Me.tabpagProf.Controls.Add(Me.chkSubsettingProfile)
        Me.tabpagProf.Controls.Add(Me.gdProfile)
        Me.tabpagProf.Controls.Add(Me.Label1)
        Me.tabpagProf.Controls.Add(Me.lblPTTitle)
        Me.tabpagProf.Controls.Add(Me.rdoProfileOption)
        resources.ApplyResources(Me.tabpagProf, "tabpagProf")
        Me.tabpagProf.Name = "tabpagProf"
        Me.tabpagProf.Tag = "1"
        '
        'pbxDeletePT
        '
        resources.ApplyResources(Me.pbxDeletePT, "pbxDeletePT")
        Me.pbxDeletePT.Name = "pbxDeletePT"
        Me.pbxDeletePT.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbxDeletePT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("pbxDeletePT.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.pbxDeletePT.Properties.ReadOnly = True
        '
        'lkupProfieTemplate
        '
        resources.ApplyResources(Me.lkupProfieTemplate, "lkupProfieTemplate")
        Me.lkupProfieTemplate.Name = "lkupProfieTemplate"
        Me.lkupProfieTemplate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lkupProfieTemplate.Properties.Appearance.Options.UseBackColor = True
        Me.lkupProfieTemplate.Properties.NullText = resources.GetString("lkupProfieTemplate.Properties.NullText")
        Me.lkupProfieTemplate.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'chkSubsettingProfile
        '
        resources.ApplyResources(Me.chkSubsettingProfile, "chkSubsettingProfile")
        Me.chkSubsettingProfile.Name = "chkSubsettingProfile"
        Me.chkSubsettingProfile.Properties.AutoWidth = True
        Me.chkSubsettingProfile.Properties.Caption = resources.GetString("chkSubsettingProfile.Properties.Caption")
        '
        'gdProfile
        '
        Me.gdProfile.EmbeddedNavigator.Margin = CType(resources.GetObject("gdProfile.EmbeddedNavigator.Margin"), System.Windows.Forms.Padding)
        resources.ApplyResources(Me.gdProfile, "gdProfile")
        Me.gdProfile.MainView = Me.gvProfile
        Me.gdProfile.Name = "gdProfile"
        Me.gdProfile.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProfile, Me.gvprofile1})
        '
        'gvProfile
        '
        Me.gvProfile.GridControl = Me.gdProfile
        Me.gvProfile.Name = "gvProfile"
        Me.gvProfile.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvProfile.OptionsCustomization.AllowColumnMoving = False
        Me.gvProfile.OptionsCustomization.AllowFilter = False
        Me.gvProfile.OptionsCustomization.AllowSort = False
        Me.gvProfile.OptionsMenu.EnableColumnMenu = False
        Me.gvProfile.OptionsMenu.EnableFooterMenu = False
        Me.gvProfile.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvProfile.OptionsNavigation.EnterMoveNextColumn = True
        Me.gvProfile.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvProfile.OptionsSelection.UseIndicatorForSelection = False
        Me.gvProfile.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvProfile.OptionsView.ShowGroupPanel = False
        Me.gvProfile.OptionsView.ShowIndicator = False
        '
        'gvprofile1
        '
        Me.gvprofile1.GridControl = Me.gdProfile
        Me.gvprofile1.Name = "gvprofile1"
        Me.gvprofile1.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvprofile1.OptionsCustomization.AllowColumnMoving = False
        Me.gvprofile1.OptionsCustomization.AllowFilter = False
        Me.gvprofile1.OptionsCustomization.AllowSort = False
        Me.gvprofile1.OptionsMenu.EnableColumnMenu = False
        Me.gvprofile1.OptionsMenu.EnableFooterMenu = False
        Me.gvprofile1.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvprofile1.OptionsNavigation.EnterMoveNextColumn = True
        Me.gvprofile1.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvprofile1.OptionsSelection.MultiSelect = True
        Me.gvprofile1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvprofile1.OptionsView.ShowGroupPanel = False
        Me.gvprofile1.OptionsView.ShowIndicator = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lblPTTitle
        '
        resources.ApplyResources(Me.lblPTTitle, "lblPTTitle")
        Me.lblPTTitle.Name = "lblPTTitle"
        '
        'rdoProfileOption
        '
        resources.ApplyResources(Me.rdoProfileOption, "rdoProfileOption")
        Me.rdoProfileOption.Name = "rdoProfileOption"
        Me.rdoProfileOption.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoProfileOption.Properties.Appearance.Options.UseBackColor = True
        Me.rdoProfileOption.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoProfileOption.Properties.Items"), resources.GetString("rdoProfileOption.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoProfileOption.Properties.Items2"), resources.GetString("rdoProfileOption.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoProfileOption.Properties.Items4"), resources.GetString("rdoProfileOption.Properties.Items5"))})
        '
        'tabProperty
        '
        Me.tabProperty.Controls.Add(Me.PanelControl3)
        resources.ApplyResources(Me.tabProperty, "tabProperty")
        Me.tabProperty.Name = "tabProperty"
        Me.tabProperty.Tag = "2"
        '
        'PanelControl3
        '
        Me.PanelControl3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl3.Controls.Add(Me.rdgIndex)
        Me.PanelControl3.Controls.Add(Me.chkIndex)
        Me.PanelControl3.Controls.Add(Me.ProfileProperties1)
        resources.ApplyResources(Me.PanelControl3, "PanelControl3")
        Me.PanelControl3.Name = "PanelControl3"
        '
        'rdgIndex
        '
        resources.ApplyResources(Me.rdgIndex, "rdgIndex")
        Me.rdgIndex.Name = "rdgIndex"
        Me.rdgIndex.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdgIndex.Properties.Appearance.Options.UseBackColor = True
        Me.rdgIndex.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdgIndex.Properties.Columns = 1
        Me.rdgIndex.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdgIndex.Properties.Items"), resources.GetString("rdgIndex.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdgIndex.Properties.Items2"), resources.GetString("rdgIndex.Properties.Items3"))})
        '
        'chkIndex
        '
        resources.ApplyResources(Me.chkIndex, "chkIndex")
        Me.chkIndex.Name = "chkIndex"
        Me.chkIndex.Properties.Caption = resources.GetString("chkIndex.Properties.Caption")
        '
        'ProfileProperties1
        '
        Me.ProfileProperties1.AdditionFields = Nothing
        Me.ProfileProperties1.AddMinusCol_Not_Tabstop = True
        Me.ProfileProperties1.AllowBlankValues = False
        Me.ProfileProperties1.AllowEdit = False
        Me.ProfileProperties1.AutoFillInheritedProps = False
        Me.ProfileProperties1.blnFoldrProf = True
        Me.ProfileProperties1.ClearDSLKP = False
        Me.ProfileProperties1.ConString = ""
        Me.ProfileProperties1.Default_ProfileID = Nothing
        Me.ProfileProperties1.Desc = Nothing
        resources.ApplyResources(Me.ProfileProperties1, "ProfileProperties1")
        Me.ProfileProperties1.DyanmicProp = False
        Me.ProfileProperties1.DynamicFileName = False
        Me.ProfileProperties1.DynamicFillingMode = ProfileProperty.ProfileProperty.FillingMode.FillWithInFolder
        Me.ProfileProperties1.Favorites = Nothing
        Me.ProfileProperties1.FileName = Nothing
        Me.ProfileProperties1.FilenamePath = Nothing
        Me.ProfileProperties1.FillAllAvailableProfiles = False
        Me.ProfileProperties1.FlagID = CType(0, Short)
        Me.ProfileProperties1.FolderNamePath = Nothing
        Me.ProfileProperties1.FolderPath = Nothing
        Me.ProfileProperties1.GridBorerStyle = False
        Me.ProfileProperties1.IsLinkFile = False
        Me.ProfileProperties1.Mandatory_indexes = CType(resources.GetObject("ProfileProperties1.Mandatory_indexes"), System.Collections.ArrayList)
        Me.ProfileProperties1.Name = "ProfileProperties1"
        Me.ProfileProperties1.Notes = Nothing
        Me.ProfileProperties1.OCR = CType(0, Object)
        Me.ProfileProperties1.parentid = Nothing
        Me.ProfileProperties1.ProfileId = Nothing
        Me.ProfileProperties1.ProfProLostfocus = False
        Me.ProfileProperties1.RightPanelProfile = False
        Me.ProfileProperties1.ScaleFactor = 1.0R
        Me.ProfileProperties1.Sectionid = Nothing
        Me.ProfileProperties1.Show_lkpProfile = True
        Me.ProfileProperties1.Show_profile_link = False
        Me.ProfileProperties1.ShowBtnAICapture = False
        Me.ProfileProperties1.ShowFavLink = False
        Me.ProfileProperties1.ShowFavProfilesButton = False
        Me.ProfileProperties1.ShowOnlyMandatoryRows = False
        Me.ProfileProperties1.struseremail = Nothing
        Me.ProfileProperties1.struserfullname = Nothing
        Me.ProfileProperties1.strUserID = Nothing
        Me.ProfileProperties1.strusername = Nothing
        Me.ProfileProperties1.WFID = Nothing
        '
        'tabpageSec
        '
        Me.tabpageSec.Controls.Add(Me.cmdEdit)
        Me.tabpageSec.Controls.Add(Me.pbxDeleteST)
        Me.tabpageSec.Controls.Add(Me.pnlOwner)
        Me.tabpageSec.Controls.Add(Me.lkupSecurityTemplate)
        Me.tabpageSec.Controls.Add(Me.chkSubsettingSecurity)
        Me.tabpageSec.Controls.Add(Me.cmdAdd)
        Me.tabpageSec.Controls.Add(Me.cmdRemove)
        Me.tabpageSec.Controls.Add(Me.gdRight)
        Me.tabpageSec.Controls.Add(Me.lblSTTitle)
        Me.tabpageSec.Controls.Add(Me.rdoSecurityOption)
        resources.ApplyResources(Me.tabpageSec, "tabpageSec")
        Me.tabpageSec.Name = "tabpageSec"
        Me.tabpageSec.Tag = "3"
        '
        'cmdEdit
        '
        resources.ApplyResources(Me.cmdEdit, "cmdEdit")
        Me.cmdEdit.Name = "cmdEdit"
        '
        'pbxDeleteST
        '
        resources.ApplyResources(Me.pbxDeleteST, "pbxDeleteST")
        Me.pbxDeleteST.Name = "pbxDeleteST"
        Me.pbxDeleteST.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbxDeleteST.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("pbxDeleteST.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.pbxDeleteST.Properties.ReadOnly = True
        '
        'pnlOwner
        '
        Me.pnlOwner.Controls.Add(Me.lblOwnerName)
        Me.pnlOwner.Controls.Add(Me.lblOwnershipText)
        Me.pnlOwner.Controls.Add(Me.lblOwnership)
        Me.pnlOwner.Controls.Add(Me.HypChangeOwnership)
        Me.pnlOwner.Controls.Add(Me.lblOwner)
        Me.pnlOwner.Controls.Add(Me.HypChangeOwner)
        resources.ApplyResources(Me.pnlOwner, "pnlOwner")
        Me.pnlOwner.Name = "pnlOwner"
        '
        'lblOwnerName
        '
        resources.ApplyResources(Me.lblOwnerName, "lblOwnerName")
        Me.lblOwnerName.Name = "lblOwnerName"
        '
        'lblOwnershipText
        '
        resources.ApplyResources(Me.lblOwnershipText, "lblOwnershipText")
        Me.lblOwnershipText.Name = "lblOwnershipText"
        '
        'lblOwnership
        '
        resources.ApplyResources(Me.lblOwnership, "lblOwnership")
        Me.lblOwnership.Name = "lblOwnership"
        '
        'HypChangeOwnership
        '
        resources.ApplyResources(Me.HypChangeOwnership, "HypChangeOwnership")
        Me.HypChangeOwnership.Name = "HypChangeOwnership"
        Me.HypChangeOwnership.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.HypChangeOwnership.Properties.Appearance.Options.UseBackColor = True
        Me.HypChangeOwnership.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'lblOwner
        '
        resources.ApplyResources(Me.lblOwner, "lblOwner")
        Me.lblOwner.Name = "lblOwner"
        '
        'HypChangeOwner
        '
        resources.ApplyResources(Me.HypChangeOwner, "HypChangeOwner")
        Me.HypChangeOwner.Name = "HypChangeOwner"
        Me.HypChangeOwner.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.HypChangeOwner.Properties.Appearance.Options.UseBackColor = True
        Me.HypChangeOwner.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'lkupSecurityTemplate
        '
        resources.ApplyResources(Me.lkupSecurityTemplate, "lkupSecurityTemplate")
        Me.lkupSecurityTemplate.Name = "lkupSecurityTemplate"
        Me.lkupSecurityTemplate.Properties.NullText = resources.GetString("lkupSecurityTemplate.Properties.NullText")
        Me.lkupSecurityTemplate.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'chkSubsettingSecurity
        '
        resources.ApplyResources(Me.chkSubsettingSecurity, "chkSubsettingSecurity")
        Me.chkSubsettingSecurity.Name = "chkSubsettingSecurity"
        Me.chkSubsettingSecurity.Properties.Caption = resources.GetString("chkSubsettingSecurity.Properties.Caption")
        '
        'cmdAdd
        '
        Me.cmdAdd.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        resources.ApplyResources(Me.cmdAdd, "cmdAdd")
        Me.cmdAdd.Name = "cmdAdd"
        '
        'cmdRemove
        '
        resources.ApplyResources(Me.cmdRemove, "cmdRemove")
        Me.cmdRemove.Name = "cmdRemove"
        '
        'gdRight
        '
        Me.gdRight.EmbeddedNavigator.Margin = CType(resources.GetObject("gdRight.EmbeddedNavigator.Margin"), System.Windows.Forms.Padding)
        resources.ApplyResources(Me.gdRight, "gdRight")
        Me.gdRight.MainView = Me.gvRight
        Me.gdRight.Name = "gdRight"
        Me.gdRight.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvRight})
        '
        'gvRight
        '
        Me.gvRight.Appearance.Row.Options.UseTextOptions = True
        Me.gvRight.Appearance.Row.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gvRight.Appearance.Row.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.gvRight.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvRight.GridControl = Me.gdRight
        Me.gvRight.Name = "gvRight"
        Me.gvRight.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvRight.OptionsBehavior.Editable = False
        Me.gvRight.OptionsCustomization.AllowColumnMoving = False
        Me.gvRight.OptionsCustomization.AllowFilter = False
        Me.gvRight.OptionsMenu.EnableColumnMenu = False
        Me.gvRight.OptionsMenu.EnableFooterMenu = False
        Me.gvRight.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvRight.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvRight.OptionsView.ColumnAutoWidth = False
        Me.gvRight.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvRight.OptionsView.ShowGroupPanel = False
        Me.gvRight.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvRight.OptionsView.ShowIndicator = False
        Me.gvRight.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'lblSTTitle
        '
        resources.ApplyResources(Me.lblSTTitle, "lblSTTitle")
        Me.lblSTTitle.Name = "lblSTTitle"
        '
        'rdoSecurityOption
        '
        resources.ApplyResources(Me.rdoSecurityOption, "rdoSecurityOption")
        Me.rdoSecurityOption.Name = "rdoSecurityOption"
        Me.rdoSecurityOption.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoSecurityOption.Properties.Appearance.Options.UseBackColor = True
        Me.rdoSecurityOption.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoSecurityOption.Properties.Items"), resources.GetString("rdoSecurityOption.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoSecurityOption.Properties.Items2"), resources.GetString("rdoSecurityOption.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoSecurityOption.Properties.Items4"), resources.GetString("rdoSecurityOption.Properties.Items5"))})
        '
        'tabpageAud
        '
        Me.tabpageAud.Controls.Add(Me.pbxDeleteAT)
        Me.tabpageAud.Controls.Add(Me.lkupAuditTemplate)
        Me.tabpageAud.Controls.Add(Me.ChkAuditSub)
        Me.tabpageAud.Controls.Add(Me.pnlAuditSetting)
        Me.tabpageAud.Controls.Add(Me.chkSubsettingsAudit)
        Me.tabpageAud.Controls.Add(Me.lblATTitle)
        Me.tabpageAud.Controls.Add(Me.rdoAuditOption)
        resources.ApplyResources(Me.tabpageAud, "tabpageAud")
        Me.tabpageAud.Name = "tabpageAud"
        Me.tabpageAud.Tag = "4"
        '
        'pbxDeleteAT
        '
        resources.ApplyResources(Me.pbxDeleteAT, "pbxDeleteAT")
        Me.pbxDeleteAT.Name = "pbxDeleteAT"
        Me.pbxDeleteAT.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbxDeleteAT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("pbxDeleteAT.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.pbxDeleteAT.Properties.ReadOnly = True
        '
        'lkupAuditTemplate
        '
        resources.ApplyResources(Me.lkupAuditTemplate, "lkupAuditTemplate")
        Me.lkupAuditTemplate.Name = "lkupAuditTemplate"
        Me.lkupAuditTemplate.Properties.NullText = resources.GetString("lkupAuditTemplate.Properties.NullText")
        Me.lkupAuditTemplate.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'ChkAuditSub
        '
        resources.ApplyResources(Me.ChkAuditSub, "ChkAuditSub")
        Me.ChkAuditSub.Name = "ChkAuditSub"
        Me.ChkAuditSub.Properties.Caption = resources.GetString("ChkAuditSub.Properties.Caption")
        '
        'pnlAuditSetting
        '
        Me.pnlAuditSetting.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlAuditSetting.Appearance.Options.UseBackColor = True
        Me.pnlAuditSetting.Controls.Add(Me.scrAudit)
        Me.pnlAuditSetting.Controls.Add(Me.chkScanned)
        Me.pnlAuditSetting.Controls.Add(Me.lblAuditEvents)
        Me.pnlAuditSetting.Controls.Add(Me.chkAll)
        resources.ApplyResources(Me.pnlAuditSetting, "pnlAuditSetting")
        Me.pnlAuditSetting.Name = "pnlAuditSetting"
        '
        'scrAudit
        '
        resources.ApplyResources(Me.scrAudit, "scrAudit")
        Me.scrAudit.Controls.Add(Me.chkSharedSpace)
        Me.scrAudit.Controls.Add(Me.chkWFComplete)
        Me.scrAudit.Controls.Add(Me.chkWFCancel)
        Me.scrAudit.Controls.Add(Me.chkAssignFlag)
        Me.scrAudit.Controls.Add(Me.chkWFInitiate)
        Me.scrAudit.Controls.Add(Me.chkShare)
        Me.scrAudit.Controls.Add(Me.chkUndoCheckout)
        Me.scrAudit.Controls.Add(Me.chkNotes)
        Me.scrAudit.Controls.Add(Me.chkPrint)
        Me.scrAudit.Controls.Add(Me.chkOverWrite)
        Me.scrAudit.Controls.Add(Me.chkExport)
        Me.scrAudit.Controls.Add(Me.ChkAudit)
        Me.scrAudit.Controls.Add(Me.chkVersion)
        Me.scrAudit.Controls.Add(Me.chkView)
        Me.scrAudit.Controls.Add(Me.chkRoute)
        Me.scrAudit.Controls.Add(Me.chkRestore)
        Me.scrAudit.Controls.Add(Me.chkRename)
        Me.scrAudit.Controls.Add(Me.chkPerDeleted)
        Me.scrAudit.Controls.Add(Me.chkProfile)
        Me.scrAudit.Controls.Add(Me.chkMoved2Trash)
        Me.scrAudit.Controls.Add(Me.chkCheckedout)
        Me.scrAudit.Controls.Add(Me.chkMove)
        Me.scrAudit.Controls.Add(Me.chkCopy)
        Me.scrAudit.Controls.Add(Me.chkCheckedin)
        Me.scrAudit.Controls.Add(Me.chkChangedOwner)
        Me.scrAudit.Controls.Add(Me.chkSecurity)
        Me.scrAudit.Controls.Add(Me.chkAdd)
        Me.scrAudit.Name = "scrAudit"
        '
        'chkSharedSpace
        '
        resources.ApplyResources(Me.chkSharedSpace, "chkSharedSpace")
        Me.chkSharedSpace.Name = "chkSharedSpace"
        Me.chkSharedSpace.Properties.Caption = resources.GetString("chkSharedSpace.Properties.Caption")
        '
        'chkWFComplete
        '
        resources.ApplyResources(Me.chkWFComplete, "chkWFComplete")
        Me.chkWFComplete.Name = "chkWFComplete"
        Me.chkWFComplete.Properties.Caption = resources.GetString("chkWFComplete.Properties.Caption")
        '
        'chkWFCancel
        '
        resources.ApplyResources(Me.chkWFCancel, "chkWFCancel")
        Me.chkWFCancel.Name = "chkWFCancel"
        Me.chkWFCancel.Properties.Caption = resources.GetString("chkWFCancel.Properties.Caption")
        '
        'chkAssignFlag
        '
        resources.ApplyResources(Me.chkAssignFlag, "chkAssignFlag")
        Me.chkAssignFlag.Name = "chkAssignFlag"
        Me.chkAssignFlag.Properties.Caption = resources.GetString("chkAssignFlag.Properties.Caption")
        '
        'chkWFInitiate
        '
        resources.ApplyResources(Me.chkWFInitiate, "chkWFInitiate")
        Me.chkWFInitiate.Name = "chkWFInitiate"
        Me.chkWFInitiate.Properties.Caption = resources.GetString("chkWFInitiate.Properties.Caption")
        '
        'chkShare
        '
        resources.ApplyResources(Me.chkShare, "chkShare")
        Me.chkShare.Name = "chkShare"
        Me.chkShare.Properties.Caption = resources.GetString("chkShare.Properties.Caption")
        '
        'chkUndoCheckout
        '
        resources.ApplyResources(Me.chkUndoCheckout, "chkUndoCheckout")
        Me.chkUndoCheckout.Name = "chkUndoCheckout"
        Me.chkUndoCheckout.Properties.Caption = resources.GetString("chkUndoCheckout.Properties.Caption")
        '
        'chkNotes
        '
        resources.ApplyResources(Me.chkNotes, "chkNotes")
        Me.chkNotes.Name = "chkNotes"
        Me.chkNotes.Properties.Caption = resources.GetString("chkNotes.Properties.Caption")
        '
        'chkPrint
        '
        resources.ApplyResources(Me.chkPrint, "chkPrint")
        Me.chkPrint.Name = "chkPrint"
        Me.chkPrint.Properties.Caption = resources.GetString("chkPrint.Properties.Caption")
        '
        'chkOverWrite
        '
        resources.ApplyResources(Me.chkOverWrite, "chkOverWrite")
        Me.chkOverWrite.Name = "chkOverWrite"
        Me.chkOverWrite.Properties.Caption = resources.GetString("chkOverWrite.Properties.Caption")
        '
        'chkExport
        '
        resources.ApplyResources(Me.chkExport, "chkExport")
        Me.chkExport.Name = "chkExport"
        Me.chkExport.Properties.Caption = resources.GetString("chkExport.Properties.Caption")
        '
        'ChkAudit
        '
        resources.ApplyResources(Me.ChkAudit, "ChkAudit")
        Me.ChkAudit.Name = "ChkAudit"
        Me.ChkAudit.Properties.Caption = resources.GetString("ChkAudit.Properties.Caption")
        '
        'chkVersion
        '
        resources.ApplyResources(Me.chkVersion, "chkVersion")
        Me.chkVersion.Name = "chkVersion"
        Me.chkVersion.Properties.Caption = resources.GetString("chkVersion.Properties.Caption")
        '
        'chkView
        '
        resources.ApplyResources(Me.chkView, "chkView")
        Me.chkView.Name = "chkView"
        Me.chkView.Properties.Caption = resources.GetString("chkView.Properties.Caption")
        '
        'chkRoute
        '
        resources.ApplyResources(Me.chkRoute, "chkRoute")
        Me.chkRoute.Name = "chkRoute"
        Me.chkRoute.Properties.Caption = resources.GetString("chkRoute.Properties.Caption")
        '
        'chkRestore
        '
        resources.ApplyResources(Me.chkRestore, "chkRestore")
        Me.chkRestore.Name = "chkRestore"
        Me.chkRestore.Properties.Caption = resources.GetString("chkRestore.Properties.Caption")
        '
        'chkRename
        '
        resources.ApplyResources(Me.chkRename, "chkRename")
        Me.chkRename.Name = "chkRename"
        Me.chkRename.Properties.Caption = resources.GetString("chkRename.Properties.Caption")
        '
        'chkPerDeleted
        '
        resources.ApplyResources(Me.chkPerDeleted, "chkPerDeleted")
        Me.chkPerDeleted.Name = "chkPerDeleted"
        Me.chkPerDeleted.Properties.Caption = resources.GetString("chkPerDeleted.Properties.Caption")
        '
        'chkProfile
        '
        resources.ApplyResources(Me.chkProfile, "chkProfile")
        Me.chkProfile.Name = "chkProfile"
        Me.chkProfile.Properties.Caption = resources.GetString("chkProfile.Properties.Caption")
        '
        'chkMoved2Trash
        '
        resources.ApplyResources(Me.chkMoved2Trash, "chkMoved2Trash")
        Me.chkMoved2Trash.Name = "chkMoved2Trash"
        Me.chkMoved2Trash.Properties.Caption = resources.GetString("chkMoved2Trash.Properties.Caption")
        '
        'chkCheckedout
        '
        resources.ApplyResources(Me.chkCheckedout, "chkCheckedout")
        Me.chkCheckedout.Name = "chkCheckedout"
        Me.chkCheckedout.Properties.Caption = resources.GetString("chkCheckedout.Properties.Caption")
        '
        'chkMove
        '
        resources.ApplyResources(Me.chkMove, "chkMove")
        Me.chkMove.Name = "chkMove"
        Me.chkMove.Properties.Caption = resources.GetString("chkMove.Properties.Caption")
        '
        'chkCopy
        '
        resources.ApplyResources(Me.chkCopy, "chkCopy")
        Me.chkCopy.Name = "chkCopy"
        Me.chkCopy.Properties.Caption = resources.GetString("chkCopy.Properties.Caption")
        '
        'chkCheckedin
        '
        resources.ApplyResources(Me.chkCheckedin, "chkCheckedin")
        Me.chkCheckedin.Name = "chkCheckedin"
        Me.chkCheckedin.Properties.Caption = resources.GetString("chkCheckedin.Properties.Caption")
        '
        'chkChangedOwner
        '
        resources.ApplyResources(Me.chkChangedOwner, "chkChangedOwner")
        Me.chkChangedOwner.Name = "chkChangedOwner"
        Me.chkChangedOwner.Properties.Caption = resources.GetString("chkChangedOwner.Properties.Caption")
        '
        'chkSecurity
        '
        resources.ApplyResources(Me.chkSecurity, "chkSecurity")
        Me.chkSecurity.Name = "chkSecurity"
        Me.chkSecurity.Properties.Caption = resources.GetString("chkSecurity.Properties.Caption")
        '
        'chkAdd
        '
        resources.ApplyResources(Me.chkAdd, "chkAdd")
        Me.chkAdd.Name = "chkAdd"
        Me.chkAdd.Properties.Caption = resources.GetString("chkAdd.Properties.Caption")
        Me.chkAdd.Properties.Tag = "I"
        '
        'chkScanned
        '
        resources.ApplyResources(Me.chkScanned, "chkScanned")
        Me.chkScanned.Name = "chkScanned"
        Me.chkScanned.Properties.Caption = resources.GetString("chkScanned.Properties.Caption")
        '
        'lblAuditEvents
        '
        Me.lblAuditEvents.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblAuditEvents.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lblAuditEvents.Appearance.Options.UseBackColor = True
        Me.lblAuditEvents.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.lblAuditEvents, "lblAuditEvents")
        Me.lblAuditEvents.Name = "lblAuditEvents"
        '
        'chkAll
        '
        resources.ApplyResources(Me.chkAll, "chkAll")
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Properties.Caption = resources.GetString("chkAll.Properties.Caption")
        '
        'chkSubsettingsAudit
        '
        resources.ApplyResources(Me.chkSubsettingsAudit, "chkSubsettingsAudit")
        Me.chkSubsettingsAudit.Name = "chkSubsettingsAudit"
        Me.chkSubsettingsAudit.Properties.Caption = resources.GetString("chkSubsettingsAudit.Properties.Caption")
        '
        'lblATTitle
        '
        resources.ApplyResources(Me.lblATTitle, "lblATTitle")
        Me.lblATTitle.Name = "lblATTitle"
        '
        'rdoAuditOption
        '
        resources.ApplyResources(Me.rdoAuditOption, "rdoAuditOption")
        Me.rdoAuditOption.Name = "rdoAuditOption"
        Me.rdoAuditOption.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoAuditOption.Properties.Appearance.Options.UseBackColor = True
        Me.rdoAuditOption.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoAuditOption.Properties.Items"), resources.GetString("rdoAuditOption.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoAuditOption.Properties.Items2"), resources.GetString("rdoAuditOption.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoAuditOption.Properties.Items4"), resources.GetString("rdoAuditOption.Properties.Items5"))})
        '
        'tabColumnChoser
        '
        Me.tabColumnChoser.Controls.Add(Me.chkApplyToAllUsers)
        Me.tabColumnChoser.Controls.Add(Me.grpDefProp)
        Me.tabColumnChoser.Controls.Add(Me.grpAssgProp)
        Me.tabColumnChoser.Controls.Add(Me.chkSubFolderCustomize)
        Me.tabColumnChoser.Controls.Add(Me.cmdRemoveAll)
        Me.tabColumnChoser.Controls.Add(Me.cmdRemoveProperty)
        Me.tabColumnChoser.Controls.Add(Me.cmdAddAll)
        Me.tabColumnChoser.Controls.Add(Me.cmdAddProperty)
        Me.tabColumnChoser.Controls.Add(Me.cmdDown)
        Me.tabColumnChoser.Controls.Add(Me.cmdUp)
        Me.tabColumnChoser.Controls.Add(Me.ChkPropertyDisplay)
        resources.ApplyResources(Me.tabColumnChoser, "tabColumnChoser")
        Me.tabColumnChoser.Name = "tabColumnChoser"
        Me.tabColumnChoser.Tag = "5"
        '
        'chkApplyToAllUsers
        '
        resources.ApplyResources(Me.chkApplyToAllUsers, "chkApplyToAllUsers")
        Me.chkApplyToAllUsers.Name = "chkApplyToAllUsers"
        Me.chkApplyToAllUsers.Properties.Caption = resources.GetString("chkApplyToAllUsers.Properties.Caption")
        '
        'grpDefProp
        '
        Me.grpDefProp.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpDefProp.Appearance.Options.UseBackColor = True
        Me.grpDefProp.Controls.Add(Me.gdAvailProp)
        Me.grpDefProp.Controls.Add(Me.gdDefCol)
        resources.ApplyResources(Me.grpDefProp, "grpDefProp")
        Me.grpDefProp.Name = "grpDefProp"
        Me.grpDefProp.ShowCaption = False
        '
        'gdAvailProp
        '
        Me.gdAvailProp.EmbeddedNavigator.Margin = CType(resources.GetObject("gdAvailProp.EmbeddedNavigator.Margin"), System.Windows.Forms.Padding)
        GridLevelNode1.RelationName = "Level1"
        Me.gdAvailProp.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1})
        resources.ApplyResources(Me.gdAvailProp, "gdAvailProp")
        Me.gdAvailProp.MainView = Me.gvAvailProp
        Me.gdAvailProp.Name = "gdAvailProp"
        Me.gdAvailProp.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAvailProp})
        '
        'gvAvailProp
        '
        Me.gvAvailProp.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvAvailProp.GridControl = Me.gdAvailProp
        Me.gvAvailProp.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
        Me.gvAvailProp.Name = "gvAvailProp"
        Me.gvAvailProp.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvAvailProp.OptionsBehavior.Editable = False
        Me.gvAvailProp.OptionsCustomization.AllowColumnMoving = False
        Me.gvAvailProp.OptionsCustomization.AllowFilter = False
        Me.gvAvailProp.OptionsMenu.EnableColumnMenu = False
        Me.gvAvailProp.OptionsMenu.EnableFooterMenu = False
        Me.gvAvailProp.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvAvailProp.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvAvailProp.OptionsView.ColumnAutoWidth = False
        Me.gvAvailProp.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvAvailProp.OptionsView.ShowGroupPanel = False
        Me.gvAvailProp.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvAvailProp.OptionsView.ShowIndicator = False
        Me.gvAvailProp.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'gdDefCol
        '
        Me.gdDefCol.EmbeddedNavigator.Margin = CType(resources.GetObject("gdDefCol.EmbeddedNavigator.Margin"), System.Windows.Forms.Padding)
        resources.ApplyResources(Me.gdDefCol, "gdDefCol")
        Me.gdDefCol.MainView = Me.gvDefCol
        Me.gdDefCol.Name = "gdDefCol"
        Me.gdDefCol.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvDefCol})
        '
        'gvDefCol
        '
        Me.gvDefCol.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn2})
        Me.gvDefCol.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvDefCol.GridControl = Me.gdDefCol
        Me.gvDefCol.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
        Me.gvDefCol.Name = "gvDefCol"
        Me.gvDefCol.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvDefCol.OptionsBehavior.Editable = False
        Me.gvDefCol.OptionsCustomization.AllowColumnMoving = False
        Me.gvDefCol.OptionsCustomization.AllowFilter = False
        Me.gvDefCol.OptionsLayout.Columns.AddNewColumns = False
        Me.gvDefCol.OptionsMenu.EnableColumnMenu = False
        Me.gvDefCol.OptionsMenu.EnableFooterMenu = False
        Me.gvDefCol.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvDefCol.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvDefCol.OptionsView.ColumnAutoWidth = False
        Me.gvDefCol.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvDefCol.OptionsView.ShowGroupPanel = False
        Me.gvDefCol.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvDefCol.OptionsView.ShowIndicator = False
        Me.gvDefCol.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'GridColumn2
        '
        resources.ApplyResources(Me.GridColumn2, "GridColumn2")
        Me.GridColumn2.Name = "GridColumn2"
        '
        'grpAssgProp
        '
        Me.grpAssgProp.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpAssgProp.Appearance.Options.UseBackColor = True
        Me.grpAssgProp.Controls.Add(Me.gdAssgProp)
        resources.ApplyResources(Me.grpAssgProp, "grpAssgProp")
        Me.grpAssgProp.Name = "grpAssgProp"
        Me.grpAssgProp.ShowCaption = False
        '
        'gdAssgProp
        '
        Me.gdAssgProp.EmbeddedNavigator.Margin = CType(resources.GetObject("gdAssgProp.EmbeddedNavigator.Margin"), System.Windows.Forms.Padding)
        resources.ApplyResources(Me.gdAssgProp, "gdAssgProp")
        Me.gdAssgProp.MainView = Me.gvAssgProp
        Me.gdAssgProp.Name = "gdAssgProp"
        Me.gdAssgProp.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAssgProp})
        '
        'gvAssgProp
        '
        Me.gvAssgProp.GridControl = Me.gdAssgProp
        Me.gvAssgProp.Name = "gvAssgProp"
        Me.gvAssgProp.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvAssgProp.OptionsBehavior.Editable = False
        Me.gvAssgProp.OptionsCustomization.AllowColumnMoving = False
        Me.gvAssgProp.OptionsCustomization.AllowFilter = False
        Me.gvAssgProp.OptionsCustomization.AllowSort = False
        Me.gvAssgProp.OptionsMenu.EnableColumnMenu = False
        Me.gvAssgProp.OptionsMenu.EnableFooterMenu = False
        Me.gvAssgProp.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvAssgProp.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvAssgProp.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvAssgProp.OptionsView.ShowGroupPanel = False
        Me.gvAssgProp.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvAssgProp.OptionsView.ShowIndicator = False
        Me.gvAssgProp.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'chkSubFolderCustomize
        '
        resources.ApplyResources(Me.chkSubFolderCustomize, "chkSubFolderCustomize")
        Me.chkSubFolderCustomize.Name = "chkSubFolderCustomize"
        Me.chkSubFolderCustomize.Properties.Caption = resources.GetString("chkSubFolderCustomize.Properties.Caption")
        '
        'cmdRemoveAll
        '
        Me.cmdRemoveAll.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdRemoveAll.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.cmdRemoveAll, "cmdRemoveAll")
        Me.cmdRemoveAll.Name = "cmdRemoveAll"
        '
        'cmdRemoveProperty
        '
        Me.cmdRemoveProperty.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdRemoveProperty.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.cmdRemoveProperty, "cmdRemoveProperty")
        Me.cmdRemoveProperty.Name = "cmdRemoveProperty"
        '
        'cmdAddAll
        '
        Me.cmdAddAll.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdAddAll.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.cmdAddAll, "cmdAddAll")
        Me.cmdAddAll.Name = "cmdAddAll"
        '
        'cmdAddProperty
        '
        Me.cmdAddProperty.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdAddProperty.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.cmdAddProperty, "cmdAddProperty")
        Me.cmdAddProperty.Name = "cmdAddProperty"
        '
        'cmdDown
        '
        Me.cmdDown.ImageOptions.Image = CType(resources.GetObject("cmdDown.ImageOptions.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.cmdDown, "cmdDown")
        Me.cmdDown.Name = "cmdDown"
        '
        'cmdUp
        '
        Me.cmdUp.ImageOptions.Image = CType(resources.GetObject("cmdUp.ImageOptions.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.cmdUp, "cmdUp")
        Me.cmdUp.Name = "cmdUp"
        '
        'ChkPropertyDisplay
        '
        resources.ApplyResources(Me.ChkPropertyDisplay, "ChkPropertyDisplay")
        Me.ChkPropertyDisplay.Name = "ChkPropertyDisplay"
        Me.ChkPropertyDisplay.Properties.Caption = resources.GetString("ChkPropertyDisplay.Properties.Caption")
        '
        'tabEmailAlert
        '
        Me.tabEmailAlert.Controls.Add(Me.txtUserEmail)
        Me.tabEmailAlert.Controls.Add(Me.LabelControl16)
        Me.tabEmailAlert.Controls.Add(Me.btnEditAlert)
        Me.tabEmailAlert.Controls.Add(Me.pnlAlert1)
        Me.tabEmailAlert.Controls.Add(Me.cmdDelAlert)
        Me.tabEmailAlert.Controls.Add(Me.txtEmailAlertName)
        Me.tabEmailAlert.Controls.Add(Me.Label4)
        Me.tabEmailAlert.Controls.Add(Me.pnlAlert)
        Me.tabEmailAlert.Controls.Add(Me.chkScannedE)
        Me.tabEmailAlert.Controls.Add(Me.chkSubsettingsEmail)
        resources.ApplyResources(Me.tabEmailAlert, "tabEmailAlert")
        Me.tabEmailAlert.Name = "tabEmailAlert"
        Me.tabEmailAlert.Tag = "6"
        '
        'txtUserEmail
        '
        resources.ApplyResources(Me.txtUserEmail, "txtUserEmail")
        Me.txtUserEmail.Name = "txtUserEmail"
        Me.txtUserEmail.Properties.MaxLength = 249
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtUserEmail, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtUserEmail, OptionsSpelling5)
        '
        'LabelControl16
        '
        Me.LabelControl16.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl16.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl16.Appearance.Options.UseBackColor = True
        Me.LabelControl16.Appearance.Options.UseForeColor = True
        Me.LabelControl16.Appearance.Options.UseTextOptions = True
        Me.LabelControl16.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.LabelControl16, "LabelControl16")
        Me.LabelControl16.Name = "LabelControl16"
        '
        'btnEditAlert
        '
        resources.ApplyResources(Me.btnEditAlert, "btnEditAlert")
        Me.btnEditAlert.ImageOptions.Image = CType(resources.GetObject("btnEditAlert.ImageOptions.Image"), System.Drawing.Image)
        Me.btnEditAlert.Name = "btnEditAlert"
        '
        'pnlAlert1
        '
        Me.pnlAlert1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlAlert1.Controls.Add(Me.cmbNotifyType)
        Me.pnlAlert1.Controls.Add(Me.Label5)
        Me.pnlAlert1.Controls.Add(Me.cmbDay)
        Me.pnlAlert1.Controls.Add(Me.lblAt)
        Me.pnlAlert1.Controls.Add(Me.cmbAlertTime)
        resources.ApplyResources(Me.pnlAlert1, "pnlAlert1")
        Me.pnlAlert1.Name = "pnlAlert1"
        '
        'cmbNotifyType
        '
        resources.ApplyResources(Me.cmbNotifyType, "cmbNotifyType")
        Me.cmbNotifyType.Name = "cmbNotifyType"
        Me.cmbNotifyType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbNotifyType.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbNotifyType.Properties.Items.AddRange(New Object() {resources.GetString("cmbNotifyType.Properties.Items"), resources.GetString("cmbNotifyType.Properties.Items1"), resources.GetString("cmbNotifyType.Properties.Items2"), resources.GetString("cmbNotifyType.Properties.Items3")})
        Me.cmbNotifyType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'Label5
        '
        Me.Label5.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Label5.Appearance.Options.UseBackColor = True
        Me.Label5.Appearance.Options.UseForeColor = True
        Me.Label5.Appearance.Options.UseTextOptions = True
        Me.Label5.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'cmbDay
        '
        resources.ApplyResources(Me.cmbDay, "cmbDay")
        Me.cmbDay.Name = "cmbDay"
        Me.cmbDay.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbDay.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbDay.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'lblAt
        '
        Me.lblAt.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblAt.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lblAt.Appearance.Options.UseBackColor = True
        Me.lblAt.Appearance.Options.UseForeColor = True
        Me.lblAt.Appearance.Options.UseTextOptions = True
        Me.lblAt.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.lblAt, "lblAt")
        Me.lblAt.Name = "lblAt"
        '
        'cmbAlertTime
        '
        resources.ApplyResources(Me.cmbAlertTime, "cmbAlertTime")
        Me.cmbAlertTime.Name = "cmbAlertTime"
        Me.cmbAlertTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.cmbAlertTime.Properties.Mask.EditMask = resources.GetString("cmbAlertTime.Properties.Mask.EditMask")
        '
        'cmdDelAlert
        '
        resources.ApplyResources(Me.cmdDelAlert, "cmdDelAlert")
        Me.cmdDelAlert.ImageOptions.Image = CType(resources.GetObject("cmdDelAlert.ImageOptions.Image"), System.Drawing.Image)
        Me.cmdDelAlert.Name = "cmdDelAlert"
        '
        'txtEmailAlertName
        '
        resources.ApplyResources(Me.txtEmailAlertName, "txtEmailAlertName")
        Me.txtEmailAlertName.Name = "txtEmailAlertName"
        Me.txtEmailAlertName.Properties.MaxLength = 249
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtEmailAlertName, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtEmailAlertName, OptionsSpelling7)
        '
        'Label4
        '
        Me.Label4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Label4.Appearance.Options.UseBackColor = True
        Me.Label4.Appearance.Options.UseForeColor = True
        Me.Label4.Appearance.Options.UseTextOptions = True
        Me.Label4.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'pnlAlert
        '
        Me.pnlAlert.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlAlert.Appearance.Options.UseBackColor = True
        Me.pnlAlert.Controls.Add(Me.scrAlert)
        Me.pnlAlert.Controls.Add(Me.Label7)
        Me.pnlAlert.Controls.Add(Me.chkAllE)
        resources.ApplyResources(Me.pnlAlert, "pnlAlert")
        Me.pnlAlert.Name = "pnlAlert"
        '
        'scrAlert
        '
        Me.scrAlert.Controls.Add(Me.chkSharedSpaceE)
        Me.scrAlert.Controls.Add(Me.chkWFCompleteE)
        Me.scrAlert.Controls.Add(Me.chkWFCancelE)
        Me.scrAlert.Controls.Add(Me.chkAssignFlagE)
        Me.scrAlert.Controls.Add(Me.chkWFInitiateE)
        Me.scrAlert.Controls.Add(Me.chkShareE)
        Me.scrAlert.Controls.Add(Me.chkUndoCheckOutE)
        Me.scrAlert.Controls.Add(Me.chkNotesE)
        Me.scrAlert.Controls.Add(Me.chkPrintE)
        Me.scrAlert.Controls.Add(Me.chkOverwriteE)
        Me.scrAlert.Controls.Add(Me.chkExportE)
        Me.scrAlert.Controls.Add(Me.chkAuditE)
        Me.scrAlert.Controls.Add(Me.chkVersionE)
        Me.scrAlert.Controls.Add(Me.chkViewE)
        Me.scrAlert.Controls.Add(Me.chkRouteE)
        Me.scrAlert.Controls.Add(Me.chkRestoreE)
        Me.scrAlert.Controls.Add(Me.chkRenameE)
        Me.scrAlert.Controls.Add(Me.chkPerDeletedE)
        Me.scrAlert.Controls.Add(Me.chkProfileE)
        Me.scrAlert.Controls.Add(Me.chkMoved2TrashE)
        Me.scrAlert.Controls.Add(Me.chkCheckedoutE)
        Me.scrAlert.Controls.Add(Me.chkMoveE)
        Me.scrAlert.Controls.Add(Me.chkCopyE)
        Me.scrAlert.Controls.Add(Me.chkCheckedInE)
        Me.scrAlert.Controls.Add(Me.chkChangedOwnerE)
        Me.scrAlert.Controls.Add(Me.chkSecurityE)
        Me.scrAlert.Controls.Add(Me.chkAddE)
        resources.ApplyResources(Me.scrAlert, "scrAlert")
        Me.scrAlert.Name = "scrAlert"
        '
        'chkSharedSpaceE
        '
        resources.ApplyResources(Me.chkSharedSpaceE, "chkSharedSpaceE")
        Me.chkSharedSpaceE.Name = "chkSharedSpaceE"
        Me.chkSharedSpaceE.Properties.Caption = resources.GetString("chkSharedSpaceE.Properties.Caption")
        '
        'chkWFCompleteE
        '
        resources.ApplyResources(Me.chkWFCompleteE, "chkWFCompleteE")
        Me.chkWFCompleteE.Name = "chkWFCompleteE"
        Me.chkWFCompleteE.Properties.Caption = resources.GetString("chkWFCompleteE.Properties.Caption")
        '
        'chkWFCancelE
        '
        resources.ApplyResources(Me.chkWFCancelE, "chkWFCancelE")
        Me.chkWFCancelE.Name = "chkWFCancelE"
        Me.chkWFCancelE.Properties.Caption = resources.GetString("chkWFCancelE.Properties.Caption")
        '
        'chkAssignFlagE
        '
        resources.ApplyResources(Me.chkAssignFlagE, "chkAssignFlagE")
        Me.chkAssignFlagE.Name = "chkAssignFlagE"
        Me.chkAssignFlagE.Properties.Caption = resources.GetString("chkAssignFlagE.Properties.Caption")
        '
        'chkWFInitiateE
        '
        resources.ApplyResources(Me.chkWFInitiateE, "chkWFInitiateE")
        Me.chkWFInitiateE.Name = "chkWFInitiateE"
        Me.chkWFInitiateE.Properties.Caption = resources.GetString("chkWFInitiateE.Properties.Caption")
        '
        'chkShareE
        '
        resources.ApplyResources(Me.chkShareE, "chkShareE")
        Me.chkShareE.Name = "chkShareE"
        Me.chkShareE.Properties.Caption = resources.GetString("chkShareE.Properties.Caption")
        '
        'chkUndoCheckOutE
        '
        resources.ApplyResources(Me.chkUndoCheckOutE, "chkUndoCheckOutE")
        Me.chkUndoCheckOutE.Name = "chkUndoCheckOutE"
        Me.chkUndoCheckOutE.Properties.Caption = resources.GetString("chkUndoCheckOutE.Properties.Caption")
        '
        'chkNotesE
        '
        resources.ApplyResources(Me.chkNotesE, "chkNotesE")
        Me.chkNotesE.Name = "chkNotesE"
        Me.chkNotesE.Properties.Caption = resources.GetString("chkNotesE.Properties.Caption")
        '
        'chkPrintE
        '
        resources.ApplyResources(Me.chkPrintE, "chkPrintE")
        Me.chkPrintE.Name = "chkPrintE"
        Me.chkPrintE.Properties.Caption = resources.GetString("chkPrintE.Properties.Caption")
        '
        'chkOverwriteE
        '
        resources.ApplyResources(Me.chkOverwriteE, "chkOverwriteE")
        Me.chkOverwriteE.Name = "chkOverwriteE"
        Me.chkOverwriteE.Properties.Caption = resources.GetString("chkOverwriteE.Properties.Caption")
        '
        'chkExportE
        '
        resources.ApplyResources(Me.chkExportE, "chkExportE")
        Me.chkExportE.Name = "chkExportE"
        Me.chkExportE.Properties.Caption = resources.GetString("chkExportE.Properties.Caption")
        '
        'chkAuditE
        '
        resources.ApplyResources(Me.chkAuditE, "chkAuditE")
        Me.chkAuditE.Name = "chkAuditE"
        Me.chkAuditE.Properties.Caption = resources.GetString("chkAuditE.Properties.Caption")
        '
        'chkVersionE
        '
        resources.ApplyResources(Me.chkVersionE, "chkVersionE")
        Me.chkVersionE.Name = "chkVersionE"
        Me.chkVersionE.Properties.Caption = resources.GetString("chkVersionE.Properties.Caption")
        '
        'chkViewE
        '
        resources.ApplyResources(Me.chkViewE, "chkViewE")
        Me.chkViewE.Name = "chkViewE"
        Me.chkViewE.Properties.Caption = resources.GetString("chkViewE.Properties.Caption")
        '
        'chkRouteE
        '
        resources.ApplyResources(Me.chkRouteE, "chkRouteE")
        Me.chkRouteE.Name = "chkRouteE"
        Me.chkRouteE.Properties.Caption = resources.GetString("chkRouteE.Properties.Caption")
        '
        'chkRestoreE
        '
        resources.ApplyResources(Me.chkRestoreE, "chkRestoreE")
        Me.chkRestoreE.Name = "chkRestoreE"
        Me.chkRestoreE.Properties.Caption = resources.GetString("chkRestoreE.Properties.Caption")
        '
        'chkRenameE
        '
        resources.ApplyResources(Me.chkRenameE, "chkRenameE")
        Me.chkRenameE.Name = "chkRenameE"
        Me.chkRenameE.Properties.Caption = resources.GetString("chkRenameE.Properties.Caption")
        '
        'chkPerDeletedE
        '
        resources.ApplyResources(Me.chkPerDeletedE, "chkPerDeletedE")
        Me.chkPerDeletedE.Name = "chkPerDeletedE"
        Me.chkPerDeletedE.Properties.Caption = resources.GetString("chkPerDeletedE.Properties.Caption")
        '
        'chkProfileE
        '
        resources.ApplyResources(Me.chkProfileE, "chkProfileE")
        Me.chkProfileE.Name = "chkProfileE"
        Me.chkProfileE.Properties.Caption = resources.GetString("chkProfileE.Properties.Caption")
        '
        'chkMoved2TrashE
        '
        resources.ApplyResources(Me.chkMoved2TrashE, "chkMoved2TrashE")
        Me.chkMoved2TrashE.Name = "chkMoved2TrashE"
        Me.chkMoved2TrashE.Properties.Caption = resources.GetString("chkMoved2TrashE.Properties.Caption")
        '
        'chkCheckedoutE
        '
        resources.ApplyResources(Me.chkCheckedoutE, "chkCheckedoutE")
        Me.chkCheckedoutE.Name = "chkCheckedoutE"
        Me.chkCheckedoutE.Properties.Caption = resources.GetString("chkCheckedoutE.Properties.Caption")
        '
        'chkMoveE
        '
        resources.ApplyResources(Me.chkMoveE, "chkMoveE")
        Me.chkMoveE.Name = "chkMoveE"
        Me.chkMoveE.Properties.Caption = resources.GetString("chkMoveE.Properties.Caption")
        '
        'chkCopyE
        '
        resources.ApplyResources(Me.chkCopyE, "chkCopyE")
        Me.chkCopyE.Name = "chkCopyE"
        Me.chkCopyE.Properties.Caption = resources.GetString("chkCopyE.Properties.Caption")
        '
        'chkCheckedInE
        '
        resources.ApplyResources(Me.chkCheckedInE, "chkCheckedInE")
        Me.chkCheckedInE.Name = "chkCheckedInE"
        Me.chkCheckedInE.Properties.Caption = resources.GetString("chkCheckedInE.Properties.Caption")
        '
        'chkChangedOwnerE
        '
        resources.ApplyResources(Me.chkChangedOwnerE, "chkChangedOwnerE")
        Me.chkChangedOwnerE.Name = "chkChangedOwnerE"
        Me.chkChangedOwnerE.Properties.Caption = resources.GetString("chkChangedOwnerE.Properties.Caption")
        '
        'chkSecurityE
        '
        resources.ApplyResources(Me.chkSecurityE, "chkSecurityE")
        Me.chkSecurityE.Name = "chkSecurityE"
        Me.chkSecurityE.Properties.Caption = resources.GetString("chkSecurityE.Properties.Caption")
        '
        'chkAddE
        '
        resources.ApplyResources(Me.chkAddE, "chkAddE")
        Me.chkAddE.Name = "chkAddE"
        Me.chkAddE.Properties.Caption = resources.GetString("chkAddE.Properties.Caption")
        Me.chkAddE.Properties.Tag = "I"
        '
        'Label7
        '
        Me.Label7.Appearance.BackColor = System.Drawing.Color.Black
        Me.Label7.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'chkAllE
        '
        resources.ApplyResources(Me.chkAllE, "chkAllE")
        Me.chkAllE.Name = "chkAllE"
        Me.chkAllE.Properties.Caption = resources.GetString("chkAllE.Properties.Caption")
        '
        'chkScannedE
        '
        resources.ApplyResources(Me.chkScannedE, "chkScannedE")
        Me.chkScannedE.Name = "chkScannedE"
        Me.chkScannedE.Properties.Caption = resources.GetString("chkScannedE.Properties.Caption")
        '
        'chkSubsettingsEmail
        '
        resources.ApplyResources(Me.chkSubsettingsEmail, "chkSubsettingsEmail")
        Me.chkSubsettingsEmail.Name = "chkSubsettingsEmail"
        Me.chkSubsettingsEmail.Properties.Caption = resources.GetString("chkSubsettingsEmail.Properties.Caption")
        '
        'tabSection
        '
        Me.tabSection.Controls.Add(Me.LabelControl5)
        Me.tabSection.Controls.Add(Me.PanelControl1)
        resources.ApplyResources(Me.tabSection, "tabSection")
        Me.tabSection.Name = "tabSection"
        Me.tabSection.Tag = "7"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Options.UseTextOptions = True
        Me.LabelControl5.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        resources.ApplyResources(Me.LabelControl5, "LabelControl5")
        Me.LabelControl5.Name = "LabelControl5"
        '
        'PanelControl1
        '
        Me.PanelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PanelControl1.Appearance.Options.UseBackColor = True
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.RdoSectype)
        Me.PanelControl1.Controls.Add(Me.PanelControl2)
        Me.PanelControl1.Controls.Add(Me.grpSection)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'RdoSectype
        '
        resources.ApplyResources(Me.RdoSectype, "RdoSectype")
        Me.RdoSectype.Name = "RdoSectype"
        Me.RdoSectype.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RdoSectype.Properties.Appearance.Options.UseBackColor = True
        Me.RdoSectype.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RdoSectype.Properties.Columns = 1
        Me.RdoSectype.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("RdoSectype.Properties.Items"), resources.GetString("RdoSectype.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("RdoSectype.Properties.Items2"), resources.GetString("RdoSectype.Properties.Items3"))})
        Me.RdoSectype.Properties.ItemsLayout = DevExpress.XtraEditors.RadioGroupItemsLayout.Column
        '
        'PanelControl2
        '
        Me.PanelControl2.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PanelControl2.Appearance.Options.UseBackColor = True
        Me.PanelControl2.Controls.Add(Me.LabelControl6)
        resources.ApplyResources(Me.PanelControl2, "PanelControl2")
        Me.PanelControl2.Name = "PanelControl2"
        '
        'LabelControl6
        '
        Me.LabelControl6.AllowHtmlString = True
        Me.LabelControl6.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelControl6.Appearance.Options.UseBackColor = True
        Me.LabelControl6.Appearance.Options.UseTextOptions = True
        Me.LabelControl6.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl6.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        resources.ApplyResources(Me.LabelControl6, "LabelControl6")
        Me.LabelControl6.Name = "LabelControl6"
        '
        'grpSection
        '
        Me.grpSection.Controls.Add(Me.cmdRemAllSec)
        Me.grpSection.Controls.Add(Me.cmdDownSec)
        Me.grpSection.Controls.Add(Me.cmdUpSec)
        Me.grpSection.Controls.Add(Me.cmdEditSection)
        Me.grpSection.Controls.Add(Me.cmdRemoveSection)
        Me.grpSection.Controls.Add(Me.gdSection)
        Me.grpSection.Controls.Add(Me.cmdAddSection)
        resources.ApplyResources(Me.grpSection, "grpSection")
        Me.grpSection.Name = "grpSection"
        Me.grpSection.ShowCaption = False
        '
        'cmdRemAllSec
        '
        resources.ApplyResources(Me.cmdRemAllSec, "cmdRemAllSec")
        Me.cmdRemAllSec.Name = "cmdRemAllSec"
        Me.cmdRemAllSec.Tag = ""
        '
        'cmdDownSec
        '
        Me.cmdDownSec.ImageOptions.Image = CType(resources.GetObject("cmdDownSec.ImageOptions.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.cmdDownSec, "cmdDownSec")
        Me.cmdDownSec.Name = "cmdDownSec"
        '
        'cmdUpSec
        '
        Me.cmdUpSec.ImageOptions.Image = CType(resources.GetObject("cmdUpSec.ImageOptions.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.cmdUpSec, "cmdUpSec")
        Me.cmdUpSec.Name = "cmdUpSec"
        '
        'cmdEditSection
        '
        resources.ApplyResources(Me.cmdEditSection, "cmdEditSection")
        Me.cmdEditSection.Name = "cmdEditSection"
        '
        'cmdRemoveSection
        '
        resources.ApplyResources(Me.cmdRemoveSection, "cmdRemoveSection")
        Me.cmdRemoveSection.Name = "cmdRemoveSection"
        '
        'gdSection
        '
        Me.gdSection.EmbeddedNavigator.Margin = CType(resources.GetObject("gdSection.EmbeddedNavigator.Margin"), System.Windows.Forms.Padding)
        resources.ApplyResources(Me.gdSection, "gdSection")
        Me.gdSection.MainView = Me.gvSection
        Me.gdSection.Name = "gdSection"
        Me.gdSection.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvSection, Me.GridView2})
        '
        'gvSection
        '
        Me.gvSection.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvSection.GridControl = Me.gdSection
        Me.gvSection.Name = "gvSection"
        Me.gvSection.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvSection.OptionsCustomization.AllowColumnMoving = False
        Me.gvSection.OptionsCustomization.AllowFilter = False
        Me.gvSection.OptionsCustomization.AllowSort = False
        Me.gvSection.OptionsMenu.EnableColumnMenu = False
        Me.gvSection.OptionsMenu.EnableFooterMenu = False
        Me.gvSection.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvSection.OptionsNavigation.EnterMoveNextColumn = True
        Me.gvSection.OptionsNavigation.UseTabKey = False
        Me.gvSection.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvSection.OptionsSelection.UseIndicatorForSelection = False
        Me.gvSection.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvSection.OptionsView.ShowGroupPanel = False
        Me.gvSection.OptionsView.ShowIndicator = False
        '
        'GridView2
        '
        Me.GridView2.GridControl = Me.gdSection
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsBehavior.AllowIncrementalSearch = True
        Me.GridView2.OptionsCustomization.AllowColumnMoving = False
        Me.GridView2.OptionsCustomization.AllowFilter = False
        Me.GridView2.OptionsCustomization.AllowSort = False
        Me.GridView2.OptionsMenu.EnableColumnMenu = False
        Me.GridView2.OptionsMenu.EnableFooterMenu = False
        Me.GridView2.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView2.OptionsNavigation.EnterMoveNextColumn = True
        Me.GridView2.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GridView2.OptionsSelection.MultiSelect = True
        Me.GridView2.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.GridView2.OptionsView.ShowGroupPanel = False
        Me.GridView2.OptionsView.ShowIndicator = False
        '
        'cmdAddSection
        '
        resources.ApplyResources(Me.cmdAddSection, "cmdAddSection")
        Me.cmdAddSection.Name = "cmdAddSection"
        '
        'tpWorkflow
        '
        Me.tpWorkflow.Controls.Add(Me.lkpWorkflow)
        Me.tpWorkflow.Controls.Add(Me.LabelControl11)
        Me.tpWorkflow.Controls.Add(Me.LabelControl10)
        Me.tpWorkflow.Controls.Add(Me.LabelControl9)
        Me.tpWorkflow.Controls.Add(Me.LabelControl8)
        Me.tpWorkflow.Name = "tpWorkflow"
        resources.ApplyResources(Me.tpWorkflow, "tpWorkflow")
        '
        'lkpWorkflow
        '
        resources.ApplyResources(Me.lkpWorkflow, "lkpWorkflow")
        Me.lkpWorkflow.Name = "lkpWorkflow"
        Me.lkpWorkflow.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkpWorkflow.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkpWorkflow.Properties.NullText = resources.GetString("lkpWorkflow.Properties.NullText")
        '
        'LabelControl11
        '
        Me.LabelControl11.Appearance.Font = CType(resources.GetObject("LabelControl11.Appearance.Font"), System.Drawing.Font)
        Me.LabelControl11.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.LabelControl11, "LabelControl11")
        Me.LabelControl11.Name = "LabelControl11"
        '
        'LabelControl10
        '
        resources.ApplyResources(Me.LabelControl10, "LabelControl10")
        Me.LabelControl10.Name = "LabelControl10"
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Options.UseTextOptions = True
        Me.LabelControl9.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl9.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        resources.ApplyResources(Me.LabelControl9, "LabelControl9")
        Me.LabelControl9.Name = "LabelControl9"
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Options.UseTextOptions = True
        Me.LabelControl8.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl8.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        resources.ApplyResources(Me.LabelControl8, "LabelControl8")
        Me.LabelControl8.Name = "LabelControl8"
        '
        'LabelControl2
        '
        resources.ApplyResources(Me.LabelControl2, "LabelControl2")
        Me.LabelControl2.Name = "LabelControl2"
        '
        'imgUser
        '
        Me.imgUser.ImageStream = CType(resources.GetObject("imgUser.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        '
        'CmdApply
        '
        resources.ApplyResources(Me.CmdApply, "CmdApply")
        Me.CmdApply.Name = "CmdApply"
        '
        'imglist
        '
        Me.imglist.ImageStream = CType(resources.GetObject("imglist.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imglist.Images.SetKeyName(4, "plus-circle.png")
        '
        'SpellChecker1
        '
        Me.SpellChecker1.Culture = New System.Globalization.CultureInfo("en-US")
        Me.SpellChecker1.ParentContainer = Me
        '
        'GridColumn1
        '
        resources.ApplyResources(Me.GridColumn1, "GridColumn1")
        Me.GridColumn1.Name = "GridColumn1"
        '
        'cmdOK
        '
        resources.ApplyResources(Me.cmdOK, "cmdOK")
        Me.cmdOK.Name = "cmdOK"
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = CType(resources.GetObject("LabelControl7.Appearance.Font"), System.Drawing.Font)
        Me.LabelControl7.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.LabelControl7, "LabelControl7")
        Me.LabelControl7.Name = "LabelControl7"
        '
        'cmdNewProfile
        '
        Me.cmdNewProfile.ImageOptions.ImageIndex = CType(resources.GetObject("cmdNewProfile.ImageOptions.ImageIndex"), Integer)
        Me.cmdNewProfile.ImageOptions.ImageList = Me.imglist
        resources.ApplyResources(Me.cmdNewProfile, "cmdNewProfile")
        Me.cmdNewProfile.Name = "cmdNewProfile"
        '
        'frmEditCabinetFolder
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.cmdNewProfile)
        Me.Controls.Add(Me.LabelControl7)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.CmdApply)
        Me.Controls.Add(Me.tabctrlNew)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditCabinetFolder"
        Me.ShowInTaskbar = False
        CType(Me.tabctrlNew, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabctrlNew.ResumeLayout(False)
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageGeneral.ResumeLayout(False)
        Me.tabPageGeneral.PerformLayout()
        CType(Me.pnlIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlIcon.ResumeLayout(False)
        CType(Me.gdIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutIconCard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hypAddRemove.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDVRL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hlFolderUsage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDociD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDociD.ResumeLayout(False)
        CType(Me.txtDocid.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDisplayProf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTemplate.ResumeLayout(False)
        Me.pnlTemplate.PerformLayout()
        CType(Me.hylClearIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lnkChangeIconFolder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictIconFolder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupFolderTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReOCR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSectionAssign, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSectionAssign.ResumeLayout(False)
        Me.grpSectionAssign.PerformLayout()
        CType(Me.lkupSection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HypChangeIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hkLinkTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpagProf.ResumeLayout(False)
        Me.tabpagProf.PerformLayout()
        CType(Me.pbxDeletePT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupProfieTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubsettingProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvprofile1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoProfileOption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabProperty.ResumeLayout(False)
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        CType(Me.rdgIndex.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIndex.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpageSec.ResumeLayout(False)
        Me.tabpageSec.PerformLayout()
        CType(Me.pbxDeleteST.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlOwner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOwner.ResumeLayout(False)
        Me.pnlOwner.PerformLayout()
        CType(Me.HypChangeOwnership.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HypChangeOwner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupSecurityTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubsettingSecurity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoSecurityOption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpageAud.ResumeLayout(False)
        Me.tabpageAud.PerformLayout()
        CType(Me.pbxDeleteAT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupAuditTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkAuditSub.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlAuditSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAuditSetting.ResumeLayout(False)
        Me.scrAudit.ResumeLayout(False)
        CType(Me.chkSharedSpace.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFComplete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFCancel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssignFlag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFInitiate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShare.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUndoCheckout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverWrite.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExport.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkAudit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVersion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkView.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRoute.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRestore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRename.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPerDeleted.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMoved2Trash.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckedout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMove.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCopy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckedin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChangedOwner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSecurity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAdd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkScanned.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubsettingsAudit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoAuditOption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabColumnChoser.ResumeLayout(False)
        CType(Me.chkApplyToAllUsers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDefProp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDefProp.ResumeLayout(False)
        CType(Me.gdAvailProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvAvailProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdDefCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvDefCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAssgProp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAssgProp.ResumeLayout(False)
        CType(Me.gdAssgProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvAssgProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubFolderCustomize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkPropertyDisplay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEmailAlert.ResumeLayout(False)
        CType(Me.txtUserEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlAlert1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAlert1.ResumeLayout(False)
        CType(Me.cmbNotifyType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAlertTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmailAlertName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlAlert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAlert.ResumeLayout(False)
        Me.pnlAlert.PerformLayout()
        Me.scrAlert.ResumeLayout(False)
        CType(Me.chkSharedSpaceE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFCompleteE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFCancelE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssignFlagE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFInitiateE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShareE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUndoCheckOutE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNotesE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverwriteE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAuditE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVersionE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkViewE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRouteE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRestoreE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRenameE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPerDeletedE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProfileE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMoved2TrashE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckedoutE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMoveE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCopyE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckedInE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChangedOwnerE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSecurityE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAddE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkScannedE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubsettingsEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSection.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.RdoSectype.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.grpSection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSection.ResumeLayout(False)
        CType(Me.gdSection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvSection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpWorkflow.ResumeLayout(False)
        Me.tpWorkflow.PerformLayout()
        CType(Me.lkpWorkflow.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imglist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
