Partial Class frmServer
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents lblDbSizeValue As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDBSize As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnTotalFileProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnNewFilesUser As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl17 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnNewFilesCabinet As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl18 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbRange As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents dtTo As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dtFrom As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dtTo1 As DevExpress.XtraEditors.DateEdit
    Friend WithEvents cmbRange1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents dtFrom1 As DevExpress.XtraEditors.DateEdit
    Friend WithEvents SpellChecker1 As DevExpress.XtraSpellChecker.SpellChecker

    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Friend WithEvents tpService As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents btnStartAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnStopAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnRestartAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblUserCntCaption As DevExpress.XtraEditors.LabelControl
    Friend WithEvents hlnkLogOut As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents tpRepository As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lblRepository As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtRepository As DevExpress.XtraEditors.TextEdit
    Friend WithEvents tpLicence As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpOther As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lblVersions As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSigningInterface As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tpOCR As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lblOCRCaption As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblOCRStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblOCRPendingCaption As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblOCRPending As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnOCRrefresh As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tpFullText As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents chkFullText As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblIndexLocation As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtIndexLocation As DevExpress.XtraEditors.TextEdit
    Friend WithEvents tpAbout As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpUser As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lblServiceWarning As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblUserCnt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblUserCntAns As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gdUsers As DevExpress.XtraGrid.GridControl
    Friend WithEvents tpGroups As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents gdGroups As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvGroups As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents tpConcurrent As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents btnConcNew As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnConcActAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnConcDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tpConcAllUser As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpConcUsers As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lblConcUserCnt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tpConcADUsers As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpExternalUser As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents btnNewExtUser As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDelExtUser As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblExtUserCnt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tpAD As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpUserLog As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpUserDefaults As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpLoginSettings As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpProfile As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tcProfileProperty As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tpProfiles As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents gdProfile As DevExpress.XtraGrid.GridControl
    Friend WithEvents tpProperties As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents cmdAddProp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblExportProfile As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblExportType As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnExportTo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tpWatchFolder As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents gdWatchFolder As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvWatchFolder As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents tpAdvancedImport As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents btnNewAdvImp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdAdvancedImport As DevExpress.XtraGrid.GridControl
    Friend WithEvents tpWorkflow As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpArchiveDelete As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpEForm As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpDataExport As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents btnNewDataExport As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOpenTaskSchd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents tpEmailCapture As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents btnEmailSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tpAutoEmail As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents btnNewRule As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tpEmailLog As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lblPurge As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnExportLog As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents lblAttachments As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tpEmailAlert As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tpBackup As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lblBackupLoc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblIncrementalCaption As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSchLoc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblBackupSet As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSplit As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSchSplit As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblUserBackup As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tpRestore As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lblRestoreLoc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtRestoreLoc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents tpAuditTrail As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lblAuditUser As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbAuditUser As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents btnViewAudit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tpReports As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents btnOwnerReport As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnUserGroupListing As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tpDigitalCert As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lblCompanyCACaption As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblCompanyCA As DevExpress.XtraEditors.LabelControl
    Friend WithEvents hypAddcompca As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents tpDigitalCertCurrent As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents btnnewcertificate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAddUserCert As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnRevokeCert As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdDigCert_Current As DevExpress.XtraGrid.GridControl
    Friend WithEvents tpDigitalCertExpired As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents gdDigCert_Expired As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvDigCert_Expired As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents popOpen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popLogOutIn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popStartSer As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popStopSer As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popRestartSer As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnCSV As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPDF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnXLS As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnxlsx As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnXML As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popTray As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popExportLog As DevExpress.XtraBars.PopupMenu
    Friend WithEvents barManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents tcServer As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents rephypDigCert As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit

    ''' <summary>
    ''' The window: the page tree on the left, the pages (their headers hidden: the tree picks them) on
    ''' the right, the tray icon with its menu, and the picture editors of the service rows.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim nodeGroup As DevExpress.XtraTreeList.Nodes.TreeListNode
        Me.trvleft = New DevExpress.XtraTreeList.TreeList()
        Me.tcServer = New DevExpress.XtraTab.XtraTabControl()
        Me.dvpNotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.barManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.popTray = New DevExpress.XtraBars.PopupMenu(Me.barManager1)
        Me.popExportLog = New DevExpress.XtraBars.PopupMenu(Me.barManager1)
        Me.popOpen = New DevExpress.XtraBars.BarButtonItem(Me.barManager1, "Open")
        Me.popLogOutIn = New DevExpress.XtraBars.BarButtonItem(Me.barManager1, "Log Out")
        Me.popStartSer = New DevExpress.XtraBars.BarButtonItem(Me.barManager1, "Start Services")
        Me.popStopSer = New DevExpress.XtraBars.BarButtonItem(Me.barManager1, "Stop Services")
        Me.popRestartSer = New DevExpress.XtraBars.BarButtonItem(Me.barManager1, "Restart Services")
        Me.popExit = New DevExpress.XtraBars.BarButtonItem(Me.barManager1, "Exit")
        Me.btnCSV = New DevExpress.XtraBars.BarButtonItem(Me.barManager1, "CSV")
        Me.btnPDF = New DevExpress.XtraBars.BarButtonItem(Me.barManager1, "PDF")
        Me.btnXLS = New DevExpress.XtraBars.BarButtonItem(Me.barManager1, "XLS")
        Me.btnxlsx = New DevExpress.XtraBars.BarButtonItem(Me.barManager1, "XLSX")
        Me.btnXML = New DevExpress.XtraBars.BarButtonItem(Me.barManager1, "XML")
        Me.btnReport = New DevExpress.XtraBars.BarButtonItem(Me.barManager1, "Report")
        Me.ImageService = New DevExpress.Utils.ImageCollection(Me.components)
        Me.btnStart = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.btnStop = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.btnRestart = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.btnChangeLogon = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.chk = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.rephypDigCert = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.rephypSetTask = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.repRunAt = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.repStatus = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.FBDRepLocation = New System.Windows.Forms.FolderBrowserDialog()
        Me.SpellChecker1 = New DevExpress.XtraSpellChecker.SpellChecker()
        Me.tpService = New DevExpress.XtraTab.XtraTabPage()
        Me.btnStartAll = New DevExpress.XtraEditors.SimpleButton()
        Me.btnStopAll = New DevExpress.XtraEditors.SimpleButton()
        Me.btnRestartAll = New DevExpress.XtraEditors.SimpleButton()
        Me.btnLogout = New DevExpress.XtraEditors.SimpleButton()
        Me.btnExit = New DevExpress.XtraEditors.SimpleButton()
        Me.lblUserCntCaption = New DevExpress.XtraEditors.LabelControl()
        Me.lblusercount = New System.Windows.Forms.Label()
        Me.hlnkLogOut = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.gcServices = New DevExpress.XtraGrid.GridControl()
        Me.gvServices = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpRepository = New DevExpress.XtraTab.XtraTabPage()
        Me.lblRepository = New DevExpress.XtraEditors.LabelControl()
        Me.txtRepository = New DevExpress.XtraEditors.TextEdit()
        Me.tpLicence = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdDeactlivateKey = New DevExpress.XtraEditors.SimpleButton()
        Me.gcLicense = New DevExpress.XtraGrid.GridControl()
        Me.gvLicense = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpOther = New DevExpress.XtraTab.XtraTabPage()
        Me.lblVersions = New DevExpress.XtraEditors.LabelControl()
        Me.txtVersion = New DevExpress.XtraEditors.TextEdit()
        Me.chkExportFileName = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMsofficeSaveOverride = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMsOfficeSaveLocal = New DevExpress.XtraEditors.CheckEdit()
        Me.chkTifftoPdf = New DevExpress.XtraEditors.CheckEdit()
        Me.lblSigningInterface = New DevExpress.XtraEditors.LabelControl()
        Me.rdgSigningInterface = New DevExpress.XtraEditors.RadioGroup()
        Me.tpOCR = New DevExpress.XtraTab.XtraTabPage()
        Me.lblOCRCaption = New DevExpress.XtraEditors.LabelControl()
        Me.lblOCRStatus = New DevExpress.XtraEditors.LabelControl()
        Me.lblOCRPendingCaption = New DevExpress.XtraEditors.LabelControl()
        Me.lblOCRPending = New DevExpress.XtraEditors.LabelControl()
        Me.btnOCRrefresh = New DevExpress.XtraEditors.SimpleButton()
        Me.tpFullText = New DevExpress.XtraTab.XtraTabPage()
        Me.chkFullText = New DevExpress.XtraEditors.CheckEdit()
        Me.lblIndexLocation = New DevExpress.XtraEditors.LabelControl()
        Me.txtIndexLocation = New DevExpress.XtraEditors.TextEdit()
        Me.tpProxySetting = New DevExpress.XtraTab.XtraTabPage()
        Me.tpAbout = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlDistributor = New DevExpress.XtraEditors.PanelControl()
        Me.grpAbout = New DevExpress.XtraEditors.GroupControl()
        Me.tpUser = New DevExpress.XtraTab.XtraTabPage()
        Me.lblServiceWarning = New DevExpress.XtraEditors.LabelControl()
        Me.lblUserCnt = New DevExpress.XtraEditors.LabelControl()
        Me.lblUserCntAns = New DevExpress.XtraEditors.LabelControl()
        Me.gdUsers = New DevExpress.XtraGrid.GridControl()
        Me.gvUsers = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpGroups = New DevExpress.XtraTab.XtraTabPage()
        Me.gdGroups = New DevExpress.XtraGrid.GridControl()
        Me.gvGroups = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpConcurrent = New DevExpress.XtraTab.XtraTabPage()
        Me.btnConcNew = New DevExpress.XtraEditors.SimpleButton()
        Me.btnConcActAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.btnConcEdit = New DevExpress.XtraEditors.SimpleButton()
        Me.btnConcDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.tpConcAllUser = New DevExpress.XtraTab.XtraTabControl()
        Me.tpConcUsers = New DevExpress.XtraTab.XtraTabPage()
        Me.lblConcUserCnt = New DevExpress.XtraEditors.LabelControl()
        Me.lblConcUserCntAns = New DevExpress.XtraEditors.LabelControl()
        Me.gdConcUser = New DevExpress.XtraGrid.GridControl()
        Me.gvConcUser = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpConcADUsers = New DevExpress.XtraTab.XtraTabPage()
        Me.lblConcADUserCnt = New DevExpress.XtraEditors.LabelControl()
        Me.lblConcADUserCntAns = New DevExpress.XtraEditors.LabelControl()
        Me.gdConcADUser = New DevExpress.XtraGrid.GridControl()
        Me.gvConcADUser = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpExternalUser = New DevExpress.XtraTab.XtraTabPage()
        Me.btnNewExtUser = New DevExpress.XtraEditors.SimpleButton()
        Me.btnExditExtUser = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDelExtUser = New DevExpress.XtraEditors.SimpleButton()
        Me.lblExtUserCnt = New DevExpress.XtraEditors.LabelControl()
        Me.lblExtUserCntAns = New DevExpress.XtraEditors.LabelControl()
        Me.gdExtUser = New DevExpress.XtraGrid.GridControl()
        Me.gvExtUser = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpAD = New DevExpress.XtraTab.XtraTabPage()
        Me.AdConfigUserControl1 = New DVUser.ADConfigUserControl()
        Me.tpUserLog = New DevExpress.XtraTab.XtraTabPage()
        Me.DvUserLog = New DVUser.DVUserLog()
        Me.tpUserDefaults = New DevExpress.XtraTab.XtraTabPage()
        Me.DvUserDefaults1 = New dvUserDefaults.dvUserDefaults()
        Me.tpLoginSettings = New DevExpress.XtraTab.XtraTabPage()
        Me.DvLoginAttempts1 = New DVUser.dvLoginAttempts()
        Me.tpProfile = New DevExpress.XtraTab.XtraTabPage()
        Me.tcProfileProperty = New DevExpress.XtraTab.XtraTabControl()
        Me.tpProfiles = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdEditProf = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDeleteProf = New DevExpress.XtraEditors.SimpleButton()
        Me.gdProfile = New DevExpress.XtraGrid.GridControl()
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpProperties = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdAddProp = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditProp = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDelProp = New DevExpress.XtraEditors.SimpleButton()
        Me.gdProperty = New DevExpress.XtraGrid.GridControl()
        Me.gvProperty = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tcExportTo = New DevExpress.XtraTab.XtraTabPage()
        Me.lblExportProfile = New DevExpress.XtraEditors.LabelControl()
        Me.cmbProfile = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.lblExportType = New DevExpress.XtraEditors.LabelControl()
        Me.cmbExportType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.btnExportTo = New DevExpress.XtraEditors.SimpleButton()
        Me.grdExport = New DevExpress.XtraGrid.GridControl()
        Me.gvExport = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpWatchFolder = New DevExpress.XtraTab.XtraTabPage()
        Me.gdWatchFolder = New DevExpress.XtraGrid.GridControl()
        Me.gvWatchFolder = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpAdvancedImport = New DevExpress.XtraTab.XtraTabPage()
        Me.btnNewAdvImp = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEditAdvImp = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDelAdvImp = New DevExpress.XtraEditors.SimpleButton()
        Me.gdAdvancedImport = New DevExpress.XtraGrid.GridControl()
        Me.gvAdvancedImport = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpWorkflow = New DevExpress.XtraTab.XtraTabPage()
        Me.CtlWFserver = New dvWorkflow.ctlWorkflow()
        Me.tpArchiveDelete = New DevExpress.XtraTab.XtraTabPage()
        Me.CtlArc = New dvArchieveDeletePolicy.ctlArchive()
        Me.tpEForm = New DevExpress.XtraTab.XtraTabPage()
        Me.btnAddEForm = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEditEForm = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDeleteEForm = New DevExpress.XtraEditors.SimpleButton()
        Me.gdEForms = New DevExpress.XtraGrid.GridControl()
        Me.gvEForms = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpDataExport = New DevExpress.XtraTab.XtraTabPage()
        Me.btnNewDataExport = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEditDataExport = New DevExpress.XtraEditors.SimpleButton()
        Me.btnOpenTaskSchd = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.gdDataExport = New DevExpress.XtraGrid.GridControl()
        Me.gvDataExport = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpEmailCapture = New DevExpress.XtraTab.XtraTabPage()
        Me.btnEmailSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEmailEdit = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEmailDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCopyJob = New DevExpress.XtraEditors.SimpleButton()
        Me.gdEmailCapture = New DevExpress.XtraGrid.GridControl()
        Me.gvEmailCapture = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpAutoEmail = New DevExpress.XtraTab.XtraTabPage()
        Me.btnNewRule = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEditRule = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDeleteRule = New DevExpress.XtraEditors.SimpleButton()
        Me.gdEmailSetupConfig = New DevExpress.XtraGrid.GridControl()
        Me.gvAutoEmailConfig = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpEmailLog = New DevExpress.XtraTab.XtraTabPage()
        Me.lblPurge = New DevExpress.XtraEditors.LabelControl()
        Me.dtPurgeEmail = New DevExpress.XtraEditors.DateEdit()
        Me.btnPurgeEmail = New DevExpress.XtraEditors.SimpleButton()
        Me.btnExportLog = New DevExpress.XtraEditors.DropDownButton()
        Me.lblAttachments = New DevExpress.XtraEditors.LabelControl()
        Me.txtAttachments = New DevExpress.XtraEditors.TextEdit()
        Me.meError = New DevExpress.XtraEditors.MemoEdit()
        Me.meBody = New DevExpress.XtraRichEdit.RichEditControl()
        Me.gdEmailLog = New DevExpress.XtraGrid.GridControl()
        Me.gvEmailLog = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpEmailAlert = New DevExpress.XtraTab.XtraTabPage()
        Me.tpBackup = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlOwn = New DevExpress.XtraEditors.PanelControl()
        Me.lblBackupLoc = New DevExpress.XtraEditors.LabelControl()
        Me.txtBackupLoc = New DevExpress.XtraEditors.TextEdit()
        Me.lblFullbackup = New DevExpress.XtraEditors.LabelControl()
        Me.lblMainBackup = New DevExpress.XtraEditors.LabelControl()
        Me.btnFullbackup = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancelMain = New DevExpress.XtraEditors.SimpleButton()
        Me.lblIncrementalCaption = New DevExpress.XtraEditors.LabelControl()
        Me.lblIncrBackup = New DevExpress.XtraEditors.LabelControl()
        Me.brnIncBackup = New DevExpress.XtraEditors.SimpleButton()
        Me.btnIncreCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.lblSchLoc = New DevExpress.XtraEditors.LabelControl()
        Me.txtBackupSchLoc = New DevExpress.XtraEditors.TextEdit()
        Me.lblBackupSet = New DevExpress.XtraEditors.LabelControl()
        Me.spnBackupSet = New DevExpress.XtraEditors.SpinEdit()
        Me.lblSplit = New DevExpress.XtraEditors.LabelControl()
        Me.spSplitCount = New DevExpress.XtraEditors.SpinEdit()
        Me.lblSchSplit = New DevExpress.XtraEditors.LabelControl()
        Me.spSchBackUp = New DevExpress.XtraEditors.SpinEdit()
        Me.pnlUser = New DevExpress.XtraEditors.PanelControl()
        Me.lblUserBackup = New DevExpress.XtraEditors.LabelControl()
        Me.tpRestore = New DevExpress.XtraTab.XtraTabPage()
        Me.lblRestoreLoc = New DevExpress.XtraEditors.LabelControl()
        Me.txtRestoreLoc = New DevExpress.XtraEditors.TextEdit()
        Me.tpAuditTrail = New DevExpress.XtraTab.XtraTabPage()
        Me.lblATNote = New DevExpress.XtraEditors.LabelControl()
        Me.lblAuditUser = New DevExpress.XtraEditors.LabelControl()
        Me.cmbAuditUser = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.btnViewAudit = New DevExpress.XtraEditors.SimpleButton()
        Me.tpReports = New DevExpress.XtraTab.XtraTabPage()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.btnTotalFileProfile = New DevExpress.XtraEditors.SimpleButton()
        Me.lblDBSize = New DevExpress.XtraEditors.LabelControl()
        Me.lblDbSizeValue = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbRange1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.dtFrom1 = New DevExpress.XtraEditors.DateEdit()
        Me.dtTo1 = New DevExpress.XtraEditors.DateEdit()
        Me.btnNewFilesUser = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl17 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbRange = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.dtFrom = New DevExpress.XtraEditors.DateEdit()
        Me.dtTo = New DevExpress.XtraEditors.DateEdit()
        Me.btnNewFilesCabinet = New DevExpress.XtraEditors.SimpleButton()
        Me.lblOwnerwiseReport = New DevExpress.XtraEditors.LabelControl()
        Me.chkFileListOwner = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.btnOwnerReport = New DevExpress.XtraEditors.SimpleButton()
        Me.lblGrpUserListing = New DevExpress.XtraEditors.LabelControl()
        Me.chkUserGroupList = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.btnUserGroupListing = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl18 = New DevExpress.XtraEditors.LabelControl()
        Me.chkAssignProfile = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.grdReport = New DevExpress.XtraGrid.GridControl()
        Me.gvReport = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpDigitalCert = New DevExpress.XtraTab.XtraTabPage()
        Me.lblCompanyCACaption = New DevExpress.XtraEditors.LabelControl()
        Me.lblCompanyCA = New DevExpress.XtraEditors.LabelControl()
        Me.hypViewCert = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.hypAddcompca = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.tpDigitalCertCurrent = New DevExpress.XtraTab.XtraTabPage()
        Me.btnnewcertificate = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAddUserCert = New DevExpress.XtraEditors.SimpleButton()
        Me.btnRevokeCert = New DevExpress.XtraEditors.SimpleButton()
        Me.gdDigCert_Current = New DevExpress.XtraGrid.GridControl()
        Me.gvDigCert_Current = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tpDigitalCertExpired = New DevExpress.XtraTab.XtraTabPage()
        Me.gdDigCert_Expired = New DevExpress.XtraGrid.GridControl()
        Me.gvDigCert_Expired = New DevExpress.XtraGrid.Views.Grid.GridView()
        CType(Me.tcServer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcProfileProperty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tpConcAllUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'trvleft
        '
        Me.trvleft.Dock = System.Windows.Forms.DockStyle.Left
        Me.trvleft.Size = New System.Drawing.Size(210, 600)
        Me.trvleft.Name = "trvleft"
        Me.trvleft.Columns.AddVisible("Page").Caption = "Page"
        nodeGroup = Me.trvleft.AppendNode(New Object() {"Server"}, Nothing, "SERVER")
        Me.trvleft.AppendNode(New Object() {"Services"}, nodeGroup, "SERVICE")
        Me.trvleft.AppendNode(New Object() {"Repository"}, nodeGroup, "REPOSITORY")
        Me.trvleft.AppendNode(New Object() {"Licence"}, nodeGroup, "LICENCE")
        Me.trvleft.AppendNode(New Object() {"Other Settings"}, nodeGroup, "OTHER")
        Me.trvleft.AppendNode(New Object() {"OCR"}, nodeGroup, "OCR")
        Me.trvleft.AppendNode(New Object() {"Full-Text Search"}, nodeGroup, "FS")
        Me.trvleft.AppendNode(New Object() {"Proxy Settings"}, nodeGroup, "PROXYSETTING")
        Me.trvleft.AppendNode(New Object() {"About"}, nodeGroup, "ABOUT")
        nodeGroup = Me.trvleft.AppendNode(New Object() {"Users"}, Nothing, "USERS")
        Me.trvleft.AppendNode(New Object() {"Users"}, nodeGroup, "USER")
        Me.trvleft.AppendNode(New Object() {"Groups"}, nodeGroup, "GROUPS")
        Me.trvleft.AppendNode(New Object() {"Concurrent Users"}, nodeGroup, "CONCURRENT")
        Me.trvleft.AppendNode(New Object() {"External Users"}, nodeGroup, "EXTERNALUSER")
        Me.trvleft.AppendNode(New Object() {"Active Directory"}, nodeGroup, "AD")
        Me.trvleft.AppendNode(New Object() {"User Log"}, nodeGroup, "USERLOG")
        Me.trvleft.AppendNode(New Object() {"User Defaults"}, nodeGroup, "USERDEFAULTS")
        Me.trvleft.AppendNode(New Object() {"Login Settings"}, nodeGroup, "LOGINSETTINGS")
        nodeGroup = Me.trvleft.AppendNode(New Object() {"Documents"}, Nothing, "DOCUMENTS")
        Me.trvleft.AppendNode(New Object() {"Profiles and Index Fields"}, nodeGroup, "PROFILE")
        Me.trvleft.AppendNode(New Object() {"Watch Folders"}, nodeGroup, "WF")
        Me.trvleft.AppendNode(New Object() {"Advanced Import"}, nodeGroup, "ADVANCEDIMPORT")
        Me.trvleft.AppendNode(New Object() {"Workflow"}, nodeGroup, "WORKFLOW")
        Me.trvleft.AppendNode(New Object() {"Archive and Delete"}, nodeGroup, "ARCHIVEDELETE")
        Me.trvleft.AppendNode(New Object() {"E-Forms"}, nodeGroup, "EFORMS")
        Me.trvleft.AppendNode(New Object() {"Data Export"}, nodeGroup, "EX")
        nodeGroup = Me.trvleft.AppendNode(New Object() {"E-mail"}, Nothing, "E-MAIL")
        Me.trvleft.AppendNode(New Object() {"E-mail Capture"}, nodeGroup, "EMAILCAPTURE")
        Me.trvleft.AppendNode(New Object() {"Scheduled E-mails"}, nodeGroup, "AUTOEMAILSETUP")
        Me.trvleft.AppendNode(New Object() {"E-mail Log"}, nodeGroup, "EMAILLOGTAB")
        Me.trvleft.AppendNode(New Object() {"E-mail Alerts"}, nodeGroup, "EMAILALERT")
        nodeGroup = Me.trvleft.AppendNode(New Object() {"Maintenance"}, Nothing, "MAINTENANCE")
        Me.trvleft.AppendNode(New Object() {"Backup"}, nodeGroup, "BR")
        Me.trvleft.AppendNode(New Object() {"Restore"}, nodeGroup, "RESTORE")
        Me.trvleft.AppendNode(New Object() {"Audit Trail"}, nodeGroup, "AUDITTRAIL")
        Me.trvleft.AppendNode(New Object() {"Reports"}, nodeGroup, "REPORTS")
        nodeGroup = Me.trvleft.AppendNode(New Object() {"Certificates"}, Nothing, "CERTIFICATES")
        Me.trvleft.AppendNode(New Object() {"Company Certificate"}, nodeGroup, "DIGITALCERTIFICATE")
        Me.trvleft.AppendNode(New Object() {"Current Certificates"}, nodeGroup, "DIGITALCERT_CURRENT")
        Me.trvleft.AppendNode(New Object() {"Expired Certificates"}, nodeGroup, "DIGITALCERT_EXPIRED")
        Me.trvleft.ExpandAll()
        '
        'tcServer
        '
        Me.tcServer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcServer.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
        Me.tcServer.Name = "tcServer"
        '
        'tray icon and its menu; the e-mail log's export menu
        '
        Me.popTray.AddItems(New DevExpress.XtraBars.BarItem() {Me.popOpen, Me.popLogOutIn, Me.popStartSer, Me.popStopSer, Me.popRestartSer, Me.popExit})
        Me.popExportLog.AddItems(New DevExpress.XtraBars.BarItem() {Me.btnCSV, Me.btnPDF, Me.btnXLS, Me.btnxlsx, Me.btnXML, Me.btnReport})
        Me.dvpNotifyIcon.ContextMenuStrip = Me.popTray
        Me.dvpNotifyIcon.Text = "ZenriMex Server"
        '
        'ImageService: the service rows' pictures (6, 12, 14 stopped; 10, 7, 8 running; 13 change logon)
        '
        For i As Integer = 0 To 14
            Me.ImageService.AddImage(New System.Drawing.Bitmap(16, 16))
        Next
        Me.chk.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Standard
        Me.tpService.Text = "Services"
        Me.tpService.Tag = "SERVICE"
        Me.tpService.Name = "tpService"
        Me.btnStartAll.Text = "Start All"
        Me.btnStartAll.Location = New System.Drawing.Point(10, 10)
        Me.btnStartAll.Size = New System.Drawing.Size(100, 24)
        Me.btnStartAll.Name = "btnStartAll"
        Me.btnStopAll.Text = "Stop All"
        Me.btnStopAll.Location = New System.Drawing.Point(118, 10)
        Me.btnStopAll.Size = New System.Drawing.Size(100, 24)
        Me.btnStopAll.Name = "btnStopAll"
        Me.btnRestartAll.Text = "Restart All"
        Me.btnRestartAll.Location = New System.Drawing.Point(226, 10)
        Me.btnRestartAll.Size = New System.Drawing.Size(100, 24)
        Me.btnRestartAll.Name = "btnRestartAll"
        Me.btnLogout.Text = "Log Out"
        Me.btnLogout.Location = New System.Drawing.Point(334, 10)
        Me.btnLogout.Size = New System.Drawing.Size(100, 24)
        Me.btnLogout.Name = "btnLogout"
        Me.btnExit.Text = "Exit"
        Me.btnExit.Location = New System.Drawing.Point(442, 10)
        Me.btnExit.Size = New System.Drawing.Size(100, 24)
        Me.btnExit.Name = "btnExit"
        Me.lblUserCntCaption.Text = "Users logged in:"
        Me.lblUserCntCaption.Location = New System.Drawing.Point(10, 42)
        Me.lblUserCntCaption.Size = New System.Drawing.Size(110, 24)
        Me.lblUserCntCaption.Name = "lblUserCntCaption"
        Me.lblusercount.Text = "0"
        Me.lblusercount.Location = New System.Drawing.Point(128, 42)
        Me.lblusercount.Size = New System.Drawing.Size(60, 24)
        Me.lblusercount.Name = "lblusercount"
        Me.hlnkLogOut.EditValue = "Log out of the console"
        Me.hlnkLogOut.Location = New System.Drawing.Point(196, 42)
        Me.hlnkLogOut.Size = New System.Drawing.Size(200, 24)
        Me.hlnkLogOut.Name = "hlnkLogOut"
        Me.gcServices.MainView = Me.gvServices
        Me.gvServices.GridControl = Me.gcServices
        Me.gvServices.OptionsView.ShowGroupPanel = False
        Me.gcServices.Location = New System.Drawing.Point(10, 74)
        Me.gcServices.Size = New System.Drawing.Size(740, 476)
        Me.gcServices.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.gcServices.Name = "gcServices"
        Me.tpRepository.Text = "Repository"
        Me.tpRepository.Tag = "REPOSITORY"
        Me.tpRepository.Name = "tpRepository"
        Me.lblRepository.Text = "Document repository:"
        Me.lblRepository.Location = New System.Drawing.Point(10, 10)
        Me.lblRepository.Size = New System.Drawing.Size(140, 24)
        Me.lblRepository.Name = "lblRepository"
        Me.txtRepository.Location = New System.Drawing.Point(158, 10)
        Me.txtRepository.Size = New System.Drawing.Size(400, 24)
        Me.txtRepository.Name = "txtRepository"
        Me.tpLicence.Text = "Licence"
        Me.tpLicence.Tag = "LICENCE"
        Me.tpLicence.Name = "tpLicence"
        Me.cmdDeactlivateKey.Text = "Deactivate Licence"
        Me.cmdDeactlivateKey.Location = New System.Drawing.Point(10, 10)
        Me.cmdDeactlivateKey.Size = New System.Drawing.Size(140, 24)
        Me.cmdDeactlivateKey.Name = "cmdDeactlivateKey"
        Me.gcLicense.MainView = Me.gvLicense
        Me.gvLicense.GridControl = Me.gcLicense
        Me.gvLicense.OptionsView.ShowGroupPanel = False
        Me.gcLicense.Location = New System.Drawing.Point(10, 42)
        Me.gcLicense.Size = New System.Drawing.Size(740, 508)
        Me.gcLicense.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.gcLicense.Name = "gcLicense"
        Me.tpOther.Text = "Other Settings"
        Me.tpOther.Tag = "OTHER"
        Me.tpOther.Name = "tpOther"
        Me.lblVersions.Text = "Versions to keep (0 = all):"
        Me.lblVersions.Location = New System.Drawing.Point(10, 10)
        Me.lblVersions.Size = New System.Drawing.Size(170, 24)
        Me.lblVersions.Name = "lblVersions"
        Me.txtVersion.Location = New System.Drawing.Point(188, 10)
        Me.txtVersion.Size = New System.Drawing.Size(60, 24)
        Me.txtVersion.Name = "txtVersion"
        Me.chkExportFileName.Properties.Caption = "Export file names with their version"
        Me.chkExportFileName.Location = New System.Drawing.Point(10, 42)
        Me.chkExportFileName.Size = New System.Drawing.Size(300, 24)
        Me.chkExportFileName.Name = "chkExportFileName"
        Me.chkMsofficeSaveOverride.Properties.Caption = "Office add-ins: save over the vault copy"
        Me.chkMsofficeSaveOverride.Location = New System.Drawing.Point(10, 74)
        Me.chkMsofficeSaveOverride.Size = New System.Drawing.Size(300, 24)
        Me.chkMsofficeSaveOverride.Name = "chkMsofficeSaveOverride"
        Me.chkMsOfficeSaveLocal.Properties.Caption = "Office add-ins: remove the local copy after saving"
        Me.chkMsOfficeSaveLocal.Location = New System.Drawing.Point(318, 74)
        Me.chkMsOfficeSaveLocal.Size = New System.Drawing.Size(330, 24)
        Me.chkMsOfficeSaveLocal.Name = "chkMsOfficeSaveLocal"
        Me.chkTifftoPdf.Properties.Caption = "Convert scanned TIFF files to PDF"
        Me.chkTifftoPdf.Location = New System.Drawing.Point(10, 106)
        Me.chkTifftoPdf.Size = New System.Drawing.Size(300, 24)
        Me.chkTifftoPdf.Name = "chkTifftoPdf"
        Me.lblSigningInterface.Text = "Signing interface:"
        Me.lblSigningInterface.Location = New System.Drawing.Point(10, 138)
        Me.lblSigningInterface.Size = New System.Drawing.Size(120, 24)
        Me.lblSigningInterface.Name = "lblSigningInterface"
        Me.rdgSigningInterface.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Web"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Desktop")})
        Me.rdgSigningInterface.Location = New System.Drawing.Point(138, 138)
        Me.rdgSigningInterface.Size = New System.Drawing.Size(220, 26)
        Me.rdgSigningInterface.Name = "rdgSigningInterface"
        Me.tpOCR.Text = "OCR"
        Me.tpOCR.Tag = "OCR"
        Me.tpOCR.Name = "tpOCR"
        Me.lblOCRCaption.Text = "OCR service:"
        Me.lblOCRCaption.Location = New System.Drawing.Point(10, 10)
        Me.lblOCRCaption.Size = New System.Drawing.Size(100, 24)
        Me.lblOCRCaption.Name = "lblOCRCaption"
        Me.lblOCRStatus.Text = ""
        Me.lblOCRStatus.Location = New System.Drawing.Point(118, 10)
        Me.lblOCRStatus.Size = New System.Drawing.Size(100, 24)
        Me.lblOCRStatus.Name = "lblOCRStatus"
        Me.lblOCRPendingCaption.Text = "Documents waiting:"
        Me.lblOCRPendingCaption.Location = New System.Drawing.Point(226, 10)
        Me.lblOCRPendingCaption.Size = New System.Drawing.Size(120, 24)
        Me.lblOCRPendingCaption.Name = "lblOCRPendingCaption"
        Me.lblOCRPending.Text = ""
        Me.lblOCRPending.Location = New System.Drawing.Point(354, 10)
        Me.lblOCRPending.Size = New System.Drawing.Size(80, 24)
        Me.lblOCRPending.Name = "lblOCRPending"
        Me.btnOCRrefresh.Text = "Refresh"
        Me.btnOCRrefresh.Location = New System.Drawing.Point(442, 10)
        Me.btnOCRrefresh.Size = New System.Drawing.Size(90, 24)
        Me.btnOCRrefresh.Name = "btnOCRrefresh"
        Me.tpFullText.Text = "Full-Text Search"
        Me.tpFullText.Tag = "FS"
        Me.tpFullText.Name = "tpFullText"
        Me.chkFullText.Properties.Caption = "Index the documents for full-text search"
        Me.chkFullText.Location = New System.Drawing.Point(10, 10)
        Me.chkFullText.Size = New System.Drawing.Size(300, 24)
        Me.chkFullText.Name = "chkFullText"
        Me.lblIndexLocation.Text = "Index location:"
        Me.lblIndexLocation.Location = New System.Drawing.Point(10, 42)
        Me.lblIndexLocation.Size = New System.Drawing.Size(110, 24)
        Me.lblIndexLocation.Name = "lblIndexLocation"
        Me.txtIndexLocation.Location = New System.Drawing.Point(128, 42)
        Me.txtIndexLocation.Size = New System.Drawing.Size(400, 24)
        Me.txtIndexLocation.Name = "txtIndexLocation"
        Me.tpProxySetting.Text = "Proxy Settings"
        Me.tpProxySetting.Tag = "PROXYSETTING"
        Me.tpProxySetting.Name = "tpProxySetting"
        Me.tpAbout.Text = "About"
        Me.tpAbout.Tag = "ABOUT"
        Me.tpAbout.Name = "tpAbout"
        Me.pnlDistributor.Location = New System.Drawing.Point(10, 10)
        Me.pnlDistributor.Size = New System.Drawing.Size(300, 60)
        Me.pnlDistributor.Name = "pnlDistributor"
        Me.grpAbout.Text = "About"
        Me.grpAbout.Location = New System.Drawing.Point(10, 78)
        Me.grpAbout.Size = New System.Drawing.Size(740, 472)
        Me.tpUser.Text = "Users"
        Me.tpUser.Tag = "USER"
        Me.tpUser.Name = "tpUser"
        Me.lblServiceWarning.Text = ""
        Me.lblServiceWarning.Location = New System.Drawing.Point(10, 10)
        Me.lblServiceWarning.Size = New System.Drawing.Size(500, 24)
        Me.lblServiceWarning.Name = "lblServiceWarning"
        Me.lblUserCnt.Text = "Users:"
        Me.lblUserCnt.Location = New System.Drawing.Point(10, 42)
        Me.lblUserCnt.Size = New System.Drawing.Size(60, 24)
        Me.lblUserCnt.Name = "lblUserCnt"
        Me.lblUserCntAns.Text = "0"
        Me.lblUserCntAns.Location = New System.Drawing.Point(78, 42)
        Me.lblUserCntAns.Size = New System.Drawing.Size(60, 24)
        Me.lblUserCntAns.Name = "lblUserCntAns"
        Me.gdUsers.MainView = Me.gvUsers
        Me.gvUsers.GridControl = Me.gdUsers
        Me.gvUsers.OptionsView.ShowGroupPanel = False
        Me.gdUsers.Location = New System.Drawing.Point(10, 74)
        Me.gdUsers.Size = New System.Drawing.Size(740, 476)
        Me.gdUsers.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.gdUsers.Name = "gdUsers"
        Me.tpGroups.Text = "Groups"
        Me.tpGroups.Tag = "GROUPS"
        Me.tpGroups.Name = "tpGroups"
        Me.gdGroups.MainView = Me.gvGroups
        Me.gvGroups.GridControl = Me.gdGroups
        Me.gvGroups.OptionsView.ShowGroupPanel = False
        Me.gdGroups.Location = New System.Drawing.Point(10, 10)
        Me.gdGroups.Size = New System.Drawing.Size(740, 540)
        Me.gdGroups.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.gdGroups.Name = "gdGroups"
        Me.tpConcurrent.Text = "Concurrent Users"
        Me.tpConcurrent.Tag = "CONCURRENT"
        Me.tpConcurrent.Name = "tpConcurrent"
        Me.btnConcNew.Text = "New"
        Me.btnConcNew.Location = New System.Drawing.Point(10, 10)
        Me.btnConcNew.Size = New System.Drawing.Size(90, 24)
        Me.btnConcNew.Name = "btnConcNew"
        Me.btnConcActAdd.Text = "Add from AD"
        Me.btnConcActAdd.Location = New System.Drawing.Point(108, 10)
        Me.btnConcActAdd.Size = New System.Drawing.Size(110, 24)
        Me.btnConcActAdd.Name = "btnConcActAdd"
        Me.btnConcEdit.Text = "Edit"
        Me.btnConcEdit.Location = New System.Drawing.Point(226, 10)
        Me.btnConcEdit.Size = New System.Drawing.Size(90, 24)
        Me.btnConcEdit.Name = "btnConcEdit"
        Me.btnConcDelete.Text = "Delete"
        Me.btnConcDelete.Location = New System.Drawing.Point(324, 10)
        Me.btnConcDelete.Size = New System.Drawing.Size(90, 24)
        Me.btnConcDelete.Name = "btnConcDelete"
        Me.tpConcAllUser.Location = New System.Drawing.Point(10, 42)
        Me.tpConcAllUser.Size = New System.Drawing.Size(740, 508)
        Me.tpConcAllUser.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.tpConcAllUser.Name = "tpConcAllUser"
        Me.tpConcUsers.Text = "Users"
        Me.tpConcUsers.Tag = "Users"
        Me.tpConcUsers.Name = "tpConcUsers"
        Me.lblConcUserCnt.Text = "Users:"
        Me.lblConcUserCnt.Location = New System.Drawing.Point(8, 8)
        Me.lblConcUserCnt.Size = New System.Drawing.Size(60, 24)
        Me.lblConcUserCnt.Name = "lblConcUserCnt"
        Me.lblConcUserCntAns.Text = "0"
        Me.lblConcUserCntAns.Location = New System.Drawing.Point(76, 8)
        Me.lblConcUserCntAns.Size = New System.Drawing.Size(60, 24)
        Me.lblConcUserCntAns.Name = "lblConcUserCntAns"
        Me.gdConcUser.MainView = Me.gvConcUser
        Me.gvConcUser.GridControl = Me.gdConcUser
        Me.gvConcUser.OptionsView.ShowGroupPanel = False
        Me.gdConcUser.Location = New System.Drawing.Point(8, 40)
        Me.gdConcUser.Size = New System.Drawing.Size(716, 428)
        Me.gdConcUser.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.gdConcUser.Name = "gdConcUser"
        Me.tpConcADUsers.Text = "AD Users"
        Me.tpConcADUsers.Tag = "AD Users"
        Me.tpConcADUsers.Name = "tpConcADUsers"
        Me.lblConcADUserCnt.Text = "AD users:"
        Me.lblConcADUserCnt.Location = New System.Drawing.Point(8, 8)
        Me.lblConcADUserCnt.Size = New System.Drawing.Size(70, 24)
        Me.lblConcADUserCnt.Name = "lblConcADUserCnt"
        Me.lblConcADUserCntAns.Text = "0"
        Me.lblConcADUserCntAns.Location = New System.Drawing.Point(86, 8)
        Me.lblConcADUserCntAns.Size = New System.Drawing.Size(60, 24)
        Me.lblConcADUserCntAns.Name = "lblConcADUserCntAns"
        Me.gdConcADUser.MainView = Me.gvConcADUser
        Me.gvConcADUser.GridControl = Me.gdConcADUser
        Me.gvConcADUser.OptionsView.ShowGroupPanel = False
        Me.gdConcADUser.Location = New System.Drawing.Point(8, 40)
        Me.gdConcADUser.Size = New System.Drawing.Size(716, 428)
        Me.gdConcADUser.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.gdConcADUser.Name = "gdConcADUser"
        Me.tpExternalUser.Text = "External Users"
        Me.tpExternalUser.Tag = "EXTERNALUSER"
        Me.tpExternalUser.Name = "tpExternalUser"
        Me.btnNewExtUser.Text = "New"
        Me.btnNewExtUser.Location = New System.Drawing.Point(10, 10)
        Me.btnNewExtUser.Size = New System.Drawing.Size(90, 24)
        Me.btnNewExtUser.Name = "btnNewExtUser"
        Me.btnExditExtUser.Text = "Edit"
        Me.btnExditExtUser.Location = New System.Drawing.Point(108, 10)
        Me.btnExditExtUser.Size = New System.Drawing.Size(90, 24)
        Me.btnExditExtUser.Name = "btnExditExtUser"
        Me.btnDelExtUser.Text = "Delete"
        Me.btnDelExtUser.Location = New System.Drawing.Point(206, 10)
        Me.btnDelExtUser.Size = New System.Drawing.Size(90, 24)
        Me.btnDelExtUser.Name = "btnDelExtUser"
        Me.lblExtUserCnt.Text = "External users:"
        Me.lblExtUserCnt.Location = New System.Drawing.Point(304, 10)
        Me.lblExtUserCnt.Size = New System.Drawing.Size(100, 24)
        Me.lblExtUserCnt.Name = "lblExtUserCnt"
        Me.lblExtUserCntAns.Text = "0"
        Me.lblExtUserCntAns.Location = New System.Drawing.Point(412, 10)
        Me.lblExtUserCntAns.Size = New System.Drawing.Size(50, 24)
        Me.lblExtUserCntAns.Name = "lblExtUserCntAns"
        Me.gdExtUser.MainView = Me.gvExtUser
        Me.gvExtUser.GridControl = Me.gdExtUser
        Me.gvExtUser.OptionsView.ShowGroupPanel = False
        Me.gdExtUser.Location = New System.Drawing.Point(10, 42)
        Me.gdExtUser.Size = New System.Drawing.Size(740, 508)
        Me.gdExtUser.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.gdExtUser.Name = "gdExtUser"
        Me.tpAD.Text = "Active Directory"
        Me.tpAD.Tag = "AD"
        Me.tpAD.Name = "tpAD"
        Me.AdConfigUserControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tpUserLog.Text = "User Log"
        Me.tpUserLog.Tag = "USERLOG"
        Me.tpUserLog.Name = "tpUserLog"
        Me.DvUserLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tpUserDefaults.Text = "User Defaults"
        Me.tpUserDefaults.Tag = "USERDEFAULTS"
        Me.tpUserDefaults.Name = "tpUserDefaults"
        Me.DvUserDefaults1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tpLoginSettings.Text = "Login Settings"
        Me.tpLoginSettings.Tag = "LOGINSETTINGS"
        Me.tpLoginSettings.Name = "tpLoginSettings"
        Me.DvLoginAttempts1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tpProfile.Text = "Profiles and Index Fields"
        Me.tpProfile.Tag = "PROFILE"
        Me.tpProfile.Name = "tpProfile"
        Me.tcProfileProperty.Location = New System.Drawing.Point(10, 10)
        Me.tcProfileProperty.Size = New System.Drawing.Size(740, 540)
        Me.tcProfileProperty.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.tcProfileProperty.Name = "tcProfileProperty"
        Me.tpProfiles.Text = "Profiles"
        Me.tpProfiles.Tag = "PROFILES"
        Me.tpProfiles.Name = "tpProfiles"
        Me.cmdEditProf.Text = "Edit"
        Me.cmdEditProf.Location = New System.Drawing.Point(8, 8)
        Me.cmdEditProf.Size = New System.Drawing.Size(90, 24)
        Me.cmdEditProf.Name = "cmdEditProf"
        Me.cmdDeleteProf.Text = "Delete"
        Me.cmdDeleteProf.Location = New System.Drawing.Point(106, 8)
        Me.cmdDeleteProf.Size = New System.Drawing.Size(90, 24)
        Me.cmdDeleteProf.Name = "cmdDeleteProf"
        Me.gdProfile.MainView = Me.gvProfile
        Me.gvProfile.GridControl = Me.gdProfile
        Me.gvProfile.OptionsView.ShowGroupPanel = False
        Me.gdProfile.Location = New System.Drawing.Point(8, 40)
        Me.gdProfile.Size = New System.Drawing.Size(716, 460)
        Me.gdProfile.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.gdProfile.Name = "gdProfile"
        Me.tpProperties.Text = "Index Fields"
        Me.tpProperties.Tag = "PROPERTIES"
        Me.tpProperties.Name = "tpProperties"
        Me.cmdAddProp.Text = "New"
        Me.cmdAddProp.Location = New System.Drawing.Point(8, 8)
        Me.cmdAddProp.Size = New System.Drawing.Size(90, 24)
        Me.cmdAddProp.Name = "cmdAddProp"
        Me.cmdEditProp.Text = "Edit"
        Me.cmdEditProp.Location = New System.Drawing.Point(106, 8)
        Me.cmdEditProp.Size = New System.Drawing.Size(90, 24)
        Me.cmdEditProp.Name = "cmdEditProp"
        Me.cmdDelProp.Text = "Delete"
        Me.cmdDelProp.Location = New System.Drawing.Point(204, 8)
        Me.cmdDelProp.Size = New System.Drawing.Size(90, 24)
        Me.cmdDelProp.Name = "cmdDelProp"
        Me.gdProperty.MainView = Me.gvProperty
        Me.gvProperty.GridControl = Me.gdProperty
        Me.gvProperty.OptionsView.ShowGroupPanel = False
        Me.gdProperty.Location = New System.Drawing.Point(8, 40)
        Me.gdProperty.Size = New System.Drawing.Size(716, 460)
        Me.gdProperty.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.gdProperty.Name = "gdProperty"
        Me.tcExportTo.Text = "Export"
        Me.tcExportTo.Tag = "EXPORT"
        Me.tcExportTo.Name = "tcExportTo"
        Me.lblExportProfile.Text = "Profile:"
        Me.lblExportProfile.Location = New System.Drawing.Point(8, 8)
        Me.lblExportProfile.Size = New System.Drawing.Size(60, 24)
        Me.lblExportProfile.Name = "lblExportProfile"
        Me.cmbProfile.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbProfile.Location = New System.Drawing.Point(76, 8)
        Me.cmbProfile.Size = New System.Drawing.Size(200, 24)
        Me.cmbProfile.Name = "cmbProfile"
        Me.lblExportType.Text = "Export to:"
        Me.lblExportType.Location = New System.Drawing.Point(284, 8)
        Me.lblExportType.Size = New System.Drawing.Size(70, 24)
        Me.lblExportType.Name = "lblExportType"
        Me.cmbExportType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbExportType.Properties.Items.AddRange(New Object() {"CSV", "PDF", "XLS", "XLSX", "XML"})
        Me.cmbExportType.Location = New System.Drawing.Point(362, 8)
        Me.cmbExportType.Size = New System.Drawing.Size(120, 24)
        Me.cmbExportType.Name = "cmbExportType"
        Me.btnExportTo.Text = "Export"
        Me.btnExportTo.Location = New System.Drawing.Point(490, 8)
        Me.btnExportTo.Size = New System.Drawing.Size(90, 24)
        Me.btnExportTo.Name = "btnExportTo"
        Me.grdExport.MainView = Me.gvExport
        Me.gvExport.GridControl = Me.grdExport
        Me.gvExport.OptionsView.ShowGroupPanel = False
        Me.grdExport.Location = New System.Drawing.Point(8, 40)
        Me.grdExport.Size = New System.Drawing.Size(716, 460)
        Me.grdExport.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.grdExport.Name = "grdExport"
        Me.tpWatchFolder.Text = "Watch Folders"
        Me.tpWatchFolder.Tag = "WF"
        Me.tpWatchFolder.Name = "tpWatchFolder"
        Me.gdWatchFolder.MainView = Me.gvWatchFolder
        Me.gvWatchFolder.GridControl = Me.gdWatchFolder
        Me.gvWatchFolder.OptionsView.ShowGroupPanel = False
        Me.gdWatchFolder.Location = New System.Drawing.Point(10, 10)
        Me.gdWatchFolder.Size = New System.Drawing.Size(740, 540)
        Me.gdWatchFolder.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.gdWatchFolder.Name = "gdWatchFolder"
        Me.tpAdvancedImport.Text = "Advanced Import"
        Me.tpAdvancedImport.Tag = "ADVANCEDIMPORT"
        Me.tpAdvancedImport.Name = "tpAdvancedImport"
        Me.btnNewAdvImp.Text = "New"
        Me.btnNewAdvImp.Location = New System.Drawing.Point(10, 10)
        Me.btnNewAdvImp.Size = New System.Drawing.Size(90, 24)
        Me.btnNewAdvImp.Name = "btnNewAdvImp"
        Me.btnEditAdvImp.Text = "Edit"
        Me.btnEditAdvImp.Location = New System.Drawing.Point(108, 10)
        Me.btnEditAdvImp.Size = New System.Drawing.Size(90, 24)
        Me.btnEditAdvImp.Name = "btnEditAdvImp"
        Me.btnDelAdvImp.Text = "Delete"
        Me.btnDelAdvImp.Location = New System.Drawing.Point(206, 10)
        Me.btnDelAdvImp.Size = New System.Drawing.Size(90, 24)
        Me.btnDelAdvImp.Name = "btnDelAdvImp"
        Me.gdAdvancedImport.MainView = Me.gvAdvancedImport
        Me.gvAdvancedImport.GridControl = Me.gdAdvancedImport
        Me.gvAdvancedImport.OptionsView.ShowGroupPanel = False
        Me.gdAdvancedImport.Location = New System.Drawing.Point(10, 42)
        Me.gdAdvancedImport.Size = New System.Drawing.Size(740, 508)
        Me.gdAdvancedImport.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.gdAdvancedImport.Name = "gdAdvancedImport"
        Me.tpWorkflow.Text = "Workflow"
        Me.tpWorkflow.Tag = "WORKFLOW"
        Me.tpWorkflow.Name = "tpWorkflow"
        Me.CtlWFserver.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tpArchiveDelete.Text = "Archive and Delete"
        Me.tpArchiveDelete.Tag = "ARCHIVEDELETE"
        Me.tpArchiveDelete.Name = "tpArchiveDelete"
        Me.CtlArc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tpEForm.Text = "E-Forms"
        Me.tpEForm.Tag = "EFORMS"
        Me.tpEForm.Name = "tpEForm"
        Me.btnAddEForm.Text = "New"
        Me.btnAddEForm.Location = New System.Drawing.Point(10, 10)
        Me.btnAddEForm.Size = New System.Drawing.Size(90, 24)
        Me.btnAddEForm.Name = "btnAddEForm"
        Me.btnEditEForm.Text = "Edit"
        Me.btnEditEForm.Location = New System.Drawing.Point(108, 10)
        Me.btnEditEForm.Size = New System.Drawing.Size(90, 24)
        Me.btnEditEForm.Name = "btnEditEForm"
        Me.btnDeleteEForm.Text = "Delete"
        Me.btnDeleteEForm.Location = New System.Drawing.Point(206, 10)
        Me.btnDeleteEForm.Size = New System.Drawing.Size(90, 24)
        Me.btnDeleteEForm.Name = "btnDeleteEForm"
        Me.gdEForms.MainView = Me.gvEForms
        Me.gvEForms.GridControl = Me.gdEForms
        Me.gvEForms.OptionsView.ShowGroupPanel = False
        Me.gdEForms.Location = New System.Drawing.Point(10, 42)
        Me.gdEForms.Size = New System.Drawing.Size(740, 508)
        Me.gdEForms.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.gdEForms.Name = "gdEForms"
        Me.tpDataExport.Text = "Data Export"
        Me.tpDataExport.Tag = "EX"
        Me.tpDataExport.Name = "tpDataExport"
        Me.btnNewDataExport.Text = "New"
        Me.btnNewDataExport.Location = New System.Drawing.Point(10, 10)
        Me.btnNewDataExport.Size = New System.Drawing.Size(90, 24)
        Me.btnNewDataExport.Name = "btnNewDataExport"
        Me.btnEditDataExport.Text = "Edit"
        Me.btnEditDataExport.Location = New System.Drawing.Point(108, 10)
        Me.btnEditDataExport.Size = New System.Drawing.Size(90, 24)
        Me.btnEditDataExport.Name = "btnEditDataExport"
        Me.btnOpenTaskSchd.Text = "Task Scheduler"
        Me.btnOpenTaskSchd.Location = New System.Drawing.Point(206, 10)
        Me.btnOpenTaskSchd.Size = New System.Drawing.Size(120, 24)
        Me.btnOpenTaskSchd.Name = "btnOpenTaskSchd"
        Me.GroupControl2.Text = "Data export jobs"
        Me.GroupControl2.Location = New System.Drawing.Point(10, 42)
        Me.GroupControl2.Size = New System.Drawing.Size(740, 508)
        Me.GroupControl2.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.gdDataExport.MainView = Me.gvDataExport
        Me.gvDataExport.GridControl = Me.gdDataExport
        Me.gvDataExport.OptionsView.ShowGroupPanel = False
        Me.gdDataExport.Location = New System.Drawing.Point(2, 22)
        Me.gdDataExport.Size = New System.Drawing.Size(736, 484)
        Me.gdDataExport.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.gdDataExport.Name = "gdDataExport"
        Me.tpEmailCapture.Text = "E-mail Capture"
        Me.tpEmailCapture.Tag = "EMAILCAPTURE"
        Me.tpEmailCapture.Name = "tpEmailCapture"
        Me.btnEmailSave.Text = "New"
        Me.btnEmailSave.Location = New System.Drawing.Point(10, 10)
        Me.btnEmailSave.Size = New System.Drawing.Size(90, 24)
        Me.btnEmailSave.Name = "btnEmailSave"
        Me.btnEmailEdit.Text = "Edit"
        Me.btnEmailEdit.Location = New System.Drawing.Point(108, 10)
        Me.btnEmailEdit.Size = New System.Drawing.Size(90, 24)
        Me.btnEmailEdit.Name = "btnEmailEdit"
        Me.btnEmailDelete.Text = "Delete"
        Me.btnEmailDelete.Location = New System.Drawing.Point(206, 10)
        Me.btnEmailDelete.Size = New System.Drawing.Size(90, 24)
        Me.btnEmailDelete.Name = "btnEmailDelete"
        Me.btnCopyJob.Text = "Copy as Workflow"
        Me.btnCopyJob.Location = New System.Drawing.Point(304, 10)
        Me.btnCopyJob.Size = New System.Drawing.Size(130, 24)
        Me.btnCopyJob.Name = "btnCopyJob"
        Me.gdEmailCapture.MainView = Me.gvEmailCapture
        Me.gvEmailCapture.GridControl = Me.gdEmailCapture
        Me.gvEmailCapture.OptionsView.ShowGroupPanel = False
        Me.gdEmailCapture.Location = New System.Drawing.Point(10, 42)
        Me.gdEmailCapture.Size = New System.Drawing.Size(740, 508)
        Me.gdEmailCapture.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.gdEmailCapture.Name = "gdEmailCapture"
        Me.tpAutoEmail.Text = "Scheduled E-mails"
        Me.tpAutoEmail.Tag = "AUTOEMAILSETUP"
        Me.tpAutoEmail.Name = "tpAutoEmail"
        Me.btnNewRule.Text = "New"
        Me.btnNewRule.Location = New System.Drawing.Point(10, 10)
        Me.btnNewRule.Size = New System.Drawing.Size(90, 24)
        Me.btnNewRule.Name = "btnNewRule"
        Me.btnEditRule.Text = "Edit"
        Me.btnEditRule.Location = New System.Drawing.Point(108, 10)
        Me.btnEditRule.Size = New System.Drawing.Size(90, 24)
        Me.btnEditRule.Name = "btnEditRule"
        Me.btnDeleteRule.Text = "Delete"
        Me.btnDeleteRule.Location = New System.Drawing.Point(206, 10)
        Me.btnDeleteRule.Size = New System.Drawing.Size(90, 24)
        Me.btnDeleteRule.Name = "btnDeleteRule"
        Me.gdEmailSetupConfig.MainView = Me.gvAutoEmailConfig
        Me.gvAutoEmailConfig.GridControl = Me.gdEmailSetupConfig
        Me.gvAutoEmailConfig.OptionsView.ShowGroupPanel = False
        Me.gdEmailSetupConfig.Location = New System.Drawing.Point(10, 42)
        Me.gdEmailSetupConfig.Size = New System.Drawing.Size(740, 508)
        Me.gdEmailSetupConfig.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.gdEmailSetupConfig.Name = "gdEmailSetupConfig"
        Me.tpEmailLog.Text = "E-mail Log"
        Me.tpEmailLog.Tag = "EMAILLOGTAB"
        Me.tpEmailLog.Name = "tpEmailLog"
        Me.lblPurge.Text = "Purge before:"
        Me.lblPurge.Location = New System.Drawing.Point(10, 10)
        Me.lblPurge.Size = New System.Drawing.Size(90, 24)
        Me.lblPurge.Name = "lblPurge"
        Me.dtPurgeEmail.Location = New System.Drawing.Point(108, 10)
        Me.dtPurgeEmail.Size = New System.Drawing.Size(120, 24)
        Me.dtPurgeEmail.Name = "dtPurgeEmail"
        Me.btnPurgeEmail.Text = "Purge"
        Me.btnPurgeEmail.Location = New System.Drawing.Point(236, 10)
        Me.btnPurgeEmail.Size = New System.Drawing.Size(90, 24)
        Me.btnPurgeEmail.Name = "btnPurgeEmail"
        Me.btnExportLog.Text = "Export"
        Me.btnExportLog.Location = New System.Drawing.Point(334, 10)
        Me.btnExportLog.Size = New System.Drawing.Size(90, 24)
        Me.btnExportLog.Name = "btnExportLog"
        Me.lblAttachments.Text = "Attachments:"
        Me.lblAttachments.Location = New System.Drawing.Point(10, 42)
        Me.lblAttachments.Size = New System.Drawing.Size(90, 24)
        Me.lblAttachments.Name = "lblAttachments"
        Me.txtAttachments.Location = New System.Drawing.Point(108, 42)
        Me.txtAttachments.Size = New System.Drawing.Size(500, 24)
        Me.txtAttachments.Name = "txtAttachments"
        Me.meError.Location = New System.Drawing.Point(10, 74)
        Me.meError.Size = New System.Drawing.Size(400, 90)
        Me.meError.Name = "meError"
        Me.meBody.Location = New System.Drawing.Point(418, 74)
        Me.meBody.Size = New System.Drawing.Size(400, 90)
        Me.meBody.Name = "meBody"
        Me.gdEmailLog.MainView = Me.gvEmailLog
        Me.gvEmailLog.GridControl = Me.gdEmailLog
        Me.gvEmailLog.OptionsView.ShowGroupPanel = False
        Me.gdEmailLog.Location = New System.Drawing.Point(10, 172)
        Me.gdEmailLog.Size = New System.Drawing.Size(740, 378)
        Me.gdEmailLog.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.gdEmailLog.Name = "gdEmailLog"
        Me.tpEmailAlert.Text = "E-mail Alerts"
        Me.tpEmailAlert.Tag = "EMAILALERT"
        Me.tpEmailAlert.Name = "tpEmailAlert"
        Me.tpBackup.Text = "Backup"
        Me.tpBackup.Tag = "BR"
        Me.tpBackup.Name = "tpBackup"
        Me.pnlOwn.Location = New System.Drawing.Point(10, 10)
        Me.pnlOwn.Size = New System.Drawing.Size(740, 172)
        Me.lblBackupLoc.Text = "Backup location:"
        Me.lblBackupLoc.Location = New System.Drawing.Point(6, 6)
        Me.lblBackupLoc.Size = New System.Drawing.Size(110, 24)
        Me.lblBackupLoc.Name = "lblBackupLoc"
        Me.txtBackupLoc.Location = New System.Drawing.Point(124, 6)
        Me.txtBackupLoc.Size = New System.Drawing.Size(300, 24)
        Me.txtBackupLoc.Name = "txtBackupLoc"
        Me.lblFullbackup.Text = "Full backup:"
        Me.lblFullbackup.Location = New System.Drawing.Point(6, 38)
        Me.lblFullbackup.Size = New System.Drawing.Size(110, 24)
        Me.lblFullbackup.Name = "lblFullbackup"
        Me.lblMainBackup.Text = ""
        Me.lblMainBackup.Location = New System.Drawing.Point(124, 38)
        Me.lblMainBackup.Size = New System.Drawing.Size(300, 24)
        Me.lblMainBackup.Name = "lblMainBackup"
        Me.btnFullbackup.Text = "Schedule"
        Me.btnFullbackup.Location = New System.Drawing.Point(432, 38)
        Me.btnFullbackup.Size = New System.Drawing.Size(90, 24)
        Me.btnFullbackup.Name = "btnFullbackup"
        Me.btnCancelMain.Text = "Cancel"
        Me.btnCancelMain.Location = New System.Drawing.Point(530, 38)
        Me.btnCancelMain.Size = New System.Drawing.Size(90, 24)
        Me.btnCancelMain.Name = "btnCancelMain"
        Me.lblIncrementalCaption.Text = "Incremental backup:"
        Me.lblIncrementalCaption.Location = New System.Drawing.Point(6, 70)
        Me.lblIncrementalCaption.Size = New System.Drawing.Size(110, 24)
        Me.lblIncrementalCaption.Name = "lblIncrementalCaption"
        Me.lblIncrBackup.Text = ""
        Me.lblIncrBackup.Location = New System.Drawing.Point(124, 70)
        Me.lblIncrBackup.Size = New System.Drawing.Size(300, 24)
        Me.lblIncrBackup.Name = "lblIncrBackup"
        Me.brnIncBackup.Text = "Schedule"
        Me.brnIncBackup.Location = New System.Drawing.Point(432, 70)
        Me.brnIncBackup.Size = New System.Drawing.Size(90, 24)
        Me.brnIncBackup.Name = "brnIncBackup"
        Me.btnIncreCancel.Text = "Cancel"
        Me.btnIncreCancel.Location = New System.Drawing.Point(530, 70)
        Me.btnIncreCancel.Size = New System.Drawing.Size(90, 24)
        Me.btnIncreCancel.Name = "btnIncreCancel"
        Me.lblSchLoc.Text = "Scheduled backups to:"
        Me.lblSchLoc.Location = New System.Drawing.Point(6, 102)
        Me.lblSchLoc.Size = New System.Drawing.Size(130, 24)
        Me.lblSchLoc.Name = "lblSchLoc"
        Me.txtBackupSchLoc.Location = New System.Drawing.Point(144, 102)
        Me.txtBackupSchLoc.Size = New System.Drawing.Size(300, 24)
        Me.txtBackupSchLoc.Name = "txtBackupSchLoc"
        Me.lblBackupSet.Text = "Backup sets to keep:"
        Me.lblBackupSet.Location = New System.Drawing.Point(6, 134)
        Me.lblBackupSet.Size = New System.Drawing.Size(130, 24)
        Me.lblBackupSet.Name = "lblBackupSet"
        Me.spnBackupSet.Properties.MinValue = 0
        Me.spnBackupSet.Properties.MaxValue = 99
        Me.spnBackupSet.Location = New System.Drawing.Point(144, 134)
        Me.spnBackupSet.Size = New System.Drawing.Size(80, 24)
        Me.spnBackupSet.Name = "spnBackupSet"
        Me.lblSplit.Text = "Split count:"
        Me.lblSplit.Location = New System.Drawing.Point(232, 134)
        Me.lblSplit.Size = New System.Drawing.Size(80, 24)
        Me.lblSplit.Name = "lblSplit"
        Me.spSplitCount.Properties.MinValue = 0
        Me.spSplitCount.Properties.MaxValue = 99
        Me.spSplitCount.Location = New System.Drawing.Point(320, 134)
        Me.spSplitCount.Size = New System.Drawing.Size(80, 24)
        Me.spSplitCount.Name = "spSplitCount"
        Me.lblSchSplit.Text = "Scheduled split count:"
        Me.lblSchSplit.Location = New System.Drawing.Point(408, 134)
        Me.lblSchSplit.Size = New System.Drawing.Size(130, 24)
        Me.lblSchSplit.Name = "lblSchSplit"
        Me.spSchBackUp.Properties.MinValue = 0
        Me.spSchBackUp.Properties.MaxValue = 99
        Me.spSchBackUp.Location = New System.Drawing.Point(546, 134)
        Me.spSchBackUp.Size = New System.Drawing.Size(80, 24)
        Me.spSchBackUp.Name = "spSchBackUp"
        Me.pnlUser.Location = New System.Drawing.Point(10, 190)
        Me.pnlUser.Size = New System.Drawing.Size(740, 44)
        Me.lblUserBackup.Text = "The database server is not run by this installation: back it up with its own tools."
        Me.lblUserBackup.Location = New System.Drawing.Point(6, 6)
        Me.lblUserBackup.Size = New System.Drawing.Size(600, 24)
        Me.lblUserBackup.Name = "lblUserBackup"
        Me.tpRestore.Text = "Restore"
        Me.tpRestore.Tag = "RESTORE"
        Me.tpRestore.Name = "tpRestore"
        Me.lblRestoreLoc.Text = "Last backup location:"
        Me.lblRestoreLoc.Location = New System.Drawing.Point(10, 10)
        Me.lblRestoreLoc.Size = New System.Drawing.Size(140, 24)
        Me.lblRestoreLoc.Name = "lblRestoreLoc"
        Me.txtRestoreLoc.Location = New System.Drawing.Point(158, 10)
        Me.txtRestoreLoc.Size = New System.Drawing.Size(400, 24)
        Me.txtRestoreLoc.Name = "txtRestoreLoc"
        Me.tpAuditTrail.Text = "Audit Trail"
        Me.tpAuditTrail.Tag = "AUDITTRAIL"
        Me.tpAuditTrail.Name = "tpAuditTrail"
        Me.lblATNote.Text = ""
        Me.lblATNote.Location = New System.Drawing.Point(10, 10)
        Me.lblATNote.Size = New System.Drawing.Size(600, 24)
        Me.lblATNote.Name = "lblATNote"
        Me.lblAuditUser.Text = "User:"
        Me.lblAuditUser.Location = New System.Drawing.Point(10, 42)
        Me.lblAuditUser.Size = New System.Drawing.Size(60, 24)
        Me.lblAuditUser.Name = "lblAuditUser"
        Me.cmbAuditUser.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbAuditUser.Location = New System.Drawing.Point(78, 42)
        Me.cmbAuditUser.Size = New System.Drawing.Size(200, 24)
        Me.cmbAuditUser.Name = "cmbAuditUser"
        Me.btnViewAudit.Text = "View Audit Trail"
        Me.btnViewAudit.Location = New System.Drawing.Point(286, 42)
        Me.btnViewAudit.Size = New System.Drawing.Size(130, 24)
        Me.btnViewAudit.Name = "btnViewAudit"
        Me.tpReports.Text = "Reports"
        Me.tpReports.Tag = "REPORTS"
        Me.tpReports.Name = "tpReports"
        Me.LabelControl14.Text = "Total files per profile"
        Me.LabelControl14.Location = New System.Drawing.Point(10, 10)
        Me.LabelControl14.Size = New System.Drawing.Size(170, 24)
        Me.LabelControl14.Name = "LabelControl14"
        Me.btnTotalFileProfile.Text = "Report"
        Me.btnTotalFileProfile.Location = New System.Drawing.Point(188, 10)
        Me.btnTotalFileProfile.Size = New System.Drawing.Size(90, 24)
        Me.btnTotalFileProfile.Name = "btnTotalFileProfile"
        Me.lblDBSize.Text = "Database size:"
        Me.lblDBSize.Location = New System.Drawing.Point(286, 10)
        Me.lblDBSize.Size = New System.Drawing.Size(100, 24)
        Me.lblDBSize.Name = "lblDBSize"
        Me.lblDbSizeValue.Text = ""
        Me.lblDbSizeValue.Location = New System.Drawing.Point(394, 10)
        Me.lblDbSizeValue.Size = New System.Drawing.Size(100, 24)
        Me.lblDbSizeValue.Name = "lblDbSizeValue"
        Me.LabelControl16.Text = "New files per user"
        Me.LabelControl16.Location = New System.Drawing.Point(10, 42)
        Me.LabelControl16.Size = New System.Drawing.Size(170, 24)
        Me.LabelControl16.Name = "LabelControl16"
        Me.cmbRange1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbRange1.Properties.Items.AddRange(New Object() {"Today", "Yesterday", "This Week", "Last Week", "This Month", "Last Month", "This Year", "Last Year", "Custom Date"})
        Me.cmbRange1.Location = New System.Drawing.Point(188, 42)
        Me.cmbRange1.Size = New System.Drawing.Size(140, 24)
        Me.cmbRange1.Name = "cmbRange1"
        Me.dtFrom1.Location = New System.Drawing.Point(336, 42)
        Me.dtFrom1.Size = New System.Drawing.Size(110, 24)
        Me.dtFrom1.Name = "dtFrom1"
        Me.dtTo1.Location = New System.Drawing.Point(454, 42)
        Me.dtTo1.Size = New System.Drawing.Size(110, 24)
        Me.dtTo1.Name = "dtTo1"
        Me.btnNewFilesUser.Text = "Report"
        Me.btnNewFilesUser.Location = New System.Drawing.Point(572, 42)
        Me.btnNewFilesUser.Size = New System.Drawing.Size(90, 24)
        Me.btnNewFilesUser.Name = "btnNewFilesUser"
        Me.LabelControl17.Text = "New files per cabinet"
        Me.LabelControl17.Location = New System.Drawing.Point(10, 74)
        Me.LabelControl17.Size = New System.Drawing.Size(170, 24)
        Me.LabelControl17.Name = "LabelControl17"
        Me.cmbRange.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbRange.Properties.Items.AddRange(New Object() {"Today", "Yesterday", "This Week", "Last Week", "This Month", "Last Month", "This Year", "Last Year", "Custom Date"})
        Me.cmbRange.Location = New System.Drawing.Point(188, 74)
        Me.cmbRange.Size = New System.Drawing.Size(140, 24)
        Me.cmbRange.Name = "cmbRange"
        Me.dtFrom.Location = New System.Drawing.Point(336, 74)
        Me.dtFrom.Size = New System.Drawing.Size(110, 24)
        Me.dtFrom.Name = "dtFrom"
        Me.dtTo.Location = New System.Drawing.Point(454, 74)
        Me.dtTo.Size = New System.Drawing.Size(110, 24)
        Me.dtTo.Name = "dtTo"
        Me.btnNewFilesCabinet.Text = "Report"
        Me.btnNewFilesCabinet.Location = New System.Drawing.Point(572, 74)
        Me.btnNewFilesCabinet.Size = New System.Drawing.Size(90, 24)
        Me.btnNewFilesCabinet.Name = "btnNewFilesCabinet"
        Me.lblOwnerwiseReport.Text = "Files by Owner"
        Me.lblOwnerwiseReport.Location = New System.Drawing.Point(10, 106)
        Me.lblOwnerwiseReport.Size = New System.Drawing.Size(170, 24)
        Me.lblOwnerwiseReport.Name = "lblOwnerwiseReport"
        Me.chkFileListOwner.Location = New System.Drawing.Point(188, 106)
        Me.chkFileListOwner.Size = New System.Drawing.Size(260, 24)
        Me.chkFileListOwner.Name = "chkFileListOwner"
        Me.btnOwnerReport.Text = "Report"
        Me.btnOwnerReport.Location = New System.Drawing.Point(456, 106)
        Me.btnOwnerReport.Size = New System.Drawing.Size(90, 24)
        Me.btnOwnerReport.Name = "btnOwnerReport"
        Me.lblGrpUserListing.Text = "Users by Group"
        Me.lblGrpUserListing.Location = New System.Drawing.Point(10, 138)
        Me.lblGrpUserListing.Size = New System.Drawing.Size(170, 24)
        Me.lblGrpUserListing.Name = "lblGrpUserListing"
        Me.chkUserGroupList.Location = New System.Drawing.Point(188, 138)
        Me.chkUserGroupList.Size = New System.Drawing.Size(260, 24)
        Me.chkUserGroupList.Name = "chkUserGroupList"
        Me.btnUserGroupListing.Text = "Report"
        Me.btnUserGroupListing.Location = New System.Drawing.Point(456, 138)
        Me.btnUserGroupListing.Size = New System.Drawing.Size(90, 24)
        Me.btnUserGroupListing.Name = "btnUserGroupListing"
        Me.LabelControl18.Text = "Profile:"
        Me.LabelControl18.Location = New System.Drawing.Point(10, 170)
        Me.LabelControl18.Size = New System.Drawing.Size(170, 24)
        Me.LabelControl18.Name = "LabelControl18"
        Me.chkAssignProfile.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.chkAssignProfile.Location = New System.Drawing.Point(188, 170)
        Me.chkAssignProfile.Size = New System.Drawing.Size(260, 24)
        Me.chkAssignProfile.Name = "chkAssignProfile"
        Me.grdReport.MainView = Me.gvReport
        Me.gvReport.GridControl = Me.grdReport
        Me.gvReport.OptionsView.ShowGroupPanel = False
        Me.grdReport.Location = New System.Drawing.Point(10, 202)
        Me.grdReport.Size = New System.Drawing.Size(740, 348)
        Me.grdReport.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.grdReport.Name = "grdReport"
        Me.tpDigitalCert.Text = "Company Certificate"
        Me.tpDigitalCert.Tag = "DIGITALCERTIFICATE"
        Me.tpDigitalCert.Name = "tpDigitalCert"
        Me.lblCompanyCACaption.Text = "Company certificate:"
        Me.lblCompanyCACaption.Location = New System.Drawing.Point(10, 10)
        Me.lblCompanyCACaption.Size = New System.Drawing.Size(140, 24)
        Me.lblCompanyCACaption.Name = "lblCompanyCACaption"
        Me.lblCompanyCA.Text = ""
        Me.lblCompanyCA.Location = New System.Drawing.Point(158, 10)
        Me.lblCompanyCA.Size = New System.Drawing.Size(300, 24)
        Me.lblCompanyCA.Name = "lblCompanyCA"
        Me.hypViewCert.EditValue = "View"
        Me.hypViewCert.Location = New System.Drawing.Point(466, 10)
        Me.hypViewCert.Size = New System.Drawing.Size(60, 24)
        Me.hypViewCert.Name = "hypViewCert"
        Me.hypAddcompca.EditValue = "Import company certificate..."
        Me.hypAddcompca.Location = New System.Drawing.Point(10, 42)
        Me.hypAddcompca.Size = New System.Drawing.Size(220, 24)
        Me.hypAddcompca.Name = "hypAddcompca"
        Me.tpDigitalCertCurrent.Text = "Current Certificates"
        Me.tpDigitalCertCurrent.Tag = "DIGITALCERT_CURRENT"
        Me.tpDigitalCertCurrent.Name = "tpDigitalCertCurrent"
        Me.btnnewcertificate.Text = "New Certificate"
        Me.btnnewcertificate.Location = New System.Drawing.Point(10, 10)
        Me.btnnewcertificate.Size = New System.Drawing.Size(120, 24)
        Me.btnnewcertificate.Name = "btnnewcertificate"
        Me.btnAddUserCert.Text = "Add User Certificate"
        Me.btnAddUserCert.Location = New System.Drawing.Point(138, 10)
        Me.btnAddUserCert.Size = New System.Drawing.Size(140, 24)
        Me.btnAddUserCert.Name = "btnAddUserCert"
        Me.btnRevokeCert.Text = "Revoke"
        Me.btnRevokeCert.Location = New System.Drawing.Point(286, 10)
        Me.btnRevokeCert.Size = New System.Drawing.Size(90, 24)
        Me.btnRevokeCert.Name = "btnRevokeCert"
        Me.gdDigCert_Current.MainView = Me.gvDigCert_Current
        Me.gvDigCert_Current.GridControl = Me.gdDigCert_Current
        Me.gvDigCert_Current.OptionsView.ShowGroupPanel = False
        Me.gdDigCert_Current.Location = New System.Drawing.Point(10, 42)
        Me.gdDigCert_Current.Size = New System.Drawing.Size(740, 508)
        Me.gdDigCert_Current.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.gdDigCert_Current.Name = "gdDigCert_Current"
        Me.tpDigitalCertExpired.Text = "Expired Certificates"
        Me.tpDigitalCertExpired.Tag = "DIGITALCERT_EXPIRED"
        Me.tpDigitalCertExpired.Name = "tpDigitalCertExpired"
        Me.gdDigCert_Expired.MainView = Me.gvDigCert_Expired
        Me.gvDigCert_Expired.GridControl = Me.gdDigCert_Expired
        Me.gvDigCert_Expired.OptionsView.ShowGroupPanel = False
        Me.gdDigCert_Expired.Location = New System.Drawing.Point(10, 10)
        Me.gdDigCert_Expired.Size = New System.Drawing.Size(740, 540)
        Me.gdDigCert_Expired.Anchor = CType(15, System.Windows.Forms.AnchorStyles)
        Me.gdDigCert_Expired.Name = "gdDigCert_Expired"
        Me.tcServer.TabPages.Add(Me.tpService)
        Me.tpService.Controls.Add(Me.btnStartAll)
        Me.tpService.Controls.Add(Me.btnStopAll)
        Me.tpService.Controls.Add(Me.btnRestartAll)
        Me.tpService.Controls.Add(Me.btnLogout)
        Me.tpService.Controls.Add(Me.btnExit)
        Me.tpService.Controls.Add(Me.lblUserCntCaption)
        Me.tpService.Controls.Add(Me.lblusercount)
        Me.tpService.Controls.Add(Me.hlnkLogOut)
        Me.tpService.Controls.Add(Me.gcServices)
        Me.tcServer.TabPages.Add(Me.tpRepository)
        Me.tpRepository.Controls.Add(Me.lblRepository)
        Me.tpRepository.Controls.Add(Me.txtRepository)
        Me.tcServer.TabPages.Add(Me.tpLicence)
        Me.tpLicence.Controls.Add(Me.cmdDeactlivateKey)
        Me.tpLicence.Controls.Add(Me.gcLicense)
        Me.tcServer.TabPages.Add(Me.tpOther)
        Me.tpOther.Controls.Add(Me.lblVersions)
        Me.tpOther.Controls.Add(Me.txtVersion)
        Me.tpOther.Controls.Add(Me.chkExportFileName)
        Me.tpOther.Controls.Add(Me.chkMsofficeSaveOverride)
        Me.tpOther.Controls.Add(Me.chkMsOfficeSaveLocal)
        Me.tpOther.Controls.Add(Me.chkTifftoPdf)
        Me.tpOther.Controls.Add(Me.lblSigningInterface)
        Me.tpOther.Controls.Add(Me.rdgSigningInterface)
        Me.tcServer.TabPages.Add(Me.tpOCR)
        Me.tpOCR.Controls.Add(Me.lblOCRCaption)
        Me.tpOCR.Controls.Add(Me.lblOCRStatus)
        Me.tpOCR.Controls.Add(Me.lblOCRPendingCaption)
        Me.tpOCR.Controls.Add(Me.lblOCRPending)
        Me.tpOCR.Controls.Add(Me.btnOCRrefresh)
        Me.tcServer.TabPages.Add(Me.tpFullText)
        Me.tpFullText.Controls.Add(Me.chkFullText)
        Me.tpFullText.Controls.Add(Me.lblIndexLocation)
        Me.tpFullText.Controls.Add(Me.txtIndexLocation)
        Me.tcServer.TabPages.Add(Me.tpProxySetting)
        Me.tcServer.TabPages.Add(Me.tpAbout)
        Me.tpAbout.Controls.Add(Me.pnlDistributor)
        Me.tpAbout.Controls.Add(Me.grpAbout)
        Me.tcServer.TabPages.Add(Me.tpUser)
        Me.tpUser.Controls.Add(Me.lblServiceWarning)
        Me.tpUser.Controls.Add(Me.lblUserCnt)
        Me.tpUser.Controls.Add(Me.lblUserCntAns)
        Me.tpUser.Controls.Add(Me.gdUsers)
        Me.tcServer.TabPages.Add(Me.tpGroups)
        Me.tpGroups.Controls.Add(Me.gdGroups)
        Me.tcServer.TabPages.Add(Me.tpConcurrent)
        Me.tpConcurrent.Controls.Add(Me.btnConcNew)
        Me.tpConcurrent.Controls.Add(Me.btnConcActAdd)
        Me.tpConcurrent.Controls.Add(Me.btnConcEdit)
        Me.tpConcurrent.Controls.Add(Me.btnConcDelete)
        Me.tpConcurrent.Controls.Add(Me.tpConcAllUser)
        Me.tpConcAllUser.TabPages.Add(Me.tpConcUsers)
        Me.tpConcUsers.Controls.Add(Me.lblConcUserCnt)
        Me.tpConcUsers.Controls.Add(Me.lblConcUserCntAns)
        Me.tpConcUsers.Controls.Add(Me.gdConcUser)
        Me.tpConcAllUser.TabPages.Add(Me.tpConcADUsers)
        Me.tpConcADUsers.Controls.Add(Me.lblConcADUserCnt)
        Me.tpConcADUsers.Controls.Add(Me.lblConcADUserCntAns)
        Me.tpConcADUsers.Controls.Add(Me.gdConcADUser)
        Me.tcServer.TabPages.Add(Me.tpExternalUser)
        Me.tpExternalUser.Controls.Add(Me.btnNewExtUser)
        Me.tpExternalUser.Controls.Add(Me.btnExditExtUser)
        Me.tpExternalUser.Controls.Add(Me.btnDelExtUser)
        Me.tpExternalUser.Controls.Add(Me.lblExtUserCnt)
        Me.tpExternalUser.Controls.Add(Me.lblExtUserCntAns)
        Me.tpExternalUser.Controls.Add(Me.gdExtUser)
        Me.tcServer.TabPages.Add(Me.tpAD)
        Me.tpAD.Controls.Add(Me.AdConfigUserControl1)
        Me.tcServer.TabPages.Add(Me.tpUserLog)
        Me.tpUserLog.Controls.Add(Me.DvUserLog)
        Me.tcServer.TabPages.Add(Me.tpUserDefaults)
        Me.tpUserDefaults.Controls.Add(Me.DvUserDefaults1)
        Me.tcServer.TabPages.Add(Me.tpLoginSettings)
        Me.tpLoginSettings.Controls.Add(Me.DvLoginAttempts1)
        Me.tcServer.TabPages.Add(Me.tpProfile)
        Me.tpProfile.Controls.Add(Me.tcProfileProperty)
        Me.tcProfileProperty.TabPages.Add(Me.tpProfiles)
        Me.tpProfiles.Controls.Add(Me.cmdEditProf)
        Me.tpProfiles.Controls.Add(Me.cmdDeleteProf)
        Me.tpProfiles.Controls.Add(Me.gdProfile)
        Me.tcProfileProperty.TabPages.Add(Me.tpProperties)
        Me.tpProperties.Controls.Add(Me.cmdAddProp)
        Me.tpProperties.Controls.Add(Me.cmdEditProp)
        Me.tpProperties.Controls.Add(Me.cmdDelProp)
        Me.tpProperties.Controls.Add(Me.gdProperty)
        Me.tcProfileProperty.TabPages.Add(Me.tcExportTo)
        Me.tcExportTo.Controls.Add(Me.lblExportProfile)
        Me.tcExportTo.Controls.Add(Me.cmbProfile)
        Me.tcExportTo.Controls.Add(Me.lblExportType)
        Me.tcExportTo.Controls.Add(Me.cmbExportType)
        Me.tcExportTo.Controls.Add(Me.btnExportTo)
        Me.tcExportTo.Controls.Add(Me.grdExport)
        Me.tcServer.TabPages.Add(Me.tpWatchFolder)
        Me.tpWatchFolder.Controls.Add(Me.gdWatchFolder)
        Me.tcServer.TabPages.Add(Me.tpAdvancedImport)
        Me.tpAdvancedImport.Controls.Add(Me.btnNewAdvImp)
        Me.tpAdvancedImport.Controls.Add(Me.btnEditAdvImp)
        Me.tpAdvancedImport.Controls.Add(Me.btnDelAdvImp)
        Me.tpAdvancedImport.Controls.Add(Me.gdAdvancedImport)
        Me.tcServer.TabPages.Add(Me.tpWorkflow)
        Me.tpWorkflow.Controls.Add(Me.CtlWFserver)
        Me.tcServer.TabPages.Add(Me.tpArchiveDelete)
        Me.tpArchiveDelete.Controls.Add(Me.CtlArc)
        Me.tcServer.TabPages.Add(Me.tpEForm)
        Me.tpEForm.Controls.Add(Me.btnAddEForm)
        Me.tpEForm.Controls.Add(Me.btnEditEForm)
        Me.tpEForm.Controls.Add(Me.btnDeleteEForm)
        Me.tpEForm.Controls.Add(Me.gdEForms)
        Me.tcServer.TabPages.Add(Me.tpDataExport)
        Me.tpDataExport.Controls.Add(Me.btnNewDataExport)
        Me.tpDataExport.Controls.Add(Me.btnEditDataExport)
        Me.tpDataExport.Controls.Add(Me.btnOpenTaskSchd)
        Me.tpDataExport.Controls.Add(Me.GroupControl2)
        Me.GroupControl2.Controls.Add(Me.gdDataExport)
        Me.tcServer.TabPages.Add(Me.tpEmailCapture)
        Me.tpEmailCapture.Controls.Add(Me.btnEmailSave)
        Me.tpEmailCapture.Controls.Add(Me.btnEmailEdit)
        Me.tpEmailCapture.Controls.Add(Me.btnEmailDelete)
        Me.tpEmailCapture.Controls.Add(Me.btnCopyJob)
        Me.tpEmailCapture.Controls.Add(Me.gdEmailCapture)
        Me.tcServer.TabPages.Add(Me.tpAutoEmail)
        Me.tpAutoEmail.Controls.Add(Me.btnNewRule)
        Me.tpAutoEmail.Controls.Add(Me.btnEditRule)
        Me.tpAutoEmail.Controls.Add(Me.btnDeleteRule)
        Me.tpAutoEmail.Controls.Add(Me.gdEmailSetupConfig)
        Me.tcServer.TabPages.Add(Me.tpEmailLog)
        Me.tpEmailLog.Controls.Add(Me.lblPurge)
        Me.tpEmailLog.Controls.Add(Me.dtPurgeEmail)
        Me.tpEmailLog.Controls.Add(Me.btnPurgeEmail)
        Me.tpEmailLog.Controls.Add(Me.btnExportLog)
        Me.tpEmailLog.Controls.Add(Me.lblAttachments)
        Me.tpEmailLog.Controls.Add(Me.txtAttachments)
        Me.tpEmailLog.Controls.Add(Me.meError)
        Me.tpEmailLog.Controls.Add(Me.meBody)
        Me.tpEmailLog.Controls.Add(Me.gdEmailLog)
        Me.tcServer.TabPages.Add(Me.tpEmailAlert)
        Me.tcServer.TabPages.Add(Me.tpBackup)
        Me.tpBackup.Controls.Add(Me.pnlOwn)
        Me.pnlOwn.Controls.Add(Me.lblBackupLoc)
        Me.pnlOwn.Controls.Add(Me.txtBackupLoc)
        Me.pnlOwn.Controls.Add(Me.lblFullbackup)
        Me.pnlOwn.Controls.Add(Me.lblMainBackup)
        Me.pnlOwn.Controls.Add(Me.btnFullbackup)
        Me.pnlOwn.Controls.Add(Me.btnCancelMain)
        Me.pnlOwn.Controls.Add(Me.lblIncrementalCaption)
        Me.pnlOwn.Controls.Add(Me.lblIncrBackup)
        Me.pnlOwn.Controls.Add(Me.brnIncBackup)
        Me.pnlOwn.Controls.Add(Me.btnIncreCancel)
        Me.pnlOwn.Controls.Add(Me.lblSchLoc)
        Me.pnlOwn.Controls.Add(Me.txtBackupSchLoc)
        Me.pnlOwn.Controls.Add(Me.lblBackupSet)
        Me.pnlOwn.Controls.Add(Me.spnBackupSet)
        Me.pnlOwn.Controls.Add(Me.lblSplit)
        Me.pnlOwn.Controls.Add(Me.spSplitCount)
        Me.pnlOwn.Controls.Add(Me.lblSchSplit)
        Me.pnlOwn.Controls.Add(Me.spSchBackUp)
        Me.tpBackup.Controls.Add(Me.pnlUser)
        Me.pnlUser.Controls.Add(Me.lblUserBackup)
        Me.tcServer.TabPages.Add(Me.tpRestore)
        Me.tpRestore.Controls.Add(Me.lblRestoreLoc)
        Me.tpRestore.Controls.Add(Me.txtRestoreLoc)
        Me.tcServer.TabPages.Add(Me.tpAuditTrail)
        Me.tpAuditTrail.Controls.Add(Me.lblATNote)
        Me.tpAuditTrail.Controls.Add(Me.lblAuditUser)
        Me.tpAuditTrail.Controls.Add(Me.cmbAuditUser)
        Me.tpAuditTrail.Controls.Add(Me.btnViewAudit)
        Me.tcServer.TabPages.Add(Me.tpReports)
        Me.tpReports.Controls.Add(Me.LabelControl14)
        Me.tpReports.Controls.Add(Me.btnTotalFileProfile)
        Me.tpReports.Controls.Add(Me.lblDBSize)
        Me.tpReports.Controls.Add(Me.lblDbSizeValue)
        Me.tpReports.Controls.Add(Me.LabelControl16)
        Me.tpReports.Controls.Add(Me.cmbRange1)
        Me.tpReports.Controls.Add(Me.dtFrom1)
        Me.tpReports.Controls.Add(Me.dtTo1)
        Me.tpReports.Controls.Add(Me.btnNewFilesUser)
        Me.tpReports.Controls.Add(Me.LabelControl17)
        Me.tpReports.Controls.Add(Me.cmbRange)
        Me.tpReports.Controls.Add(Me.dtFrom)
        Me.tpReports.Controls.Add(Me.dtTo)
        Me.tpReports.Controls.Add(Me.btnNewFilesCabinet)
        Me.tpReports.Controls.Add(Me.lblOwnerwiseReport)
        Me.tpReports.Controls.Add(Me.chkFileListOwner)
        Me.tpReports.Controls.Add(Me.btnOwnerReport)
        Me.tpReports.Controls.Add(Me.lblGrpUserListing)
        Me.tpReports.Controls.Add(Me.chkUserGroupList)
        Me.tpReports.Controls.Add(Me.btnUserGroupListing)
        Me.tpReports.Controls.Add(Me.LabelControl18)
        Me.tpReports.Controls.Add(Me.chkAssignProfile)
        Me.tpReports.Controls.Add(Me.grdReport)
        Me.tcServer.TabPages.Add(Me.tpDigitalCert)
        Me.tpDigitalCert.Controls.Add(Me.lblCompanyCACaption)
        Me.tpDigitalCert.Controls.Add(Me.lblCompanyCA)
        Me.tpDigitalCert.Controls.Add(Me.hypViewCert)
        Me.tpDigitalCert.Controls.Add(Me.hypAddcompca)
        Me.tcServer.TabPages.Add(Me.tpDigitalCertCurrent)
        Me.tpDigitalCertCurrent.Controls.Add(Me.btnnewcertificate)
        Me.tpDigitalCertCurrent.Controls.Add(Me.btnAddUserCert)
        Me.tpDigitalCertCurrent.Controls.Add(Me.btnRevokeCert)
        Me.tpDigitalCertCurrent.Controls.Add(Me.gdDigCert_Current)
        Me.tcServer.TabPages.Add(Me.tpDigitalCertExpired)
        Me.tpDigitalCertExpired.Controls.Add(Me.gdDigCert_Expired)
        Me.FBDRepLocation.Description = "Choose the folder to export to"
        '
        'frmServer
        '
        Me.ClientSize = New System.Drawing.Size(1000, 620)
        Me.Controls.Add(Me.tcServer)
        Me.Controls.Add(Me.trvleft)
        Me.Name = "frmServer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ZenriMex Server Manager"
        CType(Me.tcServer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcProfileProperty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tpConcAllUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

End Class
