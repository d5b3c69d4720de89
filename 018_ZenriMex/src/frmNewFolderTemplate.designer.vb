Partial Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNewFolderTemplate))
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
        Dim EditorButtonImageOptions3 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject9 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject10 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject11 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject12 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton()
        Me.chkPreventEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit()
        Me.lblDesc = New DevExpress.XtraEditors.LabelControl()
        Me.txtTemplate = New DevExpress.XtraEditors.TextEdit()
        Me.btnAddFile = New DevExpress.XtraEditors.SimpleButton()
        Me.btnRoot = New DevExpress.XtraEditors.SimpleButton()
        Me.tabctrlNew = New DevExpress.XtraTab.XtraTabControl()
        Me.tabGeneral = New DevExpress.XtraTab.XtraTabPage()
        Me.txtGen_Notes = New DevExpress.XtraEditors.TextEdit()
        Me.lblGen_Notes = New DevExpress.XtraEditors.LabelControl()
        Me.pnlIcon = New DevExpress.XtraEditors.PanelControl()
        Me.gdIcon = New DevExpress.XtraGrid.GridControl()
        Me.layoutIcon = New DevExpress.XtraGrid.Views.Layout.LayoutView()
        Me.layoutIconCard = New DevExpress.XtraGrid.Views.Layout.LayoutViewCard()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.cmdIconOk = New DevExpress.XtraEditors.SimpleButton()
        Me.hypAddRemove = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.cmdIconClose = New DevExpress.XtraEditors.SimpleButton()
        Me.HypCLearIconGen = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.lblGen_Icon = New DevExpress.XtraEditors.LabelControl()
        Me.PictIconGen = New DevExpress.XtraEditors.PictureEdit()
        Me.HypChangeIconGen = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.txtGen_Desc = New DevExpress.XtraEditors.TextEdit()
        Me.lblGen_Desc = New DevExpress.XtraEditors.LabelControl()
        Me.pnlGen_Rest = New DevExpress.XtraEditors.GroupControl()
        Me.hypClearIconFolder = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.lnkChangeIconFolder = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.PictIconFolder = New DevExpress.XtraEditors.PictureEdit()
        Me.lblGen_Rest_Icon = New DevExpress.XtraEditors.LabelControl()
        Me.lblGen_Rest_FolderTemplate = New DevExpress.XtraEditors.LabelControl()
        Me.lkupFolderTemplate = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblGen_Rest = New DevExpress.XtraEditors.LabelControl()
        Me.tabpagProf = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdApplySubFolderProfile = New DevExpress.XtraEditors.SimpleButton()
        Me.gdProfile = New DevExpress.XtraGrid.GridControl()
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gvprofile1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.pbxDeletePT = New DevExpress.XtraEditors.ButtonEdit()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.popupAddFolder = New DevExpress.XtraBars.BarButtonItem()
        Me.popupAddFile = New DevExpress.XtraBars.BarButtonItem()
        Me.popupRename = New DevExpress.XtraBars.BarButtonItem()
        Me.popupDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.zoomtbbar = New DevExpress.XtraEditors.Repository.RepositoryItemTrackBar()
        Me.RepositoryItemTrackBar2 = New DevExpress.XtraEditors.Repository.RepositoryItemTrackBar()
        Me.RepositoryItemZoomTrackBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar()
        Me.RepositoryItemMRUEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMRUEdit()
        Me.lkupProfieTemplate = New DevExpress.XtraEditors.LookUpEdit()
        Me.lkupProfile = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblPTTitle = New DevExpress.XtraEditors.LabelControl()
        Me.grdProperty = New DevExpress.XtraGrid.GridControl()
        Me.gvProperty = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridView9 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblFolProf = New DevExpress.XtraEditors.LabelControl()
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.rdoProfileOption = New DevExpress.XtraEditors.RadioGroup()
        Me.tabProperty = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdApplySubFolderIndex = New DevExpress.XtraEditors.SimpleButton()
        Me.ProfileProperties1 = New ProfileProperty.ProfileProperty()
        Me.tabpageSec = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdApplySubFolderSec = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEdit = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdRemove = New DevExpress.XtraEditors.SimpleButton()
        Me.pbxDeleteST = New DevExpress.XtraEditors.ButtonEdit()
        Me.lkupSecurityTemplate = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblSTTitle = New DevExpress.XtraEditors.LabelControl()
        Me.Label5 = New DevExpress.XtraEditors.LabelControl()
        Me.gdRight = New DevExpress.XtraGrid.GridControl()
        Me.gvRight = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.rdoSecurityOption = New DevExpress.XtraEditors.RadioGroup()
        Me.tabpageAud = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlAuditSetting = New DevExpress.XtraEditors.PanelControl()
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
        Me.chkSubsettings = New DevExpress.XtraEditors.CheckEdit()
        Me.pbxDeleteAT = New DevExpress.XtraEditors.ButtonEdit()
        Me.lkupAuditTemplate = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblATTitle = New DevExpress.XtraEditors.LabelControl()
        Me.Label6 = New DevExpress.XtraEditors.LabelControl()
        Me.lblAuditEvents = New DevExpress.XtraEditors.LabelControl()
        Me.chkScanned = New DevExpress.XtraEditors.CheckEdit()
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
        Me.chkAll = New DevExpress.XtraEditors.CheckEdit()
        Me.rdoAuditOption = New DevExpress.XtraEditors.RadioGroup()
        Me.tabColumnChoser = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdApplySubFolderColumns = New DevExpress.XtraEditors.SimpleButton()
        Me.grpDefProp = New DevExpress.XtraEditors.GroupControl()
        Me.gdAvailProp = New DevExpress.XtraGrid.GridControl()
        Me.gvAvailProp = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdDefCol = New DevExpress.XtraGrid.GridControl()
        Me.gvDefCol = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.grpAssgProp = New DevExpress.XtraEditors.GroupControl()
        Me.gdAssgProp = New DevExpress.XtraGrid.GridControl()
        Me.gvAssgProp = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.cmdRemoveAll = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdRemoveProperty = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAddAll = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAddProperty = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDown = New DevExpress.XtraEditors.SimpleButton()
        Me.imgUser = New DevExpress.Utils.ImageCollection(Me.components)
        Me.cmdUp = New DevExpress.XtraEditors.SimpleButton()
        Me.ChkPropertyDisplay = New DevExpress.XtraEditors.CheckEdit()
        Me.trvFolder = New DevExpress.XtraTreeList.TreeList()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.grpTrvFolder = New DevExpress.XtraEditors.GroupControl()
        Me.grpFolderSetting = New DevExpress.XtraEditors.GroupControl()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.popupFolderTemplate = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        CType(Me.chkPreventEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabctrlNew, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabctrlNew.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        CType(Me.txtGen_Notes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlIcon.SuspendLayout()
        CType(Me.gdIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutIconCard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hypAddRemove.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HypCLearIconGen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictIconGen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HypChangeIconGen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGen_Desc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlGen_Rest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGen_Rest.SuspendLayout()
        CType(Me.hypClearIconFolder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lnkChangeIconFolder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictIconFolder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupFolderTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpagProf.SuspendLayout()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvprofile1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxDeletePT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.zoomtbbar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTrackBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMRUEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupProfieTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdProperty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProperty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoProfileOption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabProperty.SuspendLayout()
        Me.tabpageSec.SuspendLayout()
        CType(Me.pbxDeleteST.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupSecurityTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoSecurityOption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpageAud.SuspendLayout()
        CType(Me.pnlAuditSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAuditSetting.SuspendLayout()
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
        CType(Me.chkSubsettings.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxDeleteAT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupAuditTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkScanned.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.chkAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoAuditOption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabColumnChoser.SuspendLayout()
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
        CType(Me.imgUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkPropertyDisplay.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trvFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpTrvFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpTrvFolder.SuspendLayout()
        CType(Me.grpFolderSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFolderSetting.SuspendLayout()
        CType(Me.popupFolderTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.CausesValidation = False
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        '
        'cmdSave
        '
        resources.ApplyResources(Me.cmdSave, "cmdSave")
        Me.cmdSave.Name = "cmdSave"
        '
        'chkPreventEdit
        '
        resources.ApplyResources(Me.chkPreventEdit, "chkPreventEdit")
        Me.chkPreventEdit.Name = "chkPreventEdit"
        Me.chkPreventEdit.Properties.AllowHtmlDraw = DevExpress.Utils.DefaultBoolean.[True]
        Me.chkPreventEdit.Properties.Caption = resources.GetString("chkPreventEdit.Properties.Caption")
        '
        'LabelControl1
        '
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'txtDesc
        '
        resources.ApplyResources(Me.txtDesc, "txtDesc")
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Properties.MaxLength = 249
        '
        'lblDesc
        '
        resources.ApplyResources(Me.lblDesc, "lblDesc")
        Me.lblDesc.Name = "lblDesc"
        '
        'txtTemplate
        '
        resources.ApplyResources(Me.txtTemplate, "txtTemplate")
        Me.txtTemplate.Name = "txtTemplate"
        Me.txtTemplate.Properties.MaxLength = 249
        '
        'btnAddFile
        '
        resources.ApplyResources(Me.btnAddFile, "btnAddFile")
        Me.btnAddFile.Name = "btnAddFile"
        '
        'btnRoot
        '
        resources.ApplyResources(Me.btnRoot, "btnRoot")
        Me.btnRoot.Name = "btnRoot"
        '
        'tabctrlNew
        '
        Me.tabctrlNew.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.tabctrlNew.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.tabctrlNew, "tabctrlNew")
        Me.tabctrlNew.Name = "tabctrlNew"
        Me.tabctrlNew.SelectedTabPage = Me.tabGeneral
        Me.tabctrlNew.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabGeneral, Me.tabpagProf, Me.tabProperty, Me.tabpageSec, Me.tabpageAud, Me.tabColumnChoser})
        Me.tabctrlNew.TabStop = False
        Me.tabctrlNew.Tag = "5"
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.txtGen_Notes)
        Me.tabGeneral.Controls.Add(Me.lblGen_Notes)
        Me.tabGeneral.Controls.Add(Me.pnlIcon)
        Me.tabGeneral.Controls.Add(Me.HypCLearIconGen)
        Me.tabGeneral.Controls.Add(Me.lblGen_Icon)
        Me.tabGeneral.Controls.Add(Me.PictIconGen)
        Me.tabGeneral.Controls.Add(Me.HypChangeIconGen)
        Me.tabGeneral.Controls.Add(Me.txtGen_Desc)
        Me.tabGeneral.Controls.Add(Me.lblGen_Desc)
        Me.tabGeneral.Controls.Add(Me.pnlGen_Rest)
        Me.tabGeneral.Name = "tabGeneral"
        resources.ApplyResources(Me.tabGeneral, "tabGeneral")
        Me.tabGeneral.Tag = "0"
        '
        'txtGen_Notes
        '
        resources.ApplyResources(Me.txtGen_Notes, "txtGen_Notes")
        Me.txtGen_Notes.Name = "txtGen_Notes"
        Me.txtGen_Notes.Properties.MaxLength = 249
        '
        'lblGen_Notes
        '
        resources.ApplyResources(Me.lblGen_Notes, "lblGen_Notes")
        Me.lblGen_Notes.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblGen_Notes.Appearance.Options.UseBackColor = True
        Me.lblGen_Notes.Name = "lblGen_Notes"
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
        'HypCLearIconGen
        '
        resources.ApplyResources(Me.HypCLearIconGen, "HypCLearIconGen")
        Me.HypCLearIconGen.Name = "HypCLearIconGen"
        Me.HypCLearIconGen.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.HypCLearIconGen.Properties.Appearance.Options.UseBackColor = True
        Me.HypCLearIconGen.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'lblGen_Icon
        '
        resources.ApplyResources(Me.lblGen_Icon, "lblGen_Icon")
        Me.lblGen_Icon.Name = "lblGen_Icon"
        '
        'PictIconGen
        '
        resources.ApplyResources(Me.PictIconGen, "PictIconGen")
        Me.PictIconGen.Name = "PictIconGen"
        Me.PictIconGen.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictIconGen.Properties.Appearance.Options.UseBackColor = True
        Me.PictIconGen.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictIconGen.Properties.ShowMenu = False
        Me.PictIconGen.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        '
        'HypChangeIconGen
        '
        resources.ApplyResources(Me.HypChangeIconGen, "HypChangeIconGen")
        Me.HypChangeIconGen.Name = "HypChangeIconGen"
        Me.HypChangeIconGen.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.HypChangeIconGen.Properties.Appearance.Options.UseBackColor = True
        Me.HypChangeIconGen.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.HypChangeIconGen.Tag = "Change"
        '
        'txtGen_Desc
        '
        resources.ApplyResources(Me.txtGen_Desc, "txtGen_Desc")
        Me.txtGen_Desc.Name = "txtGen_Desc"
        Me.txtGen_Desc.Properties.MaxLength = 249
        '
        'lblGen_Desc
        '
        resources.ApplyResources(Me.lblGen_Desc, "lblGen_Desc")
        Me.lblGen_Desc.Name = "lblGen_Desc"
        '
        'pnlGen_Rest
        '
        Me.pnlGen_Rest.Controls.Add(Me.hypClearIconFolder)
        Me.pnlGen_Rest.Controls.Add(Me.lnkChangeIconFolder)
        Me.pnlGen_Rest.Controls.Add(Me.PictIconFolder)
        Me.pnlGen_Rest.Controls.Add(Me.lblGen_Rest_Icon)
        Me.pnlGen_Rest.Controls.Add(Me.lblGen_Rest_FolderTemplate)
        Me.pnlGen_Rest.Controls.Add(Me.lkupFolderTemplate)
        Me.pnlGen_Rest.Controls.Add(Me.lblGen_Rest)
        resources.ApplyResources(Me.pnlGen_Rest, "pnlGen_Rest")
        Me.pnlGen_Rest.Name = "pnlGen_Rest"
        '
        'hypClearIconFolder
        '
        resources.ApplyResources(Me.hypClearIconFolder, "hypClearIconFolder")
        Me.hypClearIconFolder.Name = "hypClearIconFolder"
        Me.hypClearIconFolder.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hypClearIconFolder.Properties.Appearance.Options.UseBackColor = True
        Me.hypClearIconFolder.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'lnkChangeIconFolder
        '
        resources.ApplyResources(Me.lnkChangeIconFolder, "lnkChangeIconFolder")
        Me.lnkChangeIconFolder.Name = "lnkChangeIconFolder"
        Me.lnkChangeIconFolder.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lnkChangeIconFolder.Properties.Appearance.Options.UseBackColor = True
        Me.lnkChangeIconFolder.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lnkChangeIconFolder.Tag = "Change_Rest"
        '
        'PictIconFolder
        '
        resources.ApplyResources(Me.PictIconFolder, "PictIconFolder")
        Me.PictIconFolder.Name = "PictIconFolder"
        Me.PictIconFolder.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictIconFolder.Properties.Appearance.Options.UseBackColor = True
        Me.PictIconFolder.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictIconFolder.Properties.ShowMenu = False
        Me.PictIconFolder.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        '
        'lblGen_Rest_Icon
        '
        resources.ApplyResources(Me.lblGen_Rest_Icon, "lblGen_Rest_Icon")
        Me.lblGen_Rest_Icon.Name = "lblGen_Rest_Icon"
        '
        'lblGen_Rest_FolderTemplate
        '
        resources.ApplyResources(Me.lblGen_Rest_FolderTemplate, "lblGen_Rest_FolderTemplate")
        Me.lblGen_Rest_FolderTemplate.Name = "lblGen_Rest_FolderTemplate"
        '
        'lkupFolderTemplate
        '
        resources.ApplyResources(Me.lkupFolderTemplate, "lkupFolderTemplate")
        Me.lkupFolderTemplate.Name = "lkupFolderTemplate"
        Me.lkupFolderTemplate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkupFolderTemplate.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkupFolderTemplate.Properties.NullText = resources.GetString("lkupFolderTemplate.Properties.NullText")
        Me.lkupFolderTemplate.Properties.PopupFormMinSize = New System.Drawing.Size(300, 0)
        '
        'lblGen_Rest
        '
        resources.ApplyResources(Me.lblGen_Rest, "lblGen_Rest")
        Me.lblGen_Rest.Name = "lblGen_Rest"
        '
        'tabpagProf
        '
        Me.tabpagProf.Appearance.PageClient.BackColor = System.Drawing.Color.White
        Me.tabpagProf.Appearance.PageClient.Options.UseBackColor = True
        Me.tabpagProf.Controls.Add(Me.cmdApplySubFolderProfile)
        Me.tabpagProf.Controls.Add(Me.gdProfile)
        Me.tabpagProf.Controls.Add(Me.pbxDeletePT)
        Me.tabpagProf.Controls.Add(Me.lkupProfieTemplate)
        Me.tabpagProf.Controls.Add(Me.lkupProfile)
        Me.tabpagProf.Controls.Add(Me.lblPTTitle)
        Me.tabpagProf.Controls.Add(Me.grdProperty)
        Me.tabpagProf.Controls.Add(Me.lblFolProf)
        Me.tabpagProf.Controls.Add(Me.Label1)
        Me.tabpagProf.Controls.Add(Me.rdoProfileOption)
        Me.tabpagProf.Name = "tabpagProf"
        resources.ApplyResources(Me.tabpagProf, "tabpagProf")
        Me.tabpagProf.Tag = "1"
        '
        'cmdApplySubFolderProfile
        '
        resources.ApplyResources(Me.cmdApplySubFolderProfile, "cmdApplySubFolderProfile")
        Me.cmdApplySubFolderProfile.Name = "cmdApplySubFolderProfile"
        Me.cmdApplySubFolderProfile.Tag = "Profile"
        Me.ToolTip1.SetToolTip(Me.cmdApplySubFolderProfile, resources.GetString("cmdApplySubFolderProfile.ToolTip"))
        '
        'gdProfile
        '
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
        Me.gvprofile1.OptionsBehavior.AllowIncrementalSearch = True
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
        'pbxDeletePT
        '
        resources.ApplyResources(Me.pbxDeletePT, "pbxDeletePT")
        Me.pbxDeletePT.MenuManager = Me.barMain
        Me.pbxDeletePT.Name = "pbxDeletePT"
        Me.pbxDeletePT.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbxDeletePT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("pbxDeletePT.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.pbxDeletePT.Properties.ReadOnly = True
        Me.pbxDeletePT.TabStop = False
        '
        'barMain
        '
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.popupAddFolder, Me.popupAddFile, Me.popupRename, Me.popupDelete})
        Me.barMain.MaxItemId = 238
        Me.barMain.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1, Me.zoomtbbar, Me.RepositoryItemTrackBar2, Me.RepositoryItemZoomTrackBar1, Me.RepositoryItemMRUEdit1})
        Me.barMain.ShowFullMenus = True
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        resources.ApplyResources(Me.barDockControlTop, "barDockControlTop")
        Me.barDockControlTop.Manager = Me.barMain
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        resources.ApplyResources(Me.barDockControlBottom, "barDockControlBottom")
        Me.barDockControlBottom.Manager = Me.barMain
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        resources.ApplyResources(Me.barDockControlLeft, "barDockControlLeft")
        Me.barDockControlLeft.Manager = Me.barMain
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        resources.ApplyResources(Me.barDockControlRight, "barDockControlRight")
        Me.barDockControlRight.Manager = Me.barMain
        '
        'popupAddFolder
        '
        resources.ApplyResources(Me.popupAddFolder, "popupAddFolder")
        Me.popupAddFolder.Id = 233
        Me.popupAddFolder.Name = "popupAddFolder"
        '
        'popupAddFile
        '
        resources.ApplyResources(Me.popupAddFile, "popupAddFile")
        Me.popupAddFile.Id = 235
        Me.popupAddFile.Name = "popupAddFile"
        '
        'popupRename
        '
        resources.ApplyResources(Me.popupRename, "popupRename")
        Me.popupRename.Id = 236
        Me.popupRename.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.popupRename.Name = "popupRename"
        '
        'popupDelete
        '
        resources.ApplyResources(Me.popupDelete, "popupDelete")
        Me.popupDelete.Id = 237
        Me.popupDelete.Name = "popupDelete"
        '
        'RepositoryItemTextEdit1
        '
        resources.ApplyResources(Me.RepositoryItemTextEdit1, "RepositoryItemTextEdit1")
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'zoomtbbar
        '
        Me.zoomtbbar.Name = "zoomtbbar"
        '
        'RepositoryItemTrackBar2
        '
        Me.RepositoryItemTrackBar2.Name = "RepositoryItemTrackBar2"
        '
        'RepositoryItemZoomTrackBar1
        '
        Me.RepositoryItemZoomTrackBar1.Middle = 5
        Me.RepositoryItemZoomTrackBar1.Name = "RepositoryItemZoomTrackBar1"
        '
        'RepositoryItemMRUEdit1
        '
        resources.ApplyResources(Me.RepositoryItemMRUEdit1, "RepositoryItemMRUEdit1")
        Me.RepositoryItemMRUEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemMRUEdit1.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemMRUEdit1.Name = "RepositoryItemMRUEdit1"
        '
        'lkupProfieTemplate
        '
        resources.ApplyResources(Me.lkupProfieTemplate, "lkupProfieTemplate")
        Me.lkupProfieTemplate.Name = "lkupProfieTemplate"
        Me.lkupProfieTemplate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkupProfieTemplate.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("lkupProfieTemplate.Properties.Buttons1"), CType(resources.GetObject("lkupProfieTemplate.Properties.Buttons2"), Integer), CType(resources.GetObject("lkupProfieTemplate.Properties.Buttons3"), Boolean), CType(resources.GetObject("lkupProfieTemplate.Properties.Buttons4"), Boolean), CType(resources.GetObject("lkupProfieTemplate.Properties.Buttons5"), Boolean), EditorButtonImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, resources.GetString("lkupProfieTemplate.Properties.Buttons6"), resources.GetObject("lkupProfieTemplate.Properties.Buttons7"), CType(resources.GetObject("lkupProfieTemplate.Properties.Buttons8"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("lkupProfieTemplate.Properties.Buttons9"), DevExpress.Utils.ToolTipAnchor))})
        Me.lkupProfieTemplate.Properties.NullText = resources.GetString("lkupProfieTemplate.Properties.NullText")
        Me.lkupProfieTemplate.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'lkupProfile
        '
        resources.ApplyResources(Me.lkupProfile, "lkupProfile")
        Me.lkupProfile.Name = "lkupProfile"
        Me.lkupProfile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkupProfile.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkupProfile.Properties.NullText = resources.GetString("lkupProfile.Properties.NullText")
        Me.lkupProfile.Properties.ShowHeader = False
        '
        'lblPTTitle
        '
        resources.ApplyResources(Me.lblPTTitle, "lblPTTitle")
        Me.lblPTTitle.Name = "lblPTTitle"
        '
        'grdProperty
        '
        resources.ApplyResources(Me.grdProperty, "grdProperty")
        Me.grdProperty.MainView = Me.gvProperty
        Me.grdProperty.Name = "grdProperty"
        Me.grdProperty.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProperty, Me.GridView9})
        '
        'gvProperty
        '
        Me.gvProperty.GridControl = Me.grdProperty
        Me.gvProperty.Name = "gvProperty"
        Me.gvProperty.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvProperty.OptionsCustomization.AllowColumnMoving = False
        Me.gvProperty.OptionsCustomization.AllowFilter = False
        Me.gvProperty.OptionsCustomization.AllowSort = False
        Me.gvProperty.OptionsMenu.EnableColumnMenu = False
        Me.gvProperty.OptionsMenu.EnableFooterMenu = False
        Me.gvProperty.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvProperty.OptionsNavigation.EnterMoveNextColumn = True
        Me.gvProperty.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvProperty.OptionsSelection.UseIndicatorForSelection = False
        Me.gvProperty.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvProperty.OptionsView.ShowGroupPanel = False
        Me.gvProperty.OptionsView.ShowIndicator = False
        '
        'GridView9
        '
        Me.GridView9.GridControl = Me.grdProperty
        Me.GridView9.Name = "GridView9"
        Me.GridView9.OptionsBehavior.AllowIncrementalSearch = True
        Me.GridView9.OptionsCustomization.AllowColumnMoving = False
        Me.GridView9.OptionsCustomization.AllowFilter = False
        Me.GridView9.OptionsCustomization.AllowSort = False
        Me.GridView9.OptionsMenu.EnableColumnMenu = False
        Me.GridView9.OptionsMenu.EnableFooterMenu = False
        Me.GridView9.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView9.OptionsNavigation.EnterMoveNextColumn = True
        Me.GridView9.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GridView9.OptionsSelection.MultiSelect = True
        Me.GridView9.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.GridView9.OptionsView.ShowGroupPanel = False
        Me.GridView9.OptionsView.ShowIndicator = False
        '
        'lblFolProf
        '
        Me.lblFolProf.Appearance.Font = CType(resources.GetObject("lblFolProf.Appearance.Font"), System.Drawing.Font)
        Me.lblFolProf.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblFolProf, "lblFolProf")
        Me.lblFolProf.Name = "lblFolProf"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'rdoProfileOption
        '
        resources.ApplyResources(Me.rdoProfileOption, "rdoProfileOption")
        Me.rdoProfileOption.Name = "rdoProfileOption"
        Me.rdoProfileOption.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoProfileOption.Properties.Appearance.Options.UseBackColor = True
        Me.rdoProfileOption.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("rdoProfileOption.Properties.Items"), Object), resources.GetString("rdoProfileOption.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("rdoProfileOption.Properties.Items2"), Object), resources.GetString("rdoProfileOption.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("rdoProfileOption.Properties.Items4"), Object), resources.GetString("rdoProfileOption.Properties.Items5"))})
        '
        'tabProperty
        '
        Me.tabProperty.Controls.Add(Me.cmdApplySubFolderIndex)
        Me.tabProperty.Controls.Add(Me.ProfileProperties1)
        Me.tabProperty.Name = "tabProperty"
        Me.tabProperty.PageVisible = False
        resources.ApplyResources(Me.tabProperty, "tabProperty")
        Me.tabProperty.Tag = "2"
        '
        'cmdApplySubFolderIndex
        '
        resources.ApplyResources(Me.cmdApplySubFolderIndex, "cmdApplySubFolderIndex")
        Me.cmdApplySubFolderIndex.Name = "cmdApplySubFolderIndex"
        Me.cmdApplySubFolderIndex.Tag = "Index"
        Me.ToolTip1.SetToolTip(Me.cmdApplySubFolderIndex, resources.GetString("cmdApplySubFolderIndex.ToolTip"))
        '
        'ProfileProperties1
        '
        Me.ProfileProperties1.AddMinusCol_Not_Tabstop = False
        Me.ProfileProperties1.AllowEdit = False
        Me.ProfileProperties1.AutoFillInheritedProps = False
        Me.ProfileProperties1.blnFoldrProf = False
        Me.ProfileProperties1.ConString = ""
        Me.ProfileProperties1.Default_ProfileID = Nothing
        Me.ProfileProperties1.Desc = Nothing
        Me.ProfileProperties1.DyanmicProp = False
        Me.ProfileProperties1.DynamicFileName = False
        Me.ProfileProperties1.DynamicFillingMode = ProfileProperty.ProfileProperty.FillingMode.Default
        Me.ProfileProperties1.FileName = Nothing
        Me.ProfileProperties1.FilenamePath = Nothing
        Me.ProfileProperties1.FillAllAvailableProfiles = False
        Me.ProfileProperties1.FlagID = CShort(0)
        Me.ProfileProperties1.FolderNamePath = Nothing
        Me.ProfileProperties1.FolderPath = Nothing
        Me.ProfileProperties1.GridBorerStyle = False
        resources.ApplyResources(Me.ProfileProperties1, "ProfileProperties1")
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
        Me.ProfileProperties1.ShowOnlyMandatoryRows = False
        Me.ProfileProperties1.struseremail = Nothing
        Me.ProfileProperties1.struserfullname = Nothing
        Me.ProfileProperties1.strUserID = Nothing
        Me.ProfileProperties1.strusername = Nothing
        Me.ProfileProperties1.WFID = Nothing
        '
        'tabpageSec
        '
        Me.tabpageSec.Controls.Add(Me.cmdApplySubFolderSec)
        Me.tabpageSec.Controls.Add(Me.cmdEdit)
        Me.tabpageSec.Controls.Add(Me.cmdAdd)
        Me.tabpageSec.Controls.Add(Me.cmdRemove)
        Me.tabpageSec.Controls.Add(Me.pbxDeleteST)
        Me.tabpageSec.Controls.Add(Me.lkupSecurityTemplate)
        Me.tabpageSec.Controls.Add(Me.lblSTTitle)
        Me.tabpageSec.Controls.Add(Me.Label5)
        Me.tabpageSec.Controls.Add(Me.gdRight)
        Me.tabpageSec.Controls.Add(Me.rdoSecurityOption)
        Me.tabpageSec.Name = "tabpageSec"
        resources.ApplyResources(Me.tabpageSec, "tabpageSec")
        Me.tabpageSec.Tag = "3"
        '
        'cmdApplySubFolderSec
        '
        resources.ApplyResources(Me.cmdApplySubFolderSec, "cmdApplySubFolderSec")
        Me.cmdApplySubFolderSec.Name = "cmdApplySubFolderSec"
        Me.cmdApplySubFolderSec.Tag = "Security"
        Me.ToolTip1.SetToolTip(Me.cmdApplySubFolderSec, resources.GetString("cmdApplySubFolderSec.ToolTip"))
        '
        'cmdEdit
        '
        resources.ApplyResources(Me.cmdEdit, "cmdEdit")
        Me.cmdEdit.Name = "cmdEdit"
        Me.ToolTip1.SetToolTip(Me.cmdEdit, resources.GetString("cmdEdit.ToolTip"))
        '
        'cmdAdd
        '
        Me.cmdAdd.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopRight
        resources.ApplyResources(Me.cmdAdd, "cmdAdd")
        Me.cmdAdd.Name = "cmdAdd"
        Me.ToolTip1.SetToolTip(Me.cmdAdd, resources.GetString("cmdAdd.ToolTip"))
        '
        'cmdRemove
        '
        resources.ApplyResources(Me.cmdRemove, "cmdRemove")
        Me.cmdRemove.Name = "cmdRemove"
        Me.ToolTip1.SetToolTip(Me.cmdRemove, resources.GetString("cmdRemove.ToolTip"))
        '
        'pbxDeleteST
        '
        resources.ApplyResources(Me.pbxDeleteST, "pbxDeleteST")
        Me.pbxDeleteST.MenuManager = Me.barMain
        Me.pbxDeleteST.Name = "pbxDeleteST"
        Me.pbxDeleteST.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbxDeleteST.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("pbxDeleteST.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.pbxDeleteST.Properties.ReadOnly = True
        Me.pbxDeleteST.TabStop = False
        '
        'lkupSecurityTemplate
        '
        resources.ApplyResources(Me.lkupSecurityTemplate, "lkupSecurityTemplate")
        Me.lkupSecurityTemplate.Name = "lkupSecurityTemplate"
        Me.lkupSecurityTemplate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkupSecurityTemplate.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("lkupSecurityTemplate.Properties.Buttons1"), CType(resources.GetObject("lkupSecurityTemplate.Properties.Buttons2"), Integer), CType(resources.GetObject("lkupSecurityTemplate.Properties.Buttons3"), Boolean), CType(resources.GetObject("lkupSecurityTemplate.Properties.Buttons4"), Boolean), CType(resources.GetObject("lkupSecurityTemplate.Properties.Buttons5"), Boolean), EditorButtonImageOptions2, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject5, SerializableAppearanceObject6, SerializableAppearanceObject7, SerializableAppearanceObject8, resources.GetString("lkupSecurityTemplate.Properties.Buttons6"), resources.GetObject("lkupSecurityTemplate.Properties.Buttons7"), CType(resources.GetObject("lkupSecurityTemplate.Properties.Buttons8"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("lkupSecurityTemplate.Properties.Buttons9"), DevExpress.Utils.ToolTipAnchor))})
        Me.lkupSecurityTemplate.Properties.NullText = resources.GetString("lkupSecurityTemplate.Properties.NullText")
        Me.lkupSecurityTemplate.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'lblSTTitle
        '
        resources.ApplyResources(Me.lblSTTitle, "lblSTTitle")
        Me.lblSTTitle.Name = "lblSTTitle"
        '
        'Label5
        '
        Me.Label5.Appearance.BackColor = System.Drawing.Color.Black
        Me.Label5.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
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
        Me.gvRight.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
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
        'rdoSecurityOption
        '
        resources.ApplyResources(Me.rdoSecurityOption, "rdoSecurityOption")
        Me.rdoSecurityOption.Name = "rdoSecurityOption"
        Me.rdoSecurityOption.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoSecurityOption.Properties.Appearance.Options.UseBackColor = True
        Me.rdoSecurityOption.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("rdoSecurityOption.Properties.Items"), Object), resources.GetString("rdoSecurityOption.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("rdoSecurityOption.Properties.Items2"), Object), resources.GetString("rdoSecurityOption.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("rdoSecurityOption.Properties.Items4"), Object), resources.GetString("rdoSecurityOption.Properties.Items5"))})
        '
        'tabpageAud
        '
        Me.tabpageAud.Controls.Add(Me.pnlAuditSetting)
        Me.tabpageAud.Name = "tabpageAud"
        resources.ApplyResources(Me.tabpageAud, "tabpageAud")
        Me.tabpageAud.Tag = "4"
        '
        'pnlAuditSetting
        '
        Me.pnlAuditSetting.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlAuditSetting.Appearance.Options.UseBackColor = True
        Me.pnlAuditSetting.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlAuditSetting.Controls.Add(Me.chkSharedSpace)
        Me.pnlAuditSetting.Controls.Add(Me.chkWFComplete)
        Me.pnlAuditSetting.Controls.Add(Me.chkWFCancel)
        Me.pnlAuditSetting.Controls.Add(Me.chkAssignFlag)
        Me.pnlAuditSetting.Controls.Add(Me.chkWFInitiate)
        Me.pnlAuditSetting.Controls.Add(Me.chkShare)
        Me.pnlAuditSetting.Controls.Add(Me.chkUndoCheckout)
        Me.pnlAuditSetting.Controls.Add(Me.chkNotes)
        Me.pnlAuditSetting.Controls.Add(Me.chkPrint)
        Me.pnlAuditSetting.Controls.Add(Me.chkOverWrite)
        Me.pnlAuditSetting.Controls.Add(Me.chkExport)
        Me.pnlAuditSetting.Controls.Add(Me.chkSubsettings)
        Me.pnlAuditSetting.Controls.Add(Me.pbxDeleteAT)
        Me.pnlAuditSetting.Controls.Add(Me.lkupAuditTemplate)
        Me.pnlAuditSetting.Controls.Add(Me.lblATTitle)
        Me.pnlAuditSetting.Controls.Add(Me.Label6)
        Me.pnlAuditSetting.Controls.Add(Me.lblAuditEvents)
        Me.pnlAuditSetting.Controls.Add(Me.chkScanned)
        Me.pnlAuditSetting.Controls.Add(Me.ChkAudit)
        Me.pnlAuditSetting.Controls.Add(Me.chkVersion)
        Me.pnlAuditSetting.Controls.Add(Me.chkView)
        Me.pnlAuditSetting.Controls.Add(Me.chkRoute)
        Me.pnlAuditSetting.Controls.Add(Me.chkRestore)
        Me.pnlAuditSetting.Controls.Add(Me.chkRename)
        Me.pnlAuditSetting.Controls.Add(Me.chkPerDeleted)
        Me.pnlAuditSetting.Controls.Add(Me.chkProfile)
        Me.pnlAuditSetting.Controls.Add(Me.chkMoved2Trash)
        Me.pnlAuditSetting.Controls.Add(Me.chkCheckedout)
        Me.pnlAuditSetting.Controls.Add(Me.chkMove)
        Me.pnlAuditSetting.Controls.Add(Me.chkCopy)
        Me.pnlAuditSetting.Controls.Add(Me.chkCheckedin)
        Me.pnlAuditSetting.Controls.Add(Me.chkChangedOwner)
        Me.pnlAuditSetting.Controls.Add(Me.chkSecurity)
        Me.pnlAuditSetting.Controls.Add(Me.chkAdd)
        Me.pnlAuditSetting.Controls.Add(Me.chkAll)
        Me.pnlAuditSetting.Controls.Add(Me.rdoAuditOption)
        resources.ApplyResources(Me.pnlAuditSetting, "pnlAuditSetting")
        Me.pnlAuditSetting.Name = "pnlAuditSetting"
        Me.pnlAuditSetting.Tag = "4"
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
        'chkSubsettings
        '
        resources.ApplyResources(Me.chkSubsettings, "chkSubsettings")
        Me.chkSubsettings.Name = "chkSubsettings"
        Me.chkSubsettings.Properties.Caption = resources.GetString("chkSubsettings.Properties.Caption")
        '
        'pbxDeleteAT
        '
        resources.ApplyResources(Me.pbxDeleteAT, "pbxDeleteAT")
        Me.pbxDeleteAT.MenuManager = Me.barMain
        Me.pbxDeleteAT.Name = "pbxDeleteAT"
        Me.pbxDeleteAT.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbxDeleteAT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("pbxDeleteAT.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.pbxDeleteAT.Properties.ReadOnly = True
        Me.pbxDeleteAT.TabStop = False
        '
        'lkupAuditTemplate
        '
        resources.ApplyResources(Me.lkupAuditTemplate, "lkupAuditTemplate")
        Me.lkupAuditTemplate.Name = "lkupAuditTemplate"
        Me.lkupAuditTemplate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkupAuditTemplate.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("lkupAuditTemplate.Properties.Buttons1"), CType(resources.GetObject("lkupAuditTemplate.Properties.Buttons2"), Integer), CType(resources.GetObject("lkupAuditTemplate.Properties.Buttons3"), Boolean), CType(resources.GetObject("lkupAuditTemplate.Properties.Buttons4"), Boolean), CType(resources.GetObject("lkupAuditTemplate.Properties.Buttons5"), Boolean), EditorButtonImageOptions3, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject9, SerializableAppearanceObject10, SerializableAppearanceObject11, SerializableAppearanceObject12, resources.GetString("lkupAuditTemplate.Properties.Buttons6"), resources.GetObject("lkupAuditTemplate.Properties.Buttons7"), CType(resources.GetObject("lkupAuditTemplate.Properties.Buttons8"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("lkupAuditTemplate.Properties.Buttons9"), DevExpress.Utils.ToolTipAnchor))})
        Me.lkupAuditTemplate.Properties.NullText = resources.GetString("lkupAuditTemplate.Properties.NullText")
        Me.lkupAuditTemplate.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'lblATTitle
        '
        resources.ApplyResources(Me.lblATTitle, "lblATTitle")
        Me.lblATTitle.Name = "lblATTitle"
        '
        'Label6
        '
        Me.Label6.Appearance.BackColor = System.Drawing.Color.Black
        Me.Label6.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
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
        'chkScanned
        '
        resources.ApplyResources(Me.chkScanned, "chkScanned")
        Me.chkScanned.Name = "chkScanned"
        Me.chkScanned.Properties.Caption = resources.GetString("chkScanned.Properties.Caption")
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
        'chkAll
        '
        resources.ApplyResources(Me.chkAll, "chkAll")
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Properties.Caption = resources.GetString("chkAll.Properties.Caption")
        '
        'rdoAuditOption
        '
        resources.ApplyResources(Me.rdoAuditOption, "rdoAuditOption")
        Me.rdoAuditOption.Name = "rdoAuditOption"
        Me.rdoAuditOption.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoAuditOption.Properties.Appearance.Options.UseBackColor = True
        Me.rdoAuditOption.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("rdoAuditOption.Properties.Items"), Object), resources.GetString("rdoAuditOption.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("rdoAuditOption.Properties.Items2"), Object), resources.GetString("rdoAuditOption.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("rdoAuditOption.Properties.Items4"), Object), resources.GetString("rdoAuditOption.Properties.Items5"))})
        '
        'tabColumnChoser
        '
        Me.tabColumnChoser.Controls.Add(Me.cmdApplySubFolderColumns)
        Me.tabColumnChoser.Controls.Add(Me.grpDefProp)
        Me.tabColumnChoser.Controls.Add(Me.grpAssgProp)
        Me.tabColumnChoser.Controls.Add(Me.cmdRemoveAll)
        Me.tabColumnChoser.Controls.Add(Me.cmdRemoveProperty)
        Me.tabColumnChoser.Controls.Add(Me.cmdAddAll)
        Me.tabColumnChoser.Controls.Add(Me.cmdAddProperty)
        Me.tabColumnChoser.Controls.Add(Me.cmdDown)
        Me.tabColumnChoser.Controls.Add(Me.cmdUp)
        Me.tabColumnChoser.Controls.Add(Me.ChkPropertyDisplay)
        Me.tabColumnChoser.Name = "tabColumnChoser"
        resources.ApplyResources(Me.tabColumnChoser, "tabColumnChoser")
        Me.tabColumnChoser.Tag = "5"
        '
        'cmdApplySubFolderColumns
        '
        resources.ApplyResources(Me.cmdApplySubFolderColumns, "cmdApplySubFolderColumns")
        Me.cmdApplySubFolderColumns.Name = "cmdApplySubFolderColumns"
        Me.cmdApplySubFolderColumns.Tag = "Columns"
        Me.ToolTip1.SetToolTip(Me.cmdApplySubFolderColumns, resources.GetString("cmdApplySubFolderColumns.ToolTip"))
        '
        'grpDefProp
        '
        Me.grpDefProp.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpDefProp.Appearance.Options.UseBackColor = True
        Me.grpDefProp.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpDefProp.Controls.Add(Me.gdAvailProp)
        Me.grpDefProp.Controls.Add(Me.gdDefCol)
        resources.ApplyResources(Me.grpDefProp, "grpDefProp")
        Me.grpDefProp.Name = "grpDefProp"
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
        'grpAssgProp
        '
        Me.grpAssgProp.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpAssgProp.Appearance.Options.UseBackColor = True
        Me.grpAssgProp.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpAssgProp.Controls.Add(Me.gdAssgProp)
        resources.ApplyResources(Me.grpAssgProp, "grpAssgProp")
        Me.grpAssgProp.Name = "grpAssgProp"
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
        Me.cmdDown.ImageOptions.ImageIndex = CType(resources.GetObject("cmdDown.ImageOptions.ImageIndex"), Integer)
        Me.cmdDown.ImageOptions.ImageList = Me.imgUser
        resources.ApplyResources(Me.cmdDown, "cmdDown")
        Me.cmdDown.Name = "cmdDown"
        '
        'imgUser
        '
        Me.imgUser.ImageStream = CType(resources.GetObject("imgUser.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgUser.Images.SetKeyName(2, "up_16.png")
        Me.imgUser.Images.SetKeyName(3, "Down_16.png")
        '
        'cmdUp
        '
        Me.cmdUp.ImageOptions.ImageIndex = CType(resources.GetObject("cmdUp.ImageOptions.ImageIndex"), Integer)
        Me.cmdUp.ImageOptions.ImageList = Me.imgUser
        resources.ApplyResources(Me.cmdUp, "cmdUp")
        Me.cmdUp.Name = "cmdUp"
        '
        'ChkPropertyDisplay
        '
        resources.ApplyResources(Me.ChkPropertyDisplay, "ChkPropertyDisplay")
        Me.ChkPropertyDisplay.Name = "ChkPropertyDisplay"
        Me.ChkPropertyDisplay.Properties.Caption = resources.GetString("ChkPropertyDisplay.Properties.Caption")
        '
        'trvFolder
        '
        Me.trvFolder.CustomizationFormBounds = New System.Drawing.Rectangle(574, 452, 250, 200)
        resources.ApplyResources(Me.trvFolder, "trvFolder")
        Me.trvFolder.Name = "trvFolder"
        Me.trvFolder.OptionsBehavior.AutoNodeHeight = False
        Me.trvFolder.OptionsBehavior.Editable = False
        Me.trvFolder.OptionsDragAndDrop.ExpandNodeOnDrag = False
        Me.trvFolder.OptionsFind.AllowIncrementalSearch = True
        Me.trvFolder.OptionsSelection.InvertSelection = True
        Me.trvFolder.OptionsView.AutoWidth = False
        Me.trvFolder.OptionsView.ShowHorzLines = False
        Me.trvFolder.OptionsView.ShowIndicator = False
        Me.trvFolder.OptionsView.ShowVertLines = False
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.BackColor = System.Drawing.Color.Black
        Me.LabelControl2.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.LabelControl2, "LabelControl2")
        Me.LabelControl2.Name = "LabelControl2"
        '
        'grpTrvFolder
        '
        Me.grpTrvFolder.Controls.Add(Me.btnRoot)
        Me.grpTrvFolder.Controls.Add(Me.trvFolder)
        Me.grpTrvFolder.Controls.Add(Me.btnAddFile)
        resources.ApplyResources(Me.grpTrvFolder, "grpTrvFolder")
        Me.grpTrvFolder.Name = "grpTrvFolder"
        Me.grpTrvFolder.ShowCaption = False
        '
        'grpFolderSetting
        '
        Me.grpFolderSetting.Controls.Add(Me.tabctrlNew)
        resources.ApplyResources(Me.grpFolderSetting, "grpFolderSetting")
        Me.grpFolderSetting.Name = "grpFolderSetting"
        Me.grpFolderSetting.ShowCaption = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'popupFolderTemplate
        '
        Me.popupFolderTemplate.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popupAddFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.popupAddFile), New DevExpress.XtraBars.LinkPersistInfo(Me.popupDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.popupRename)})
        Me.popupFolderTemplate.Manager = Me.barMain
        Me.popupFolderTemplate.Name = "popupFolderTemplate"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Controls.Add(Me.txtDesc)
        Me.PanelControl1.Controls.Add(Me.lblDesc)
        Me.PanelControl1.Controls.Add(Me.txtTemplate)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'frmNewFolderTemplate
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.grpFolderSetting)
        Me.Controls.Add(Me.grpTrvFolder)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.chkPreventEdit)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewFolderTemplate"
        CType(Me.chkPreventEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabctrlNew, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabctrlNew.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.tabGeneral.PerformLayout()
        CType(Me.txtGen_Notes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlIcon.ResumeLayout(False)
        CType(Me.gdIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutIconCard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hypAddRemove.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HypCLearIconGen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictIconGen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HypChangeIconGen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGen_Desc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlGen_Rest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGen_Rest.ResumeLayout(False)
        Me.pnlGen_Rest.PerformLayout()
        CType(Me.hypClearIconFolder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lnkChangeIconFolder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictIconFolder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupFolderTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpagProf.ResumeLayout(False)
        Me.tabpagProf.PerformLayout()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvprofile1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxDeletePT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.zoomtbbar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTrackBar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMRUEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupProfieTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdProperty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProperty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoProfileOption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabProperty.ResumeLayout(False)
        Me.tabpageSec.ResumeLayout(False)
        Me.tabpageSec.PerformLayout()
        CType(Me.pbxDeleteST.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupSecurityTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoSecurityOption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpageAud.ResumeLayout(False)
        CType(Me.pnlAuditSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAuditSetting.ResumeLayout(False)
        Me.pnlAuditSetting.PerformLayout()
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
        CType(Me.chkSubsettings.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxDeleteAT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupAuditTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkScanned.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.chkAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoAuditOption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabColumnChoser.ResumeLayout(False)
        Me.tabColumnChoser.PerformLayout()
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
        CType(Me.imgUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkPropertyDisplay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trvFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpTrvFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpTrvFolder.ResumeLayout(False)
        CType(Me.grpFolderSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFolderSetting.ResumeLayout(False)
        CType(Me.popupFolderTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
