Partial Class frmCabinetWizard
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCabinetWizard))
        Dim OptionsSpelling1 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling2 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling3 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling4 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Me.tabbctrlNew = New DevExpress.XtraTab.XtraTabControl()
        Me.tabpageGeneral = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlDocID = New DevExpress.XtraEditors.PanelControl()
        Me.DvDocID1 = New dvDocID.dvDocID()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.chkDisplayProf = New DevExpress.XtraEditors.CheckEdit()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.hylClearIcon = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.lnkChangeIconFolder = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.PictIconFolder = New DevExpress.XtraEditors.PictureEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.lkupFolderTemplate = New DevExpress.XtraEditors.LookUpEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.pnlIcon = New DevExpress.XtraEditors.PanelControl()
        Me.cmdIconOk = New DevExpress.XtraEditors.SimpleButton()
        Me.hypAddRemove = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.cmdIconClose = New DevExpress.XtraEditors.SimpleButton()
        Me.gdIcon = New DevExpress.XtraGrid.GridControl()
        Me.layoutIcon = New DevExpress.XtraGrid.Views.Layout.LayoutView()
        Me.layoutIconCard = New DevExpress.XtraGrid.Views.Layout.LayoutViewCard()
        Me.lnkChangeIcon = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.PictIcon = New DevExpress.XtraEditors.PictureEdit()
        Me.lblIcon = New DevExpress.XtraEditors.LabelControl()
        Me.lblDesc = New DevExpress.XtraEditors.LabelControl()
        Me.lblName = New DevExpress.XtraEditors.LabelControl()
        Me.txtName = New DevExpress.XtraEditors.TextEdit()
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit()
        Me.tabpagProf = New DevExpress.XtraTab.XtraTabPage()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.chkFromTempProfile = New DevExpress.XtraEditors.CheckEdit()
        Me.lkupProfieTemplate = New DevExpress.XtraEditors.LookUpEdit()
        Me.gdProfile = New DevExpress.XtraGrid.GridControl()
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.tabpageSec = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdEdit = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdRemove = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.chkFromTempSec = New DevExpress.XtraEditors.CheckEdit()
        Me.lkupSecurityTemplate = New DevExpress.XtraEditors.LookUpEdit()
        Me.Label3 = New DevExpress.XtraEditors.LabelControl()
        Me.gdRight = New DevExpress.XtraGrid.GridControl()
        Me.gvRight = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tabpageAud = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlAudit = New DevExpress.XtraEditors.PanelControl()
        Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.chkSharedSpace = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFComplete = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFCancel = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAssignFlag = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFInitiate = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShare = New DevExpress.XtraEditors.CheckEdit()
        Me.chkUndoCheckOut = New DevExpress.XtraEditors.CheckEdit()
        Me.chkProfile = New DevExpress.XtraEditors.CheckEdit()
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
        Me.chkMoved2Trash = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCheckedout = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMove = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCopy = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCheckedin = New DevExpress.XtraEditors.CheckEdit()
        Me.chkChangedOwner = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSecurity = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAdd = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSubsettings = New DevExpress.XtraEditors.CheckEdit()
        Me.chkFromTempAudit = New DevExpress.XtraEditors.CheckEdit()
        Me.lkupAuditTemplate = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblAuditEvents = New DevExpress.XtraEditors.LabelControl()
        Me.chkAll = New DevExpress.XtraEditors.CheckEdit()
        Me.chkScanned = New DevExpress.XtraEditors.CheckEdit()
        Me.tabpageColoumnSetting = New DevExpress.XtraTab.XtraTabPage()
        Me.ChkPropertyDisplay = New DevExpress.XtraEditors.CheckEdit()
        Me.gdAssgProp = New DevExpress.XtraGrid.GridControl()
        Me.gvAssgProp = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdAvailProp = New DevExpress.XtraGrid.GridControl()
        Me.gvAvailProp = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdDefCol = New DevExpress.XtraGrid.GridControl()
        Me.gvDefCol = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.cmdRemoveProperty = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAddProperty = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDown = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdUp = New DevExpress.XtraEditors.SimpleButton()
        Me.tabpageEmail = New DevExpress.XtraTab.XtraTabPage()
        Me.txtUserEmail = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.pnlAlertsEvents = New DevExpress.XtraEditors.PanelControl()
        Me.XtraScrollableControl2 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.chkSharedSpaceE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFCompleteE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFCancelE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAssignFlagE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFInitiateE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShareE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkUndoCheckoutE = New DevExpress.XtraEditors.CheckEdit()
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
        Me.Label6 = New DevExpress.XtraEditors.LabelControl()
        Me.chkScannedE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSubsettingsE = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAllE = New DevExpress.XtraEditors.CheckEdit()
        Me.cmbAlertTime = New DevExpress.XtraEditors.TimeEdit()
        Me.lblAt = New DevExpress.XtraEditors.LabelControl()
        Me.cmbDay = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cmbNotifyType = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label5 = New DevExpress.XtraEditors.LabelControl()
        Me.Label4 = New DevExpress.XtraEditors.LabelControl()
        Me.txtEmailAlertName = New DevExpress.XtraEditors.TextEdit()
        Me.tabPageSection = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdRemAllSec = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlsectionNote = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.RdoSectype = New DevExpress.XtraEditors.RadioGroup()
        Me.cmdEditSection = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdRemoveSection = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAddSection = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDownSec = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdUpSec = New DevExpress.XtraEditors.SimpleButton()
        Me.gdSection = New DevExpress.XtraGrid.GridControl()
        Me.gvSection = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.tbtnCabinetname = New DevExpress.XtraBars.BarButtonItem()
        Me.TbtnFirstFolder = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtncounter = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemSpinEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tbtnIncrCntr = New DevExpress.XtraBars.BarButtonItem()
        Me.tbtndecrCntr = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItem2 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemSpinEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.imgUser = New DevExpress.Utils.ImageCollection(Me.components)
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.cmdNewProfile = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdFinish = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdNext = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdPrev = New DevExpress.XtraEditors.SimpleButton()
        Me.lblProgress = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl4 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl6 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl5 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.SpellChecker1 = New DevExpress.XtraSpellChecker.SpellChecker(Me.components)
        CType(Me.tabbctrlNew, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabbctrlNew.SuspendLayout()
        Me.tabpageGeneral.SuspendLayout()
        CType(Me.pnlDocID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDocID.SuspendLayout()
        CType(Me.chkDisplayProf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.hylClearIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lnkChangeIconFolder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictIconFolder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupFolderTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlIcon.SuspendLayout()
        CType(Me.hypAddRemove.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutIconCard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lnkChangeIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpagProf.SuspendLayout()
        CType(Me.chkFromTempProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupProfieTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpageSec.SuspendLayout()
        CType(Me.chkFromTempSec.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupSecurityTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpageAud.SuspendLayout()
        CType(Me.pnlAudit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAudit.SuspendLayout()
        Me.XtraScrollableControl1.SuspendLayout()
        CType(Me.chkSharedSpace.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFComplete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFCancel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssignFlag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFInitiate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShare.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUndoCheckOut.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.chkMoved2Trash.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckedout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMove.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCopy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckedin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChangedOwner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSecurity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAdd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubsettings.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFromTempAudit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupAuditTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkScanned.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpageColoumnSetting.SuspendLayout()
        CType(Me.ChkPropertyDisplay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdAssgProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAssgProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdAvailProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAvailProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdDefCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvDefCol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpageEmail.SuspendLayout()
        CType(Me.txtUserEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlAlertsEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAlertsEvents.SuspendLayout()
        Me.XtraScrollableControl2.SuspendLayout()
        CType(Me.chkSharedSpaceE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFCompleteE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFCancelE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssignFlagE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFInitiateE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShareE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUndoCheckoutE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.chkScannedE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubsettingsE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAlertTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbNotifyType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmailAlertName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageSection.SuspendLayout()
        CType(Me.pnlsectionNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlsectionNote.SuspendLayout()
        CType(Me.RdoSectype.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdSection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvSection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl4.SuspendLayout()
        CType(Me.PanelControl6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl6.SuspendLayout()
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl5.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabbctrlNew
        '
        Me.tabbctrlNew.Appearance.BackColor = System.Drawing.Color.White
        Me.tabbctrlNew.Appearance.Options.UseBackColor = True
        Me.tabbctrlNew.AppearancePage.Header.Options.UseTextOptions = True
        Me.tabbctrlNew.AppearancePage.Header.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        resources.ApplyResources(Me.tabbctrlNew, "tabbctrlNew")
        Me.tabbctrlNew.Name = "tabbctrlNew"
        Me.tabbctrlNew.SelectedTabPage = Me.tabpageGeneral
        Me.tabbctrlNew.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabpageGeneral, Me.tabpagProf, Me.tabpageSec, Me.tabpageAud, Me.tabpageColoumnSetting, Me.tabpageEmail, Me.tabPageSection})
        Me.tabbctrlNew.TabStop = False
        '
        'tabpageGeneral
        '
        Me.tabpageGeneral.Controls.Add(Me.pnlDocID)
        Me.tabpageGeneral.Controls.Add(Me.chkDisplayProf)
        Me.tabpageGeneral.Controls.Add(Me.GroupControl1)
        Me.tabpageGeneral.Controls.Add(Me.pnlIcon)
        Me.tabpageGeneral.Controls.Add(Me.lnkChangeIcon)
        Me.tabpageGeneral.Controls.Add(Me.PictIcon)
        Me.tabpageGeneral.Controls.Add(Me.lblIcon)
        Me.tabpageGeneral.Controls.Add(Me.lblDesc)
        Me.tabpageGeneral.Controls.Add(Me.lblName)
        Me.tabpageGeneral.Controls.Add(Me.txtName)
        Me.tabpageGeneral.Controls.Add(Me.txtDesc)
        Me.tabpageGeneral.Name = "tabpageGeneral"
        resources.ApplyResources(Me.tabpageGeneral, "tabpageGeneral")
        Me.tabpageGeneral.Tag = "1"
        '
        'pnlDocID
        '
        Me.pnlDocID.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlDocID.Appearance.BackColor2 = CType(resources.GetObject("pnlDocID.Appearance.BackColor2"), System.Drawing.Color)
        Me.pnlDocID.Appearance.ForeColor = System.Drawing.Color.Transparent
        Me.pnlDocID.Appearance.Options.UseBackColor = True
        Me.pnlDocID.Appearance.Options.UseForeColor = True
        Me.pnlDocID.Controls.Add(Me.DvDocID1)
        Me.pnlDocID.Controls.Add(Me.LabelControl8)
        resources.ApplyResources(Me.pnlDocID, "pnlDocID")
        Me.pnlDocID.Name = "pnlDocID"
        '
        'DvDocID1
        '
        Me.DvDocID1.CabID = ""
        Me.DvDocID1.ConString = ""
        Me.DvDocID1.EditNewMode = True
        resources.ApplyResources(Me.DvDocID1, "DvDocID1")
        Me.DvDocID1.Name = "DvDocID1"
        '
        'LabelControl8
        '
        resources.ApplyResources(Me.LabelControl8, "LabelControl8")
        Me.LabelControl8.Name = "LabelControl8"
        '
        'chkDisplayProf
        '
        resources.ApplyResources(Me.chkDisplayProf, "chkDisplayProf")
        Me.chkDisplayProf.Name = "chkDisplayProf"
        Me.chkDisplayProf.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDisplayProf.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDisplayProf.Properties.Caption = resources.GetString("chkDisplayProf.Properties.Caption")
        Me.chkDisplayProf.Properties.GlyphVAlignment = CType(resources.GetObject("chkDisplayProf.Properties.GlyphVAlignment"), DevExpress.Utils.VertAlignment)
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.hylClearIcon)
        Me.GroupControl1.Controls.Add(Me.lnkChangeIconFolder)
        Me.GroupControl1.Controls.Add(Me.PictIconFolder)
        Me.GroupControl1.Controls.Add(Me.LabelControl7)
        Me.GroupControl1.Controls.Add(Me.LabelControl4)
        Me.GroupControl1.Controls.Add(Me.lkupFolderTemplate)
        Me.GroupControl1.Controls.Add(Me.LabelControl3)
        resources.ApplyResources(Me.GroupControl1, "GroupControl1")
        Me.GroupControl1.Name = "GroupControl1"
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
        resources.ApplyResources(Me.PictIconFolder, "PictIconFolder")
        Me.PictIconFolder.Name = "PictIconFolder"
        Me.PictIconFolder.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictIconFolder.Properties.Appearance.Options.UseBackColor = True
        Me.PictIconFolder.Properties.ShowMenu = False
        Me.PictIconFolder.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        '
        'LabelControl7
        '
        resources.ApplyResources(Me.LabelControl7, "LabelControl7")
        Me.LabelControl7.Name = "LabelControl7"
        '
        'LabelControl4
        '
        resources.ApplyResources(Me.LabelControl4, "LabelControl4")
        Me.LabelControl4.Name = "LabelControl4"
        '
        'lkupFolderTemplate
        '
        resources.ApplyResources(Me.lkupFolderTemplate, "lkupFolderTemplate")
        Me.lkupFolderTemplate.Name = "lkupFolderTemplate"
        Me.lkupFolderTemplate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkupFolderTemplate.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkupFolderTemplate.Properties.NullText = resources.GetString("lkupFolderTemplate.Properties.NullText")
        Me.lkupFolderTemplate.Properties.PopupFormMinSize = New System.Drawing.Size(300, 0)
        '
        'LabelControl3
        '
        resources.ApplyResources(Me.LabelControl3, "LabelControl3")
        Me.LabelControl3.Name = "LabelControl3"
        '
        'pnlIcon
        '
        Me.pnlIcon.Controls.Add(Me.cmdIconOk)
        Me.pnlIcon.Controls.Add(Me.hypAddRemove)
        Me.pnlIcon.Controls.Add(Me.cmdIconClose)
        Me.pnlIcon.Controls.Add(Me.gdIcon)
        resources.ApplyResources(Me.pnlIcon, "pnlIcon")
        Me.pnlIcon.Name = "pnlIcon"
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
        Me.hypAddRemove.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'cmdIconClose
        '
        resources.ApplyResources(Me.cmdIconClose, "cmdIconClose")
        Me.cmdIconClose.Name = "cmdIconClose"
        '
        'gdIcon
        '
        resources.ApplyResources(Me.gdIcon, "gdIcon")
        Me.gdIcon.MainView = Me.layoutIcon
        Me.gdIcon.Name = "gdIcon"
        Me.gdIcon.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.layoutIcon})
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
        Me.layoutIcon.OptionsBehavior.ScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
        Me.layoutIcon.OptionsCustomization.AllowFilter = False
        Me.layoutIcon.OptionsCustomization.AllowSort = False
        Me.layoutIcon.OptionsHeaderPanel.ShowCustomizeButton = False
        Me.layoutIcon.OptionsHeaderPanel.ShowPanButton = False
        Me.layoutIcon.OptionsMultiRecordMode.MultiRowScrollBarOrientation = DevExpress.XtraGrid.Views.Layout.ScrollBarOrientation.Horizontal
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
        'lnkChangeIcon
        '
        resources.ApplyResources(Me.lnkChangeIcon, "lnkChangeIcon")
        Me.lnkChangeIcon.Name = "lnkChangeIcon"
        Me.lnkChangeIcon.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lnkChangeIcon.Properties.Appearance.Options.UseBackColor = True
        Me.lnkChangeIcon.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'PictIcon
        '
        resources.ApplyResources(Me.PictIcon, "PictIcon")
        Me.PictIcon.Name = "PictIcon"
        Me.PictIcon.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictIcon.Properties.Appearance.Options.UseBackColor = True
        Me.PictIcon.Properties.ShowMenu = False
        Me.PictIcon.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        '
        'lblIcon
        '
        Me.lblIcon.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblIcon.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lblIcon.Appearance.Options.UseBackColor = True
        Me.lblIcon.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.lblIcon, "lblIcon")
        Me.lblIcon.Name = "lblIcon"
        '
        'lblDesc
        '
        resources.ApplyResources(Me.lblDesc, "lblDesc")
        Me.lblDesc.Name = "lblDesc"
        '
        'lblName
        '
        resources.ApplyResources(Me.lblName, "lblName")
        Me.lblName.Name = "lblName"
        '
        'txtName
        '
        resources.ApplyResources(Me.txtName, "txtName")
        Me.txtName.Name = "txtName"
        Me.txtName.Properties.MaxLength = 50
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtName, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtName, OptionsSpelling1)
        '
        'txtDesc
        '
        resources.ApplyResources(Me.txtDesc, "txtDesc")
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Properties.MaxLength = 500
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtDesc, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtDesc, OptionsSpelling2)
        '
        'tabpagProf
        '
        Me.tabpagProf.Appearance.PageClient.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabpagProf.Appearance.PageClient.Options.UseBackColor = True
        Me.tabpagProf.Controls.Add(Me.LabelControl2)
        Me.tabpagProf.Controls.Add(Me.chkFromTempProfile)
        Me.tabpagProf.Controls.Add(Me.lkupProfieTemplate)
        Me.tabpagProf.Controls.Add(Me.gdProfile)
        Me.tabpagProf.Controls.Add(Me.Label1)
        Me.tabpagProf.Name = "tabpagProf"
        resources.ApplyResources(Me.tabpagProf, "tabpagProf")
        Me.tabpagProf.Tag = "2"
        '
        'LabelControl2
        '
        Me.LabelControl2.AllowHtmlString = True
        Me.LabelControl2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl2.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl2.Appearance.Options.UseBackColor = True
        Me.LabelControl2.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.LabelControl2, "LabelControl2")
        Me.LabelControl2.Name = "LabelControl2"
        '
        'chkFromTempProfile
        '
        resources.ApplyResources(Me.chkFromTempProfile, "chkFromTempProfile")
        Me.chkFromTempProfile.Name = "chkFromTempProfile"
        Me.chkFromTempProfile.Properties.Caption = resources.GetString("chkFromTempProfile.Properties.Caption")
        '
        'lkupProfieTemplate
        '
        resources.ApplyResources(Me.lkupProfieTemplate, "lkupProfieTemplate")
        Me.lkupProfieTemplate.Name = "lkupProfieTemplate"
        Me.lkupProfieTemplate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lkupProfieTemplate.Properties.Appearance.Options.UseBackColor = True
        Me.lkupProfieTemplate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkupProfieTemplate.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkupProfieTemplate.Properties.NullText = resources.GetString("lkupProfieTemplate.Properties.NullText")
        Me.lkupProfieTemplate.Properties.PopupFormMinSize = New System.Drawing.Size(300, 0)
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
        Me.gvProfile.OptionsCustomization.AllowColumnMoving = False
        Me.gvProfile.OptionsCustomization.AllowFilter = False
        Me.gvProfile.OptionsCustomization.AllowSort = False
        Me.gvProfile.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvProfile.OptionsNavigation.EnterMoveNextColumn = True
        Me.gvProfile.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvProfile.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvProfile.OptionsView.ShowGroupPanel = False
        Me.gvProfile.OptionsView.ShowIndicator = False
        '
        'Label1
        '
        Me.Label1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'tabpageSec
        '
        Me.tabpageSec.Appearance.PageClient.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabpageSec.Appearance.PageClient.Options.UseBackColor = True
        Me.tabpageSec.Controls.Add(Me.cmdEdit)
        Me.tabpageSec.Controls.Add(Me.cmdAdd)
        Me.tabpageSec.Controls.Add(Me.cmdRemove)
        Me.tabpageSec.Controls.Add(Me.LabelControl1)
        Me.tabpageSec.Controls.Add(Me.chkFromTempSec)
        Me.tabpageSec.Controls.Add(Me.lkupSecurityTemplate)
        Me.tabpageSec.Controls.Add(Me.Label3)
        Me.tabpageSec.Controls.Add(Me.gdRight)
        Me.tabpageSec.Name = "tabpageSec"
        resources.ApplyResources(Me.tabpageSec, "tabpageSec")
        Me.tabpageSec.Tag = "3"
        '
        'cmdEdit
        '
        resources.ApplyResources(Me.cmdEdit, "cmdEdit")
        Me.cmdEdit.Name = "cmdEdit"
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
        'LabelControl1
        '
        Me.LabelControl1.AllowHtmlString = True
        Me.LabelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl1.Appearance.Options.UseBackColor = True
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'chkFromTempSec
        '
        resources.ApplyResources(Me.chkFromTempSec, "chkFromTempSec")
        Me.chkFromTempSec.Name = "chkFromTempSec"
        Me.chkFromTempSec.Properties.Caption = resources.GetString("chkFromTempSec.Properties.Caption")
        '
        'lkupSecurityTemplate
        '
        resources.ApplyResources(Me.lkupSecurityTemplate, "lkupSecurityTemplate")
        Me.lkupSecurityTemplate.Name = "lkupSecurityTemplate"
        Me.lkupSecurityTemplate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkupSecurityTemplate.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkupSecurityTemplate.Properties.NullText = resources.GetString("lkupSecurityTemplate.Properties.NullText")
        Me.lkupSecurityTemplate.Properties.PopupFormMinSize = New System.Drawing.Size(300, 0)
        '
        'Label3
        '
        Me.Label3.Appearance.BackColor = System.Drawing.Color.Black
        Me.Label3.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'gdRight
        '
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
        Me.gvRight.OptionsBehavior.AllowIncrementalSearch = True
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
        'tabpageAud
        '
        Me.tabpageAud.Appearance.PageClient.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabpageAud.Appearance.PageClient.Options.UseBackColor = True
        Me.tabpageAud.Controls.Add(Me.pnlAudit)
        Me.tabpageAud.Controls.Add(Me.chkScanned)
        Me.tabpageAud.Name = "tabpageAud"
        resources.ApplyResources(Me.tabpageAud, "tabpageAud")
        Me.tabpageAud.Tag = "4"
        '
        'pnlAudit
        '
        Me.pnlAudit.Controls.Add(Me.XtraScrollableControl1)
        Me.pnlAudit.Controls.Add(Me.chkSubsettings)
        Me.pnlAudit.Controls.Add(Me.chkFromTempAudit)
        Me.pnlAudit.Controls.Add(Me.lkupAuditTemplate)
        Me.pnlAudit.Controls.Add(Me.lblAuditEvents)
        Me.pnlAudit.Controls.Add(Me.chkAll)
        resources.ApplyResources(Me.pnlAudit, "pnlAudit")
        Me.pnlAudit.Name = "pnlAudit"
        '
        'XtraScrollableControl1
        '
        Me.XtraScrollableControl1.Controls.Add(Me.chkSharedSpace)
        Me.XtraScrollableControl1.Controls.Add(Me.chkWFComplete)
        Me.XtraScrollableControl1.Controls.Add(Me.chkWFCancel)
        Me.XtraScrollableControl1.Controls.Add(Me.chkAssignFlag)
        Me.XtraScrollableControl1.Controls.Add(Me.chkWFInitiate)
        Me.XtraScrollableControl1.Controls.Add(Me.chkShare)
        Me.XtraScrollableControl1.Controls.Add(Me.chkUndoCheckOut)
        Me.XtraScrollableControl1.Controls.Add(Me.chkProfile)
        Me.XtraScrollableControl1.Controls.Add(Me.chkNotes)
        Me.XtraScrollableControl1.Controls.Add(Me.chkPrint)
        Me.XtraScrollableControl1.Controls.Add(Me.chkOverWrite)
        Me.XtraScrollableControl1.Controls.Add(Me.chkExport)
        Me.XtraScrollableControl1.Controls.Add(Me.ChkAudit)
        Me.XtraScrollableControl1.Controls.Add(Me.chkVersion)
        Me.XtraScrollableControl1.Controls.Add(Me.chkView)
        Me.XtraScrollableControl1.Controls.Add(Me.chkRoute)
        Me.XtraScrollableControl1.Controls.Add(Me.chkRestore)
        Me.XtraScrollableControl1.Controls.Add(Me.chkRename)
        Me.XtraScrollableControl1.Controls.Add(Me.chkPerDeleted)
        Me.XtraScrollableControl1.Controls.Add(Me.chkMoved2Trash)
        Me.XtraScrollableControl1.Controls.Add(Me.chkCheckedout)
        Me.XtraScrollableControl1.Controls.Add(Me.chkMove)
        Me.XtraScrollableControl1.Controls.Add(Me.chkCopy)
        Me.XtraScrollableControl1.Controls.Add(Me.chkCheckedin)
        Me.XtraScrollableControl1.Controls.Add(Me.chkChangedOwner)
        Me.XtraScrollableControl1.Controls.Add(Me.chkSecurity)
        Me.XtraScrollableControl1.Controls.Add(Me.chkAdd)
        resources.ApplyResources(Me.XtraScrollableControl1, "XtraScrollableControl1")
        Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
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
        'chkUndoCheckOut
        '
        resources.ApplyResources(Me.chkUndoCheckOut, "chkUndoCheckOut")
        Me.chkUndoCheckOut.Name = "chkUndoCheckOut"
        Me.chkUndoCheckOut.Properties.Caption = resources.GetString("chkUndoCheckOut.Properties.Caption")
        '
        'chkProfile
        '
        resources.ApplyResources(Me.chkProfile, "chkProfile")
        Me.chkProfile.Name = "chkProfile"
        Me.chkProfile.Properties.Caption = resources.GetString("chkProfile.Properties.Caption")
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
        'chkSubsettings
        '
        resources.ApplyResources(Me.chkSubsettings, "chkSubsettings")
        Me.chkSubsettings.Name = "chkSubsettings"
        Me.chkSubsettings.Properties.Caption = resources.GetString("chkSubsettings.Properties.Caption")
        '
        'chkFromTempAudit
        '
        resources.ApplyResources(Me.chkFromTempAudit, "chkFromTempAudit")
        Me.chkFromTempAudit.Name = "chkFromTempAudit"
        Me.chkFromTempAudit.Properties.Caption = resources.GetString("chkFromTempAudit.Properties.Caption")
        '
        'lkupAuditTemplate
        '
        resources.ApplyResources(Me.lkupAuditTemplate, "lkupAuditTemplate")
        Me.lkupAuditTemplate.Name = "lkupAuditTemplate"
        Me.lkupAuditTemplate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkupAuditTemplate.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkupAuditTemplate.Properties.NullText = resources.GetString("lkupAuditTemplate.Properties.NullText")
        Me.lkupAuditTemplate.Properties.PopupFormMinSize = New System.Drawing.Size(300, 0)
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
        'chkScanned
        '
        resources.ApplyResources(Me.chkScanned, "chkScanned")
        Me.chkScanned.Name = "chkScanned"
        Me.chkScanned.Properties.Caption = resources.GetString("chkScanned.Properties.Caption")
        '
        'tabpageColoumnSetting
        '
        Me.tabpageColoumnSetting.Controls.Add(Me.ChkPropertyDisplay)
        Me.tabpageColoumnSetting.Controls.Add(Me.gdAssgProp)
        Me.tabpageColoumnSetting.Controls.Add(Me.gdAvailProp)
        Me.tabpageColoumnSetting.Controls.Add(Me.gdDefCol)
        Me.tabpageColoumnSetting.Controls.Add(Me.cmdRemoveProperty)
        Me.tabpageColoumnSetting.Controls.Add(Me.cmdAddProperty)
        Me.tabpageColoumnSetting.Controls.Add(Me.cmdDown)
        Me.tabpageColoumnSetting.Controls.Add(Me.cmdUp)
        Me.tabpageColoumnSetting.Name = "tabpageColoumnSetting"
        resources.ApplyResources(Me.tabpageColoumnSetting, "tabpageColoumnSetting")
        Me.tabpageColoumnSetting.Tag = "5"
        '
        'ChkPropertyDisplay
        '
        resources.ApplyResources(Me.ChkPropertyDisplay, "ChkPropertyDisplay")
        Me.ChkPropertyDisplay.Name = "ChkPropertyDisplay"
        Me.ChkPropertyDisplay.Properties.Caption = resources.GetString("ChkPropertyDisplay.Properties.Caption")
        '
        'gdAssgProp
        '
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
        Me.gvAssgProp.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvAssgProp.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvAssgProp.OptionsView.ShowGroupPanel = False
        Me.gvAssgProp.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvAssgProp.OptionsView.ShowIndicator = False
        Me.gvAssgProp.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'gdAvailProp
        '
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
        'cmdRemoveProperty
        '
        Me.cmdRemoveProperty.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdRemoveProperty.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.cmdRemoveProperty, "cmdRemoveProperty")
        Me.cmdRemoveProperty.Name = "cmdRemoveProperty"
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
        'tabpageEmail
        '
        Me.tabpageEmail.Controls.Add(Me.txtUserEmail)
        Me.tabpageEmail.Controls.Add(Me.LabelControl16)
        Me.tabpageEmail.Controls.Add(Me.pnlAlertsEvents)
        Me.tabpageEmail.Controls.Add(Me.cmbAlertTime)
        Me.tabpageEmail.Controls.Add(Me.lblAt)
        Me.tabpageEmail.Controls.Add(Me.cmbDay)
        Me.tabpageEmail.Controls.Add(Me.cmbNotifyType)
        Me.tabpageEmail.Controls.Add(Me.Label5)
        Me.tabpageEmail.Controls.Add(Me.Label4)
        Me.tabpageEmail.Controls.Add(Me.txtEmailAlertName)
        Me.tabpageEmail.Name = "tabpageEmail"
        resources.ApplyResources(Me.tabpageEmail, "tabpageEmail")
        Me.tabpageEmail.Tag = "6"
        '
        'txtUserEmail
        '
        resources.ApplyResources(Me.txtUserEmail, "txtUserEmail")
        Me.txtUserEmail.Name = "txtUserEmail"
        Me.txtUserEmail.Properties.MaxLength = 249
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtUserEmail, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtUserEmail, OptionsSpelling3)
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
        'pnlAlertsEvents
        '
        Me.pnlAlertsEvents.Controls.Add(Me.XtraScrollableControl2)
        Me.pnlAlertsEvents.Controls.Add(Me.Label7)
        Me.pnlAlertsEvents.Controls.Add(Me.Label6)
        Me.pnlAlertsEvents.Controls.Add(Me.chkScannedE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkSubsettingsE)
        Me.pnlAlertsEvents.Controls.Add(Me.chkAllE)
        resources.ApplyResources(Me.pnlAlertsEvents, "pnlAlertsEvents")
        Me.pnlAlertsEvents.Name = "pnlAlertsEvents"
        '
        'XtraScrollableControl2
        '
        Me.XtraScrollableControl2.Controls.Add(Me.chkSharedSpaceE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkWFCompleteE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkWFCancelE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkAssignFlagE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkWFInitiateE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkShareE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkUndoCheckoutE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkNotesE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkPrintE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkOverwriteE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkExportE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkAuditE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkVersionE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkViewE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkRouteE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkRestoreE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkRenameE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkPerDeletedE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkProfileE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkMoved2TrashE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkCheckedoutE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkMoveE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkCopyE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkCheckedInE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkChangedOwnerE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkSecurityE)
        Me.XtraScrollableControl2.Controls.Add(Me.chkAddE)
        resources.ApplyResources(Me.XtraScrollableControl2, "XtraScrollableControl2")
        Me.XtraScrollableControl2.Name = "XtraScrollableControl2"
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
        'chkUndoCheckoutE
        '
        resources.ApplyResources(Me.chkUndoCheckoutE, "chkUndoCheckoutE")
        Me.chkUndoCheckoutE.Name = "chkUndoCheckoutE"
        Me.chkUndoCheckoutE.Properties.Caption = resources.GetString("chkUndoCheckoutE.Properties.Caption")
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
        Me.Label7.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label7.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label6
        '
        Me.Label6.Appearance.BackColor = System.Drawing.Color.DimGray
        Me.Label6.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'chkScannedE
        '
        resources.ApplyResources(Me.chkScannedE, "chkScannedE")
        Me.chkScannedE.Name = "chkScannedE"
        Me.chkScannedE.Properties.Caption = resources.GetString("chkScannedE.Properties.Caption")
        '
        'chkSubsettingsE
        '
        resources.ApplyResources(Me.chkSubsettingsE, "chkSubsettingsE")
        Me.chkSubsettingsE.Name = "chkSubsettingsE"
        Me.chkSubsettingsE.Properties.Caption = resources.GetString("chkSubsettingsE.Properties.Caption")
        '
        'chkAllE
        '
        resources.ApplyResources(Me.chkAllE, "chkAllE")
        Me.chkAllE.Name = "chkAllE"
        Me.chkAllE.Properties.Caption = resources.GetString("chkAllE.Properties.Caption")
        '
        'cmbAlertTime
        '
        resources.ApplyResources(Me.cmbAlertTime, "cmbAlertTime")
        Me.cmbAlertTime.Name = "cmbAlertTime"
        Me.cmbAlertTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.cmbAlertTime.Properties.Mask.EditMask = resources.GetString("cmbAlertTime.Properties.Mask.EditMask")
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
        'cmbDay
        '
        resources.ApplyResources(Me.cmbDay, "cmbDay")
        Me.cmbDay.Name = "cmbDay"
        Me.cmbDay.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbDay.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbDay.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'cmbNotifyType
        '
        resources.ApplyResources(Me.cmbNotifyType, "cmbNotifyType")
        Me.cmbNotifyType.Name = "cmbNotifyType"
        Me.cmbNotifyType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbNotifyType.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbNotifyType.Properties.Items.AddRange(New Object() {resources.GetString("cmbNotifyType.Properties.Items"), resources.GetString("cmbNotifyType.Properties.Items1"), resources.GetString("cmbNotifyType.Properties.Items2"), resources.GetString("cmbNotifyType.Properties.Items3")})
        Me.cmbNotifyType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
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
        'txtEmailAlertName
        '
        resources.ApplyResources(Me.txtEmailAlertName, "txtEmailAlertName")
        Me.txtEmailAlertName.Name = "txtEmailAlertName"
        Me.txtEmailAlertName.Properties.MaxLength = 249
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtEmailAlertName, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtEmailAlertName, OptionsSpelling4)
        '
        'tabPageSection
        '
        Me.tabPageSection.Controls.Add(Me.cmdRemAllSec)
        Me.tabPageSection.Controls.Add(Me.pnlsectionNote)
        Me.tabPageSection.Controls.Add(Me.RdoSectype)
        Me.tabPageSection.Controls.Add(Me.cmdEditSection)
        Me.tabPageSection.Controls.Add(Me.cmdRemoveSection)
        Me.tabPageSection.Controls.Add(Me.cmdAddSection)
        Me.tabPageSection.Controls.Add(Me.cmdDownSec)
        Me.tabPageSection.Controls.Add(Me.cmdUpSec)
        Me.tabPageSection.Controls.Add(Me.gdSection)
        Me.tabPageSection.Controls.Add(Me.LabelControl5)
        Me.tabPageSection.Name = "tabPageSection"
        resources.ApplyResources(Me.tabPageSection, "tabPageSection")
        Me.tabPageSection.Tag = "7"
        '
        'cmdRemAllSec
        '
        resources.ApplyResources(Me.cmdRemAllSec, "cmdRemAllSec")
        Me.cmdRemAllSec.Name = "cmdRemAllSec"
        '
        'pnlsectionNote
        '
        Me.pnlsectionNote.Controls.Add(Me.LabelControl6)
        resources.ApplyResources(Me.pnlsectionNote, "pnlsectionNote")
        Me.pnlsectionNote.Name = "pnlsectionNote"
        '
        'LabelControl6
        '
        Me.LabelControl6.AllowHtmlString = True
        Me.LabelControl6.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelControl6.Appearance.Options.UseBackColor = True
        Me.LabelControl6.Appearance.Options.UseTextOptions = True
        Me.LabelControl6.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        resources.ApplyResources(Me.LabelControl6, "LabelControl6")
        Me.LabelControl6.Name = "LabelControl6"
        '
        'RdoSectype
        '
        resources.ApplyResources(Me.RdoSectype, "RdoSectype")
        Me.RdoSectype.Name = "RdoSectype"
        Me.RdoSectype.Properties.Columns = 1
        Me.RdoSectype.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("RdoSectype.Properties.Items"), resources.GetString("RdoSectype.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("RdoSectype.Properties.Items2"), resources.GetString("RdoSectype.Properties.Items3"))})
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
        'cmdAddSection
        '
        resources.ApplyResources(Me.cmdAddSection, "cmdAddSection")
        Me.cmdAddSection.Name = "cmdAddSection"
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
        'gdSection
        '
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
        Me.gvSection.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvSection.OptionsCustomization.AllowColumnMoving = False
        Me.gvSection.OptionsCustomization.AllowFilter = False
        Me.gvSection.OptionsCustomization.AllowSort = False
        Me.gvSection.OptionsMenu.EnableColumnMenu = False
        Me.gvSection.OptionsMenu.EnableFooterMenu = False
        Me.gvSection.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvSection.OptionsNavigation.EnterMoveNextColumn = True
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
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Options.UseTextOptions = True
        Me.LabelControl5.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        resources.ApplyResources(Me.LabelControl5, "LabelControl5")
        Me.LabelControl5.Name = "LabelControl5"
        '
        'PopupMenu1
        '
        Me.PopupMenu1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnCabinetname), New DevExpress.XtraBars.LinkPersistInfo(Me.TbtnFirstFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtncounter)})
        Me.PopupMenu1.Manager = Me.BarManager1
        Me.PopupMenu1.Name = "PopupMenu1"
        '
        'tbtnCabinetname
        '
        resources.ApplyResources(Me.tbtnCabinetname, "tbtnCabinetname")
        Me.tbtnCabinetname.Id = 0
        Me.tbtnCabinetname.Name = "tbtnCabinetname"
        Me.tbtnCabinetname.Tag = "<CABINETNAME>"
        '
        'TbtnFirstFolder
        '
        resources.ApplyResources(Me.TbtnFirstFolder, "TbtnFirstFolder")
        Me.TbtnFirstFolder.Id = 1
        Me.TbtnFirstFolder.Name = "TbtnFirstFolder"
        Me.TbtnFirstFolder.Tag = "<FIRSTFOLDER>"
        '
        'tbtncounter
        '
        resources.ApplyResources(Me.tbtncounter, "tbtncounter")
        Me.tbtncounter.Edit = Me.RepositoryItemSpinEdit1
        Me.tbtncounter.EditValue = "0"
        Me.tbtncounter.Id = 4
        Me.tbtncounter.Name = "tbtncounter"
        Me.tbtncounter.Tag = "Increment by 1"
        '
        'RepositoryItemSpinEdit1
        '
        resources.ApplyResources(Me.RepositoryItemSpinEdit1, "RepositoryItemSpinEdit1")
        Me.RepositoryItemSpinEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemSpinEdit1.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemSpinEdit1.Name = "RepositoryItemSpinEdit1"
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tbtnCabinetname, Me.TbtnFirstFolder, Me.tbtnIncrCntr, Me.tbtndecrCntr, Me.tbtncounter, Me.BarEditItem2})
        Me.BarManager1.MaxItemId = 6
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemSpinEdit1, Me.RepositoryItemSpinEdit2})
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
        'tbtnIncrCntr
        '
        resources.ApplyResources(Me.tbtnIncrCntr, "tbtnIncrCntr")
        Me.tbtnIncrCntr.Id = 2
        Me.tbtnIncrCntr.Name = "tbtnIncrCntr"
        Me.tbtnIncrCntr.Tag = "<INCRCNTR1>"
        '
        'tbtndecrCntr
        '
        resources.ApplyResources(Me.tbtndecrCntr, "tbtndecrCntr")
        Me.tbtndecrCntr.Id = 3
        Me.tbtndecrCntr.Name = "tbtndecrCntr"
        Me.tbtndecrCntr.Tag = "<DECRECNTR1>"
        '
        'BarEditItem2
        '
        resources.ApplyResources(Me.BarEditItem2, "BarEditItem2")
        Me.BarEditItem2.Edit = Me.RepositoryItemSpinEdit2
        Me.BarEditItem2.Id = 5
        Me.BarEditItem2.Name = "BarEditItem2"
        '
        'RepositoryItemSpinEdit2
        '
        resources.ApplyResources(Me.RepositoryItemSpinEdit2, "RepositoryItemSpinEdit2")
        Me.RepositoryItemSpinEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemSpinEdit2.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemSpinEdit2.Name = "RepositoryItemSpinEdit2"
        '
        'imgUser
        '
        Me.imgUser.ImageStream = CType(resources.GetObject("imgUser.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.cmdNewProfile)
        Me.PanelControl1.Controls.Add(Me.cmdCancel)
        Me.PanelControl1.Controls.Add(Me.cmdFinish)
        Me.PanelControl1.Controls.Add(Me.cmdNext)
        Me.PanelControl1.Controls.Add(Me.cmdPrev)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'cmdNewProfile
        '
        Me.cmdNewProfile.ImageOptions.Image = CType(resources.GetObject("cmdNewProfile.ImageOptions.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.cmdNewProfile, "cmdNewProfile")
        Me.cmdNewProfile.Name = "cmdNewProfile"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        '
        'cmdFinish
        '
        resources.ApplyResources(Me.cmdFinish, "cmdFinish")
        Me.cmdFinish.Name = "cmdFinish"
        '
        'cmdNext
        '
        resources.ApplyResources(Me.cmdNext, "cmdNext")
        Me.cmdNext.Name = "cmdNext"
        '
        'cmdPrev
        '
        resources.ApplyResources(Me.cmdPrev, "cmdPrev")
        Me.cmdPrev.Name = "cmdPrev"
        '
        'lblProgress
        '
        Me.lblProgress.AllowHtmlString = True
        Me.lblProgress.Appearance.BackColor = System.Drawing.Color.White
        Me.lblProgress.Appearance.Font = CType(resources.GetObject("lblProgress.Appearance.Font"), System.Drawing.Font)
        Me.lblProgress.Appearance.ForeColor = System.Drawing.Color.Blue
        Me.lblProgress.Appearance.Options.UseBackColor = True
        Me.lblProgress.Appearance.Options.UseFont = True
        Me.lblProgress.Appearance.Options.UseForeColor = True
        Me.lblProgress.Appearance.Options.UseTextOptions = True
        Me.lblProgress.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.lblProgress.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        resources.ApplyResources(Me.lblProgress, "lblProgress")
        Me.lblProgress.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblProgress.Name = "lblProgress"
        '
        'PanelControl4
        '
        Me.PanelControl4.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl4.Controls.Add(Me.PanelControl6)
        Me.PanelControl4.Controls.Add(Me.PanelControl5)
        resources.ApplyResources(Me.PanelControl4, "PanelControl4")
        Me.PanelControl4.Name = "PanelControl4"
        '
        'PanelControl6
        '
        Me.PanelControl6.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl6.Controls.Add(Me.tabbctrlNew)
        Me.PanelControl6.Controls.Add(Me.lblProgress)
        resources.ApplyResources(Me.PanelControl6, "PanelControl6")
        Me.PanelControl6.Name = "PanelControl6"
        '
        'PanelControl5
        '
        Me.PanelControl5.Appearance.Image = CType(resources.GetObject("PanelControl5.Appearance.Image"), System.Drawing.Image)
        Me.PanelControl5.Appearance.Options.UseImage = True
        Me.PanelControl5.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl5.ContentImageAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.PanelControl5.Controls.Add(Me.PanelControl2)
        resources.ApplyResources(Me.PanelControl5, "PanelControl5")
        Me.PanelControl5.Name = "PanelControl5"
        '
        'PanelControl2
        '
        Me.PanelControl2.Appearance.BackColor = System.Drawing.Color.White
        Me.PanelControl2.Appearance.Options.UseBackColor = True
        Me.PanelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        resources.ApplyResources(Me.PanelControl2, "PanelControl2")
        Me.PanelControl2.Name = "PanelControl2"
        '
        'SpellChecker1
        '
        Me.SpellChecker1.ParentContainer = Me
        '
        'frmCabinetWizard
        '
        Me.AcceptButton = Me.cmdNext
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.PanelControl4)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCabinetWizard"
        CType(Me.tabbctrlNew, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabbctrlNew.ResumeLayout(False)
        Me.tabpageGeneral.ResumeLayout(False)
        Me.tabpageGeneral.PerformLayout()
        CType(Me.pnlDocID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDocID.ResumeLayout(False)
        Me.pnlDocID.PerformLayout()
        CType(Me.chkDisplayProf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.hylClearIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lnkChangeIconFolder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictIconFolder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupFolderTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlIcon.ResumeLayout(False)
        CType(Me.hypAddRemove.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutIconCard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lnkChangeIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpagProf.ResumeLayout(False)
        Me.tabpagProf.PerformLayout()
        CType(Me.chkFromTempProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupProfieTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpageSec.ResumeLayout(False)
        Me.tabpageSec.PerformLayout()
        CType(Me.chkFromTempSec.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupSecurityTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpageAud.ResumeLayout(False)
        CType(Me.pnlAudit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAudit.ResumeLayout(False)
        Me.pnlAudit.PerformLayout()
        Me.XtraScrollableControl1.ResumeLayout(False)
        CType(Me.chkSharedSpace.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFComplete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFCancel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssignFlag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFInitiate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShare.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUndoCheckOut.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.chkMoved2Trash.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckedout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMove.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCopy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckedin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChangedOwner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSecurity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAdd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubsettings.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFromTempAudit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupAuditTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkScanned.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpageColoumnSetting.ResumeLayout(False)
        CType(Me.ChkPropertyDisplay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdAssgProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvAssgProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdAvailProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvAvailProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdDefCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvDefCol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpageEmail.ResumeLayout(False)
        CType(Me.txtUserEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlAlertsEvents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAlertsEvents.ResumeLayout(False)
        Me.pnlAlertsEvents.PerformLayout()
        Me.XtraScrollableControl2.ResumeLayout(False)
        CType(Me.chkSharedSpaceE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFCompleteE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFCancelE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssignFlagE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFInitiateE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShareE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUndoCheckoutE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.chkScannedE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubsettingsE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAlertTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbNotifyType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmailAlertName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageSection.ResumeLayout(False)
        CType(Me.pnlsectionNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlsectionNote.ResumeLayout(False)
        CType(Me.RdoSectype.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdSection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvSection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl4.ResumeLayout(False)
        CType(Me.PanelControl6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl6.ResumeLayout(False)
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl5.ResumeLayout(False)
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
