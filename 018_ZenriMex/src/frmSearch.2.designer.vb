Imports DevExpress.XtraEditors

Partial Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearch))
        Me.grpSearchOpt = New DevExpress.XtraEditors.GroupControl()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.chkArchive = New DevExpress.XtraEditors.CheckEdit()
        Me.chkcrntfolder = New DevExpress.XtraEditors.CheckEdit()
        Me.cmbsearchfor = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.lkupCheckout = New DevExpress.XtraEditors.LookUpEdit()
        Me.Label2 = New DevExpress.XtraEditors.LabelControl()
        Me.btnEdit = New DevExpress.XtraEditors.ButtonEdit()
        Me.lkupOwner = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblLookin = New DevExpress.XtraEditors.LabelControl()
        Me.lblOwner = New DevExpress.XtraEditors.LabelControl()
        Me.grpProfile = New DevExpress.XtraEditors.GroupControl()
        Me.pnlProfileSearch = New DevExpress.XtraEditors.PanelControl()
        Me.btnAddPropCond = New DevExpress.XtraEditors.SimpleButton()
        Me.gdProfilePropSearch = New DevExpress.XtraGrid.GridControl()
        Me.gvProfPropSearch = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.chkProfileSearch = New DevExpress.XtraEditors.CheckEdit()
        Me.rdgProfileProp = New DevExpress.XtraEditors.RadioGroup()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.grpSearchText = New DevExpress.XtraEditors.GroupControl()
        Me.cbkversionnote = New DevExpress.XtraEditors.CheckEdit()
        Me.ChkAnnotation = New DevExpress.XtraEditors.CheckEdit()
        Me.mruSearchText = New DevExpress.XtraEditors.MRUEdit()
        Me.cbkInsideFile = New DevExpress.XtraEditors.CheckEdit()
        Me.cbkDescription = New DevExpress.XtraEditors.CheckEdit()
        Me.cbkFileName = New DevExpress.XtraEditors.CheckEdit()
        Me.lblLine = New DevExpress.XtraEditors.LabelControl()
        Me.rdoOption = New DevExpress.XtraEditors.RadioGroup()
        Me.rdoVersion = New DevExpress.XtraEditors.RadioGroup()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.GrpFlag = New DevExpress.XtraEditors.GroupControl()
        Me.imgCmbFlag = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.lblflag = New DevExpress.XtraEditors.LabelControl()
        Me.cbkflag = New DevExpress.XtraEditors.CheckEdit()
        Me.grpSize = New DevExpress.XtraEditors.GroupControl()
        Me.spnSize = New DevExpress.XtraEditors.SpinEdit()
        Me.Label4 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbSize = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cbkSize = New DevExpress.XtraEditors.CheckEdit()
        Me.grpDate = New DevExpress.XtraEditors.GroupControl()
        Me.lblDaysTitle = New DevExpress.XtraEditors.LabelControl()
        Me.dtpThrough = New DevExpress.XtraEditors.DateEdit()
        Me.dtpFrom = New DevExpress.XtraEditors.DateEdit()
        Me.rdoDays = New DevExpress.XtraEditors.RadioGroup()
        Me.lbldays = New DevExpress.XtraEditors.LabelControl()
        Me.spnDays = New DevExpress.XtraEditors.SpinEdit()
        Me.lblthru = New DevExpress.XtraEditors.LabelControl()
        Me.lblFrom = New DevExpress.XtraEditors.LabelControl()
        Me.rdoDate = New DevExpress.XtraEditors.RadioGroup()
        Me.cmdDateMode = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.cbkDate = New DevExpress.XtraEditors.CheckEdit()
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl()
        Me.cmdClose = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdSearch = New DevExpress.XtraEditors.SimpleButton()
        Me.ToolTipCtlProfile_Search = New DevExpress.Utils.ToolTipController(Me.components)
        Me.imlImage = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlAdvSearch = New DevExpress.XtraEditors.PanelControl()
        Me.btnAdvSave = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdGlobalClose = New DevExpress.XtraEditors.SimpleButton()
        Me.txtFreeTextSearch = New DevExpress.XtraEditors.MRUEdit()
        Me.chkTextField = New DevExpress.XtraEditors.CheckEdit()
        Me.chkProfile = New DevExpress.XtraEditors.CheckEdit()
        Me.chkContent = New DevExpress.XtraEditors.CheckEdit()
        Me.btnFreeTextSearch = New DevExpress.XtraEditors.SimpleButton()
        Me.HlnkAdvSearch = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.pnlFreeTextSearch = New DevExpress.XtraEditors.PanelControl()
        Me.btnSimSave = New DevExpress.XtraEditors.SimpleButton()
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit()
        Me.imgColUserGroup = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.grpSearchOpt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSearchOpt.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.chkArchive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkcrntfolder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbsearchfor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupCheckout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupOwner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProfile.SuspendLayout()
        CType(Me.pnlProfileSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProfileSearch.SuspendLayout()
        CType(Me.gdProfilePropSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProfPropSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProfileSearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdgProfileProp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSearchText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSearchText.SuspendLayout()
        CType(Me.cbkversionnote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkAnnotation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mruSearchText.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbkInsideFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbkDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbkFileName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoOption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoVersion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.GrpFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpFlag.SuspendLayout()
        CType(Me.imgCmbFlag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbkflag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSize.SuspendLayout()
        CType(Me.spnSize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbkSize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDate.SuspendLayout()
        CType(Me.dtpThrough.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpThrough.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoDays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnDays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdDateMode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbkDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlAdvSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAdvSearch.SuspendLayout()
        CType(Me.txtFreeTextSearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTextField.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkContent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HlnkAdvSearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlFreeTextSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFreeTextSearch.SuspendLayout()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgColUserGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpSearchOpt
        '
        Me.grpSearchOpt.Controls.Add(Me.GroupControl1)
        Me.grpSearchOpt.Controls.Add(Me.grpProfile)
        Me.grpSearchOpt.Controls.Add(Me.grpSearchText)
        Me.grpSearchOpt.Controls.Add(Me.GroupControl2)
        resources.ApplyResources(Me.grpSearchOpt, "grpSearchOpt")
        Me.grpSearchOpt.Name = "grpSearchOpt"
        Me.grpSearchOpt.ShowCaption = False
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.chkArchive)
        Me.GroupControl1.Controls.Add(Me.chkcrntfolder)
        Me.GroupControl1.Controls.Add(Me.cmbsearchfor)
        Me.GroupControl1.Controls.Add(Me.LabelControl3)
        Me.GroupControl1.Controls.Add(Me.lkupCheckout)
        Me.GroupControl1.Controls.Add(Me.Label2)
        Me.GroupControl1.Controls.Add(Me.btnEdit)
        Me.GroupControl1.Controls.Add(Me.lkupOwner)
        Me.GroupControl1.Controls.Add(Me.lblLookin)
        Me.GroupControl1.Controls.Add(Me.lblOwner)
        resources.ApplyResources(Me.GroupControl1, "GroupControl1")
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        '
        'chkArchive
        '
        resources.ApplyResources(Me.chkArchive, "chkArchive")
        Me.chkArchive.Name = "chkArchive"
        Me.chkArchive.Properties.Caption = resources.GetString("chkArchive.Properties.Caption")
        '
        'chkcrntfolder
        '
        resources.ApplyResources(Me.chkcrntfolder, "chkcrntfolder")
        Me.chkcrntfolder.Name = "chkcrntfolder"
        Me.chkcrntfolder.Properties.Caption = resources.GetString("chkcrntfolder.Properties.Caption")
        '
        'cmbsearchfor
        '
        resources.ApplyResources(Me.cmbsearchfor, "cmbsearchfor")
        Me.cmbsearchfor.Name = "cmbsearchfor"
        Me.cmbsearchfor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbsearchfor.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbsearchfor.Properties.Items.AddRange(New Object() {resources.GetString("cmbsearchfor.Properties.Items"), resources.GetString("cmbsearchfor.Properties.Items1"), resources.GetString("cmbsearchfor.Properties.Items2")})
        Me.cmbsearchfor.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl3.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelControl3.Appearance.Options.UseBackColor = True
        Me.LabelControl3.Appearance.Options.UseImageAlign = True
        resources.ApplyResources(Me.LabelControl3, "LabelControl3")
        Me.LabelControl3.Name = "LabelControl3"
        '
        'lkupCheckout
        '
        resources.ApplyResources(Me.lkupCheckout, "lkupCheckout")
        Me.lkupCheckout.Name = "lkupCheckout"
        Me.lkupCheckout.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkupCheckout.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkupCheckout.Properties.NullText = resources.GetString("lkupCheckout.Properties.NullText")
        Me.lkupCheckout.Properties.ShowFooter = False
        Me.lkupCheckout.Properties.ShowHeader = False
        '
        'Label2
        '
        Me.Label2.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label2.Appearance.Options.UseImageAlign = True
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'btnEdit
        '
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.btnEdit.Properties.ReadOnly = True
        '
        'lkupOwner
        '
        resources.ApplyResources(Me.lkupOwner, "lkupOwner")
        Me.lkupOwner.Name = "lkupOwner"
        Me.lkupOwner.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkupOwner.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkupOwner.Properties.NullText = resources.GetString("lkupOwner.Properties.NullText")
        Me.lkupOwner.Properties.ShowFooter = False
        Me.lkupOwner.Properties.ShowHeader = False
        '
        'lblLookin
        '
        resources.ApplyResources(Me.lblLookin, "lblLookin")
        Me.lblLookin.Name = "lblLookin"
        '
        'lblOwner
        '
        Me.lblOwner.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblOwner.Appearance.Options.UseImageAlign = True
        resources.ApplyResources(Me.lblOwner, "lblOwner")
        Me.lblOwner.Name = "lblOwner"
        '
        'grpProfile
        '
        Me.grpProfile.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpProfile.Controls.Add(Me.pnlProfileSearch)
        Me.grpProfile.Controls.Add(Me.chkProfileSearch)
        Me.grpProfile.Controls.Add(Me.rdgProfileProp)
        Me.grpProfile.Controls.Add(Me.LabelControl2)
        resources.ApplyResources(Me.grpProfile, "grpProfile")
        Me.grpProfile.Name = "grpProfile"
        Me.grpProfile.ShowCaption = False
        '
        'pnlProfileSearch
        '
        resources.ApplyResources(Me.pnlProfileSearch, "pnlProfileSearch")
        Me.pnlProfileSearch.Controls.Add(Me.btnAddPropCond)
        Me.pnlProfileSearch.Controls.Add(Me.gdProfilePropSearch)
        Me.pnlProfileSearch.Name = "pnlProfileSearch"
        '
        'btnAddPropCond
        '
        resources.ApplyResources(Me.btnAddPropCond, "btnAddPropCond")
        Me.btnAddPropCond.ImageOptions.Image = My.Resources.Resources.plus_circle
        Me.btnAddPropCond.Name = "btnAddPropCond"
        '
        'gdProfilePropSearch
        '
        resources.ApplyResources(Me.gdProfilePropSearch, "gdProfilePropSearch")
        Me.gdProfilePropSearch.MainView = Me.gvProfPropSearch
        Me.gdProfilePropSearch.Name = "gdProfilePropSearch"
        Me.gdProfilePropSearch.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProfPropSearch})
        '
        'gvProfPropSearch
        '
        Me.gvProfPropSearch.GridControl = Me.gdProfilePropSearch
        Me.gvProfPropSearch.Name = "gvProfPropSearch"
        Me.gvProfPropSearch.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvProfPropSearch.OptionsView.ShowGroupPanel = False
        Me.gvProfPropSearch.OptionsView.ShowIndicator = False
        '
        'chkProfileSearch
        '
        resources.ApplyResources(Me.chkProfileSearch, "chkProfileSearch")
        Me.chkProfileSearch.Name = "chkProfileSearch"
        Me.chkProfileSearch.Properties.Caption = resources.GetString("chkProfileSearch.Properties.Caption")
        '
        'rdgProfileProp
        '
        resources.ApplyResources(Me.rdgProfileProp, "rdgProfileProp")
        Me.rdgProfileProp.Name = "rdgProfileProp"
        Me.rdgProfileProp.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdgProfileProp.Properties.Appearance.Options.UseBackColor = True
        Me.rdgProfileProp.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdgProfileProp.Properties.Items"), resources.GetString("rdgProfileProp.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdgProfileProp.Properties.Items2"), resources.GetString("rdgProfileProp.Properties.Items3"))})
        '
        'LabelControl2
        '
        Me.LabelControl2.AllowHtmlString = True
        Me.LabelControl2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl2.Appearance.BackColor2 = CType(resources.GetObject("LabelControl2.Appearance.BackColor2"), System.Drawing.Color)
        Me.LabelControl2.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelControl2.Appearance.Options.UseBackColor = True
        Me.LabelControl2.Appearance.Options.UseImageAlign = True
        Me.LabelControl2.Appearance.Options.UseTextOptions = True
        Me.LabelControl2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.LabelControl2, "LabelControl2")
        Me.LabelControl2.Name = "LabelControl2"
        '
        'grpSearchText
        '
        Me.grpSearchText.Controls.Add(Me.cbkversionnote)
        Me.grpSearchText.Controls.Add(Me.ChkAnnotation)
        Me.grpSearchText.Controls.Add(Me.mruSearchText)
        Me.grpSearchText.Controls.Add(Me.cbkInsideFile)
        Me.grpSearchText.Controls.Add(Me.cbkDescription)
        Me.grpSearchText.Controls.Add(Me.cbkFileName)
        Me.grpSearchText.Controls.Add(Me.lblLine)
        Me.grpSearchText.Controls.Add(Me.rdoOption)
        Me.grpSearchText.Controls.Add(Me.rdoVersion)
        resources.ApplyResources(Me.grpSearchText, "grpSearchText")
        Me.grpSearchText.Name = "grpSearchText"
        Me.grpSearchText.ShowCaption = False
        '
        'cbkversionnote
        '
        resources.ApplyResources(Me.cbkversionnote, "cbkversionnote")
        Me.cbkversionnote.Name = "cbkversionnote"
        Me.cbkversionnote.Properties.Caption = resources.GetString("cbkversionnote.Properties.Caption")
        '
        'ChkAnnotation
        '
        resources.ApplyResources(Me.ChkAnnotation, "ChkAnnotation")
        Me.ChkAnnotation.Name = "ChkAnnotation"
        Me.ChkAnnotation.Properties.Caption = resources.GetString("ChkAnnotation.Properties.Caption")
        '
        'mruSearchText
        '
        resources.ApplyResources(Me.mruSearchText, "mruSearchText")
        Me.mruSearchText.Name = "mruSearchText"
        Me.mruSearchText.Properties.AllowRemoveMRUItems = False
        Me.mruSearchText.Properties.MaxLength = 250
        Me.mruSearchText.Properties.Sorted = True
        '
        'cbkInsideFile
        '
        resources.ApplyResources(Me.cbkInsideFile, "cbkInsideFile")
        Me.cbkInsideFile.Name = "cbkInsideFile"
        Me.cbkInsideFile.Properties.Caption = resources.GetString("cbkInsideFile.Properties.Caption")
        '
        'cbkDescription
        '
        resources.ApplyResources(Me.cbkDescription, "cbkDescription")
        Me.cbkDescription.Name = "cbkDescription"
        Me.cbkDescription.Properties.Caption = resources.GetString("cbkDescription.Properties.Caption")
        '
        'cbkFileName
        '
        resources.ApplyResources(Me.cbkFileName, "cbkFileName")
        Me.cbkFileName.Name = "cbkFileName"
        Me.cbkFileName.Properties.Caption = resources.GetString("cbkFileName.Properties.Caption")
        '
        'lblLine
        '
        Me.lblLine.Appearance.BackColor = System.Drawing.Color.LightGray
        Me.lblLine.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lblLine, "lblLine")
        Me.lblLine.Name = "lblLine"
        '
        'rdoOption
        '
        resources.ApplyResources(Me.rdoOption, "rdoOption")
        Me.rdoOption.Name = "rdoOption"
        Me.rdoOption.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoOption.Properties.Appearance.Options.UseBackColor = True
        Me.rdoOption.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoOption.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoOption.Properties.Items"), resources.GetString("rdoOption.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoOption.Properties.Items2"), resources.GetString("rdoOption.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoOption.Properties.Items4"), resources.GetString("rdoOption.Properties.Items5"))})
        '
        'rdoVersion
        '
        resources.ApplyResources(Me.rdoVersion, "rdoVersion")
        Me.rdoVersion.Name = "rdoVersion"
        Me.rdoVersion.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoVersion.Properties.Appearance.Options.UseBackColor = True
        Me.rdoVersion.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoVersion.Properties.Columns = 1
        Me.rdoVersion.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoVersion.Properties.Items"), resources.GetString("rdoVersion.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoVersion.Properties.Items2"), resources.GetString("rdoVersion.Properties.Items3"))})
        '
        'GroupControl2
        '
        Me.GroupControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl2.Controls.Add(Me.GrpFlag)
        Me.GroupControl2.Controls.Add(Me.cbkflag)
        Me.GroupControl2.Controls.Add(Me.grpSize)
        Me.GroupControl2.Controls.Add(Me.cbkSize)
        Me.GroupControl2.Controls.Add(Me.grpDate)
        Me.GroupControl2.Controls.Add(Me.cbkDate)
        resources.ApplyResources(Me.GroupControl2, "GroupControl2")
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.ShowCaption = False
        '
        'GrpFlag
        '
        resources.ApplyResources(Me.GrpFlag, "GrpFlag")
        Me.GrpFlag.Controls.Add(Me.imgCmbFlag)
        Me.GrpFlag.Controls.Add(Me.lblflag)
        Me.GrpFlag.Name = "GrpFlag"
        Me.GrpFlag.ShowCaption = False
        '
        'imgCmbFlag
        '
        resources.ApplyResources(Me.imgCmbFlag, "imgCmbFlag")
        Me.imgCmbFlag.Name = "imgCmbFlag"
        Me.imgCmbFlag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("imgCmbFlag.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        '
        'lblflag
        '
        Me.lblflag.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblflag.Appearance.Options.UseImageAlign = True
        resources.ApplyResources(Me.lblflag, "lblflag")
        Me.lblflag.Name = "lblflag"
        '
        'cbkflag
        '
        resources.ApplyResources(Me.cbkflag, "cbkflag")
        Me.cbkflag.Name = "cbkflag"
        Me.cbkflag.Properties.Caption = resources.GetString("cbkflag.Properties.Caption")
        '
        'grpSize
        '
        resources.ApplyResources(Me.grpSize, "grpSize")
        Me.grpSize.Controls.Add(Me.spnSize)
        Me.grpSize.Controls.Add(Me.Label4)
        Me.grpSize.Controls.Add(Me.cmbSize)
        Me.grpSize.Name = "grpSize"
        Me.grpSize.ShowCaption = False
        '
        'spnSize
        '
        resources.ApplyResources(Me.spnSize, "spnSize")
        Me.spnSize.Name = "spnSize"
        Me.spnSize.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnSize.Properties.IsFloatValue = False
        Me.spnSize.Properties.MaskSettings.Set("mask", "N00")
        Me.spnSize.Properties.MaxLength = 10
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'cmbSize
        '
        resources.ApplyResources(Me.cmbSize, "cmbSize")
        Me.cmbSize.Name = "cmbSize"
        Me.cmbSize.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbSize.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbSize.Properties.Items.AddRange(New Object() {resources.GetString("cmbSize.Properties.Items"), resources.GetString("cmbSize.Properties.Items1")})
        Me.cmbSize.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'cbkSize
        '
        resources.ApplyResources(Me.cbkSize, "cbkSize")
        Me.cbkSize.Name = "cbkSize"
        Me.cbkSize.Properties.Caption = resources.GetString("cbkSize.Properties.Caption")
        '
        'grpDate
        '
        resources.ApplyResources(Me.grpDate, "grpDate")
        Me.grpDate.Controls.Add(Me.lblDaysTitle)
        Me.grpDate.Controls.Add(Me.dtpThrough)
        Me.grpDate.Controls.Add(Me.dtpFrom)
        Me.grpDate.Controls.Add(Me.rdoDays)
        Me.grpDate.Controls.Add(Me.lbldays)
        Me.grpDate.Controls.Add(Me.spnDays)
        Me.grpDate.Controls.Add(Me.lblthru)
        Me.grpDate.Controls.Add(Me.lblFrom)
        Me.grpDate.Controls.Add(Me.rdoDate)
        Me.grpDate.Controls.Add(Me.cmdDateMode)
        Me.grpDate.Name = "grpDate"
        Me.grpDate.ShowCaption = False
        '
        'lblDaysTitle
        '
        resources.ApplyResources(Me.lblDaysTitle, "lblDaysTitle")
        Me.lblDaysTitle.Name = "lblDaysTitle"
        '
        'dtpThrough
        '
        resources.ApplyResources(Me.dtpThrough, "dtpThrough")
        Me.dtpThrough.Name = "dtpThrough"
        Me.dtpThrough.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("dtpThrough.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtpThrough.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtpThrough.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'dtpFrom
        '
        resources.ApplyResources(Me.dtpFrom, "dtpFrom")
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("dtpFrom.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtpFrom.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtpFrom.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'rdoDays
        '
        resources.ApplyResources(Me.rdoDays, "rdoDays")
        Me.rdoDays.Name = "rdoDays"
        Me.rdoDays.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoDays.Properties.Appearance.Options.UseBackColor = True
        Me.rdoDays.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoDays.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.rdoDays.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem()})
        '
        'lbldays
        '
        resources.ApplyResources(Me.lbldays, "lbldays")
        Me.lbldays.Name = "lbldays"
        '
        'spnDays
        '
        resources.ApplyResources(Me.spnDays, "spnDays")
        Me.spnDays.Name = "spnDays"
        Me.spnDays.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnDays.Properties.IsFloatValue = False
        Me.spnDays.Properties.Mask.EditMask = resources.GetString("spnDays.Properties.Mask.EditMask")
        '
        'lblthru
        '
        resources.ApplyResources(Me.lblthru, "lblthru")
        Me.lblthru.Name = "lblthru"
        '
        'lblFrom
        '
        resources.ApplyResources(Me.lblFrom, "lblFrom")
        Me.lblFrom.Name = "lblFrom"
        '
        'rdoDate
        '
        resources.ApplyResources(Me.rdoDate, "rdoDate")
        Me.rdoDate.Name = "rdoDate"
        Me.rdoDate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoDate.Properties.Appearance.Options.UseBackColor = True
        Me.rdoDate.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoDate.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.rdoDate.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem()})
        '
        'cmdDateMode
        '
        Me.cmdDateMode.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.cmdDateMode, "cmdDateMode")
        Me.cmdDateMode.Name = "cmdDateMode"
        Me.cmdDateMode.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmdDateMode.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmdDateMode.Properties.Items.AddRange(New Object() {resources.GetString("cmdDateMode.Properties.Items"), resources.GetString("cmdDateMode.Properties.Items1")})
        Me.cmdDateMode.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'cbkDate
        '
        resources.ApplyResources(Me.cbkDate, "cbkDate")
        Me.cbkDate.Name = "cbkDate"
        Me.cbkDate.Properties.Caption = resources.GetString("cbkDate.Properties.Caption")
        '
        'lblTitle
        '
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.Name = "lblTitle"
        '
        'cmdClose
        '
        resources.ApplyResources(Me.cmdClose, "cmdClose")
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Name = "cmdClose"
        '
        'cmdSearch
        '
        resources.ApplyResources(Me.cmdSearch, "cmdSearch")
        Me.cmdSearch.Name = "cmdSearch"
        '
        'imlImage
        '
        Me.imlImage.ImageStream = CType(resources.GetObject("imlImage.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlImage.TransparentColor = System.Drawing.Color.Transparent
        Me.imlImage.Images.SetKeyName(0, "")
        '
        'pnlAdvSearch
        '
        Me.pnlAdvSearch.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlAdvSearch.Controls.Add(Me.btnAdvSave)
        Me.pnlAdvSearch.Controls.Add(Me.grpSearchOpt)
        Me.pnlAdvSearch.Controls.Add(Me.cmdClose)
        Me.pnlAdvSearch.Controls.Add(Me.cmdSearch)
        Me.pnlAdvSearch.Controls.Add(Me.lblTitle)
        resources.ApplyResources(Me.pnlAdvSearch, "pnlAdvSearch")
        Me.pnlAdvSearch.Name = "pnlAdvSearch"
        '
        'btnAdvSave
        '
        resources.ApplyResources(Me.btnAdvSave, "btnAdvSave")
        Me.btnAdvSave.Name = "btnAdvSave"
        '
        'cmdGlobalClose
        '
        Me.cmdGlobalClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdGlobalClose, "cmdGlobalClose")
        Me.cmdGlobalClose.Name = "cmdGlobalClose"
        '
        'txtFreeTextSearch
        '
        resources.ApplyResources(Me.txtFreeTextSearch, "txtFreeTextSearch")
        Me.txtFreeTextSearch.Name = "txtFreeTextSearch"
        Me.txtFreeTextSearch.Properties.MaxLength = 250
        Me.txtFreeTextSearch.Properties.Sorted = True
        '
        'chkTextField
        '
        resources.ApplyResources(Me.chkTextField, "chkTextField")
        Me.chkTextField.Name = "chkTextField"
        Me.chkTextField.Properties.Caption = resources.GetString("chkTextField.Properties.Caption")
        '
        'chkProfile
        '
        resources.ApplyResources(Me.chkProfile, "chkProfile")
        Me.chkProfile.Name = "chkProfile"
        Me.chkProfile.Properties.Caption = resources.GetString("chkProfile.Properties.Caption")
        '
        'chkContent
        '
        resources.ApplyResources(Me.chkContent, "chkContent")
        Me.chkContent.Name = "chkContent"
        Me.chkContent.Properties.Caption = resources.GetString("chkContent.Properties.Caption")
        '
        'btnFreeTextSearch
        '
        resources.ApplyResources(Me.btnFreeTextSearch, "btnFreeTextSearch")
        Me.btnFreeTextSearch.Name = "btnFreeTextSearch"
        '
        'HlnkAdvSearch
        '
        resources.ApplyResources(Me.HlnkAdvSearch, "HlnkAdvSearch")
        Me.HlnkAdvSearch.Name = "HlnkAdvSearch"
        Me.HlnkAdvSearch.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.HlnkAdvSearch.Properties.Appearance.Options.UseBackColor = True
        Me.HlnkAdvSearch.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.HlnkAdvSearch.Properties.ButtonsStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'pnlFreeTextSearch
        '
        Me.pnlFreeTextSearch.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlFreeTextSearch.Appearance.Options.UseBackColor = True
        Me.pnlFreeTextSearch.Controls.Add(Me.btnSimSave)
        Me.pnlFreeTextSearch.Controls.Add(Me.PictureEdit1)
        Me.pnlFreeTextSearch.Controls.Add(Me.HlnkAdvSearch)
        Me.pnlFreeTextSearch.Controls.Add(Me.btnFreeTextSearch)
        Me.pnlFreeTextSearch.Controls.Add(Me.chkContent)
        Me.pnlFreeTextSearch.Controls.Add(Me.chkProfile)
        Me.pnlFreeTextSearch.Controls.Add(Me.chkTextField)
        Me.pnlFreeTextSearch.Controls.Add(Me.txtFreeTextSearch)
        resources.ApplyResources(Me.pnlFreeTextSearch, "pnlFreeTextSearch")
        Me.pnlFreeTextSearch.Name = "pnlFreeTextSearch"
        '
        'btnSimSave
        '
        resources.ApplyResources(Me.btnSimSave, "btnSimSave")
        Me.btnSimSave.Name = "btnSimSave"
        '
        'PictureEdit1
        '
        resources.ApplyResources(Me.PictureEdit1, "PictureEdit1")
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit1.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'imgColUserGroup
        '
        Me.imgColUserGroup.ImageStream = CType(resources.GetObject("imgColUserGroup.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgColUserGroup.Images.SetKeyName(0, "group_1.png")
        Me.imgColUserGroup.Images.SetKeyName(1, "user.png")
        '
        'frmSearch
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdClose
        Me.Controls.Add(Me.cmdGlobalClose)
        Me.Controls.Add(Me.pnlAdvSearch)
        Me.Controls.Add(Me.pnlFreeTextSearch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearch"
        Me.ShowInTaskbar = False
        CType(Me.grpSearchOpt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSearchOpt.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.chkArchive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkcrntfolder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbsearchfor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupCheckout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupOwner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProfile.ResumeLayout(False)
        CType(Me.pnlProfileSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProfileSearch.ResumeLayout(False)
        CType(Me.gdProfilePropSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProfPropSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProfileSearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdgProfileProp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSearchText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSearchText.ResumeLayout(False)
        Me.grpSearchText.PerformLayout()
        CType(Me.cbkversionnote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkAnnotation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mruSearchText.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbkInsideFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbkDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbkFileName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoOption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoVersion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.GrpFlag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpFlag.ResumeLayout(False)
        Me.GrpFlag.PerformLayout()
        CType(Me.imgCmbFlag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbkflag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSize.ResumeLayout(False)
        Me.grpSize.PerformLayout()
        CType(Me.spnSize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbkSize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDate.ResumeLayout(False)
        Me.grpDate.PerformLayout()
        CType(Me.dtpThrough.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpThrough.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoDays.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnDays.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdDateMode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbkDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlAdvSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAdvSearch.ResumeLayout(False)
        Me.pnlAdvSearch.PerformLayout()
        CType(Me.txtFreeTextSearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTextField.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkContent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HlnkAdvSearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlFreeTextSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFreeTextSearch.ResumeLayout(False)
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgColUserGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
