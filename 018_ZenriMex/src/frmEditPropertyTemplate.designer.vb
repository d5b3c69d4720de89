Partial Class frmEditPropertyTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditPropertyTemplate))
        Me.SimpleButton6 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton5 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton4 = New DevExpress.XtraEditors.SimpleButton()
        Me.grpPreview = New DevExpress.XtraEditors.GroupControl()
        Me.btnSaveGroupTemplate = New DevExpress.XtraEditors.SimpleButton()
        Me.txtGroupTempDesc = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.txtGroupTempName = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.grdAuditPreview = New DevExpress.XtraGrid.GridControl()
        Me.cardAuditPrev = New DevExpress.XtraGrid.Views.Card.CardView()
        Me.grdSecurityPreview = New DevExpress.XtraGrid.GridControl()
        Me.cardSecurityPrev = New DevExpress.XtraGrid.Views.Card.CardView()
        Me.grdProfPrev = New DevExpress.XtraGrid.GridControl()
        Me.cardProfilePrev = New DevExpress.XtraGrid.Views.Card.CardView()
        Me.grdGroupTemplate = New DevExpress.XtraGrid.GridControl()
        Me.gvGroupTemplate = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.grpProfileTemplate = New DevExpress.XtraEditors.GroupControl()
        Me.btnProfTempSave = New DevExpress.XtraEditors.SimpleButton()
        Me.chkPreventEditProfile = New DevExpress.XtraEditors.CheckEdit()
        Me.SimpleButton2 = New DevExpress.XtraEditors.SimpleButton()
        Me.gdProfile = New DevExpress.XtraGrid.GridControl()
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gvprofile1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.txtProfTempDesc = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.txtProfTemp = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.grpSecurityTemplate = New DevExpress.XtraEditors.GroupControl()
        Me.lblExportMsg = New DevExpress.XtraEditors.LabelControl()
        Me.cmdEdit = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdRemove = New DevExpress.XtraEditors.SimpleButton()
        Me.chkPreventEditSec = New DevExpress.XtraEditors.CheckEdit()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.gdRight = New DevExpress.XtraGrid.GridControl()
        Me.gvRight = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.btnSecTempSave = New DevExpress.XtraEditors.SimpleButton()
        Me.txtSecTempDesc = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.txtSecurityTemplate = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.imgUser = New DevExpress.Utils.ImageCollection(Me.components)
        Me.grpAuditTemplate = New DevExpress.XtraEditors.GroupControl()
        Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.chkSharedSpace = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFComplete = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFCancel = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAssignFlag = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFInitiate = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShare = New DevExpress.XtraEditors.CheckEdit()
        Me.chkUndoCheckOut = New DevExpress.XtraEditors.CheckEdit()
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
        Me.chkPreventEditAudit = New DevExpress.XtraEditors.CheckEdit()
        Me.SimpleButton3 = New DevExpress.XtraEditors.SimpleButton()
        Me.chkSubsettings = New DevExpress.XtraEditors.CheckEdit()
        Me.chkScanned = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAll = New DevExpress.XtraEditors.CheckEdit()
        Me.btnAuditTempSave = New DevExpress.XtraEditors.SimpleButton()
        Me.txtAuditTempDesc = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.txtAuditTemplate = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.tbTemplate = New DevExpress.XtraTab.XtraTabControl()
        Me.tbpSecurity = New DevExpress.XtraTab.XtraTabPage()
        Me.tbpProfile = New DevExpress.XtraTab.XtraTabPage()
        Me.tbpAudit = New DevExpress.XtraTab.XtraTabPage()
        CType(Me.grpPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPreview.SuspendLayout()
        CType(Me.txtGroupTempDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGroupTempName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdAuditPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cardAuditPrev, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdSecurityPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cardSecurityPrev, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdProfPrev, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cardProfilePrev, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdGroupTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvGroupTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProfileTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProfileTemplate.SuspendLayout()
        CType(Me.chkPreventEditProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvprofile1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProfTempDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProfTemp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSecurityTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSecurityTemplate.SuspendLayout()
        CType(Me.chkPreventEditSec.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSecTempDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSecurityTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAuditTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAuditTemplate.SuspendLayout()
        Me.XtraScrollableControl1.SuspendLayout()
        CType(Me.chkSharedSpace.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFComplete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFCancel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssignFlag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFInitiate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShare.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUndoCheckOut.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.chkPreventEditAudit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubsettings.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkScanned.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAuditTempDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAuditTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbTemplate.SuspendLayout()
        Me.tbpSecurity.SuspendLayout()
        Me.tbpProfile.SuspendLayout()
        Me.tbpAudit.SuspendLayout()
        Me.SuspendLayout()
        '
        'SimpleButton6
        '
        resources.ApplyResources(Me.SimpleButton6, "SimpleButton6")
        Me.SimpleButton6.Name = "SimpleButton6"
        '
        'SimpleButton5
        '
        resources.ApplyResources(Me.SimpleButton5, "SimpleButton5")
        Me.SimpleButton5.Name = "SimpleButton5"
        '
        'SimpleButton4
        '
        resources.ApplyResources(Me.SimpleButton4, "SimpleButton4")
        Me.SimpleButton4.Name = "SimpleButton4"
        '
        'grpPreview
        '
        Me.grpPreview.Controls.Add(Me.btnSaveGroupTemplate)
        Me.grpPreview.Controls.Add(Me.txtGroupTempDesc)
        Me.grpPreview.Controls.Add(Me.LabelControl5)
        Me.grpPreview.Controls.Add(Me.txtGroupTempName)
        Me.grpPreview.Controls.Add(Me.LabelControl4)
        Me.grpPreview.Controls.Add(Me.grdAuditPreview)
        Me.grpPreview.Controls.Add(Me.grdSecurityPreview)
        Me.grpPreview.Controls.Add(Me.grdProfPrev)
        resources.ApplyResources(Me.grpPreview, "grpPreview")
        Me.grpPreview.Name = "grpPreview"
        '
        'btnSaveGroupTemplate
        '
        resources.ApplyResources(Me.btnSaveGroupTemplate, "btnSaveGroupTemplate")
        Me.btnSaveGroupTemplate.Name = "btnSaveGroupTemplate"
        '
        'txtGroupTempDesc
        '
        resources.ApplyResources(Me.txtGroupTempDesc, "txtGroupTempDesc")
        Me.txtGroupTempDesc.Name = "txtGroupTempDesc"
        '
        'LabelControl5
        '
        resources.ApplyResources(Me.LabelControl5, "LabelControl5")
        Me.LabelControl5.Name = "LabelControl5"
        '
        'txtGroupTempName
        '
        resources.ApplyResources(Me.txtGroupTempName, "txtGroupTempName")
        Me.txtGroupTempName.Name = "txtGroupTempName"
        '
        'LabelControl4
        '
        resources.ApplyResources(Me.LabelControl4, "LabelControl4")
        Me.LabelControl4.Name = "LabelControl4"
        '
        'grdAuditPreview
        '
        resources.ApplyResources(Me.grdAuditPreview, "grdAuditPreview")
        Me.grdAuditPreview.MainView = Me.cardAuditPrev
        Me.grdAuditPreview.Name = "grdAuditPreview"
        Me.grdAuditPreview.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.cardAuditPrev})
        '
        'cardAuditPrev
        '
        resources.ApplyResources(Me.cardAuditPrev, "cardAuditPrev")
        Me.cardAuditPrev.CardInterval = 4
        Me.cardAuditPrev.CardWidth = 125
        Me.cardAuditPrev.DetailHeight = 300
        Me.cardAuditPrev.GridControl = Me.grdAuditPreview
        Me.cardAuditPrev.Name = "cardAuditPrev"
        Me.cardAuditPrev.OptionsBehavior.Editable = False
        Me.cardAuditPrev.OptionsFilter.AllowFilterEditor = False
        Me.cardAuditPrev.OptionsView.ShowCardExpandButton = False
        Me.cardAuditPrev.OptionsView.ShowHorzScrollBar = False
        Me.cardAuditPrev.OptionsView.ShowQuickCustomizeButton = False
        Me.cardAuditPrev.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
        '
        'grdSecurityPreview
        '
        resources.ApplyResources(Me.grdSecurityPreview, "grdSecurityPreview")
        Me.grdSecurityPreview.MainView = Me.cardSecurityPrev
        Me.grdSecurityPreview.Name = "grdSecurityPreview"
        Me.grdSecurityPreview.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.cardSecurityPrev})
        '
        'cardSecurityPrev
        '
        resources.ApplyResources(Me.cardSecurityPrev, "cardSecurityPrev")
        Me.cardSecurityPrev.CardInterval = 4
        Me.cardSecurityPrev.CardWidth = 128
        Me.cardSecurityPrev.DetailHeight = 300
        Me.cardSecurityPrev.GridControl = Me.grdSecurityPreview
        Me.cardSecurityPrev.Name = "cardSecurityPrev"
        Me.cardSecurityPrev.OptionsBehavior.Editable = False
        Me.cardSecurityPrev.OptionsView.ShowCardExpandButton = False
        Me.cardSecurityPrev.OptionsView.ShowHorzScrollBar = False
        Me.cardSecurityPrev.OptionsView.ShowQuickCustomizeButton = False
        '
        'grdProfPrev
        '
        resources.ApplyResources(Me.grdProfPrev, "grdProfPrev")
        Me.grdProfPrev.MainView = Me.cardProfilePrev
        Me.grdProfPrev.Name = "grdProfPrev"
        Me.grdProfPrev.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.cardProfilePrev})
        '
        'cardProfilePrev
        '
        resources.ApplyResources(Me.cardProfilePrev, "cardProfilePrev")
        Me.cardProfilePrev.CardInterval = 4
        Me.cardProfilePrev.CardWidth = 125
        Me.cardProfilePrev.DetailHeight = 300
        Me.cardProfilePrev.GridControl = Me.grdProfPrev
        Me.cardProfilePrev.Name = "cardProfilePrev"
        Me.cardProfilePrev.OptionsBehavior.Editable = False
        Me.cardProfilePrev.OptionsFilter.AllowFilterEditor = False
        Me.cardProfilePrev.OptionsView.ShowCardExpandButton = False
        Me.cardProfilePrev.OptionsView.ShowHorzScrollBar = False
        Me.cardProfilePrev.OptionsView.ShowQuickCustomizeButton = False
        Me.cardProfilePrev.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
        '
        'grdGroupTemplate
        '
        resources.ApplyResources(Me.grdGroupTemplate, "grdGroupTemplate")
        Me.grdGroupTemplate.MainView = Me.gvGroupTemplate
        Me.grdGroupTemplate.Name = "grdGroupTemplate"
        Me.grdGroupTemplate.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvGroupTemplate})
        '
        'gvGroupTemplate
        '
        Me.gvGroupTemplate.GridControl = Me.grdGroupTemplate
        Me.gvGroupTemplate.Name = "gvGroupTemplate"
        Me.gvGroupTemplate.OptionsView.ShowGroupPanel = False
        Me.gvGroupTemplate.OptionsView.ShowIndicator = False
        '
        'grpProfileTemplate
        '
        Me.grpProfileTemplate.AppearanceCaption.Font = CType(resources.GetObject("grpProfileTemplate.AppearanceCaption.Font"), System.Drawing.Font)
        Me.grpProfileTemplate.AppearanceCaption.Options.UseFont = True
        Me.grpProfileTemplate.Controls.Add(Me.btnProfTempSave)
        Me.grpProfileTemplate.Controls.Add(Me.chkPreventEditProfile)
        Me.grpProfileTemplate.Controls.Add(Me.SimpleButton2)
        Me.grpProfileTemplate.Controls.Add(Me.gdProfile)
        Me.grpProfileTemplate.Controls.Add(Me.txtProfTempDesc)
        Me.grpProfileTemplate.Controls.Add(Me.LabelControl3)
        Me.grpProfileTemplate.Controls.Add(Me.txtProfTemp)
        Me.grpProfileTemplate.Controls.Add(Me.LabelControl6)
        resources.ApplyResources(Me.grpProfileTemplate, "grpProfileTemplate")
        Me.grpProfileTemplate.Name = "grpProfileTemplate"
        '
        'btnProfTempSave
        '
        resources.ApplyResources(Me.btnProfTempSave, "btnProfTempSave")
        Me.btnProfTempSave.Name = "btnProfTempSave"
        '
        'chkPreventEditProfile
        '
        resources.ApplyResources(Me.chkPreventEditProfile, "chkPreventEditProfile")
        Me.chkPreventEditProfile.Name = "chkPreventEditProfile"
        Me.chkPreventEditProfile.Properties.Appearance.Font = CType(resources.GetObject("chkPreventEditProfile.Properties.Appearance.Font"), System.Drawing.Font)
        Me.chkPreventEditProfile.Properties.Appearance.Options.UseFont = True
        Me.chkPreventEditProfile.Properties.Caption = resources.GetString("chkPreventEditProfile.Properties.Caption")
        '
        'SimpleButton2
        '
        resources.ApplyResources(Me.SimpleButton2, "SimpleButton2")
        Me.SimpleButton2.Name = "SimpleButton2"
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
        'txtProfTempDesc
        '
        resources.ApplyResources(Me.txtProfTempDesc, "txtProfTempDesc")
        Me.txtProfTempDesc.Name = "txtProfTempDesc"
        Me.txtProfTempDesc.Properties.MaxLength = 499
        '
        'LabelControl3
        '
        resources.ApplyResources(Me.LabelControl3, "LabelControl3")
        Me.LabelControl3.Name = "LabelControl3"
        '
        'txtProfTemp
        '
        resources.ApplyResources(Me.txtProfTemp, "txtProfTemp")
        Me.txtProfTemp.Name = "txtProfTemp"
        Me.txtProfTemp.Properties.MaxLength = 249
        '
        'LabelControl6
        '
        resources.ApplyResources(Me.LabelControl6, "LabelControl6")
        Me.LabelControl6.Name = "LabelControl6"
        '
        'grpSecurityTemplate
        '
        Me.grpSecurityTemplate.Controls.Add(Me.lblExportMsg)
        Me.grpSecurityTemplate.Controls.Add(Me.cmdEdit)
        Me.grpSecurityTemplate.Controls.Add(Me.cmdAdd)
        Me.grpSecurityTemplate.Controls.Add(Me.cmdRemove)
        Me.grpSecurityTemplate.Controls.Add(Me.chkPreventEditSec)
        Me.grpSecurityTemplate.Controls.Add(Me.SimpleButton1)
        Me.grpSecurityTemplate.Controls.Add(Me.gdRight)
        Me.grpSecurityTemplate.Controls.Add(Me.btnSecTempSave)
        Me.grpSecurityTemplate.Controls.Add(Me.txtSecTempDesc)
        Me.grpSecurityTemplate.Controls.Add(Me.LabelControl7)
        Me.grpSecurityTemplate.Controls.Add(Me.txtSecurityTemplate)
        Me.grpSecurityTemplate.Controls.Add(Me.LabelControl8)
        resources.ApplyResources(Me.grpSecurityTemplate, "grpSecurityTemplate")
        Me.grpSecurityTemplate.Name = "grpSecurityTemplate"
        '
        'lblExportMsg
        '
        Me.lblExportMsg.Appearance.BackColor = System.Drawing.Color.White
        Me.lblExportMsg.Appearance.Image = CType(resources.GetObject("lblExportMsg.Appearance.Image"), System.Drawing.Image)
        Me.lblExportMsg.Appearance.Options.UseBackColor = True
        Me.lblExportMsg.Appearance.Options.UseImage = True
        resources.ApplyResources(Me.lblExportMsg, "lblExportMsg")
        Me.lblExportMsg.Name = "lblExportMsg"
        '
        'cmdEdit
        '
        resources.ApplyResources(Me.cmdEdit, "cmdEdit")
        Me.cmdEdit.Name = "cmdEdit"
        '
        'cmdAdd
        '
        Me.cmdAdd.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        resources.ApplyResources(Me.cmdAdd, "cmdAdd")
        Me.cmdAdd.Name = "cmdAdd"
        '
        'cmdRemove
        '
        resources.ApplyResources(Me.cmdRemove, "cmdRemove")
        Me.cmdRemove.Name = "cmdRemove"
        '
        'chkPreventEditSec
        '
        resources.ApplyResources(Me.chkPreventEditSec, "chkPreventEditSec")
        Me.chkPreventEditSec.Name = "chkPreventEditSec"
        Me.chkPreventEditSec.Properties.Caption = resources.GetString("chkPreventEditSec.Properties.Caption")
        '
        'SimpleButton1
        '
        resources.ApplyResources(Me.SimpleButton1, "SimpleButton1")
        Me.SimpleButton1.Name = "SimpleButton1"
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
        'btnSecTempSave
        '
        resources.ApplyResources(Me.btnSecTempSave, "btnSecTempSave")
        Me.btnSecTempSave.Name = "btnSecTempSave"
        '
        'txtSecTempDesc
        '
        resources.ApplyResources(Me.txtSecTempDesc, "txtSecTempDesc")
        Me.txtSecTempDesc.Name = "txtSecTempDesc"
        Me.txtSecTempDesc.Properties.MaxLength = 499
        '
        'LabelControl7
        '
        resources.ApplyResources(Me.LabelControl7, "LabelControl7")
        Me.LabelControl7.Name = "LabelControl7"
        '
        'txtSecurityTemplate
        '
        resources.ApplyResources(Me.txtSecurityTemplate, "txtSecurityTemplate")
        Me.txtSecurityTemplate.Name = "txtSecurityTemplate"
        Me.txtSecurityTemplate.Properties.MaxLength = 249
        '
        'LabelControl8
        '
        resources.ApplyResources(Me.LabelControl8, "LabelControl8")
        Me.LabelControl8.Name = "LabelControl8"
        '
        'imgUser
        '
        Me.imgUser.ImageStream = CType(resources.GetObject("imgUser.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'grpAuditTemplate
        '
        Me.grpAuditTemplate.AppearanceCaption.Font = CType(resources.GetObject("grpAuditTemplate.AppearanceCaption.Font"), System.Drawing.Font)
        Me.grpAuditTemplate.AppearanceCaption.Options.UseFont = True
        Me.grpAuditTemplate.Controls.Add(Me.XtraScrollableControl1)
        Me.grpAuditTemplate.Controls.Add(Me.chkPreventEditAudit)
        Me.grpAuditTemplate.Controls.Add(Me.SimpleButton3)
        Me.grpAuditTemplate.Controls.Add(Me.chkSubsettings)
        Me.grpAuditTemplate.Controls.Add(Me.chkScanned)
        Me.grpAuditTemplate.Controls.Add(Me.chkAll)
        Me.grpAuditTemplate.Controls.Add(Me.btnAuditTempSave)
        Me.grpAuditTemplate.Controls.Add(Me.txtAuditTempDesc)
        Me.grpAuditTemplate.Controls.Add(Me.LabelControl9)
        Me.grpAuditTemplate.Controls.Add(Me.txtAuditTemplate)
        Me.grpAuditTemplate.Controls.Add(Me.LabelControl10)
        resources.ApplyResources(Me.grpAuditTemplate, "grpAuditTemplate")
        Me.grpAuditTemplate.Name = "grpAuditTemplate"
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
        Me.XtraScrollableControl1.Controls.Add(Me.chkProfile)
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
        'chkPreventEditAudit
        '
        resources.ApplyResources(Me.chkPreventEditAudit, "chkPreventEditAudit")
        Me.chkPreventEditAudit.Name = "chkPreventEditAudit"
        Me.chkPreventEditAudit.Properties.Appearance.Font = CType(resources.GetObject("chkPreventEditAudit.Properties.Appearance.Font"), System.Drawing.Font)
        Me.chkPreventEditAudit.Properties.Appearance.Options.UseFont = True
        Me.chkPreventEditAudit.Properties.Caption = resources.GetString("chkPreventEditAudit.Properties.Caption")
        '
        'SimpleButton3
        '
        resources.ApplyResources(Me.SimpleButton3, "SimpleButton3")
        Me.SimpleButton3.Name = "SimpleButton3"
        '
        'chkSubsettings
        '
        resources.ApplyResources(Me.chkSubsettings, "chkSubsettings")
        Me.chkSubsettings.Name = "chkSubsettings"
        Me.chkSubsettings.Properties.Caption = resources.GetString("chkSubsettings.Properties.Caption")
        '
        'chkScanned
        '
        resources.ApplyResources(Me.chkScanned, "chkScanned")
        Me.chkScanned.Name = "chkScanned"
        Me.chkScanned.Properties.Caption = resources.GetString("chkScanned.Properties.Caption")
        '
        'chkAll
        '
        resources.ApplyResources(Me.chkAll, "chkAll")
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Properties.Caption = resources.GetString("chkAll.Properties.Caption")
        '
        'btnAuditTempSave
        '
        resources.ApplyResources(Me.btnAuditTempSave, "btnAuditTempSave")
        Me.btnAuditTempSave.Name = "btnAuditTempSave"
        '
        'txtAuditTempDesc
        '
        resources.ApplyResources(Me.txtAuditTempDesc, "txtAuditTempDesc")
        Me.txtAuditTempDesc.Name = "txtAuditTempDesc"
        Me.txtAuditTempDesc.Properties.MaxLength = 499
        '
        'LabelControl9
        '
        resources.ApplyResources(Me.LabelControl9, "LabelControl9")
        Me.LabelControl9.Name = "LabelControl9"
        '
        'txtAuditTemplate
        '
        resources.ApplyResources(Me.txtAuditTemplate, "txtAuditTemplate")
        Me.txtAuditTemplate.Name = "txtAuditTemplate"
        Me.txtAuditTemplate.Properties.MaxLength = 249
        '
        'LabelControl10
        '
        resources.ApplyResources(Me.LabelControl10, "LabelControl10")
        Me.LabelControl10.Name = "LabelControl10"
        '
        'tbTemplate
        '
        resources.ApplyResources(Me.tbTemplate, "tbTemplate")
        Me.tbTemplate.Name = "tbTemplate"
        Me.tbTemplate.SelectedTabPage = Me.tbpSecurity
        Me.tbTemplate.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tbpProfile, Me.tbpSecurity, Me.tbpAudit})
        '
        'tbpSecurity
        '
        Me.tbpSecurity.Controls.Add(Me.grpSecurityTemplate)
        Me.tbpSecurity.Name = "tbpSecurity"
        resources.ApplyResources(Me.tbpSecurity, "tbpSecurity")
        '
        'tbpProfile
        '
        Me.tbpProfile.Controls.Add(Me.grpProfileTemplate)
        Me.tbpProfile.Name = "tbpProfile"
        resources.ApplyResources(Me.tbpProfile, "tbpProfile")
        '
        'tbpAudit
        '
        Me.tbpAudit.Controls.Add(Me.grpAuditTemplate)
        Me.tbpAudit.Name = "tbpAudit"
        resources.ApplyResources(Me.tbpAudit, "tbpAudit")
        '
        'frmEditPropertyTemplate
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.tbTemplate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditPropertyTemplate"
        Me.ShowInTaskbar = False
        CType(Me.grpPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPreview.ResumeLayout(False)
        Me.grpPreview.PerformLayout()
        CType(Me.txtGroupTempDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGroupTempName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdAuditPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cardAuditPrev, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdSecurityPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cardSecurityPrev, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdProfPrev, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cardProfilePrev, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdGroupTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvGroupTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProfileTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProfileTemplate.ResumeLayout(False)
        Me.grpProfileTemplate.PerformLayout()
        CType(Me.chkPreventEditProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvprofile1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProfTempDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProfTemp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSecurityTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSecurityTemplate.ResumeLayout(False)
        Me.grpSecurityTemplate.PerformLayout()
        CType(Me.chkPreventEditSec.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSecTempDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSecurityTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAuditTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAuditTemplate.ResumeLayout(False)
        Me.grpAuditTemplate.PerformLayout()
        Me.XtraScrollableControl1.ResumeLayout(False)
        CType(Me.chkSharedSpace.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFComplete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFCancel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssignFlag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFInitiate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShare.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUndoCheckOut.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.chkPreventEditAudit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubsettings.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkScanned.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAuditTempDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAuditTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbTemplate.ResumeLayout(False)
        Me.tbpSecurity.ResumeLayout(False)
        Me.tbpProfile.ResumeLayout(False)
        Me.tbpAudit.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
