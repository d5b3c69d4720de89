Partial Class frmFolderPropertyTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFolderPropertyTemplate))
        Me.cmdAuditTemplate = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdSecurityTemplate = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdProfileTemplate = New DevExpress.XtraEditors.SimpleButton()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.cmdFolderTemplate = New DevExpress.XtraEditors.SimpleButton()
        Me.tbTemplate = New DevExpress.XtraTab.XtraTabControl()
        Me.tbpFolder = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdClose = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDelFolderTemp = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditFolderTemp = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdNewFolderTemp = New DevExpress.XtraEditors.SimpleButton()
        Me.gdFolderTemplate = New DevExpress.XtraGrid.GridControl()
        Me.gvFolderTemplate = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.tbpProfile = New DevExpress.XtraTab.XtraTabPage()
        Me.gdProfile = New DevExpress.XtraGrid.GridControl()
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gvprofile1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.cmdDelProfTemp = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditProfTemp = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdNewProfTemp = New DevExpress.XtraEditors.SimpleButton()
        Me.GrdProfileTemplate = New DevExpress.XtraGrid.GridControl()
        Me.gvProfileTemplate = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tbpSecurity = New DevExpress.XtraTab.XtraTabPage()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.gdRight = New DevExpress.XtraGrid.GridControl()
        Me.gvRight = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.cmdDelSecTemp = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditSecTemp = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdNewSecTemp = New DevExpress.XtraEditors.SimpleButton()
        Me.grdSecruityTemplate = New DevExpress.XtraGrid.GridControl()
        Me.gvSecurityTemplate = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tbpAudit = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdDelAuditTemp = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditAuditTemp = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdNewAuditTemp = New DevExpress.XtraEditors.SimpleButton()
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        Me.chkSharedSpace = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFCancel = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFComplete = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWFInitiate = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAssignFlag = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShare = New DevExpress.XtraEditors.CheckEdit()
        Me.chkUndoCheckOut = New DevExpress.XtraEditors.CheckEdit()
        Me.chkPrint = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOverwrite = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNotes = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExport = New DevExpress.XtraEditors.CheckEdit()
        Me.ChkAudit = New DevExpress.XtraEditors.CheckEdit()
        Me.chkVersion = New DevExpress.XtraEditors.CheckEdit()
        Me.chkScanned = New DevExpress.XtraEditors.CheckEdit()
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
        Me.grdAuditTemplate = New DevExpress.XtraGrid.GridControl()
        Me.gvAuditTemplate = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tbpFile = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdDeleteFileTemlate = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditFileTemplate = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdNewFileTemplate = New DevExpress.XtraEditors.SimpleButton()
        Me.grdFileTemplate = New DevExpress.XtraGrid.GridControl()
        Me.grvFileTemplate = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.tbpEmail = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEdit = New DevExpress.XtraEditors.SimpleButton()
        Me.btnnew = New DevExpress.XtraEditors.SimpleButton()
        Me.gdEmailTempl = New DevExpress.XtraGrid.GridControl()
        Me.gvEmailTempl = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.cmdEmailtemplate = New DevExpress.XtraEditors.SimpleButton()
        Me.btnFileTemplate = New DevExpress.XtraEditors.SimpleButton()
        Me.imgUser = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbTemplate.SuspendLayout()
        Me.tbpFolder.SuspendLayout()
        CType(Me.gdFolderTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvFolderTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpProfile.SuspendLayout()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvprofile1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrdProfileTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProfileTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpSecurity.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.gdRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdSecruityTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvSecurityTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpAudit.SuspendLayout()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        CType(Me.chkSharedSpace.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFCancel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFComplete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWFInitiate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssignFlag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShare.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUndoCheckOut.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverwrite.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExport.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkAudit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVersion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkScanned.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.grdAuditTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvAuditTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpFile.SuspendLayout()
        CType(Me.grdFileTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grvFileTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpEmail.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.gdEmailTempl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvEmailTempl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        CType(Me.imgUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdAuditTemplate
        '
        Me.cmdAuditTemplate.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cmdAuditTemplate.Appearance.Options.UseBackColor = True
        Me.cmdAuditTemplate.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        resources.ApplyResources(Me.cmdAuditTemplate, "cmdAuditTemplate")
        Me.cmdAuditTemplate.ImageOptions.Image = CType(resources.GetObject("cmdAuditTemplate.ImageOptions.Image"), System.Drawing.Image)
        Me.cmdAuditTemplate.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.cmdAuditTemplate.Name = "cmdAuditTemplate"
        Me.cmdAuditTemplate.Tag = "A"
        '
        'cmdSecurityTemplate
        '
        Me.cmdSecurityTemplate.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cmdSecurityTemplate.Appearance.Options.UseBackColor = True
        Me.cmdSecurityTemplate.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        resources.ApplyResources(Me.cmdSecurityTemplate, "cmdSecurityTemplate")
        Me.cmdSecurityTemplate.ImageOptions.Image = CType(resources.GetObject("cmdSecurityTemplate.ImageOptions.Image"), System.Drawing.Image)
        Me.cmdSecurityTemplate.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.cmdSecurityTemplate.Name = "cmdSecurityTemplate"
        Me.cmdSecurityTemplate.Tag = "S"
        '
        'cmdProfileTemplate
        '
        Me.cmdProfileTemplate.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cmdProfileTemplate.Appearance.Options.UseBackColor = True
        Me.cmdProfileTemplate.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        resources.ApplyResources(Me.cmdProfileTemplate, "cmdProfileTemplate")
        Me.cmdProfileTemplate.ImageOptions.ImageIndex = CType(resources.GetObject("cmdProfileTemplate.ImageOptions.ImageIndex"), Integer)
        Me.cmdProfileTemplate.ImageOptions.ImageList = Me.ImageCollection1
        Me.cmdProfileTemplate.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.cmdProfileTemplate.Name = "cmdProfileTemplate"
        Me.cmdProfileTemplate.Tag = "P"
        '
        'ImageCollection1
        '
        resources.ApplyResources(Me.ImageCollection1, "ImageCollection1")
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "profile_templage.png")
        '
        'cmdFolderTemplate
        '
        Me.cmdFolderTemplate.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cmdFolderTemplate.Appearance.Options.UseBackColor = True
        Me.cmdFolderTemplate.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        resources.ApplyResources(Me.cmdFolderTemplate, "cmdFolderTemplate")
        Me.cmdFolderTemplate.ImageOptions.Image = CType(resources.GetObject("cmdFolderTemplate.ImageOptions.Image"), System.Drawing.Image)
        Me.cmdFolderTemplate.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.cmdFolderTemplate.Name = "cmdFolderTemplate"
        Me.cmdFolderTemplate.Tag = "F"
        '
        'tbTemplate
        '
        resources.ApplyResources(Me.tbTemplate, "tbTemplate")
        Me.tbTemplate.Name = "tbTemplate"
        Me.tbTemplate.SelectedTabPage = Me.tbpFolder
        Me.tbTemplate.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tbpFolder, Me.tbpProfile, Me.tbpSecurity, Me.tbpAudit, Me.tbpFile, Me.tbpEmail})
        '
        'tbpFolder
        '
        Me.tbpFolder.Controls.Add(Me.cmdClose)
        Me.tbpFolder.Controls.Add(Me.cmdDelFolderTemp)
        Me.tbpFolder.Controls.Add(Me.cmdEditFolderTemp)
        Me.tbpFolder.Controls.Add(Me.cmdNewFolderTemp)
        Me.tbpFolder.Controls.Add(Me.gdFolderTemplate)
        Me.tbpFolder.Controls.Add(Me.Label1)
        Me.tbpFolder.Name = "tbpFolder"
        resources.ApplyResources(Me.tbpFolder, "tbpFolder")
        Me.tbpFolder.Tag = "F"
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdClose, "cmdClose")
        Me.cmdClose.Name = "cmdClose"
        '
        'cmdDelFolderTemp
        '
        resources.ApplyResources(Me.cmdDelFolderTemp, "cmdDelFolderTemp")
        Me.cmdDelFolderTemp.Name = "cmdDelFolderTemp"
        '
        'cmdEditFolderTemp
        '
        resources.ApplyResources(Me.cmdEditFolderTemp, "cmdEditFolderTemp")
        Me.cmdEditFolderTemp.Name = "cmdEditFolderTemp"
        '
        'cmdNewFolderTemp
        '
        resources.ApplyResources(Me.cmdNewFolderTemp, "cmdNewFolderTemp")
        Me.cmdNewFolderTemp.Name = "cmdNewFolderTemp"
        '
        'gdFolderTemplate
        '
        resources.ApplyResources(Me.gdFolderTemplate, "gdFolderTemplate")
        Me.gdFolderTemplate.MainView = Me.gvFolderTemplate
        Me.gdFolderTemplate.Name = "gdFolderTemplate"
        Me.gdFolderTemplate.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvFolderTemplate})
        '
        'gvFolderTemplate
        '
        Me.gvFolderTemplate.Appearance.SelectedRow.BackColor = System.Drawing.Color.Navy
        Me.gvFolderTemplate.Appearance.SelectedRow.Options.UseBackColor = True
        Me.gvFolderTemplate.GridControl = Me.gdFolderTemplate
        Me.gvFolderTemplate.Name = "gvFolderTemplate"
        Me.gvFolderTemplate.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvFolderTemplate.OptionsBehavior.Editable = False
        Me.gvFolderTemplate.OptionsCustomization.AllowColumnMoving = False
        Me.gvFolderTemplate.OptionsCustomization.AllowFilter = False
        Me.gvFolderTemplate.OptionsCustomization.AllowSort = False
        Me.gvFolderTemplate.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvFolderTemplate.OptionsNavigation.EnterMoveNextColumn = True
        Me.gvFolderTemplate.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvFolderTemplate.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvFolderTemplate.OptionsView.ShowGroupPanel = False
        Me.gvFolderTemplate.OptionsView.ShowIndicator = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'tbpProfile
        '
        Me.tbpProfile.Controls.Add(Me.gdProfile)
        Me.tbpProfile.Controls.Add(Me.cmdDelProfTemp)
        Me.tbpProfile.Controls.Add(Me.cmdEditProfTemp)
        Me.tbpProfile.Controls.Add(Me.cmdNewProfTemp)
        Me.tbpProfile.Controls.Add(Me.GrdProfileTemplate)
        Me.tbpProfile.Name = "tbpProfile"
        resources.ApplyResources(Me.tbpProfile, "tbpProfile")
        Me.tbpProfile.Tag = "P"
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
        Me.gvProfile.OptionsBehavior.Editable = False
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
        'cmdDelProfTemp
        '
        resources.ApplyResources(Me.cmdDelProfTemp, "cmdDelProfTemp")
        Me.cmdDelProfTemp.Name = "cmdDelProfTemp"
        '
        'cmdEditProfTemp
        '
        resources.ApplyResources(Me.cmdEditProfTemp, "cmdEditProfTemp")
        Me.cmdEditProfTemp.Name = "cmdEditProfTemp"
        '
        'cmdNewProfTemp
        '
        resources.ApplyResources(Me.cmdNewProfTemp, "cmdNewProfTemp")
        Me.cmdNewProfTemp.Name = "cmdNewProfTemp"
        '
        'GrdProfileTemplate
        '
        resources.ApplyResources(Me.GrdProfileTemplate, "GrdProfileTemplate")
        Me.GrdProfileTemplate.MainView = Me.gvProfileTemplate
        Me.GrdProfileTemplate.Name = "GrdProfileTemplate"
        Me.GrdProfileTemplate.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProfileTemplate})
        '
        'gvProfileTemplate
        '
        Me.gvProfileTemplate.GridControl = Me.GrdProfileTemplate
        Me.gvProfileTemplate.Name = "gvProfileTemplate"
        Me.gvProfileTemplate.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvProfileTemplate.OptionsBehavior.Editable = False
        Me.gvProfileTemplate.OptionsCustomization.AllowColumnMoving = False
        Me.gvProfileTemplate.OptionsCustomization.AllowFilter = False
        Me.gvProfileTemplate.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvProfileTemplate.OptionsView.ShowGroupPanel = False
        Me.gvProfileTemplate.OptionsView.ShowIndicator = False
        '
        'tbpSecurity
        '
        Me.tbpSecurity.Controls.Add(Me.GroupControl1)
        Me.tbpSecurity.Controls.Add(Me.cmdDelSecTemp)
        Me.tbpSecurity.Controls.Add(Me.cmdEditSecTemp)
        Me.tbpSecurity.Controls.Add(Me.cmdNewSecTemp)
        Me.tbpSecurity.Controls.Add(Me.grdSecruityTemplate)
        Me.tbpSecurity.Name = "tbpSecurity"
        resources.ApplyResources(Me.tbpSecurity, "tbpSecurity")
        Me.tbpSecurity.Tag = "S"
        '
        'GroupControl1
        '
        Me.GroupControl1.AllowHtmlText = True
        Me.GroupControl1.Controls.Add(Me.gdRight)
        resources.ApplyResources(Me.GroupControl1, "GroupControl1")
        Me.GroupControl1.Name = "GroupControl1"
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
        'cmdDelSecTemp
        '
        resources.ApplyResources(Me.cmdDelSecTemp, "cmdDelSecTemp")
        Me.cmdDelSecTemp.Name = "cmdDelSecTemp"
        '
        'cmdEditSecTemp
        '
        resources.ApplyResources(Me.cmdEditSecTemp, "cmdEditSecTemp")
        Me.cmdEditSecTemp.Name = "cmdEditSecTemp"
        '
        'cmdNewSecTemp
        '
        resources.ApplyResources(Me.cmdNewSecTemp, "cmdNewSecTemp")
        Me.cmdNewSecTemp.Name = "cmdNewSecTemp"
        '
        'grdSecruityTemplate
        '
        resources.ApplyResources(Me.grdSecruityTemplate, "grdSecruityTemplate")
        Me.grdSecruityTemplate.MainView = Me.gvSecurityTemplate
        Me.grdSecruityTemplate.Name = "grdSecruityTemplate"
        Me.grdSecruityTemplate.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvSecurityTemplate})
        '
        'gvSecurityTemplate
        '
        Me.gvSecurityTemplate.GridControl = Me.grdSecruityTemplate
        Me.gvSecurityTemplate.Name = "gvSecurityTemplate"
        Me.gvSecurityTemplate.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvSecurityTemplate.OptionsBehavior.Editable = False
        Me.gvSecurityTemplate.OptionsCustomization.AllowColumnMoving = False
        Me.gvSecurityTemplate.OptionsCustomization.AllowFilter = False
        Me.gvSecurityTemplate.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvSecurityTemplate.OptionsView.ShowGroupPanel = False
        Me.gvSecurityTemplate.OptionsView.ShowIndicator = False
        '
        'tbpAudit
        '
        Me.tbpAudit.Controls.Add(Me.cmdDelAuditTemp)
        Me.tbpAudit.Controls.Add(Me.cmdEditAuditTemp)
        Me.tbpAudit.Controls.Add(Me.cmdNewAuditTemp)
        Me.tbpAudit.Controls.Add(Me.GroupControl3)
        Me.tbpAudit.Controls.Add(Me.grdAuditTemplate)
        Me.tbpAudit.Name = "tbpAudit"
        resources.ApplyResources(Me.tbpAudit, "tbpAudit")
        Me.tbpAudit.Tag = "A"
        '
        'cmdDelAuditTemp
        '
        resources.ApplyResources(Me.cmdDelAuditTemp, "cmdDelAuditTemp")
        Me.cmdDelAuditTemp.Name = "cmdDelAuditTemp"
        '
        'cmdEditAuditTemp
        '
        resources.ApplyResources(Me.cmdEditAuditTemp, "cmdEditAuditTemp")
        Me.cmdEditAuditTemp.Name = "cmdEditAuditTemp"
        '
        'cmdNewAuditTemp
        '
        resources.ApplyResources(Me.cmdNewAuditTemp, "cmdNewAuditTemp")
        Me.cmdNewAuditTemp.Name = "cmdNewAuditTemp"
        '
        'GroupControl3
        '
        Me.GroupControl3.Controls.Add(Me.chkSharedSpace)
        Me.GroupControl3.Controls.Add(Me.chkWFCancel)
        Me.GroupControl3.Controls.Add(Me.chkWFComplete)
        Me.GroupControl3.Controls.Add(Me.chkWFInitiate)
        Me.GroupControl3.Controls.Add(Me.chkAssignFlag)
        Me.GroupControl3.Controls.Add(Me.chkShare)
        Me.GroupControl3.Controls.Add(Me.chkUndoCheckOut)
        Me.GroupControl3.Controls.Add(Me.chkPrint)
        Me.GroupControl3.Controls.Add(Me.chkOverwrite)
        Me.GroupControl3.Controls.Add(Me.chkNotes)
        Me.GroupControl3.Controls.Add(Me.chkExport)
        Me.GroupControl3.Controls.Add(Me.ChkAudit)
        Me.GroupControl3.Controls.Add(Me.chkVersion)
        Me.GroupControl3.Controls.Add(Me.chkScanned)
        Me.GroupControl3.Controls.Add(Me.chkView)
        Me.GroupControl3.Controls.Add(Me.chkRoute)
        Me.GroupControl3.Controls.Add(Me.chkRestore)
        Me.GroupControl3.Controls.Add(Me.chkRename)
        Me.GroupControl3.Controls.Add(Me.chkPerDeleted)
        Me.GroupControl3.Controls.Add(Me.chkProfile)
        Me.GroupControl3.Controls.Add(Me.chkMoved2Trash)
        Me.GroupControl3.Controls.Add(Me.chkCheckedout)
        Me.GroupControl3.Controls.Add(Me.chkMove)
        Me.GroupControl3.Controls.Add(Me.chkCopy)
        Me.GroupControl3.Controls.Add(Me.chkCheckedin)
        Me.GroupControl3.Controls.Add(Me.chkChangedOwner)
        Me.GroupControl3.Controls.Add(Me.chkSecurity)
        Me.GroupControl3.Controls.Add(Me.chkAdd)
        resources.ApplyResources(Me.GroupControl3, "GroupControl3")
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.ShowCaption = False
        '
        'chkSharedSpace
        '
        resources.ApplyResources(Me.chkSharedSpace, "chkSharedSpace")
        Me.chkSharedSpace.Name = "chkSharedSpace"
        Me.chkSharedSpace.Properties.Caption = resources.GetString("chkSharedSpace.Properties.Caption")
        Me.chkSharedSpace.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkWFCancel
        '
        resources.ApplyResources(Me.chkWFCancel, "chkWFCancel")
        Me.chkWFCancel.Name = "chkWFCancel"
        Me.chkWFCancel.Properties.Caption = resources.GetString("chkWFCancel.Properties.Caption")
        Me.chkWFCancel.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkWFComplete
        '
        resources.ApplyResources(Me.chkWFComplete, "chkWFComplete")
        Me.chkWFComplete.Name = "chkWFComplete"
        Me.chkWFComplete.Properties.Caption = resources.GetString("chkWFComplete.Properties.Caption")
        Me.chkWFComplete.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkWFInitiate
        '
        resources.ApplyResources(Me.chkWFInitiate, "chkWFInitiate")
        Me.chkWFInitiate.Name = "chkWFInitiate"
        Me.chkWFInitiate.Properties.Caption = resources.GetString("chkWFInitiate.Properties.Caption")
        Me.chkWFInitiate.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkAssignFlag
        '
        resources.ApplyResources(Me.chkAssignFlag, "chkAssignFlag")
        Me.chkAssignFlag.Name = "chkAssignFlag"
        Me.chkAssignFlag.Properties.Caption = resources.GetString("chkAssignFlag.Properties.Caption")
        Me.chkAssignFlag.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkShare
        '
        resources.ApplyResources(Me.chkShare, "chkShare")
        Me.chkShare.Name = "chkShare"
        Me.chkShare.Properties.Caption = resources.GetString("chkShare.Properties.Caption")
        Me.chkShare.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkUndoCheckOut
        '
        resources.ApplyResources(Me.chkUndoCheckOut, "chkUndoCheckOut")
        Me.chkUndoCheckOut.Name = "chkUndoCheckOut"
        Me.chkUndoCheckOut.Properties.Caption = resources.GetString("chkUndoCheckOut.Properties.Caption")
        Me.chkUndoCheckOut.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkPrint
        '
        resources.ApplyResources(Me.chkPrint, "chkPrint")
        Me.chkPrint.Name = "chkPrint"
        Me.chkPrint.Properties.Caption = resources.GetString("chkPrint.Properties.Caption")
        Me.chkPrint.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkOverwrite
        '
        resources.ApplyResources(Me.chkOverwrite, "chkOverwrite")
        Me.chkOverwrite.Name = "chkOverwrite"
        Me.chkOverwrite.Properties.Caption = resources.GetString("chkOverwrite.Properties.Caption")
        Me.chkOverwrite.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkNotes
        '
        resources.ApplyResources(Me.chkNotes, "chkNotes")
        Me.chkNotes.Name = "chkNotes"
        Me.chkNotes.Properties.Caption = resources.GetString("chkNotes.Properties.Caption")
        Me.chkNotes.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkExport
        '
        resources.ApplyResources(Me.chkExport, "chkExport")
        Me.chkExport.Name = "chkExport"
        Me.chkExport.Properties.Caption = resources.GetString("chkExport.Properties.Caption")
        Me.chkExport.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'ChkAudit
        '
        resources.ApplyResources(Me.ChkAudit, "ChkAudit")
        Me.ChkAudit.Name = "ChkAudit"
        Me.ChkAudit.Properties.Caption = resources.GetString("ChkAudit.Properties.Caption")
        Me.ChkAudit.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkVersion
        '
        resources.ApplyResources(Me.chkVersion, "chkVersion")
        Me.chkVersion.Name = "chkVersion"
        Me.chkVersion.Properties.Caption = resources.GetString("chkVersion.Properties.Caption")
        Me.chkVersion.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkScanned
        '
        resources.ApplyResources(Me.chkScanned, "chkScanned")
        Me.chkScanned.Name = "chkScanned"
        Me.chkScanned.Properties.Caption = resources.GetString("chkScanned.Properties.Caption")
        Me.chkScanned.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkView
        '
        resources.ApplyResources(Me.chkView, "chkView")
        Me.chkView.Name = "chkView"
        Me.chkView.Properties.Caption = resources.GetString("chkView.Properties.Caption")
        Me.chkView.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkRoute
        '
        resources.ApplyResources(Me.chkRoute, "chkRoute")
        Me.chkRoute.Name = "chkRoute"
        Me.chkRoute.Properties.Caption = resources.GetString("chkRoute.Properties.Caption")
        Me.chkRoute.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkRestore
        '
        resources.ApplyResources(Me.chkRestore, "chkRestore")
        Me.chkRestore.Name = "chkRestore"
        Me.chkRestore.Properties.Caption = resources.GetString("chkRestore.Properties.Caption")
        Me.chkRestore.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkRename
        '
        resources.ApplyResources(Me.chkRename, "chkRename")
        Me.chkRename.Name = "chkRename"
        Me.chkRename.Properties.Caption = resources.GetString("chkRename.Properties.Caption")
        Me.chkRename.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkPerDeleted
        '
        resources.ApplyResources(Me.chkPerDeleted, "chkPerDeleted")
        Me.chkPerDeleted.Name = "chkPerDeleted"
        Me.chkPerDeleted.Properties.Caption = resources.GetString("chkPerDeleted.Properties.Caption")
        Me.chkPerDeleted.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkProfile
        '
        resources.ApplyResources(Me.chkProfile, "chkProfile")
        Me.chkProfile.Name = "chkProfile"
        Me.chkProfile.Properties.Caption = resources.GetString("chkProfile.Properties.Caption")
        Me.chkProfile.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkMoved2Trash
        '
        resources.ApplyResources(Me.chkMoved2Trash, "chkMoved2Trash")
        Me.chkMoved2Trash.Name = "chkMoved2Trash"
        Me.chkMoved2Trash.Properties.Caption = resources.GetString("chkMoved2Trash.Properties.Caption")
        Me.chkMoved2Trash.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkCheckedout
        '
        resources.ApplyResources(Me.chkCheckedout, "chkCheckedout")
        Me.chkCheckedout.Name = "chkCheckedout"
        Me.chkCheckedout.Properties.Caption = resources.GetString("chkCheckedout.Properties.Caption")
        Me.chkCheckedout.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkMove
        '
        resources.ApplyResources(Me.chkMove, "chkMove")
        Me.chkMove.Name = "chkMove"
        Me.chkMove.Properties.Caption = resources.GetString("chkMove.Properties.Caption")
        Me.chkMove.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkCopy
        '
        resources.ApplyResources(Me.chkCopy, "chkCopy")
        Me.chkCopy.Name = "chkCopy"
        Me.chkCopy.Properties.Caption = resources.GetString("chkCopy.Properties.Caption")
        Me.chkCopy.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkCheckedin
        '
        resources.ApplyResources(Me.chkCheckedin, "chkCheckedin")
        Me.chkCheckedin.Name = "chkCheckedin"
        Me.chkCheckedin.Properties.Caption = resources.GetString("chkCheckedin.Properties.Caption")
        Me.chkCheckedin.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkChangedOwner
        '
        resources.ApplyResources(Me.chkChangedOwner, "chkChangedOwner")
        Me.chkChangedOwner.Name = "chkChangedOwner"
        Me.chkChangedOwner.Properties.Caption = resources.GetString("chkChangedOwner.Properties.Caption")
        Me.chkChangedOwner.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkSecurity
        '
        resources.ApplyResources(Me.chkSecurity, "chkSecurity")
        Me.chkSecurity.Name = "chkSecurity"
        Me.chkSecurity.Properties.Caption = resources.GetString("chkSecurity.Properties.Caption")
        Me.chkSecurity.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'chkAdd
        '
        resources.ApplyResources(Me.chkAdd, "chkAdd")
        Me.chkAdd.Name = "chkAdd"
        Me.chkAdd.Properties.Caption = resources.GetString("chkAdd.Properties.Caption")
        Me.chkAdd.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style1
        '
        'grdAuditTemplate
        '
        resources.ApplyResources(Me.grdAuditTemplate, "grdAuditTemplate")
        Me.grdAuditTemplate.MainView = Me.gvAuditTemplate
        Me.grdAuditTemplate.Name = "grdAuditTemplate"
        Me.grdAuditTemplate.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAuditTemplate})
        '
        'gvAuditTemplate
        '
        Me.gvAuditTemplate.GridControl = Me.grdAuditTemplate
        Me.gvAuditTemplate.Name = "gvAuditTemplate"
        Me.gvAuditTemplate.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvAuditTemplate.OptionsBehavior.Editable = False
        Me.gvAuditTemplate.OptionsCustomization.AllowColumnMoving = False
        Me.gvAuditTemplate.OptionsCustomization.AllowFilter = False
        Me.gvAuditTemplate.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvAuditTemplate.OptionsView.ShowGroupPanel = False
        Me.gvAuditTemplate.OptionsView.ShowIndicator = False
        '
        'tbpFile
        '
        Me.tbpFile.Controls.Add(Me.cmdDeleteFileTemlate)
        Me.tbpFile.Controls.Add(Me.cmdEditFileTemplate)
        Me.tbpFile.Controls.Add(Me.cmdNewFileTemplate)
        Me.tbpFile.Controls.Add(Me.grdFileTemplate)
        Me.tbpFile.Controls.Add(Me.LabelControl1)
        Me.tbpFile.Name = "tbpFile"
        resources.ApplyResources(Me.tbpFile, "tbpFile")
        Me.tbpFile.Tag = "FL"
        '
        'cmdDeleteFileTemlate
        '
        resources.ApplyResources(Me.cmdDeleteFileTemlate, "cmdDeleteFileTemlate")
        Me.cmdDeleteFileTemlate.Name = "cmdDeleteFileTemlate"
        '
        'cmdEditFileTemplate
        '
        resources.ApplyResources(Me.cmdEditFileTemplate, "cmdEditFileTemplate")
        Me.cmdEditFileTemplate.Name = "cmdEditFileTemplate"
        '
        'cmdNewFileTemplate
        '
        resources.ApplyResources(Me.cmdNewFileTemplate, "cmdNewFileTemplate")
        Me.cmdNewFileTemplate.Name = "cmdNewFileTemplate"
        '
        'grdFileTemplate
        '
        resources.ApplyResources(Me.grdFileTemplate, "grdFileTemplate")
        Me.grdFileTemplate.MainView = Me.grvFileTemplate
        Me.grdFileTemplate.Name = "grdFileTemplate"
        Me.grdFileTemplate.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grvFileTemplate})
        '
        'grvFileTemplate
        '
        Me.grvFileTemplate.Appearance.SelectedRow.BackColor = System.Drawing.Color.Navy
        Me.grvFileTemplate.Appearance.SelectedRow.Options.UseBackColor = True
        Me.grvFileTemplate.GridControl = Me.grdFileTemplate
        Me.grvFileTemplate.Name = "grvFileTemplate"
        Me.grvFileTemplate.OptionsBehavior.AllowIncrementalSearch = True
        Me.grvFileTemplate.OptionsBehavior.Editable = False
        Me.grvFileTemplate.OptionsCustomization.AllowColumnMoving = False
        Me.grvFileTemplate.OptionsCustomization.AllowFilter = False
        Me.grvFileTemplate.OptionsCustomization.AllowSort = False
        Me.grvFileTemplate.OptionsMenu.EnableGroupPanelMenu = False
        Me.grvFileTemplate.OptionsNavigation.EnterMoveNextColumn = True
        Me.grvFileTemplate.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.grvFileTemplate.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.grvFileTemplate.OptionsView.ShowGroupPanel = False
        Me.grvFileTemplate.OptionsView.ShowIndicator = False
        '
        'LabelControl1
        '
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'tbpEmail
        '
        Me.tbpEmail.Controls.Add(Me.Panel1)
        Me.tbpEmail.Name = "tbpEmail"
        resources.ApplyResources(Me.tbpEmail, "tbpEmail")
        Me.tbpEmail.Tag = "E"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnEdit)
        Me.Panel1.Controls.Add(Me.btnnew)
        Me.Panel1.Controls.Add(Me.gdEmailTempl)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        '
        'btnEdit
        '
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.btnEdit.Name = "btnEdit"
        '
        'btnnew
        '
        resources.ApplyResources(Me.btnnew, "btnnew")
        Me.btnnew.Name = "btnnew"
        '
        'gdEmailTempl
        '
        resources.ApplyResources(Me.gdEmailTempl, "gdEmailTempl")
        Me.gdEmailTempl.MainView = Me.gvEmailTempl
        Me.gdEmailTempl.Name = "gdEmailTempl"
        Me.gdEmailTempl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvEmailTempl})
        '
        'gvEmailTempl
        '
        Me.gvEmailTempl.GridControl = Me.gdEmailTempl
        Me.gvEmailTempl.Name = "gvEmailTempl"
        Me.gvEmailTempl.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvEmailTempl.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvEmailTempl.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvEmailTempl.OptionsBehavior.Editable = False
        Me.gvEmailTempl.OptionsCustomization.AllowColumnMoving = False
        Me.gvEmailTempl.OptionsCustomization.AllowGroup = False
        Me.gvEmailTempl.OptionsCustomization.AllowQuickHideColumns = False
        Me.gvEmailTempl.OptionsMenu.EnableColumnMenu = False
        Me.gvEmailTempl.OptionsMenu.EnableFooterMenu = False
        Me.gvEmailTempl.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvEmailTempl.OptionsMenu.ShowSplitItem = False
        Me.gvEmailTempl.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvEmailTempl.OptionsView.ShowDetailButtons = False
        Me.gvEmailTempl.OptionsView.ShowGroupPanel = False
        Me.gvEmailTempl.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvEmailTempl.OptionsView.ShowIndicator = False
        Me.gvEmailTempl.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[True]
        '
        'XtraTabControl1
        '
        resources.ApplyResources(Me.XtraTabControl1, "XtraTabControl1")
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.XtraTabPage1
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.cmdEmailtemplate)
        Me.XtraTabPage1.Controls.Add(Me.cmdAuditTemplate)
        Me.XtraTabPage1.Controls.Add(Me.cmdSecurityTemplate)
        Me.XtraTabPage1.Controls.Add(Me.cmdProfileTemplate)
        Me.XtraTabPage1.Controls.Add(Me.btnFileTemplate)
        Me.XtraTabPage1.Controls.Add(Me.cmdFolderTemplate)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        resources.ApplyResources(Me.XtraTabPage1, "XtraTabPage1")
        '
        'cmdEmailtemplate
        '
        Me.cmdEmailtemplate.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cmdEmailtemplate.Appearance.Options.UseBackColor = True
        Me.cmdEmailtemplate.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        resources.ApplyResources(Me.cmdEmailtemplate, "cmdEmailtemplate")
        Me.cmdEmailtemplate.ImageOptions.Image = CType(resources.GetObject("cmdEmailtemplate.ImageOptions.Image"), System.Drawing.Image)
        Me.cmdEmailtemplate.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.cmdEmailtemplate.Name = "cmdEmailtemplate"
        Me.cmdEmailtemplate.Tag = "A"
        '
        'btnFileTemplate
        '
        Me.btnFileTemplate.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnFileTemplate.Appearance.Options.UseBackColor = True
        Me.btnFileTemplate.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        resources.ApplyResources(Me.btnFileTemplate, "btnFileTemplate")
        Me.btnFileTemplate.ImageOptions.Image = CType(resources.GetObject("btnFileTemplate.ImageOptions.Image"), System.Drawing.Image)
        Me.btnFileTemplate.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnFileTemplate.Name = "btnFileTemplate"
        Me.btnFileTemplate.Tag = "FL"
        '
        'imgUser
        '
        Me.imgUser.ImageStream = CType(resources.GetObject("imgUser.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'frmFolderPropertyTemplate
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdClose
        Me.Controls.Add(Me.tbTemplate)
        Me.Controls.Add(Me.XtraTabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFolderPropertyTemplate"
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbTemplate.ResumeLayout(False)
        Me.tbpFolder.ResumeLayout(False)
        CType(Me.gdFolderTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvFolderTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpProfile.ResumeLayout(False)
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvprofile1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrdProfileTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProfileTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpSecurity.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.gdRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdSecruityTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvSecurityTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpAudit.ResumeLayout(False)
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        CType(Me.chkSharedSpace.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFCancel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFComplete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWFInitiate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssignFlag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShare.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUndoCheckOut.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverwrite.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExport.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkAudit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVersion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkScanned.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.grdAuditTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvAuditTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpFile.ResumeLayout(False)
        CType(Me.grdFileTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grvFileTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpEmail.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.gdEmailTempl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvEmailTempl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        CType(Me.imgUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
