Partial Class frmOptions
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.trvOptions = New DevExpress.XtraTreeList.TreeList()
        Me.trvColOptions = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.imglstOption = New DevExpress.Utils.ImageCollection(Me.components)
        Me.pnlTitle = New DevExpress.XtraEditors.PanelControl()
        Me.lblSelectedBar = New DevExpress.XtraEditors.LabelControl()
        Me.lblIcon = New DevExpress.XtraEditors.LabelControl()
        Me.tcOptions = New DevExpress.XtraTab.XtraTabControl()
        Me.tpIntegrations = New DevExpress.XtraTab.XtraTabPage()
        Me.grpSmartSearch = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl18 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbKey = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.lblPlus = New DevExpress.XtraEditors.LabelControl()
        Me.leBaseKey = New DevExpress.XtraEditors.LookUpEdit()
        Me.GroupControl4 = New DevExpress.XtraEditors.GroupControl()
        Me.chkEnableAdobeR = New DevExpress.XtraEditors.CheckEdit()
        Me.grpMSOfficePlugins = New DevExpress.XtraEditors.GroupControl()
        Me.chkWord = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOutlook = New DevExpress.XtraEditors.CheckEdit()
        Me.chkPowerpoint = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExcel = New DevExpress.XtraEditors.CheckEdit()
        Me.chkIntegrateMSOffice = New DevExpress.XtraEditors.CheckEdit()
        Me.GroupControl7 = New DevExpress.XtraEditors.GroupControl()
        Me.executablePath = New DevExpress.XtraEditors.ButtonEdit()
        Me.LabelControl27 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbDocApp = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl26 = New DevExpress.XtraEditors.LabelControl()
        Me.tpGeneral = New DevExpress.XtraTab.XtraTabPage()
        Me.grpDisplay = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl21 = New DevExpress.XtraEditors.LabelControl()
        Me.chkEnableFindPanel = New DevExpress.XtraEditors.CheckEdit()
        Me.spnFileSizeLimit = New DevExpress.XtraEditors.SpinEdit()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.PopupContainerControlThemes = New DevExpress.XtraEditors.PopupContainerControl()
        Me.gdThemes = New DevExpress.XtraGrid.GridControl()
        Me.gvThemes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl()
        Me.chkRowColor = New DevExpress.XtraEditors.CheckEdit()
        Me.chkEvenRows = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOddRows = New DevExpress.XtraEditors.CheckEdit()
        Me.lblColor = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.popUpConThemes = New DevExpress.XtraEditors.PopupContainerEdit()
        Me.Label3 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.rdoView = New DevExpress.XtraEditors.RadioGroup()
        Me.lblDefaultView = New DevExpress.XtraEditors.LabelControl()
        Me.grpStartup = New DevExpress.XtraEditors.GroupControl()
        Me.rdgDefaultEmailApp = New DevExpress.XtraEditors.RadioGroup()
        Me.lblDefaultEmailApp = New DevExpress.XtraEditors.LabelControl()
        Me.spnGridRefreshtime = New DevExpress.XtraEditors.SpinEdit()
        Me.chkEnableGridRefresh = New DevExpress.XtraEditors.CheckEdit()
        Me.cmbSortColumn = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.chkSpellCheck = New DevExpress.XtraEditors.CheckEdit()
        Me.chklogout_Exit = New DevExpress.XtraEditors.CheckEdit()
        Me.chkImageOpen = New DevExpress.XtraEditors.CheckEdit()
        Me.spnIdleTime = New DevExpress.XtraEditors.SpinEdit()
        Me.chkSysIdle = New DevExpress.XtraEditors.CheckEdit()
        Me.cbxStartMelranex = New DevExpress.XtraEditors.CheckEdit()
        Me.chkPdfOpen = New DevExpress.XtraEditors.CheckEdit()
        Me.tpGroupUser = New DevExpress.XtraTab.XtraTabPage()
        Me.tcGroupUser = New DevExpress.XtraTab.XtraTabControl()
        Me.tpGroup = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdViewGroup = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDeleteGroup = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditGroup = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAddGroup = New DevExpress.XtraEditors.SimpleButton()
        Me.gdGroup = New DevExpress.XtraGrid.GridControl()
        Me.gvGroup = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpUser = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdViewUser = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDeleteUser = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditUser = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAddUser = New DevExpress.XtraEditors.SimpleButton()
        Me.gdUser = New DevExpress.XtraGrid.GridControl()
        Me.gvUser = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpTask = New DevExpress.XtraTab.XtraTabPage()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.chkTaskEmailAlertOwn = New DevExpress.XtraEditors.CheckEdit()
        Me.chkTaskEmailAlert = New DevExpress.XtraEditors.CheckEdit()
        Me.grpFavouriteTaskUsers = New DevExpress.XtraEditors.GroupControl()
        Me.lbMembers = New DevExpress.XtraEditors.ListBoxControl()
        Me.lbUsers = New DevExpress.XtraEditors.ListBoxControl()
        Me.lblFavoriteUsers = New DevExpress.XtraEditors.LabelControl()
        Me.lblSelection = New DevExpress.XtraEditors.LabelControl()
        Me.lblAvailableUsers = New DevExpress.XtraEditors.LabelControl()
        Me.cmdRemove = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.grpDisplayTask = New DevExpress.XtraEditors.GroupControl()
        Me.cbxSysTrayNotification = New DevExpress.XtraEditors.CheckEdit()
        Me.cbxPopUpReminders = New DevExpress.XtraEditors.CheckEdit()
        Me.grpFileTasks = New DevExpress.XtraEditors.GroupControl()
        Me.lblAutoTask2 = New DevExpress.XtraEditors.LabelControl()
        Me.spinMarkDone = New DevExpress.XtraEditors.SpinEdit()
        Me.lblAutoTask = New DevExpress.XtraEditors.LabelControl()
        Me.tpProfileProp = New DevExpress.XtraTab.XtraTabPage()
        Me.tcProfileProp = New DevExpress.XtraTab.XtraTabControl()
        Me.tpProfile = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdDeleteProf = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditProf = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAddProf = New DevExpress.XtraEditors.SimpleButton()
        Me.gdProfile = New DevExpress.XtraGrid.GridControl()
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpProperty = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdDelProp = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditProp = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAddProp = New DevExpress.XtraEditors.SimpleButton()
        Me.gdProperty = New DevExpress.XtraGrid.GridControl()
        Me.gvProperty = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpCheckInOut = New DevExpress.XtraTab.XtraTabPage()
        Me.grpCheckIn = New DevExpress.XtraEditors.GroupControl()
        Me.chkCheckinSub = New DevExpress.XtraEditors.CheckEdit()
        Me.chkKeepFilesChkOut = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDelFilesChkFold = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNewVer = New DevExpress.XtraEditors.CheckEdit()
        Me.grpCheckOut = New DevExpress.XtraEditors.GroupControl()
        Me.txtExtension = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl25 = New DevExpress.XtraEditors.LabelControl()
        Me.rdoOption = New DevExpress.XtraEditors.RadioGroup()
        Me.chkDblClickCheckout = New DevExpress.XtraEditors.CheckEdit()
        Me.chkpdfeditor = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowDlg = New DevExpress.XtraEditors.CheckEdit()
        Me.chkInclFlder = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOpenFile = New DevExpress.XtraEditors.CheckEdit()
        Me.rbtnOpen = New DevExpress.XtraEditors.RadioGroup()
        Me.grpCheckoutLocation = New DevExpress.XtraEditors.GroupControl()
        Me.btnBrowse = New DevExpress.XtraEditors.SimpleButton()
        Me.txtChkFld = New DevExpress.XtraEditors.TextEdit()
        Me.tpOthers = New DevExpress.XtraTab.XtraTabPage()
        Me.gcReinstallPrinter = New DevExpress.XtraEditors.GroupControl()
        Me.btnReinstall = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl24 = New DevExpress.XtraEditors.LabelControl()
        Me.btnUpdateProtocol = New DevExpress.XtraEditors.SimpleButton()
        Me.chkDVRLOpenDoc = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDVRLOpenLocation = New DevExpress.XtraEditors.CheckEdit()
        Me.gpLeftPanelMode = New DevExpress.XtraEditors.GroupControl()
        Me.chklstLeftPanelNode = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        Me.chknotfyexit = New DevExpress.XtraEditors.CheckEdit()
        Me.GroupControl5 = New DevExpress.XtraEditors.GroupControl()
        Me.btntemplocation = New DevExpress.XtraEditors.ButtonEdit()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.btnClearTemp = New DevExpress.XtraEditors.SimpleButton()
        Me.grpAuditTrail = New DevExpress.XtraEditors.GroupControl()
        Me.btnQuery = New DevExpress.XtraEditors.SimpleButton()
        Me.lblAuditTrail = New DevExpress.XtraEditors.LabelControl()
        Me.tpImport = New DevExpress.XtraTab.XtraTabPage()
        Me.GroupControl6 = New DevExpress.XtraEditors.GroupControl()
        Me.spnRecent = New DevExpress.XtraEditors.SpinEdit()
        Me.spnTopIndex = New DevExpress.XtraEditors.SpinEdit()
        Me.LabelControl23 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl22 = New DevExpress.XtraEditors.LabelControl()
        Me.gcCollectFolder = New DevExpress.XtraEditors.GroupControl()
        Me.cmdDeleteLWF = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditLWF = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAddLWF = New DevExpress.XtraEditors.SimpleButton()
        Me.gdCollectFolder = New DevExpress.XtraGrid.GridControl()
        Me.gvCollectFolder = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcDropFolder = New DevExpress.XtraEditors.GroupControl()
        Me.cmbDropLoc = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.chkDropfolder = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.gcImport = New DevExpress.XtraEditors.GroupControl()
        Me.rdDefaultImportBehaviour = New DevExpress.XtraEditors.RadioGroup()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.chkImportKeepSysDate = New DevExpress.XtraEditors.CheckEdit()
        Me.chkImportDeleteSource = New DevExpress.XtraEditors.CheckEdit()
        Me.tpEmailAlerts = New DevExpress.XtraTab.XtraTabPage()
        Me.gpGeneralNotification = New DevExpress.XtraEditors.GroupControl()
        Me.spnPopupWaitDelay = New DevExpress.XtraEditors.SpinEdit()
        Me.LabelControl20 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl19 = New DevExpress.XtraEditors.LabelControl()
        Me.chkGenAlertNotification = New DevExpress.XtraEditors.CheckEdit()
        Me.chkGenAlertEmail = New DevExpress.XtraEditors.CheckEdit()
        Me.gpEmailAlert = New DevExpress.XtraEditors.GroupControl()
        Me.cmdDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.cmbEdit = New DevExpress.XtraEditors.SimpleButton()
        Me.gdAlert = New DevExpress.XtraGrid.GridControl()
        Me.gvAlert = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblAlert = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.tpWorkflow = New DevExpress.XtraTab.XtraTabPage()
        Me.tcWorkflow = New DevExpress.XtraTab.XtraTabControl()
        Me.tpWFEmailAlert = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlAlert1 = New DevExpress.XtraEditors.PanelControl()
        Me.chkAlert = New DevExpress.XtraEditors.CheckEdit()
        Me.cmbNotifyType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbDay = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblAt = New DevExpress.XtraEditors.LabelControl()
        Me.cmbAlertTime = New DevExpress.XtraEditors.TimeEdit()
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl()
        Me.pnlWFAlert = New System.Windows.Forms.Panel()
        Me.chkWFManageAllEvents = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNewTaskToMe = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFInitiatedAllEvents = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFManageCompleted = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFInitiatedCompleted = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFAssignedTomeCancelled = New DevExpress.XtraEditors.CheckEdit()
        Me.chkTaskOverduetoMe = New DevExpress.XtraEditors.CheckEdit()
        Me.chkUseNotification = New DevExpress.XtraEditors.CheckEdit()
        Me.chkUseEmailAlert = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl17 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.tmDue = New DevExpress.XtraEditors.TimeEdit()
        Me.chkTaskCompleted = New DevExpress.XtraEditors.CheckEdit()
        Me.spinRemindBefore = New DevExpress.XtraEditors.SpinEdit()
        Me.chkEnableReminder = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.tpWFDelegate = New DevExpress.XtraTab.XtraTabPage()
        Me.cmbUser = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.dtDlgTodt = New DevExpress.XtraEditors.DateEdit()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.ChkDelegate = New DevExpress.XtraEditors.CheckEdit()
        Me.dtDlgFromDt = New DevExpress.XtraEditors.DateEdit()
        Me.toolTipShare = New DevExpress.Utils.ToolTipController(Me.components)
        Me.cmdOk = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlGeneralRight = New DevExpress.XtraEditors.PanelControl()
        Me.cmdAddNew = New DevExpress.XtraEditors.SimpleButton()
        Me.imgIIService = New DevExpress.Utils.ImageCollection(Me.components)
        Me.ImgUser = New DevExpress.Utils.ImageCollection(Me.components)
        Me.dsKeyRegister = New System.Data.DataSet()
        Me.tblBase = New System.Data.DataTable()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.trvOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imglstOption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTitle.SuspendLayout()
        CType(Me.tcOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcOptions.SuspendLayout()
        Me.tpIntegrations.SuspendLayout()
        CType(Me.grpSmartSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSmartSearch.SuspendLayout()
        CType(Me.cmbKey.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leBaseKey.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl4.SuspendLayout()
        CType(Me.chkEnableAdobeR.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMSOfficePlugins, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMSOfficePlugins.SuspendLayout()
        CType(Me.chkWord.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOutlook.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPowerpoint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExcel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIntegrateMSOffice.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl7.SuspendLayout()
        CType(Me.executablePath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDocApp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpGeneral.SuspendLayout()
        CType(Me.grpDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDisplay.SuspendLayout()
        CType(Me.chkEnableFindPanel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnFileSizeLimit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupContainerControlThemes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PopupContainerControlThemes.SuspendLayout()
        CType(Me.gdThemes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvThemes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        CType(Me.chkRowColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEvenRows.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOddRows.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.popUpConThemes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.rdoView.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpStartup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpStartup.SuspendLayout()
        CType(Me.rdgDefaultEmailApp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnGridRefreshtime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableGridRefresh.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSortColumn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSpellCheck.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chklogout_Exit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkImageOpen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnIdleTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSysIdle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxStartMelranex.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPdfOpen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpGroupUser.SuspendLayout()
        CType(Me.tcGroupUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcGroupUser.SuspendLayout()
        Me.tpGroup.SuspendLayout()
        CType(Me.gdGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpUser.SuspendLayout()
        CType(Me.gdUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpTask.SuspendLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.chkTaskEmailAlertOwn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTaskEmailAlert.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFavouriteTaskUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFavouriteTaskUsers.SuspendLayout()
        CType(Me.lbMembers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDisplayTask, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDisplayTask.SuspendLayout()
        CType(Me.cbxSysTrayNotification.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxPopUpReminders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFileTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFileTasks.SuspendLayout()
        CType(Me.spinMarkDone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpProfileProp.SuspendLayout()
        CType(Me.tcProfileProp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcProfileProp.SuspendLayout()
        Me.tpProfile.SuspendLayout()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpProperty.SuspendLayout()
        CType(Me.gdProperty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProperty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpCheckInOut.SuspendLayout()
        CType(Me.grpCheckIn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCheckIn.SuspendLayout()
        CType(Me.chkCheckinSub.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkKeepFilesChkOut.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDelFilesChkFold.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNewVer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpCheckOut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCheckOut.SuspendLayout()
        CType(Me.txtExtension.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoOption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDblClickCheckout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkpdfeditor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowDlg.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInclFlder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOpenFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbtnOpen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpCheckoutLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCheckoutLocation.SuspendLayout()
        CType(Me.txtChkFld.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpOthers.SuspendLayout()
        CType(Me.gcReinstallPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcReinstallPrinter.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.chkDVRLOpenDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDVRLOpenLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpLeftPanelMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpLeftPanelMode.SuspendLayout()
        CType(Me.chklstLeftPanelNode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        CType(Me.chknotfyexit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl5.SuspendLayout()
        CType(Me.btntemplocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAuditTrail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAuditTrail.SuspendLayout()
        Me.tpImport.SuspendLayout()
        CType(Me.GroupControl6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl6.SuspendLayout()
        CType(Me.spnRecent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnTopIndex.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcCollectFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcCollectFolder.SuspendLayout()
        CType(Me.gdCollectFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvCollectFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcDropFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcDropFolder.SuspendLayout()
        CType(Me.cmbDropLoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDropfolder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcImport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcImport.SuspendLayout()
        CType(Me.rdDefaultImportBehaviour.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkImportKeepSysDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkImportDeleteSource.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpEmailAlerts.SuspendLayout()
        CType(Me.gpGeneralNotification, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpGeneralNotification.SuspendLayout()
        CType(Me.spnPopupWaitDelay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGenAlertNotification.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGenAlertEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gpEmailAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpEmailAlert.SuspendLayout()
        CType(Me.gdAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpWorkflow.SuspendLayout()
        CType(Me.tcWorkflow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcWorkflow.SuspendLayout()
        Me.tpWFEmailAlert.SuspendLayout()
        CType(Me.pnlAlert1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAlert1.SuspendLayout()
        CType(Me.chkAlert.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbNotifyType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAlertTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlWFAlert.SuspendLayout()
        CType(Me.chkWFManageAllEvents.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNewTaskToMe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFInitiatedAllEvents.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFManageCompleted.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFInitiatedCompleted.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFAssignedTomeCancelled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTaskOverduetoMe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseNotification.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseEmailAlert.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmDue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTaskCompleted.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spinRemindBefore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableReminder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpWFDelegate.SuspendLayout()
        CType(Me.cmbUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDlgTodt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDlgTodt.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkDelegate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDlgFromDt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDlgFromDt.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlGeneralRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGeneralRight.SuspendLayout()
        CType(Me.imgIIService, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsKeyRegister, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tblBase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'trvOptions
        '
        Me.trvOptions.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.trvOptions.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.trvColOptions})
        Me.trvOptions.ImageIndexFieldName = "TreeListColumn1"
        resources.ApplyResources(Me.trvOptions, "trvOptions")
        Me.trvOptions.Name = "trvOptions"
        Me.trvOptions.BeginUnboundLoad()
        Me.trvOptions.AppendNode(New Object() {"General"}, -1)
        Me.trvOptions.AppendNode(New Object() {"Tasks"}, -1, 1, 1, -1)
        Me.trvOptions.AppendNode(New Object() {"Profiles"}, -1, 2, 2, -1)
        Me.trvOptions.AppendNode(New Object() {"CheckIn/Out"}, -1, 3, 3, -1)
        Me.trvOptions.AppendNode(New Object() {"Import"}, -1, 5, 5, -1)
        Me.trvOptions.AppendNode(New Object() {"Alerts"}, -1, 6, 6, -1)
        Me.trvOptions.AppendNode(New Object() {"Workflow"}, -1, 8, 8, -1)
        Me.trvOptions.AppendNode(New Object() {"Others"}, -1, 4, 4, -1)
        Me.trvOptions.AppendNode(New Object() {"Integrations"}, -1, 10, 10, -1)
        Me.trvOptions.EndUnboundLoad()
        Me.trvOptions.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.trvOptions.OptionsView.BestFitNodes = DevExpress.XtraTreeList.TreeListBestFitNodes.Visible
        Me.trvOptions.OptionsView.ShowButtons = False
        Me.trvOptions.OptionsView.ShowColumns = False
        Me.trvOptions.OptionsView.ShowHorzLines = False
        Me.trvOptions.OptionsView.ShowIndentAsRowStyle = True
        Me.trvOptions.OptionsView.ShowIndicator = False
        Me.trvOptions.OptionsView.ShowVertLines = False
        Me.trvOptions.OptionsView.TreeLineStyle = DevExpress.XtraTreeList.LineStyle.None
        Me.trvOptions.SelectImageList = Me.imglstOption
        '
        'trvColOptions
        '
        resources.ApplyResources(Me.trvColOptions, "trvColOptions")
        Me.trvColOptions.FieldName = "TreeListColumn1"
        Me.trvColOptions.Name = "trvColOptions"
        Me.trvColOptions.OptionsColumn.AllowEdit = False
        Me.trvColOptions.OptionsColumn.AllowFocus = False
        Me.trvColOptions.OptionsColumn.AllowMove = False
        Me.trvColOptions.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.trvColOptions.OptionsColumn.AllowSize = False
        Me.trvColOptions.OptionsColumn.AllowSort = False
        Me.trvColOptions.OptionsColumn.FixedWidth = True
        Me.trvColOptions.OptionsColumn.ReadOnly = True
        '
        'imglstOption
        '
        resources.ApplyResources(Me.imglstOption, "imglstOption")
        Me.imglstOption.ImageStream = CType(resources.GetObject("imglstOption.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imglstOption.Images.SetKeyName(0, "General.png")
        Me.imglstOption.Images.SetKeyName(1, "task2.png")
        Me.imglstOption.Images.SetKeyName(2, "profile_big_blue_1.png")
        Me.imglstOption.Images.SetKeyName(3, "Check_In_Out.png")
        Me.imglstOption.Images.SetKeyName(4, "other.png")
        Me.imglstOption.Images.SetKeyName(5, "import-setting.png")
        Me.imglstOption.Images.SetKeyName(6, "emailTaskAlert.png")
        Me.imglstOption.Images.SetKeyName(7, "sharelink_42x32.png")
        Me.imglstOption.Images.SetKeyName(8, "worlflow_42x42a.png")
        Me.imglstOption.Images.SetKeyName(9, "workflow-42New.png")
        Me.imglstOption.Images.SetKeyName(10, "integrations_final.png")
        '
        'pnlTitle
        '
        Me.pnlTitle.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(26, Byte), Integer))
        Me.pnlTitle.Appearance.BackColor2 = CType(resources.GetObject("pnlTitle.Appearance.BackColor2"), System.Drawing.Color)
        Me.pnlTitle.Appearance.Font = CType(resources.GetObject("pnlTitle.Appearance.Font"), System.Drawing.Font)
        Me.pnlTitle.Appearance.ForeColor = System.Drawing.Color.Black
        Me.pnlTitle.Appearance.GradientMode = CType(resources.GetObject("pnlTitle.Appearance.GradientMode"), System.Drawing.Drawing2D.LinearGradientMode)
        Me.pnlTitle.Appearance.Options.UseBackColor = True
        Me.pnlTitle.Appearance.Options.UseFont = True
        Me.pnlTitle.Appearance.Options.UseForeColor = True
        Me.pnlTitle.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTitle.Controls.Add(Me.lblSelectedBar)
        Me.pnlTitle.Controls.Add(Me.lblIcon)
        resources.ApplyResources(Me.pnlTitle, "pnlTitle")
        Me.pnlTitle.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlTitle.Name = "pnlTitle"
        '
        'lblSelectedBar
        '
        Me.lblSelectedBar.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblSelectedBar.Appearance.Font = CType(resources.GetObject("lblSelectedBar.Appearance.Font"), System.Drawing.Font)
        Me.lblSelectedBar.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSelectedBar.Appearance.Options.UseBackColor = True
        Me.lblSelectedBar.Appearance.Options.UseFont = True
        Me.lblSelectedBar.Appearance.Options.UseImageAlign = True
        resources.ApplyResources(Me.lblSelectedBar, "lblSelectedBar")
        Me.lblSelectedBar.Name = "lblSelectedBar"
        Me.lblSelectedBar.UseMnemonic = False
        '
        'lblIcon
        '
        Me.lblIcon.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblIcon.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lblIcon, "lblIcon")
        Me.lblIcon.Name = "lblIcon"
        '
        'tcOptions
        '
        resources.ApplyResources(Me.tcOptions, "tcOptions")
        Me.tcOptions.Name = "tcOptions"
        Me.tcOptions.SelectedTabPage = Me.tpIntegrations
        Me.tcOptions.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpGeneral, Me.tpGroupUser, Me.tpTask, Me.tpProfileProp, Me.tpCheckInOut, Me.tpOthers, Me.tpImport, Me.tpEmailAlerts, Me.tpWorkflow, Me.tpIntegrations})
        '
        'tpIntegrations
        '
        resources.ApplyResources(Me.tpIntegrations, "tpIntegrations")
        Me.tpIntegrations.Controls.Add(Me.grpSmartSearch)
        Me.tpIntegrations.Controls.Add(Me.GroupControl4)
        Me.tpIntegrations.Controls.Add(Me.grpMSOfficePlugins)
        Me.tpIntegrations.Controls.Add(Me.GroupControl7)
        Me.tpIntegrations.Name = "tpIntegrations"
        '
        'grpSmartSearch
        '
        Me.grpSmartSearch.AllowHtmlText = True
        Me.grpSmartSearch.Controls.Add(Me.LabelControl18)
        Me.grpSmartSearch.Controls.Add(Me.cmbKey)
        Me.grpSmartSearch.Controls.Add(Me.LabelControl16)
        Me.grpSmartSearch.Controls.Add(Me.lblPlus)
        Me.grpSmartSearch.Controls.Add(Me.leBaseKey)
        resources.ApplyResources(Me.grpSmartSearch, "grpSmartSearch")
        Me.grpSmartSearch.Name = "grpSmartSearch"
        '
        'LabelControl18
        '
        Me.LabelControl18.AllowHtmlString = True
        resources.ApplyResources(Me.LabelControl18, "LabelControl18")
        Me.LabelControl18.Name = "LabelControl18"
        '
        'cmbKey
        '
        resources.ApplyResources(Me.cmbKey, "cmbKey")
        Me.cmbKey.Name = "cmbKey"
        Me.cmbKey.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbKey.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbKey.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'LabelControl16
        '
        Me.LabelControl16.Appearance.Options.UseTextOptions = True
        Me.LabelControl16.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        resources.ApplyResources(Me.LabelControl16, "LabelControl16")
        Me.LabelControl16.Name = "LabelControl16"
        '
        'lblPlus
        '
        resources.ApplyResources(Me.lblPlus, "lblPlus")
        Me.lblPlus.Name = "lblPlus"
        '
        'leBaseKey
        '
        resources.ApplyResources(Me.leBaseKey, "leBaseKey")
        Me.leBaseKey.Name = "leBaseKey"
        Me.leBaseKey.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("leBaseKey.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.leBaseKey.Properties.DropDownRows = 5
        Me.leBaseKey.Properties.NullText = resources.GetString("leBaseKey.Properties.NullText")
        '
        'GroupControl4
        '
        Me.GroupControl4.AllowHtmlText = True
        Me.GroupControl4.Controls.Add(Me.chkEnableAdobeR)
        resources.ApplyResources(Me.GroupControl4, "GroupControl4")
        Me.GroupControl4.Name = "GroupControl4"
        Me.GroupControl4.ShowCaption = False
        '
        'chkEnableAdobeR
        '
        resources.ApplyResources(Me.chkEnableAdobeR, "chkEnableAdobeR")
        Me.chkEnableAdobeR.Name = "chkEnableAdobeR"
        Me.chkEnableAdobeR.Properties.Caption = resources.GetString("chkEnableAdobeR.Properties.Caption")
        '
        'grpMSOfficePlugins
        '
        Me.grpMSOfficePlugins.AllowHtmlText = True
        Me.grpMSOfficePlugins.Controls.Add(Me.chkWord)
        Me.grpMSOfficePlugins.Controls.Add(Me.chkOutlook)
        Me.grpMSOfficePlugins.Controls.Add(Me.chkPowerpoint)
        Me.grpMSOfficePlugins.Controls.Add(Me.chkExcel)
        Me.grpMSOfficePlugins.Controls.Add(Me.chkIntegrateMSOffice)
        resources.ApplyResources(Me.grpMSOfficePlugins, "grpMSOfficePlugins")
        Me.grpMSOfficePlugins.Name = "grpMSOfficePlugins"
        '
        'chkWord
        '
        resources.ApplyResources(Me.chkWord, "chkWord")
        Me.chkWord.Name = "chkWord"
        Me.chkWord.Properties.AutoWidth = True
        Me.chkWord.Properties.Caption = resources.GetString("chkWord.Properties.Caption")
        '
        'chkOutlook
        '
        resources.ApplyResources(Me.chkOutlook, "chkOutlook")
        Me.chkOutlook.Name = "chkOutlook"
        Me.chkOutlook.Properties.AutoWidth = True
        Me.chkOutlook.Properties.Caption = resources.GetString("chkOutlook.Properties.Caption")
        '
        'chkPowerpoint
        '
        resources.ApplyResources(Me.chkPowerpoint, "chkPowerpoint")
        Me.chkPowerpoint.Name = "chkPowerpoint"
        Me.chkPowerpoint.Properties.AutoWidth = True
        Me.chkPowerpoint.Properties.Caption = resources.GetString("chkPowerpoint.Properties.Caption")
        '
        'chkExcel
        '
        resources.ApplyResources(Me.chkExcel, "chkExcel")
        Me.chkExcel.Name = "chkExcel"
        Me.chkExcel.Properties.AutoWidth = True
        Me.chkExcel.Properties.Caption = resources.GetString("chkExcel.Properties.Caption")
        '
        'chkIntegrateMSOffice
        '
        resources.ApplyResources(Me.chkIntegrateMSOffice, "chkIntegrateMSOffice")
        Me.chkIntegrateMSOffice.Name = "chkIntegrateMSOffice"
        Me.chkIntegrateMSOffice.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIntegrateMSOffice.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkIntegrateMSOffice.Properties.AutoHeight = CType(resources.GetObject("chkIntegrateMSOffice.Properties.AutoHeight"), Boolean)
        Me.chkIntegrateMSOffice.Properties.Caption = resources.GetString("chkIntegrateMSOffice.Properties.Caption")
        Me.chkIntegrateMSOffice.Properties.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
        '
        'GroupControl7
        '
        Me.GroupControl7.AllowHtmlText = True
        Me.GroupControl7.Controls.Add(Me.executablePath)
        Me.GroupControl7.Controls.Add(Me.LabelControl27)
        Me.GroupControl7.Controls.Add(Me.cmbDocApp)
        Me.GroupControl7.Controls.Add(Me.LabelControl26)
        resources.ApplyResources(Me.GroupControl7, "GroupControl7")
        Me.GroupControl7.Name = "GroupControl7"
        '
        'executablePath
        '
        resources.ApplyResources(Me.executablePath, "executablePath")
        Me.executablePath.Name = "executablePath"
        Me.executablePath.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.executablePath.Properties.MaxLength = 254
        Me.executablePath.Properties.ReadOnly = True
        '
        'LabelControl27
        '
        resources.ApplyResources(Me.LabelControl27, "LabelControl27")
        Me.LabelControl27.Name = "LabelControl27"
        '
        'cmbDocApp
        '
        resources.ApplyResources(Me.cmbDocApp, "cmbDocApp")
        Me.cmbDocApp.Name = "cmbDocApp"
        Me.cmbDocApp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbDocApp.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbDocApp.Properties.Items.AddRange(New Object() {resources.GetString("cmbDocApp.Properties.Items"), resources.GetString("cmbDocApp.Properties.Items1")})
        Me.cmbDocApp.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'LabelControl26
        '
        resources.ApplyResources(Me.LabelControl26, "LabelControl26")
        Me.LabelControl26.Name = "LabelControl26"
        '
        'tpGeneral
        '
        resources.ApplyResources(Me.tpGeneral, "tpGeneral")
        Me.tpGeneral.Controls.Add(Me.grpDisplay)
        Me.tpGeneral.Controls.Add(Me.grpStartup)
        Me.tpGeneral.Name = "tpGeneral"
        '
        'grpDisplay
        '
        Me.grpDisplay.AllowHtmlText = True
        Me.grpDisplay.Controls.Add(Me.LabelControl21)
        Me.grpDisplay.Controls.Add(Me.chkEnableFindPanel)
        Me.grpDisplay.Controls.Add(Me.spnFileSizeLimit)
        Me.grpDisplay.Controls.Add(Me.LabelControl13)
        Me.grpDisplay.Controls.Add(Me.PopupContainerControlThemes)
        Me.grpDisplay.Controls.Add(Me.PanelControl3)
        Me.grpDisplay.Controls.Add(Me.PanelControl2)
        Me.grpDisplay.Controls.Add(Me.PanelControl1)
        resources.ApplyResources(Me.grpDisplay, "grpDisplay")
        Me.grpDisplay.Name = "grpDisplay"
        '
        'LabelControl21
        '
        resources.ApplyResources(Me.LabelControl21, "LabelControl21")
        Me.LabelControl21.Name = "LabelControl21"
        '
        'chkEnableFindPanel
        '
        resources.ApplyResources(Me.chkEnableFindPanel, "chkEnableFindPanel")
        Me.chkEnableFindPanel.Name = "chkEnableFindPanel"
        Me.chkEnableFindPanel.Properties.Caption = resources.GetString("chkEnableFindPanel.Properties.Caption")
        '
        'spnFileSizeLimit
        '
        resources.ApplyResources(Me.spnFileSizeLimit, "spnFileSizeLimit")
        Me.spnFileSizeLimit.Name = "spnFileSizeLimit"
        Me.spnFileSizeLimit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("spnFileSizeLimit.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.spnFileSizeLimit.Properties.MaskSettings.Set("mask", "n2")
        '
        'LabelControl13
        '
        resources.ApplyResources(Me.LabelControl13, "LabelControl13")
        Me.LabelControl13.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl13.Appearance.Options.UseBackColor = True
        Me.LabelControl13.Name = "LabelControl13"
        '
        'PopupContainerControlThemes
        '
        Me.PopupContainerControlThemes.Controls.Add(Me.gdThemes)
        resources.ApplyResources(Me.PopupContainerControlThemes, "PopupContainerControlThemes")
        Me.PopupContainerControlThemes.Name = "PopupContainerControlThemes"
        '
        'gdThemes
        '
        resources.ApplyResources(Me.gdThemes, "gdThemes")
        Me.gdThemes.MainView = Me.gvThemes
        Me.gdThemes.Name = "gdThemes"
        Me.gdThemes.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvThemes})
        '
        'gvThemes
        '
        Me.gvThemes.GridControl = Me.gdThemes
        Me.gvThemes.Name = "gvThemes"
        Me.gvThemes.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvThemes.OptionsBehavior.Editable = False
        Me.gvThemes.OptionsMenu.EnableColumnMenu = False
        Me.gvThemes.OptionsMenu.EnableFooterMenu = False
        Me.gvThemes.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvThemes.OptionsView.ShowColumnHeaders = False
        Me.gvThemes.OptionsView.ShowGroupPanel = False
        Me.gvThemes.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvThemes.OptionsView.ShowIndicator = False
        Me.gvThemes.OptionsView.ShowPreviewRowLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvThemes.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'PanelControl3
        '
        Me.PanelControl3.Controls.Add(Me.chkRowColor)
        Me.PanelControl3.Controls.Add(Me.chkEvenRows)
        Me.PanelControl3.Controls.Add(Me.chkOddRows)
        Me.PanelControl3.Controls.Add(Me.lblColor)
        resources.ApplyResources(Me.PanelControl3, "PanelControl3")
        Me.PanelControl3.Name = "PanelControl3"
        '
        'chkRowColor
        '
        resources.ApplyResources(Me.chkRowColor, "chkRowColor")
        Me.chkRowColor.Name = "chkRowColor"
        Me.chkRowColor.Properties.Appearance.Options.UseTextOptions = True
        Me.chkRowColor.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.chkRowColor.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkRowColor.Properties.Caption = resources.GetString("chkRowColor.Properties.Caption")
        '
        'chkEvenRows
        '
        resources.ApplyResources(Me.chkEvenRows, "chkEvenRows")
        Me.chkEvenRows.Name = "chkEvenRows"
        Me.chkEvenRows.Properties.Caption = resources.GetString("chkEvenRows.Properties.Caption")
        '
        'chkOddRows
        '
        resources.ApplyResources(Me.chkOddRows, "chkOddRows")
        Me.chkOddRows.Name = "chkOddRows"
        Me.chkOddRows.Properties.Caption = resources.GetString("chkOddRows.Properties.Caption")
        '
        'lblColor
        '
        Me.lblColor.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblColor.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lblColor, "lblColor")
        Me.lblColor.Name = "lblColor"
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.popUpConThemes)
        Me.PanelControl2.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.PanelControl2, "PanelControl2")
        Me.PanelControl2.Name = "PanelControl2"
        '
        'popUpConThemes
        '
        resources.ApplyResources(Me.popUpConThemes, "popUpConThemes")
        Me.popUpConThemes.Name = "popUpConThemes"
        Me.popUpConThemes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("popUpConThemes.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.popUpConThemes.Properties.PopupControl = Me.PopupContainerControlThemes
        '
        'Label3
        '
        Me.Label3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Appearance.Options.UseBackColor = True
        Me.Label3.Appearance.Options.UseTextOptions = True
        Me.Label3.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.rdoView)
        Me.PanelControl1.Controls.Add(Me.lblDefaultView)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'rdoView
        '
        resources.ApplyResources(Me.rdoView, "rdoView")
        Me.rdoView.Name = "rdoView"
        Me.rdoView.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoView.Properties.Appearance.Options.UseBackColor = True
        Me.rdoView.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoView.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoView.Properties.Items"), resources.GetString("rdoView.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoView.Properties.Items2"), resources.GetString("rdoView.Properties.Items3"))})
        '
        'lblDefaultView
        '
        Me.lblDefaultView.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblDefaultView.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lblDefaultView, "lblDefaultView")
        Me.lblDefaultView.Name = "lblDefaultView"
        '
        'grpStartup
        '
        Me.grpStartup.Controls.Add(Me.rdgDefaultEmailApp)
        Me.grpStartup.Controls.Add(Me.lblDefaultEmailApp)
        Me.grpStartup.Controls.Add(Me.spnGridRefreshtime)
        Me.grpStartup.Controls.Add(Me.chkEnableGridRefresh)
        Me.grpStartup.Controls.Add(Me.cmbSortColumn)
        Me.grpStartup.Controls.Add(Me.LabelControl8)
        Me.grpStartup.Controls.Add(Me.chkSpellCheck)
        Me.grpStartup.Controls.Add(Me.chklogout_Exit)
        Me.grpStartup.Controls.Add(Me.chkImageOpen)
        Me.grpStartup.Controls.Add(Me.spnIdleTime)
        Me.grpStartup.Controls.Add(Me.chkSysIdle)
        Me.grpStartup.Controls.Add(Me.cbxStartMelranex)
        Me.grpStartup.Controls.Add(Me.chkPdfOpen)
        resources.ApplyResources(Me.grpStartup, "grpStartup")
        Me.grpStartup.Name = "grpStartup"
        Me.grpStartup.ShowCaption = False
        '
        'rdgDefaultEmailApp
        '
        resources.ApplyResources(Me.rdgDefaultEmailApp, "rdgDefaultEmailApp")
        Me.rdgDefaultEmailApp.Name = "rdgDefaultEmailApp"
        Me.rdgDefaultEmailApp.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdgDefaultEmailApp.Properties.Appearance.Options.UseBackColor = True
        Me.rdgDefaultEmailApp.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdgDefaultEmailApp.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdgDefaultEmailApp.Properties.Items"), resources.GetString("rdgDefaultEmailApp.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdgDefaultEmailApp.Properties.Items2"), resources.GetString("rdgDefaultEmailApp.Properties.Items3"))})
        '
        'lblDefaultEmailApp
        '
        resources.ApplyResources(Me.lblDefaultEmailApp, "lblDefaultEmailApp")
        Me.lblDefaultEmailApp.Name = "lblDefaultEmailApp"
        '
        'spnGridRefreshtime
        '
        resources.ApplyResources(Me.spnGridRefreshtime, "spnGridRefreshtime")
        Me.spnGridRefreshtime.Name = "spnGridRefreshtime"
        Me.spnGridRefreshtime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnGridRefreshtime.Properties.IsFloatValue = False
        Me.spnGridRefreshtime.Properties.MaskSettings.Set("mask", "N00")
        Me.spnGridRefreshtime.Properties.MaxValue = New Decimal(New Integer() {60, 0, 0, 0})
        Me.spnGridRefreshtime.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnGridRefreshtime.Properties.ValidateOnEnterKey = True
        '
        'chkEnableGridRefresh
        '
        resources.ApplyResources(Me.chkEnableGridRefresh, "chkEnableGridRefresh")
        Me.chkEnableGridRefresh.Name = "chkEnableGridRefresh"
        Me.chkEnableGridRefresh.Properties.Caption = resources.GetString("chkEnableGridRefresh.Properties.Caption")
        '
        'cmbSortColumn
        '
        resources.ApplyResources(Me.cmbSortColumn, "cmbSortColumn")
        Me.cmbSortColumn.Name = "cmbSortColumn"
        Me.cmbSortColumn.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbSortColumn.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbSortColumn.Properties.Items.AddRange(New Object() {resources.GetString("cmbSortColumn.Properties.Items"), resources.GetString("cmbSortColumn.Properties.Items1")})
        Me.cmbSortColumn.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'LabelControl8
        '
        resources.ApplyResources(Me.LabelControl8, "LabelControl8")
        Me.LabelControl8.Name = "LabelControl8"
        '
        'chkSpellCheck
        '
        resources.ApplyResources(Me.chkSpellCheck, "chkSpellCheck")
        Me.chkSpellCheck.Name = "chkSpellCheck"
        Me.chkSpellCheck.Properties.Caption = resources.GetString("chkSpellCheck.Properties.Caption")
        '
        'chklogout_Exit
        '
        resources.ApplyResources(Me.chklogout_Exit, "chklogout_Exit")
        Me.chklogout_Exit.Name = "chklogout_Exit"
        Me.chklogout_Exit.Properties.Appearance.Options.UseTextOptions = True
        Me.chklogout_Exit.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chklogout_Exit.Properties.AutoHeight = CType(resources.GetObject("chklogout_Exit.Properties.AutoHeight"), Boolean)
        Me.chklogout_Exit.Properties.Caption = resources.GetString("chklogout_Exit.Properties.Caption")
        '
        'chkImageOpen
        '
        resources.ApplyResources(Me.chkImageOpen, "chkImageOpen")
        Me.chkImageOpen.Name = "chkImageOpen"
        Me.chkImageOpen.Properties.Appearance.Options.UseTextOptions = True
        Me.chkImageOpen.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkImageOpen.Properties.AutoHeight = CType(resources.GetObject("chkImageOpen.Properties.AutoHeight"), Boolean)
        Me.chkImageOpen.Properties.Caption = resources.GetString("chkImageOpen.Properties.Caption")
        '
        'spnIdleTime
        '
        resources.ApplyResources(Me.spnIdleTime, "spnIdleTime")
        Me.spnIdleTime.Name = "spnIdleTime"
        Me.spnIdleTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnIdleTime.Properties.IsFloatValue = False
        Me.spnIdleTime.Properties.MaskSettings.Set("mask", "N00")
        Me.spnIdleTime.Properties.MaxValue = New Decimal(New Integer() {120, 0, 0, 0})
        Me.spnIdleTime.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnIdleTime.Properties.ValidateOnEnterKey = True
        '
        'chkSysIdle
        '
        resources.ApplyResources(Me.chkSysIdle, "chkSysIdle")
        Me.chkSysIdle.Name = "chkSysIdle"
        Me.chkSysIdle.Properties.Caption = resources.GetString("chkSysIdle.Properties.Caption")
        '
        'cbxStartMelranex
        '
        resources.ApplyResources(Me.cbxStartMelranex, "cbxStartMelranex")
        Me.cbxStartMelranex.Name = "cbxStartMelranex"
        Me.cbxStartMelranex.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cbxStartMelranex.Properties.Appearance.Options.UseForeColor = True
        Me.cbxStartMelranex.Properties.Caption = resources.GetString("cbxStartMelranex.Properties.Caption")
        '
        'chkPdfOpen
        '
        resources.ApplyResources(Me.chkPdfOpen, "chkPdfOpen")
        Me.chkPdfOpen.Name = "chkPdfOpen"
        Me.chkPdfOpen.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPdfOpen.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkPdfOpen.Properties.AutoHeight = CType(resources.GetObject("chkPdfOpen.Properties.AutoHeight"), Boolean)
        Me.chkPdfOpen.Properties.Caption = resources.GetString("chkPdfOpen.Properties.Caption")
        '
        'tpGroupUser
        '
        Me.tpGroupUser.Controls.Add(Me.tcGroupUser)
        Me.tpGroupUser.Name = "tpGroupUser"
        Me.tpGroupUser.PageVisible = False
        resources.ApplyResources(Me.tpGroupUser, "tpGroupUser")
        '
        'tcGroupUser
        '
        resources.ApplyResources(Me.tcGroupUser, "tcGroupUser")
        Me.tcGroupUser.Name = "tcGroupUser"
        Me.tcGroupUser.SelectedTabPage = Me.tpGroup
        Me.tcGroupUser.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpGroup, Me.tpUser})
        '
        'tpGroup
        '
        Me.tpGroup.Controls.Add(Me.cmdViewGroup)
        Me.tpGroup.Controls.Add(Me.cmdDeleteGroup)
        Me.tpGroup.Controls.Add(Me.cmdEditGroup)
        Me.tpGroup.Controls.Add(Me.cmdAddGroup)
        Me.tpGroup.Controls.Add(Me.gdGroup)
        Me.tpGroup.Name = "tpGroup"
        resources.ApplyResources(Me.tpGroup, "tpGroup")
        '
        'cmdViewGroup
        '
        resources.ApplyResources(Me.cmdViewGroup, "cmdViewGroup")
        Me.cmdViewGroup.Name = "cmdViewGroup"
        '
        'cmdDeleteGroup
        '
        resources.ApplyResources(Me.cmdDeleteGroup, "cmdDeleteGroup")
        Me.cmdDeleteGroup.Name = "cmdDeleteGroup"
        '
        'cmdEditGroup
        '
        resources.ApplyResources(Me.cmdEditGroup, "cmdEditGroup")
        Me.cmdEditGroup.Name = "cmdEditGroup"
        '
        'cmdAddGroup
        '
        resources.ApplyResources(Me.cmdAddGroup, "cmdAddGroup")
        Me.cmdAddGroup.Name = "cmdAddGroup"
        '
        'gdGroup
        '
        resources.ApplyResources(Me.gdGroup, "gdGroup")
        Me.gdGroup.MainView = Me.gvGroup
        Me.gdGroup.Name = "gdGroup"
        Me.gdGroup.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvGroup, Me.GridView1})
        '
        'gvGroup
        '
        Me.gvGroup.GridControl = Me.gdGroup
        Me.gvGroup.Name = "gvGroup"
        Me.gvGroup.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvGroup.OptionsBehavior.Editable = False
        Me.gvGroup.OptionsCustomization.AllowFilter = False
        Me.gvGroup.OptionsMenu.EnableColumnMenu = False
        Me.gvGroup.OptionsMenu.EnableFooterMenu = False
        Me.gvGroup.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvGroup.OptionsNavigation.UseTabKey = False
        Me.gvGroup.OptionsView.ShowGroupPanel = False
        Me.gvGroup.OptionsView.ShowIndicator = False
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.gdGroup
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AllowIncrementalSearch = True
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsCustomization.AllowFilter = False
        Me.GridView1.OptionsMenu.EnableColumnMenu = False
        Me.GridView1.OptionsMenu.EnableFooterMenu = False
        Me.GridView1.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView1.OptionsNavigation.UseTabKey = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'tpUser
        '
        Me.tpUser.Controls.Add(Me.cmdViewUser)
        Me.tpUser.Controls.Add(Me.cmdDeleteUser)
        Me.tpUser.Controls.Add(Me.cmdEditUser)
        Me.tpUser.Controls.Add(Me.cmdAddUser)
        Me.tpUser.Controls.Add(Me.gdUser)
        Me.tpUser.Name = "tpUser"
        resources.ApplyResources(Me.tpUser, "tpUser")
        '
        'cmdViewUser
        '
        resources.ApplyResources(Me.cmdViewUser, "cmdViewUser")
        Me.cmdViewUser.Name = "cmdViewUser"
        '
        'cmdDeleteUser
        '
        resources.ApplyResources(Me.cmdDeleteUser, "cmdDeleteUser")
        Me.cmdDeleteUser.Name = "cmdDeleteUser"
        '
        'cmdEditUser
        '
        resources.ApplyResources(Me.cmdEditUser, "cmdEditUser")
        Me.cmdEditUser.Name = "cmdEditUser"
        '
        'cmdAddUser
        '
        resources.ApplyResources(Me.cmdAddUser, "cmdAddUser")
        Me.cmdAddUser.Name = "cmdAddUser"
        '
        'gdUser
        '
        resources.ApplyResources(Me.gdUser, "gdUser")
        Me.gdUser.MainView = Me.gvUser
        Me.gdUser.Name = "gdUser"
        Me.gdUser.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvUser})
        '
        'gvUser
        '
        Me.gvUser.GridControl = Me.gdUser
        Me.gvUser.Name = "gvUser"
        Me.gvUser.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvUser.OptionsBehavior.Editable = False
        Me.gvUser.OptionsCustomization.AllowFilter = False
        Me.gvUser.OptionsMenu.EnableColumnMenu = False
        Me.gvUser.OptionsMenu.EnableFooterMenu = False
        Me.gvUser.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvUser.OptionsNavigation.UseTabKey = False
        Me.gvUser.OptionsView.ShowGroupPanel = False
        Me.gvUser.OptionsView.ShowIndicator = False
        '
        'tpTask
        '
        Me.tpTask.Controls.Add(Me.GroupControl2)
        Me.tpTask.Controls.Add(Me.grpFavouriteTaskUsers)
        Me.tpTask.Controls.Add(Me.grpDisplayTask)
        Me.tpTask.Controls.Add(Me.grpFileTasks)
        Me.tpTask.Name = "tpTask"
        resources.ApplyResources(Me.tpTask, "tpTask")
        '
        'GroupControl2
        '
        Me.GroupControl2.AllowHtmlText = True
        Me.GroupControl2.Controls.Add(Me.chkTaskEmailAlertOwn)
        Me.GroupControl2.Controls.Add(Me.chkTaskEmailAlert)
        resources.ApplyResources(Me.GroupControl2, "GroupControl2")
        Me.GroupControl2.Name = "GroupControl2"
        '
        'chkTaskEmailAlertOwn
        '
        resources.ApplyResources(Me.chkTaskEmailAlertOwn, "chkTaskEmailAlertOwn")
        Me.chkTaskEmailAlertOwn.Name = "chkTaskEmailAlertOwn"
        Me.chkTaskEmailAlertOwn.Properties.Caption = resources.GetString("chkTaskEmailAlertOwn.Properties.Caption")
        '
        'chkTaskEmailAlert
        '
        resources.ApplyResources(Me.chkTaskEmailAlert, "chkTaskEmailAlert")
        Me.chkTaskEmailAlert.Name = "chkTaskEmailAlert"
        Me.chkTaskEmailAlert.Properties.Caption = resources.GetString("chkTaskEmailAlert.Properties.Caption")
        '
        'grpFavouriteTaskUsers
        '
        Me.grpFavouriteTaskUsers.AllowHtmlText = True
        Me.grpFavouriteTaskUsers.Controls.Add(Me.lbMembers)
        Me.grpFavouriteTaskUsers.Controls.Add(Me.lbUsers)
        Me.grpFavouriteTaskUsers.Controls.Add(Me.lblFavoriteUsers)
        Me.grpFavouriteTaskUsers.Controls.Add(Me.lblSelection)
        Me.grpFavouriteTaskUsers.Controls.Add(Me.lblAvailableUsers)
        Me.grpFavouriteTaskUsers.Controls.Add(Me.cmdRemove)
        Me.grpFavouriteTaskUsers.Controls.Add(Me.cmdAdd)
        resources.ApplyResources(Me.grpFavouriteTaskUsers, "grpFavouriteTaskUsers")
        Me.grpFavouriteTaskUsers.Name = "grpFavouriteTaskUsers"
        '
        'lbMembers
        '
        Me.lbMembers.ItemHeight = 16
        resources.ApplyResources(Me.lbMembers, "lbMembers")
        Me.lbMembers.Name = "lbMembers"
        Me.lbMembers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbMembers.SortOrder = System.Windows.Forms.SortOrder.Ascending
        '
        'lbUsers
        '
        Me.lbUsers.ItemHeight = 16
        resources.ApplyResources(Me.lbUsers, "lbUsers")
        Me.lbUsers.Name = "lbUsers"
        Me.lbUsers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbUsers.SortOrder = System.Windows.Forms.SortOrder.Ascending
        '
        'lblFavoriteUsers
        '
        resources.ApplyResources(Me.lblFavoriteUsers, "lblFavoriteUsers")
        Me.lblFavoriteUsers.Name = "lblFavoriteUsers"
        '
        'lblSelection
        '
        resources.ApplyResources(Me.lblSelection, "lblSelection")
        Me.lblSelection.Name = "lblSelection"
        '
        'lblAvailableUsers
        '
        resources.ApplyResources(Me.lblAvailableUsers, "lblAvailableUsers")
        Me.lblAvailableUsers.Name = "lblAvailableUsers"
        '
        'cmdRemove
        '
        Me.cmdRemove.Appearance.Font = CType(resources.GetObject("cmdRemove.Appearance.Font"), System.Drawing.Font)
        Me.cmdRemove.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.cmdRemove, "cmdRemove")
        Me.cmdRemove.Name = "cmdRemove"
        '
        'cmdAdd
        '
        Me.cmdAdd.Appearance.Font = CType(resources.GetObject("cmdAdd.Appearance.Font"), System.Drawing.Font)
        Me.cmdAdd.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.cmdAdd, "cmdAdd")
        Me.cmdAdd.Name = "cmdAdd"
        '
        'grpDisplayTask
        '
        Me.grpDisplayTask.AllowHtmlText = True
        Me.grpDisplayTask.Controls.Add(Me.cbxSysTrayNotification)
        Me.grpDisplayTask.Controls.Add(Me.cbxPopUpReminders)
        resources.ApplyResources(Me.grpDisplayTask, "grpDisplayTask")
        Me.grpDisplayTask.Name = "grpDisplayTask"
        '
        'cbxSysTrayNotification
        '
        resources.ApplyResources(Me.cbxSysTrayNotification, "cbxSysTrayNotification")
        Me.cbxSysTrayNotification.Name = "cbxSysTrayNotification"
        Me.cbxSysTrayNotification.Properties.Caption = resources.GetString("cbxSysTrayNotification.Properties.Caption")
        '
        'cbxPopUpReminders
        '
        resources.ApplyResources(Me.cbxPopUpReminders, "cbxPopUpReminders")
        Me.cbxPopUpReminders.Name = "cbxPopUpReminders"
        Me.cbxPopUpReminders.Properties.Caption = resources.GetString("cbxPopUpReminders.Properties.Caption")
        '
        'grpFileTasks
        '
        Me.grpFileTasks.AllowHtmlText = True
        Me.grpFileTasks.Controls.Add(Me.lblAutoTask2)
        Me.grpFileTasks.Controls.Add(Me.spinMarkDone)
        Me.grpFileTasks.Controls.Add(Me.lblAutoTask)
        resources.ApplyResources(Me.grpFileTasks, "grpFileTasks")
        Me.grpFileTasks.Name = "grpFileTasks"
        '
        'lblAutoTask2
        '
        Me.lblAutoTask2.Appearance.Options.UseTextOptions = True
        Me.lblAutoTask2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        resources.ApplyResources(Me.lblAutoTask2, "lblAutoTask2")
        Me.lblAutoTask2.Name = "lblAutoTask2"
        '
        'spinMarkDone
        '
        resources.ApplyResources(Me.spinMarkDone, "spinMarkDone")
        Me.spinMarkDone.Name = "spinMarkDone"
        Me.spinMarkDone.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spinMarkDone.Properties.IsFloatValue = False
        Me.spinMarkDone.Properties.MaskSettings.Set("mask", "N00")
        Me.spinMarkDone.Properties.MaxValue = New Decimal(New Integer() {31, 0, 0, 0})
        Me.spinMarkDone.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spinMarkDone.Properties.ValidateOnEnterKey = True
        '
        'lblAutoTask
        '
        resources.ApplyResources(Me.lblAutoTask, "lblAutoTask")
        Me.lblAutoTask.Name = "lblAutoTask"
        '
        'tpProfileProp
        '
        Me.tpProfileProp.Controls.Add(Me.tcProfileProp)
        Me.tpProfileProp.Name = "tpProfileProp"
        resources.ApplyResources(Me.tpProfileProp, "tpProfileProp")
        '
        'tcProfileProp
        '
        resources.ApplyResources(Me.tcProfileProp, "tcProfileProp")
        Me.tcProfileProp.Name = "tcProfileProp"
        Me.tcProfileProp.SelectedTabPage = Me.tpProfile
        Me.tcProfileProp.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpProfile, Me.tpProperty})
        '
        'tpProfile
        '
        Me.tpProfile.Controls.Add(Me.cmdDeleteProf)
        Me.tpProfile.Controls.Add(Me.cmdEditProf)
        Me.tpProfile.Controls.Add(Me.cmdAddProf)
        Me.tpProfile.Controls.Add(Me.gdProfile)
        Me.tpProfile.Name = "tpProfile"
        resources.ApplyResources(Me.tpProfile, "tpProfile")
        '
        'cmdDeleteProf
        '
        resources.ApplyResources(Me.cmdDeleteProf, "cmdDeleteProf")
        Me.cmdDeleteProf.Name = "cmdDeleteProf"
        '
        'cmdEditProf
        '
        resources.ApplyResources(Me.cmdEditProf, "cmdEditProf")
        Me.cmdEditProf.Name = "cmdEditProf"
        '
        'cmdAddProf
        '
        resources.ApplyResources(Me.cmdAddProf, "cmdAddProf")
        Me.cmdAddProf.Name = "cmdAddProf"
        '
        'gdProfile
        '
        resources.ApplyResources(Me.gdProfile, "gdProfile")
        Me.gdProfile.MainView = Me.gvProfile
        Me.gdProfile.Name = "gdProfile"
        Me.gdProfile.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProfile})
        '
        'gvProfile
        '
        Me.gvProfile.GridControl = Me.gdProfile
        Me.gvProfile.Name = "gvProfile"
        Me.gvProfile.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvProfile.OptionsBehavior.Editable = False
        Me.gvProfile.OptionsMenu.EnableColumnMenu = False
        Me.gvProfile.OptionsMenu.EnableFooterMenu = False
        Me.gvProfile.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvProfile.OptionsNavigation.UseTabKey = False
        Me.gvProfile.OptionsSelection.MultiSelect = True
        Me.gvProfile.OptionsView.ShowGroupPanel = False
        Me.gvProfile.OptionsView.ShowIndicator = False
        '
        'tpProperty
        '
        Me.tpProperty.Controls.Add(Me.cmdDelProp)
        Me.tpProperty.Controls.Add(Me.cmdEditProp)
        Me.tpProperty.Controls.Add(Me.cmdAddProp)
        Me.tpProperty.Controls.Add(Me.gdProperty)
        Me.tpProperty.Name = "tpProperty"
        resources.ApplyResources(Me.tpProperty, "tpProperty")
        '
        'cmdDelProp
        '
        resources.ApplyResources(Me.cmdDelProp, "cmdDelProp")
        Me.cmdDelProp.Name = "cmdDelProp"
        '
        'cmdEditProp
        '
        resources.ApplyResources(Me.cmdEditProp, "cmdEditProp")
        Me.cmdEditProp.Name = "cmdEditProp"
        '
        'cmdAddProp
        '
        resources.ApplyResources(Me.cmdAddProp, "cmdAddProp")
        Me.cmdAddProp.Name = "cmdAddProp"
        '
        'gdProperty
        '
        resources.ApplyResources(Me.gdProperty, "gdProperty")
        Me.gdProperty.MainView = Me.gvProperty
        Me.gdProperty.Name = "gdProperty"
        Me.gdProperty.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProperty})
        '
        'gvProperty
        '
        Me.gvProperty.GridControl = Me.gdProperty
        Me.gvProperty.Name = "gvProperty"
        Me.gvProperty.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvProperty.OptionsBehavior.Editable = False
        Me.gvProperty.OptionsMenu.EnableColumnMenu = False
        Me.gvProperty.OptionsMenu.EnableFooterMenu = False
        Me.gvProperty.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvProperty.OptionsNavigation.UseTabKey = False
        Me.gvProperty.OptionsSelection.MultiSelect = True
        Me.gvProperty.OptionsView.ShowGroupPanel = False
        Me.gvProperty.OptionsView.ShowIndicator = False
        '
        'tpCheckInOut
        '
        resources.ApplyResources(Me.tpCheckInOut, "tpCheckInOut")
        Me.tpCheckInOut.Controls.Add(Me.grpCheckIn)
        Me.tpCheckInOut.Controls.Add(Me.grpCheckOut)
        Me.tpCheckInOut.Controls.Add(Me.grpCheckoutLocation)
        Me.tpCheckInOut.Name = "tpCheckInOut"
        '
        'grpCheckIn
        '
        Me.grpCheckIn.AllowHtmlText = True
        Me.grpCheckIn.Controls.Add(Me.chkCheckinSub)
        Me.grpCheckIn.Controls.Add(Me.chkKeepFilesChkOut)
        Me.grpCheckIn.Controls.Add(Me.chkDelFilesChkFold)
        Me.grpCheckIn.Controls.Add(Me.chkNewVer)
        resources.ApplyResources(Me.grpCheckIn, "grpCheckIn")
        Me.grpCheckIn.Name = "grpCheckIn"
        '
        'chkCheckinSub
        '
        resources.ApplyResources(Me.chkCheckinSub, "chkCheckinSub")
        Me.chkCheckinSub.Name = "chkCheckinSub"
        Me.chkCheckinSub.Properties.Caption = resources.GetString("chkCheckinSub.Properties.Caption")
        '
        'chkKeepFilesChkOut
        '
        resources.ApplyResources(Me.chkKeepFilesChkOut, "chkKeepFilesChkOut")
        Me.chkKeepFilesChkOut.Name = "chkKeepFilesChkOut"
        Me.chkKeepFilesChkOut.Properties.Appearance.Options.UseTextOptions = True
        Me.chkKeepFilesChkOut.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkKeepFilesChkOut.Properties.AutoHeight = CType(resources.GetObject("chkKeepFilesChkOut.Properties.AutoHeight"), Boolean)
        Me.chkKeepFilesChkOut.Properties.Caption = resources.GetString("chkKeepFilesChkOut.Properties.Caption")
        '
        'chkDelFilesChkFold
        '
        resources.ApplyResources(Me.chkDelFilesChkFold, "chkDelFilesChkFold")
        Me.chkDelFilesChkFold.Name = "chkDelFilesChkFold"
        Me.chkDelFilesChkFold.Properties.Caption = resources.GetString("chkDelFilesChkFold.Properties.Caption")
        '
        'chkNewVer
        '
        resources.ApplyResources(Me.chkNewVer, "chkNewVer")
        Me.chkNewVer.Name = "chkNewVer"
        Me.chkNewVer.Properties.Caption = resources.GetString("chkNewVer.Properties.Caption")
        '
        'grpCheckOut
        '
        Me.grpCheckOut.AllowHtmlText = True
        Me.grpCheckOut.Controls.Add(Me.txtExtension)
        Me.grpCheckOut.Controls.Add(Me.LabelControl25)
        Me.grpCheckOut.Controls.Add(Me.rdoOption)
        Me.grpCheckOut.Controls.Add(Me.chkDblClickCheckout)
        Me.grpCheckOut.Controls.Add(Me.chkpdfeditor)
        Me.grpCheckOut.Controls.Add(Me.chkShowDlg)
        Me.grpCheckOut.Controls.Add(Me.chkInclFlder)
        Me.grpCheckOut.Controls.Add(Me.chkOpenFile)
        Me.grpCheckOut.Controls.Add(Me.rbtnOpen)
        resources.ApplyResources(Me.grpCheckOut, "grpCheckOut")
        Me.grpCheckOut.Name = "grpCheckOut"
        '
        'txtExtension
        '
        resources.ApplyResources(Me.txtExtension, "txtExtension")
        Me.txtExtension.Name = "txtExtension"
        '
        'LabelControl25
        '
        resources.ApplyResources(Me.LabelControl25, "LabelControl25")
        Me.LabelControl25.Name = "LabelControl25"
        '
        'rdoOption
        '
        resources.ApplyResources(Me.rdoOption, "rdoOption")
        Me.rdoOption.Name = "rdoOption"
        Me.rdoOption.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoOption.Properties.Appearance.Options.UseBackColor = True
        Me.rdoOption.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoOption.Properties.ItemHorzAlignment = DevExpress.XtraEditors.RadioItemHorzAlignment.Near
        Me.rdoOption.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoOption.Properties.Items"), resources.GetString("rdoOption.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoOption.Properties.Items2"), resources.GetString("rdoOption.Properties.Items3"))})
        '
        'chkDblClickCheckout
        '
        resources.ApplyResources(Me.chkDblClickCheckout, "chkDblClickCheckout")
        Me.chkDblClickCheckout.Name = "chkDblClickCheckout"
        Me.chkDblClickCheckout.Properties.Caption = resources.GetString("chkDblClickCheckout.Properties.Caption")
        '
        'chkpdfeditor
        '
        resources.ApplyResources(Me.chkpdfeditor, "chkpdfeditor")
        Me.chkpdfeditor.Name = "chkpdfeditor"
        Me.chkpdfeditor.Properties.Caption = resources.GetString("chkpdfeditor.Properties.Caption")
        '
        'chkShowDlg
        '
        resources.ApplyResources(Me.chkShowDlg, "chkShowDlg")
        Me.chkShowDlg.Name = "chkShowDlg"
        Me.chkShowDlg.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowDlg.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkShowDlg.Properties.Caption = resources.GetString("chkShowDlg.Properties.Caption")
        '
        'chkInclFlder
        '
        resources.ApplyResources(Me.chkInclFlder, "chkInclFlder")
        Me.chkInclFlder.Name = "chkInclFlder"
        Me.chkInclFlder.Properties.Caption = resources.GetString("chkInclFlder.Properties.Caption")
        '
        'chkOpenFile
        '
        resources.ApplyResources(Me.chkOpenFile, "chkOpenFile")
        Me.chkOpenFile.Name = "chkOpenFile"
        Me.chkOpenFile.Properties.Caption = resources.GetString("chkOpenFile.Properties.Caption")
        '
        'rbtnOpen
        '
        resources.ApplyResources(Me.rbtnOpen, "rbtnOpen")
        Me.rbtnOpen.Name = "rbtnOpen"
        Me.rbtnOpen.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnOpen.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnOpen.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnOpen.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rbtnOpen.Properties.Items"), resources.GetString("rbtnOpen.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rbtnOpen.Properties.Items2"), resources.GetString("rbtnOpen.Properties.Items3"))})
        '
        'grpCheckoutLocation
        '
        Me.grpCheckoutLocation.AllowHtmlText = True
        Me.grpCheckoutLocation.Controls.Add(Me.btnBrowse)
        Me.grpCheckoutLocation.Controls.Add(Me.txtChkFld)
        resources.ApplyResources(Me.grpCheckoutLocation, "grpCheckoutLocation")
        Me.grpCheckoutLocation.Name = "grpCheckoutLocation"
        '
        'btnBrowse
        '
        resources.ApplyResources(Me.btnBrowse, "btnBrowse")
        Me.btnBrowse.Name = "btnBrowse"
        '
        'txtChkFld
        '
        resources.ApplyResources(Me.txtChkFld, "txtChkFld")
        Me.txtChkFld.Name = "txtChkFld"
        Me.txtChkFld.Properties.MaxLength = 254
        '
        'tpOthers
        '
        resources.ApplyResources(Me.tpOthers, "tpOthers")
        Me.tpOthers.Controls.Add(Me.gcReinstallPrinter)
        Me.tpOthers.Controls.Add(Me.GroupControl1)
        Me.tpOthers.Controls.Add(Me.gpLeftPanelMode)
        Me.tpOthers.Controls.Add(Me.GroupControl3)
        Me.tpOthers.Controls.Add(Me.GroupControl5)
        Me.tpOthers.Controls.Add(Me.grpAuditTrail)
        Me.tpOthers.Name = "tpOthers"
        '
        'gcReinstallPrinter
        '
        Me.gcReinstallPrinter.AllowHtmlText = True
        Me.gcReinstallPrinter.Controls.Add(Me.btnReinstall)
        Me.gcReinstallPrinter.Controls.Add(Me.LabelControl3)
        resources.ApplyResources(Me.gcReinstallPrinter, "gcReinstallPrinter")
        Me.gcReinstallPrinter.Name = "gcReinstallPrinter"
        '
        'btnReinstall
        '
        resources.ApplyResources(Me.btnReinstall, "btnReinstall")
        Me.btnReinstall.Name = "btnReinstall"
        '
        'LabelControl3
        '
        resources.ApplyResources(Me.LabelControl3, "LabelControl3")
        Me.LabelControl3.Name = "LabelControl3"
        '
        'GroupControl1
        '
        Me.GroupControl1.AllowHtmlText = True
        Me.GroupControl1.Controls.Add(Me.LabelControl24)
        Me.GroupControl1.Controls.Add(Me.btnUpdateProtocol)
        Me.GroupControl1.Controls.Add(Me.chkDVRLOpenDoc)
        Me.GroupControl1.Controls.Add(Me.chkDVRLOpenLocation)
        resources.ApplyResources(Me.GroupControl1, "GroupControl1")
        Me.GroupControl1.Name = "GroupControl1"
        '
        'LabelControl24
        '
        resources.ApplyResources(Me.LabelControl24, "LabelControl24")
        Me.LabelControl24.Name = "LabelControl24"
        '
        'btnUpdateProtocol
        '
        resources.ApplyResources(Me.btnUpdateProtocol, "btnUpdateProtocol")
        Me.btnUpdateProtocol.Name = "btnUpdateProtocol"
        '
        'chkDVRLOpenDoc
        '
        resources.ApplyResources(Me.chkDVRLOpenDoc, "chkDVRLOpenDoc")
        Me.chkDVRLOpenDoc.Name = "chkDVRLOpenDoc"
        Me.chkDVRLOpenDoc.Properties.Caption = resources.GetString("chkDVRLOpenDoc.Properties.Caption")
        '
        'chkDVRLOpenLocation
        '
        resources.ApplyResources(Me.chkDVRLOpenLocation, "chkDVRLOpenLocation")
        Me.chkDVRLOpenLocation.Name = "chkDVRLOpenLocation"
        Me.chkDVRLOpenLocation.Properties.Caption = resources.GetString("chkDVRLOpenLocation.Properties.Caption")
        '
        'gpLeftPanelMode
        '
        Me.gpLeftPanelMode.AllowHtmlText = True
        Me.gpLeftPanelMode.Controls.Add(Me.chklstLeftPanelNode)
        resources.ApplyResources(Me.gpLeftPanelMode, "gpLeftPanelMode")
        Me.gpLeftPanelMode.Name = "gpLeftPanelMode"
        '
        'chklstLeftPanelNode
        '
        Me.chklstLeftPanelNode.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.chklstLeftPanelNode.Appearance.Options.UseBackColor = True
        Me.chklstLeftPanelNode.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.chklstLeftPanelNode.CheckOnClick = True
        Me.chklstLeftPanelNode.ColumnWidth = 120
        Me.chklstLeftPanelNode.Cursor = System.Windows.Forms.Cursors.Default
        Me.chklstLeftPanelNode.ItemAutoHeight = True
        Me.chklstLeftPanelNode.ItemPadding = New System.Windows.Forms.Padding(1)
        Me.chklstLeftPanelNode.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetObject("chklstLeftPanelNode.Items"), resources.GetString("chklstLeftPanelNode.Items1")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetObject("chklstLeftPanelNode.Items2"), resources.GetString("chklstLeftPanelNode.Items3")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetObject("chklstLeftPanelNode.Items4"), resources.GetString("chklstLeftPanelNode.Items5")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetObject("chklstLeftPanelNode.Items6"), resources.GetString("chklstLeftPanelNode.Items7"))})
        resources.ApplyResources(Me.chklstLeftPanelNode, "chklstLeftPanelNode")
        Me.chklstLeftPanelNode.MultiColumn = True
        Me.chklstLeftPanelNode.Name = "chklstLeftPanelNode"
        Me.chklstLeftPanelNode.ShowFocusRect = False
        '
        'GroupControl3
        '
        Me.GroupControl3.Controls.Add(Me.chknotfyexit)
        resources.ApplyResources(Me.GroupControl3, "GroupControl3")
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.ShowCaption = False
        '
        'chknotfyexit
        '
        resources.ApplyResources(Me.chknotfyexit, "chknotfyexit")
        Me.chknotfyexit.Name = "chknotfyexit"
        Me.chknotfyexit.Properties.Caption = resources.GetString("chknotfyexit.Properties.Caption")
        '
        'GroupControl5
        '
        Me.GroupControl5.AllowHtmlText = True
        Me.GroupControl5.Controls.Add(Me.btntemplocation)
        Me.GroupControl5.Controls.Add(Me.LabelControl14)
        Me.GroupControl5.Controls.Add(Me.LabelControl2)
        Me.GroupControl5.Controls.Add(Me.btnClearTemp)
        resources.ApplyResources(Me.GroupControl5, "GroupControl5")
        Me.GroupControl5.Name = "GroupControl5"
        '
        'btntemplocation
        '
        resources.ApplyResources(Me.btntemplocation, "btntemplocation")
        Me.btntemplocation.Name = "btntemplocation"
        Me.btntemplocation.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.btntemplocation.Properties.MaxLength = 254
        '
        'LabelControl14
        '
        resources.ApplyResources(Me.LabelControl14, "LabelControl14")
        Me.LabelControl14.Name = "LabelControl14"
        '
        'LabelControl2
        '
        resources.ApplyResources(Me.LabelControl2, "LabelControl2")
        Me.LabelControl2.Name = "LabelControl2"
        '
        'btnClearTemp
        '
        resources.ApplyResources(Me.btnClearTemp, "btnClearTemp")
        Me.btnClearTemp.Name = "btnClearTemp"
        '
        'grpAuditTrail
        '
        Me.grpAuditTrail.AppearanceCaption.Font = CType(resources.GetObject("grpAuditTrail.AppearanceCaption.Font"), System.Drawing.Font)
        Me.grpAuditTrail.AppearanceCaption.Options.UseFont = True
        Me.grpAuditTrail.Controls.Add(Me.btnQuery)
        Me.grpAuditTrail.Controls.Add(Me.lblAuditTrail)
        resources.ApplyResources(Me.grpAuditTrail, "grpAuditTrail")
        Me.grpAuditTrail.Name = "grpAuditTrail"
        '
        'btnQuery
        '
        resources.ApplyResources(Me.btnQuery, "btnQuery")
        Me.btnQuery.Name = "btnQuery"
        '
        'lblAuditTrail
        '
        resources.ApplyResources(Me.lblAuditTrail, "lblAuditTrail")
        Me.lblAuditTrail.Name = "lblAuditTrail"
        '
        'tpImport
        '
        Me.tpImport.Controls.Add(Me.GroupControl6)
        Me.tpImport.Controls.Add(Me.gcCollectFolder)
        Me.tpImport.Controls.Add(Me.gcDropFolder)
        Me.tpImport.Controls.Add(Me.gcImport)
        Me.tpImport.Name = "tpImport"
        resources.ApplyResources(Me.tpImport, "tpImport")
        '
        'GroupControl6
        '
        Me.GroupControl6.AllowHtmlText = True
        Me.GroupControl6.Controls.Add(Me.spnRecent)
        Me.GroupControl6.Controls.Add(Me.spnTopIndex)
        Me.GroupControl6.Controls.Add(Me.LabelControl23)
        Me.GroupControl6.Controls.Add(Me.LabelControl22)
        resources.ApplyResources(Me.GroupControl6, "GroupControl6")
        Me.GroupControl6.Name = "GroupControl6"
        '
        'spnRecent
        '
        resources.ApplyResources(Me.spnRecent, "spnRecent")
        Me.spnRecent.Name = "spnRecent"
        Me.spnRecent.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnRecent.Properties.IsFloatValue = False
        Me.spnRecent.Properties.MaskSettings.Set("mask", "N00")
        Me.spnRecent.Properties.MaxValue = New Decimal(New Integer() {50, 0, 0, 0})
        Me.spnRecent.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnRecent.Properties.ValidateOnEnterKey = True
        '
        'spnTopIndex
        '
        resources.ApplyResources(Me.spnTopIndex, "spnTopIndex")
        Me.spnTopIndex.Name = "spnTopIndex"
        Me.spnTopIndex.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnTopIndex.Properties.IsFloatValue = False
        Me.spnTopIndex.Properties.MaskSettings.Set("mask", "N00")
        Me.spnTopIndex.Properties.MaxValue = New Decimal(New Integer() {5, 0, 0, 0})
        Me.spnTopIndex.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnTopIndex.Properties.ValidateOnEnterKey = True
        '
        'LabelControl23
        '
        resources.ApplyResources(Me.LabelControl23, "LabelControl23")
        Me.LabelControl23.Name = "LabelControl23"
        '
        'LabelControl22
        '
        resources.ApplyResources(Me.LabelControl22, "LabelControl22")
        Me.LabelControl22.Name = "LabelControl22"
        '
        'gcCollectFolder
        '
        Me.gcCollectFolder.AllowHtmlText = True
        Me.gcCollectFolder.Controls.Add(Me.cmdDeleteLWF)
        Me.gcCollectFolder.Controls.Add(Me.cmdEditLWF)
        Me.gcCollectFolder.Controls.Add(Me.cmdAddLWF)
        Me.gcCollectFolder.Controls.Add(Me.gdCollectFolder)
        resources.ApplyResources(Me.gcCollectFolder, "gcCollectFolder")
        Me.gcCollectFolder.Name = "gcCollectFolder"
        '
        'cmdDeleteLWF
        '
        Me.cmdDeleteLWF.AllowFocus = False
        Me.cmdDeleteLWF.ImageOptions.Image = CType(resources.GetObject("cmdDeleteLWF.ImageOptions.Image"), System.Drawing.Image)
        Me.cmdDeleteLWF.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
        resources.ApplyResources(Me.cmdDeleteLWF, "cmdDeleteLWF")
        Me.cmdDeleteLWF.Name = "cmdDeleteLWF"
        '
        'cmdEditLWF
        '
        Me.cmdEditLWF.AllowFocus = False
        Me.cmdEditLWF.ImageOptions.Image = CType(resources.GetObject("cmdEditLWF.ImageOptions.Image"), System.Drawing.Image)
        Me.cmdEditLWF.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
        resources.ApplyResources(Me.cmdEditLWF, "cmdEditLWF")
        Me.cmdEditLWF.Name = "cmdEditLWF"
        '
        'cmdAddLWF
        '
        Me.cmdAddLWF.AllowFocus = False
        resources.ApplyResources(Me.cmdAddLWF, "cmdAddLWF")
        Me.cmdAddLWF.ImageOptions.Image = CType(resources.GetObject("cmdAddLWF.ImageOptions.Image"), System.Drawing.Image)
        Me.cmdAddLWF.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
        Me.cmdAddLWF.Name = "cmdAddLWF"
        '
        'gdCollectFolder
        '
        resources.ApplyResources(Me.gdCollectFolder, "gdCollectFolder")
        Me.gdCollectFolder.MainView = Me.gvCollectFolder
        Me.gdCollectFolder.Name = "gdCollectFolder"
        Me.gdCollectFolder.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvCollectFolder})
        '
        'gvCollectFolder
        '
        Me.gvCollectFolder.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
        Me.gvCollectFolder.GridControl = Me.gdCollectFolder
        Me.gvCollectFolder.Name = "gvCollectFolder"
        Me.gvCollectFolder.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvCollectFolder.OptionsBehavior.Editable = False
        Me.gvCollectFolder.OptionsCustomization.AllowColumnMoving = False
        Me.gvCollectFolder.OptionsCustomization.AllowFilter = False
        Me.gvCollectFolder.OptionsCustomization.AllowGroup = False
        Me.gvCollectFolder.OptionsCustomization.AllowSort = False
        Me.gvCollectFolder.OptionsMenu.EnableColumnMenu = False
        Me.gvCollectFolder.OptionsMenu.EnableFooterMenu = False
        Me.gvCollectFolder.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvCollectFolder.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvCollectFolder.OptionsView.ShowDetailButtons = False
        Me.gvCollectFolder.OptionsView.ShowGroupPanel = False
        Me.gvCollectFolder.OptionsView.ShowIndicator = False
        '
        'gcDropFolder
        '
        Me.gcDropFolder.AllowHtmlText = True
        Me.gcDropFolder.Controls.Add(Me.cmbDropLoc)
        Me.gcDropFolder.Controls.Add(Me.chkDropfolder)
        Me.gcDropFolder.Controls.Add(Me.LabelControl1)
        resources.ApplyResources(Me.gcDropFolder, "gcDropFolder")
        Me.gcDropFolder.Name = "gcDropFolder"
        '
        'cmbDropLoc
        '
        resources.ApplyResources(Me.cmbDropLoc, "cmbDropLoc")
        Me.cmbDropLoc.Name = "cmbDropLoc"
        Me.cmbDropLoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbDropLoc.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbDropLoc.Properties.Items.AddRange(New Object() {resources.GetString("cmbDropLoc.Properties.Items"), resources.GetString("cmbDropLoc.Properties.Items1")})
        Me.cmbDropLoc.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'chkDropfolder
        '
        resources.ApplyResources(Me.chkDropfolder, "chkDropfolder")
        Me.chkDropfolder.Name = "chkDropfolder"
        Me.chkDropfolder.Properties.AllowFocused = False
        Me.chkDropfolder.Properties.AutoHeight = CType(resources.GetObject("chkDropfolder.Properties.AutoHeight"), Boolean)
        Me.chkDropfolder.Properties.Caption = resources.GetString("chkDropfolder.Properties.Caption")
        Me.chkDropfolder.Properties.GlyphAlignment = CType(resources.GetObject("chkDropfolder.Properties.GlyphAlignment"), DevExpress.Utils.HorzAlignment)
        '
        'LabelControl1
        '
        Me.LabelControl1.AllowHtmlString = True
        Me.LabelControl1.Appearance.Options.UseTextOptions = True
        Me.LabelControl1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'gcImport
        '
        Me.gcImport.AllowHtmlText = True
        Me.gcImport.Controls.Add(Me.rdDefaultImportBehaviour)
        Me.gcImport.Controls.Add(Me.LabelControl7)
        Me.gcImport.Controls.Add(Me.chkImportKeepSysDate)
        Me.gcImport.Controls.Add(Me.chkImportDeleteSource)
        resources.ApplyResources(Me.gcImport, "gcImport")
        Me.gcImport.Name = "gcImport"
        '
        'rdDefaultImportBehaviour
        '
        resources.ApplyResources(Me.rdDefaultImportBehaviour, "rdDefaultImportBehaviour")
        Me.rdDefaultImportBehaviour.Name = "rdDefaultImportBehaviour"
        Me.rdDefaultImportBehaviour.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdDefaultImportBehaviour.Properties.Appearance.Options.UseBackColor = True
        Me.rdDefaultImportBehaviour.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdDefaultImportBehaviour.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdDefaultImportBehaviour.Properties.Items"), resources.GetString("rdDefaultImportBehaviour.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdDefaultImportBehaviour.Properties.Items2"), resources.GetString("rdDefaultImportBehaviour.Properties.Items3"))})
        '
        'LabelControl7
        '
        resources.ApplyResources(Me.LabelControl7, "LabelControl7")
        Me.LabelControl7.Name = "LabelControl7"
        '
        'chkImportKeepSysDate
        '
        resources.ApplyResources(Me.chkImportKeepSysDate, "chkImportKeepSysDate")
        Me.chkImportKeepSysDate.Name = "chkImportKeepSysDate"
        Me.chkImportKeepSysDate.Properties.AllowFocused = False
        Me.chkImportKeepSysDate.Properties.Caption = resources.GetString("chkImportKeepSysDate.Properties.Caption")
        '
        'chkImportDeleteSource
        '
        resources.ApplyResources(Me.chkImportDeleteSource, "chkImportDeleteSource")
        Me.chkImportDeleteSource.Name = "chkImportDeleteSource"
        Me.chkImportDeleteSource.Properties.AllowFocused = False
        Me.chkImportDeleteSource.Properties.Caption = resources.GetString("chkImportDeleteSource.Properties.Caption")
        '
        'tpEmailAlerts
        '
        Me.tpEmailAlerts.Controls.Add(Me.gpGeneralNotification)
        Me.tpEmailAlerts.Controls.Add(Me.gpEmailAlert)
        Me.tpEmailAlerts.Name = "tpEmailAlerts"
        resources.ApplyResources(Me.tpEmailAlerts, "tpEmailAlerts")
        '
        'gpGeneralNotification
        '
        Me.gpGeneralNotification.AllowHtmlText = True
        Me.gpGeneralNotification.Controls.Add(Me.spnPopupWaitDelay)
        Me.gpGeneralNotification.Controls.Add(Me.LabelControl20)
        Me.gpGeneralNotification.Controls.Add(Me.LabelControl19)
        Me.gpGeneralNotification.Controls.Add(Me.chkGenAlertNotification)
        Me.gpGeneralNotification.Controls.Add(Me.chkGenAlertEmail)
        resources.ApplyResources(Me.gpGeneralNotification, "gpGeneralNotification")
        Me.gpGeneralNotification.Name = "gpGeneralNotification"
        '
        'spnPopupWaitDelay
        '
        resources.ApplyResources(Me.spnPopupWaitDelay, "spnPopupWaitDelay")
        Me.spnPopupWaitDelay.Name = "spnPopupWaitDelay"
        Me.spnPopupWaitDelay.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("spnPopupWaitDelay.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.spnPopupWaitDelay.Properties.MaxValue = New Decimal(New Integer() {5000000, 0, 0, 0})
        Me.spnPopupWaitDelay.Properties.MinValue = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'LabelControl20
        '
        Me.LabelControl20.AllowHtmlString = True
        resources.ApplyResources(Me.LabelControl20, "LabelControl20")
        Me.LabelControl20.Name = "LabelControl20"
        '
        'LabelControl19
        '
        resources.ApplyResources(Me.LabelControl19, "LabelControl19")
        Me.LabelControl19.Name = "LabelControl19"
        '
        'chkGenAlertNotification
        '
        resources.ApplyResources(Me.chkGenAlertNotification, "chkGenAlertNotification")
        Me.chkGenAlertNotification.Name = "chkGenAlertNotification"
        Me.chkGenAlertNotification.Properties.Caption = resources.GetString("chkGenAlertNotification.Properties.Caption")
        '
        'chkGenAlertEmail
        '
        resources.ApplyResources(Me.chkGenAlertEmail, "chkGenAlertEmail")
        Me.chkGenAlertEmail.Name = "chkGenAlertEmail"
        Me.chkGenAlertEmail.Properties.Caption = resources.GetString("chkGenAlertEmail.Properties.Caption")
        '
        'gpEmailAlert
        '
        Me.gpEmailAlert.AllowHtmlText = True
        Me.gpEmailAlert.Controls.Add(Me.cmdAddNew)
        Me.gpEmailAlert.Controls.Add(Me.cmdDelete)
        Me.gpEmailAlert.Controls.Add(Me.cmbEdit)
        Me.gpEmailAlert.Controls.Add(Me.gdAlert)
        Me.gpEmailAlert.Controls.Add(Me.lblAlert)
        Me.gpEmailAlert.Controls.Add(Me.LabelControl4)
        resources.ApplyResources(Me.gpEmailAlert, "gpEmailAlert")
        Me.gpEmailAlert.Name = "gpEmailAlert"
        '
        'cmdDelete
        '
        resources.ApplyResources(Me.cmdDelete, "cmdDelete")
        Me.cmdDelete.Name = "cmdDelete"
        '
        'cmbEdit
        '
        resources.ApplyResources(Me.cmbEdit, "cmbEdit")
        Me.cmbEdit.Name = "cmbEdit"
        '
        'gdAlert
        '
        resources.ApplyResources(Me.gdAlert, "gdAlert")
        Me.gdAlert.MainView = Me.gvAlert
        Me.gdAlert.Name = "gdAlert"
        Me.gdAlert.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAlert})
        '
        'gvAlert
        '
        Me.gvAlert.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
        Me.gvAlert.GridControl = Me.gdAlert
        Me.gvAlert.Name = "gvAlert"
        Me.gvAlert.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvAlert.OptionsCustomization.AllowColumnMoving = False
        Me.gvAlert.OptionsCustomization.AllowFilter = False
        Me.gvAlert.OptionsCustomization.AllowQuickHideColumns = False
        Me.gvAlert.OptionsCustomization.AllowSort = False
        Me.gvAlert.OptionsMenu.EnableColumnMenu = False
        Me.gvAlert.OptionsMenu.EnableFooterMenu = False
        Me.gvAlert.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvAlert.OptionsNavigation.EnterMoveNextColumn = True
        Me.gvAlert.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvAlert.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvAlert.OptionsView.ShowGroupPanel = False
        Me.gvAlert.OptionsView.ShowIndicator = False
        '
        'lblAlert
        '
        Me.lblAlert.AllowHtmlString = True
        Me.lblAlert.Appearance.Options.UseTextOptions = True
        Me.lblAlert.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        resources.ApplyResources(Me.lblAlert, "lblAlert")
        Me.lblAlert.Name = "lblAlert"
        '
        'LabelControl4
        '
        resources.ApplyResources(Me.LabelControl4, "LabelControl4")
        Me.LabelControl4.Name = "LabelControl4"
        '
        'tpWorkflow
        '
        Me.tpWorkflow.Controls.Add(Me.tcWorkflow)
        Me.tpWorkflow.Name = "tpWorkflow"
        resources.ApplyResources(Me.tpWorkflow, "tpWorkflow")
        '
        'tcWorkflow
        '
        resources.ApplyResources(Me.tcWorkflow, "tcWorkflow")
        Me.tcWorkflow.Name = "tcWorkflow"
        Me.tcWorkflow.SelectedTabPage = Me.tpWFEmailAlert
        Me.tcWorkflow.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpWFEmailAlert, Me.tpWFDelegate})
        '
        'tpWFEmailAlert
        '
        Me.tpWFEmailAlert.Controls.Add(Me.pnlAlert1)
        Me.tpWFEmailAlert.Controls.Add(Me.LabelControl15)
        Me.tpWFEmailAlert.Controls.Add(Me.pnlWFAlert)
        Me.tpWFEmailAlert.Controls.Add(Me.chkUseNotification)
        Me.tpWFEmailAlert.Controls.Add(Me.chkUseEmailAlert)
        Me.tpWFEmailAlert.Controls.Add(Me.LabelControl17)
        Me.tpWFEmailAlert.Controls.Add(Me.LabelControl12)
        Me.tpWFEmailAlert.Controls.Add(Me.tmDue)
        Me.tpWFEmailAlert.Controls.Add(Me.chkTaskCompleted)
        Me.tpWFEmailAlert.Controls.Add(Me.spinRemindBefore)
        Me.tpWFEmailAlert.Controls.Add(Me.chkEnableReminder)
        Me.tpWFEmailAlert.Controls.Add(Me.LabelControl5)
        Me.tpWFEmailAlert.Name = "tpWFEmailAlert"
        resources.ApplyResources(Me.tpWFEmailAlert, "tpWFEmailAlert")
        '
        'pnlAlert1
        '
        Me.pnlAlert1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlAlert1.Controls.Add(Me.chkAlert)
        Me.pnlAlert1.Controls.Add(Me.cmbNotifyType)
        Me.pnlAlert1.Controls.Add(Me.cmbDay)
        Me.pnlAlert1.Controls.Add(Me.lblAt)
        Me.pnlAlert1.Controls.Add(Me.cmbAlertTime)
        resources.ApplyResources(Me.pnlAlert1, "pnlAlert1")
        Me.pnlAlert1.Name = "pnlAlert1"
        '
        'chkAlert
        '
        resources.ApplyResources(Me.chkAlert, "chkAlert")
        Me.chkAlert.Name = "chkAlert"
        Me.chkAlert.Properties.Caption = resources.GetString("chkAlert.Properties.Caption")
        '
        'cmbNotifyType
        '
        resources.ApplyResources(Me.cmbNotifyType, "cmbNotifyType")
        Me.cmbNotifyType.Name = "cmbNotifyType"
        Me.cmbNotifyType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbNotifyType.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbNotifyType.Properties.Items.AddRange(New Object() {resources.GetString("cmbNotifyType.Properties.Items"), resources.GetString("cmbNotifyType.Properties.Items1")})
        Me.cmbNotifyType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'cmbDay
        '
        resources.ApplyResources(Me.cmbDay, "cmbDay")
        Me.cmbDay.Name = "cmbDay"
        Me.cmbDay.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbDay.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbDay.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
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
        'LabelControl15
        '
        resources.ApplyResources(Me.LabelControl15, "LabelControl15")
        Me.LabelControl15.Name = "LabelControl15"
        '
        'pnlWFAlert
        '
        Me.pnlWFAlert.Controls.Add(Me.chkWFManageAllEvents)
        Me.pnlWFAlert.Controls.Add(Me.chkNewTaskToMe)
        Me.pnlWFAlert.Controls.Add(Me.chkWFInitiatedAllEvents)
        Me.pnlWFAlert.Controls.Add(Me.chkWFManageCompleted)
        Me.pnlWFAlert.Controls.Add(Me.chkWFInitiatedCompleted)
        Me.pnlWFAlert.Controls.Add(Me.chkWFAssignedTomeCancelled)
        Me.pnlWFAlert.Controls.Add(Me.chkTaskOverduetoMe)
        resources.ApplyResources(Me.pnlWFAlert, "pnlWFAlert")
        Me.pnlWFAlert.Name = "pnlWFAlert"
        '
        'chkWFManageAllEvents
        '
        resources.ApplyResources(Me.chkWFManageAllEvents, "chkWFManageAllEvents")
        Me.chkWFManageAllEvents.Name = "chkWFManageAllEvents"
        Me.chkWFManageAllEvents.Properties.Caption = resources.GetString("chkWFManageAllEvents.Properties.Caption")
        '
        'chkNewTaskToMe
        '
        resources.ApplyResources(Me.chkNewTaskToMe, "chkNewTaskToMe")
        Me.chkNewTaskToMe.Name = "chkNewTaskToMe"
        Me.chkNewTaskToMe.Properties.Caption = resources.GetString("chkNewTaskToMe.Properties.Caption")
        '
        'chkWFInitiatedAllEvents
        '
        resources.ApplyResources(Me.chkWFInitiatedAllEvents, "chkWFInitiatedAllEvents")
        Me.chkWFInitiatedAllEvents.Name = "chkWFInitiatedAllEvents"
        Me.chkWFInitiatedAllEvents.Properties.Caption = resources.GetString("chkWFInitiatedAllEvents.Properties.Caption")
        '
        'chkWFManageCompleted
        '
        resources.ApplyResources(Me.chkWFManageCompleted, "chkWFManageCompleted")
        Me.chkWFManageCompleted.Name = "chkWFManageCompleted"
        Me.chkWFManageCompleted.Properties.Caption = resources.GetString("chkWFManageCompleted.Properties.Caption")
        '
        'chkWFInitiatedCompleted
        '
        resources.ApplyResources(Me.chkWFInitiatedCompleted, "chkWFInitiatedCompleted")
        Me.chkWFInitiatedCompleted.Name = "chkWFInitiatedCompleted"
        Me.chkWFInitiatedCompleted.Properties.Caption = resources.GetString("chkWFInitiatedCompleted.Properties.Caption")
        '
        'chkWFAssignedTomeCancelled
        '
        resources.ApplyResources(Me.chkWFAssignedTomeCancelled, "chkWFAssignedTomeCancelled")
        Me.chkWFAssignedTomeCancelled.Name = "chkWFAssignedTomeCancelled"
        Me.chkWFAssignedTomeCancelled.Properties.Caption = resources.GetString("chkWFAssignedTomeCancelled.Properties.Caption")
        '
        'chkTaskOverduetoMe
        '
        resources.ApplyResources(Me.chkTaskOverduetoMe, "chkTaskOverduetoMe")
        Me.chkTaskOverduetoMe.Name = "chkTaskOverduetoMe"
        Me.chkTaskOverduetoMe.Properties.Caption = resources.GetString("chkTaskOverduetoMe.Properties.Caption")
        '
        'chkUseNotification
        '
        resources.ApplyResources(Me.chkUseNotification, "chkUseNotification")
        Me.chkUseNotification.Name = "chkUseNotification"
        Me.chkUseNotification.Properties.Caption = resources.GetString("chkUseNotification.Properties.Caption")
        '
        'chkUseEmailAlert
        '
        resources.ApplyResources(Me.chkUseEmailAlert, "chkUseEmailAlert")
        Me.chkUseEmailAlert.Name = "chkUseEmailAlert"
        Me.chkUseEmailAlert.Properties.Caption = resources.GetString("chkUseEmailAlert.Properties.Caption")
        '
        'LabelControl17
        '
        resources.ApplyResources(Me.LabelControl17, "LabelControl17")
        Me.LabelControl17.Name = "LabelControl17"
        '
        'LabelControl12
        '
        resources.ApplyResources(Me.LabelControl12, "LabelControl12")
        Me.LabelControl12.Name = "LabelControl12"
        '
        'tmDue
        '
        resources.ApplyResources(Me.tmDue, "tmDue")
        Me.tmDue.Name = "tmDue"
        Me.tmDue.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.tmDue.Properties.Mask.EditMask = resources.GetString("tmDue.Properties.Mask.EditMask")
        '
        'chkTaskCompleted
        '
        resources.ApplyResources(Me.chkTaskCompleted, "chkTaskCompleted")
        Me.chkTaskCompleted.Name = "chkTaskCompleted"
        Me.chkTaskCompleted.Properties.Caption = resources.GetString("chkTaskCompleted.Properties.Caption")
        '
        'spinRemindBefore
        '
        resources.ApplyResources(Me.spinRemindBefore, "spinRemindBefore")
        Me.spinRemindBefore.Name = "spinRemindBefore"
        Me.spinRemindBefore.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spinRemindBefore.Properties.Mask.EditMask = resources.GetString("spinRemindBefore.Properties.Mask.EditMask")
        Me.spinRemindBefore.Properties.MaxValue = New Decimal(New Integer() {365, 0, 0, 0})
        '
        'chkEnableReminder
        '
        resources.ApplyResources(Me.chkEnableReminder, "chkEnableReminder")
        Me.chkEnableReminder.Name = "chkEnableReminder"
        Me.chkEnableReminder.Properties.Caption = resources.GetString("chkEnableReminder.Properties.Caption")
        '
        'LabelControl5
        '
        resources.ApplyResources(Me.LabelControl5, "LabelControl5")
        Me.LabelControl5.Name = "LabelControl5"
        '
        'tpWFDelegate
        '
        Me.tpWFDelegate.Controls.Add(Me.cmbUser)
        Me.tpWFDelegate.Controls.Add(Me.LabelControl11)
        Me.tpWFDelegate.Controls.Add(Me.LabelControl10)
        Me.tpWFDelegate.Controls.Add(Me.dtDlgTodt)
        Me.tpWFDelegate.Controls.Add(Me.LabelControl9)
        Me.tpWFDelegate.Controls.Add(Me.LabelControl6)
        Me.tpWFDelegate.Controls.Add(Me.ChkDelegate)
        Me.tpWFDelegate.Controls.Add(Me.dtDlgFromDt)
        Me.tpWFDelegate.Name = "tpWFDelegate"
        resources.ApplyResources(Me.tpWFDelegate, "tpWFDelegate")
        '
        'cmbUser
        '
        resources.ApplyResources(Me.cmbUser, "cmbUser")
        Me.cmbUser.Name = "cmbUser"
        Me.cmbUser.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbUser.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        '
        'LabelControl11
        '
        Me.LabelControl11.AllowHtmlString = True
        resources.ApplyResources(Me.LabelControl11, "LabelControl11")
        Me.LabelControl11.Name = "LabelControl11"
        '
        'LabelControl10
        '
        resources.ApplyResources(Me.LabelControl10, "LabelControl10")
        Me.LabelControl10.Name = "LabelControl10"
        '
        'dtDlgTodt
        '
        resources.ApplyResources(Me.dtDlgTodt, "dtDlgTodt")
        Me.dtDlgTodt.Name = "dtDlgTodt"
        Me.dtDlgTodt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("dtDlgTodt.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtDlgTodt.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        '
        'LabelControl9
        '
        Me.LabelControl9.AllowHtmlString = True
        Me.LabelControl9.Appearance.Options.UseTextOptions = True
        Me.LabelControl9.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl9.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        resources.ApplyResources(Me.LabelControl9, "LabelControl9")
        Me.LabelControl9.Name = "LabelControl9"
        '
        'LabelControl6
        '
        resources.ApplyResources(Me.LabelControl6, "LabelControl6")
        Me.LabelControl6.Name = "LabelControl6"
        '
        'ChkDelegate
        '
        resources.ApplyResources(Me.ChkDelegate, "ChkDelegate")
        Me.ChkDelegate.Name = "ChkDelegate"
        Me.ChkDelegate.Properties.Caption = resources.GetString("ChkDelegate.Properties.Caption")
        '
        'dtDlgFromDt
        '
        resources.ApplyResources(Me.dtDlgFromDt, "dtDlgFromDt")
        Me.dtDlgFromDt.Name = "dtDlgFromDt"
        Me.dtDlgFromDt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("dtDlgFromDt.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtDlgFromDt.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        '
        'cmdOk
        '
        resources.ApplyResources(Me.cmdOk, "cmdOk")
        Me.cmdOk.Name = "cmdOk"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        '
        'pnlGeneralRight
        '
        Me.pnlGeneralRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlGeneralRight.Controls.Add(Me.tcOptions)
        Me.pnlGeneralRight.Controls.Add(Me.pnlTitle)
        resources.ApplyResources(Me.pnlGeneralRight, "pnlGeneralRight")
        Me.pnlGeneralRight.Name = "pnlGeneralRight"
        '
        'cmdAddNew
        '
        resources.ApplyResources(Me.cmdAddNew, "cmdAddNew")
        Me.cmdAddNew.ImageOptions.Image = CType(resources.GetObject("cmdAddNew.ImageOptions.Image"), System.Drawing.Image)
        Me.cmdAddNew.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
        Me.cmdAddNew.Name = "cmdAddNew"
        '
        'imgIIService
        '
        resources.ApplyResources(Me.imgIIService, "imgIIService")
        Me.imgIIService.ImageStream = CType(resources.GetObject("imgIIService.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgIIService.Images.SetKeyName(0, "play_10.gif")
        Me.imgIIService.Images.SetKeyName(1, "play.png")
        Me.imgIIService.Images.SetKeyName(2, "restart.png")
        Me.imgIIService.Images.SetKeyName(3, "stop.png")
        Me.imgIIService.Images.SetKeyName(4, "play.png")
        Me.imgIIService.Images.SetKeyName(5, "stop.png")
        Me.imgIIService.Images.SetKeyName(6, "play.png")
        Me.imgIIService.Images.SetKeyName(7, "stop8x8.png")
        Me.imgIIService.Images.SetKeyName(8, "REFRESH.png")
        Me.imgIIService.Images.SetKeyName(9, "restartblue.png")
        Me.imgIIService.Images.SetKeyName(10, "play_dis.png")
        Me.imgIIService.Images.SetKeyName(11, "about_12x12.png")
        Me.imgIIService.Images.SetKeyName(12, "stopDisabled8x8.png")
        Me.imgIIService.Images.SetKeyName(13, "gear.gif")
        Me.imgIIService.Images.SetKeyName(14, "-1.png")
        Me.imgIIService.Images.SetKeyName(15, "sharelock.png")
        '
        'ImgUser
        '
        Me.ImgUser.ImageStream = CType(resources.GetObject("ImgUser.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImgUser.Images.SetKeyName(0, "user.png")
        Me.ImgUser.Images.SetKeyName(1, "group_1.png")
        '
        'dsKeyRegister
        '
        Me.dsKeyRegister.DataSetName = "dsKeyRegister"
        Me.dsKeyRegister.Tables.AddRange(New System.Data.DataTable() {Me.tblBase})
        '
        'tblBase
        '
        Me.tblBase.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2})
        Me.tblBase.TableName = "tblBase"
        '
        'DataColumn1
        '
        Me.DataColumn1.Caption = "Key"
        Me.DataColumn1.ColumnName = "Key"
        '
        'DataColumn2
        '
        Me.DataColumn2.Caption = "Value"
        Me.DataColumn2.ColumnName = "Value"
        Me.DataColumn2.DataType = GetType(UInteger)
        '
        'SimpleButton1
        '
        resources.ApplyResources(Me.SimpleButton1, "SimpleButton1")
        Me.SimpleButton1.Name = "SimpleButton1"
        '
        'frmOptions
        '
        Me.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.SimpleButton1)
        Me.Controls.Add(Me.pnlGeneralRight)
        Me.Controls.Add(Me.trvOptions)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmOptions"
        CType(Me.trvOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imglstOption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        CType(Me.tcOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcOptions.ResumeLayout(False)
        Me.tpIntegrations.ResumeLayout(False)
        CType(Me.grpSmartSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSmartSearch.ResumeLayout(False)
        Me.grpSmartSearch.PerformLayout()
        CType(Me.cmbKey.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leBaseKey.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl4.ResumeLayout(False)
        CType(Me.chkEnableAdobeR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMSOfficePlugins, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMSOfficePlugins.ResumeLayout(False)
        Me.grpMSOfficePlugins.PerformLayout()
        CType(Me.chkWord.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOutlook.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPowerpoint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExcel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIntegrateMSOffice.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl7.ResumeLayout(False)
        Me.GroupControl7.PerformLayout()
        CType(Me.executablePath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDocApp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpGeneral.ResumeLayout(False)
        CType(Me.grpDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDisplay.ResumeLayout(False)
        Me.grpDisplay.PerformLayout()
        CType(Me.chkEnableFindPanel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnFileSizeLimit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupContainerControlThemes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PopupContainerControlThemes.ResumeLayout(False)
        CType(Me.gdThemes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvThemes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        Me.PanelControl3.PerformLayout()
        CType(Me.chkRowColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEvenRows.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOddRows.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        CType(Me.popUpConThemes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.rdoView.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpStartup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpStartup.ResumeLayout(False)
        Me.grpStartup.PerformLayout()
        CType(Me.rdgDefaultEmailApp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnGridRefreshtime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableGridRefresh.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSortColumn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSpellCheck.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chklogout_Exit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkImageOpen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnIdleTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSysIdle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxStartMelranex.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPdfOpen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpGroupUser.ResumeLayout(False)
        CType(Me.tcGroupUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcGroupUser.ResumeLayout(False)
        Me.tpGroup.ResumeLayout(False)
        CType(Me.gdGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpUser.ResumeLayout(False)
        CType(Me.gdUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpTask.ResumeLayout(False)
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.chkTaskEmailAlertOwn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTaskEmailAlert.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFavouriteTaskUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFavouriteTaskUsers.ResumeLayout(False)
        Me.grpFavouriteTaskUsers.PerformLayout()
        CType(Me.lbMembers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDisplayTask, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDisplayTask.ResumeLayout(False)
        CType(Me.cbxSysTrayNotification.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxPopUpReminders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFileTasks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFileTasks.ResumeLayout(False)
        Me.grpFileTasks.PerformLayout()
        CType(Me.spinMarkDone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpProfileProp.ResumeLayout(False)
        CType(Me.tcProfileProp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcProfileProp.ResumeLayout(False)
        Me.tpProfile.ResumeLayout(False)
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpProperty.ResumeLayout(False)
        CType(Me.gdProperty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProperty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpCheckInOut.ResumeLayout(False)
        CType(Me.grpCheckIn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCheckIn.ResumeLayout(False)
        CType(Me.chkCheckinSub.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkKeepFilesChkOut.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDelFilesChkFold.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNewVer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCheckOut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCheckOut.ResumeLayout(False)
        Me.grpCheckOut.PerformLayout()
        CType(Me.txtExtension.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoOption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDblClickCheckout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkpdfeditor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowDlg.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInclFlder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOpenFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbtnOpen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCheckoutLocation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCheckoutLocation.ResumeLayout(False)
        CType(Me.txtChkFld.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpOthers.ResumeLayout(False)
        CType(Me.gcReinstallPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcReinstallPrinter.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.chkDVRLOpenDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDVRLOpenLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpLeftPanelMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpLeftPanelMode.ResumeLayout(False)
        CType(Me.chklstLeftPanelNode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        CType(Me.chknotfyexit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl5.ResumeLayout(False)
        Me.GroupControl5.PerformLayout()
        CType(Me.btntemplocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAuditTrail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAuditTrail.ResumeLayout(False)
        Me.tpImport.ResumeLayout(False)
        CType(Me.GroupControl6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl6.ResumeLayout(False)
        Me.GroupControl6.PerformLayout()
        CType(Me.spnRecent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnTopIndex.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcCollectFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcCollectFolder.ResumeLayout(False)
        CType(Me.gdCollectFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvCollectFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcDropFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcDropFolder.ResumeLayout(False)
        CType(Me.cmbDropLoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDropfolder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcImport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcImport.ResumeLayout(False)
        Me.gcImport.PerformLayout()
        CType(Me.rdDefaultImportBehaviour.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkImportKeepSysDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkImportDeleteSource.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpEmailAlerts.ResumeLayout(False)
        CType(Me.gpGeneralNotification, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpGeneralNotification.ResumeLayout(False)
        Me.gpGeneralNotification.PerformLayout()
        CType(Me.spnPopupWaitDelay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGenAlertNotification.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGenAlertEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gpEmailAlert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpEmailAlert.ResumeLayout(False)
        CType(Me.gdAlert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvAlert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpWorkflow.ResumeLayout(False)
        CType(Me.tcWorkflow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcWorkflow.ResumeLayout(False)
        Me.tpWFEmailAlert.ResumeLayout(False)
        Me.tpWFEmailAlert.PerformLayout()
        CType(Me.pnlAlert1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAlert1.ResumeLayout(False)
        CType(Me.chkAlert.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbNotifyType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAlertTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlWFAlert.ResumeLayout(False)
        CType(Me.chkWFManageAllEvents.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNewTaskToMe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFInitiatedAllEvents.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFManageCompleted.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFInitiatedCompleted.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFAssignedTomeCancelled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTaskOverduetoMe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseNotification.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseEmailAlert.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmDue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTaskCompleted.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spinRemindBefore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableReminder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpWFDelegate.ResumeLayout(False)
        Me.tpWFDelegate.PerformLayout()
        CType(Me.cmbUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDlgTodt.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDlgTodt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkDelegate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDlgFromDt.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDlgFromDt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlGeneralRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGeneralRight.ResumeLayout(False)
        CType(Me.imgIIService, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsKeyRegister, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tblBase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
