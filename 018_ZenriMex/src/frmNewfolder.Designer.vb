Partial Class frmNewfolder
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNewfolder))
        Dim OptionsSpelling1 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling2 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling3 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim EditorButtonImageOptions1 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim OptionsSpelling4 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling5 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling6 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Me.lblDesc = New DevExpress.XtraEditors.LabelControl()
        Me.PictIcon = New DevExpress.XtraEditors.PictureEdit()
        Me.HypChangeIcon = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.lblName = New DevExpress.XtraEditors.LabelControl()
        Me.txtName = New DevExpress.XtraEditors.TextEdit()
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit()
        Me.pnlFoder = New DevExpress.XtraEditors.PanelControl()
        Me.lblNotes = New DevExpress.XtraEditors.LabelControl()
        Me.txtNotes = New DevExpress.XtraEditors.TextEdit()
        Me.lblTemplateName = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.lblIcon = New DevExpress.XtraEditors.LabelControl()
        Me.lblSection = New DevExpress.XtraEditors.LabelControl()
        Me.lkupSection = New DevExpress.XtraEditors.LookUpEdit()
        Me.lkupFolderTemplate = New DevExpress.XtraEditors.LookUpEdit()
        Me.rdoTemplate = New DevExpress.XtraEditors.RadioGroup()
        Me.rdoNormal = New DevExpress.XtraEditors.RadioGroup()
        Me.pnlIcon = New DevExpress.XtraEditors.PanelControl()
        Me.gdIcon = New DevExpress.XtraGrid.GridControl()
        Me.layoutIcon = New DevExpress.XtraGrid.Views.Layout.LayoutView()
        Me.layoutIconCard = New DevExpress.XtraGrid.Views.Layout.LayoutViewCard()
        Me.cmdIconOk = New DevExpress.XtraEditors.SimpleButton()
        Me.hypAddRemove = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.cmdIconClose = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlProperties = New DevExpress.XtraEditors.PanelControl()
        Me.PropProf = New ProfileProperty.ProfileProperty()
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton()
        Me.CmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlFolderCSV = New DevExpress.XtraEditors.PanelControl()
        Me.lblNotesCSV = New DevExpress.XtraEditors.LabelControl()
        Me.txtNotesCSV = New DevExpress.XtraEditors.TextEdit()
        Me.cmbColumnName = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.ckbHeader = New DevExpress.XtraEditors.CheckEdit()
        Me.lblCsvFile = New DevExpress.XtraEditors.LabelControl()
        Me.btnBrowseCSV = New DevExpress.XtraEditors.SimpleButton()
        Me.txtCSVFileName = New DevExpress.XtraEditors.TextEdit()
        Me.lblSelectCSVFile = New DevExpress.XtraEditors.LabelControl()
        Me.lblIconCSV = New DevExpress.XtraEditors.LabelControl()
        Me.lblSectionCSV = New DevExpress.XtraEditors.LabelControl()
        Me.lkupSectionCSV = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblDescCSV = New DevExpress.XtraEditors.LabelControl()
        Me.PictIconCSV = New DevExpress.XtraEditors.PictureEdit()
        Me.HypChangeIconCSV = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.lblColumns = New DevExpress.XtraEditors.LabelControl()
        Me.txtDescCSV = New DevExpress.XtraEditors.TextEdit()
        Me.pnlCSVProperties = New DevExpress.XtraEditors.PanelControl()
        Me.gdProfile = New DevExpress.XtraGrid.GridControl()
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.RepositoryItemLookUpEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.pnlProfile = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.cmdCreateProfile = New DevExpress.XtraEditors.SimpleButton()
        Me.lkpProfile = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblProfile = New DevExpress.XtraEditors.LabelControl()
        Me.imgProfProp = New DevExpress.Utils.ImageCollection(Me.components)
        Me.pnlProCsvVisible = New DevExpress.XtraEditors.PanelControl()
        Me.SpellChecker1 = New DevExpress.XtraSpellChecker.SpellChecker(Me.components)
        CType(Me.PictIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HypChangeIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlFoder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFoder.SuspendLayout()
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupSection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupFolderTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoNormal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlIcon.SuspendLayout()
        CType(Me.gdIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutIconCard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hypAddRemove.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProperties.SuspendLayout()
        CType(Me.pnlFolderCSV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFolderCSV.SuspendLayout()
        CType(Me.txtNotesCSV.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbColumnName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ckbHeader.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCSVFileName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkupSectionCSV.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictIconCSV.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HypChangeIconCSV.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescCSV.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlCSVProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCSVProperties.SuspendLayout()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProfile.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.lkpProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgProfProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlProCsvVisible, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProCsvVisible.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDesc
        '
        resources.ApplyResources(Me.lblDesc, "lblDesc")
        Me.lblDesc.Name = "lblDesc"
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
        'lblName
        '
        resources.ApplyResources(Me.lblName, "lblName")
        Me.lblName.Name = "lblName"
        '
        'txtName
        '
        resources.ApplyResources(Me.txtName, "txtName")
        Me.txtName.Name = "txtName"
        Me.txtName.Properties.MaxLength = 200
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
        'pnlFoder
        '
        Me.pnlFoder.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.pnlFoder.Controls.Add(Me.lblNotes)
        Me.pnlFoder.Controls.Add(Me.txtNotes)
        Me.pnlFoder.Controls.Add(Me.lblTemplateName)
        Me.pnlFoder.Controls.Add(Me.LabelControl1)
        Me.pnlFoder.Controls.Add(Me.lblIcon)
        Me.pnlFoder.Controls.Add(Me.lblSection)
        Me.pnlFoder.Controls.Add(Me.lkupSection)
        Me.pnlFoder.Controls.Add(Me.lkupFolderTemplate)
        Me.pnlFoder.Controls.Add(Me.rdoTemplate)
        Me.pnlFoder.Controls.Add(Me.rdoNormal)
        Me.pnlFoder.Controls.Add(Me.lblDesc)
        Me.pnlFoder.Controls.Add(Me.PictIcon)
        Me.pnlFoder.Controls.Add(Me.HypChangeIcon)
        Me.pnlFoder.Controls.Add(Me.lblName)
        Me.pnlFoder.Controls.Add(Me.txtName)
        Me.pnlFoder.Controls.Add(Me.txtDesc)
        resources.ApplyResources(Me.pnlFoder, "pnlFoder")
        Me.pnlFoder.Name = "pnlFoder"
        '
        'lblNotes
        '
        resources.ApplyResources(Me.lblNotes, "lblNotes")
        Me.lblNotes.Name = "lblNotes"
        '
        'txtNotes
        '
        resources.ApplyResources(Me.txtNotes, "txtNotes")
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Properties.MaxLength = 500
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtNotes, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtNotes, OptionsSpelling3)
        '
        'lblTemplateName
        '
        Me.lblTemplateName.AllowHtmlString = True
        Me.lblTemplateName.Appearance.Options.UseTextOptions = True
        Me.lblTemplateName.Appearance.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        resources.ApplyResources(Me.lblTemplateName, "lblTemplateName")
        Me.lblTemplateName.Name = "lblTemplateName"
        '
        'LabelControl1
        '
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'lblIcon
        '
        resources.ApplyResources(Me.lblIcon, "lblIcon")
        Me.lblIcon.Name = "lblIcon"
        '
        'lblSection
        '
        resources.ApplyResources(Me.lblSection, "lblSection")
        Me.lblSection.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblSection.Appearance.Options.UseBackColor = True
        Me.lblSection.Name = "lblSection"
        '
        'lkupSection
        '
        resources.ApplyResources(Me.lkupSection, "lkupSection")
        Me.lkupSection.Name = "lkupSection"
        Me.lkupSection.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkupSection.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkupSection.Properties.MaxLength = 50
        Me.lkupSection.Properties.NullText = resources.GetString("lkupSection.Properties.NullText")
        Me.lkupSection.Properties.ShowFooter = False
        Me.lkupSection.Properties.ShowHeader = False
        Me.lkupSection.Properties.ValidateOnEnterKey = True
        '
        'lkupFolderTemplate
        '
        resources.ApplyResources(Me.lkupFolderTemplate, "lkupFolderTemplate")
        Me.lkupFolderTemplate.Name = "lkupFolderTemplate"
        Me.lkupFolderTemplate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkupFolderTemplate.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("lkupFolderTemplate.Properties.Buttons1"), CType(resources.GetObject("lkupFolderTemplate.Properties.Buttons2"), Integer), CType(resources.GetObject("lkupFolderTemplate.Properties.Buttons3"), Boolean), CType(resources.GetObject("lkupFolderTemplate.Properties.Buttons4"), Boolean), CType(resources.GetObject("lkupFolderTemplate.Properties.Buttons5"), Boolean), EditorButtonImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, resources.GetString("lkupFolderTemplate.Properties.Buttons6"), CType(resources.GetObject("lkupFolderTemplate.Properties.Buttons7"), Object), CType(resources.GetObject("lkupFolderTemplate.Properties.Buttons8"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("lkupFolderTemplate.Properties.Buttons9"), DevExpress.Utils.ToolTipAnchor))})
        Me.lkupFolderTemplate.Properties.NullText = resources.GetString("lkupFolderTemplate.Properties.NullText")
        Me.lkupFolderTemplate.Properties.PopupFormMinSize = New System.Drawing.Size(300, 0)
        Me.lkupFolderTemplate.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'rdoTemplate
        '
        resources.ApplyResources(Me.rdoTemplate, "rdoTemplate")
        Me.rdoTemplate.Name = "rdoTemplate"
        Me.rdoTemplate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoTemplate.Properties.Appearance.Options.UseBackColor = True
        Me.rdoTemplate.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoTemplate.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoTemplate.Properties.Items"), resources.GetString("rdoTemplate.Properties.Items1"))})
        '
        'rdoNormal
        '
        resources.ApplyResources(Me.rdoNormal, "rdoNormal")
        Me.rdoNormal.Name = "rdoNormal"
        Me.rdoNormal.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoNormal.Properties.Appearance.Options.UseBackColor = True
        Me.rdoNormal.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoNormal.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoNormal.Properties.Items"), resources.GetString("rdoNormal.Properties.Items1"))})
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
        Me.layoutIcon.OptionsBehavior.ScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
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
        'pnlProperties
        '
        Me.pnlProperties.Controls.Add(Me.PropProf)
        resources.ApplyResources(Me.pnlProperties, "pnlProperties")
        Me.pnlProperties.Name = "pnlProperties"
        '
        'PropProf
        '
        Me.PropProf.AdditionFields = Nothing
        Me.PropProf.AddMinusCol_Not_Tabstop = True
        Me.PropProf.AllowBlankValues = False
        Me.PropProf.AllowEdit = False
        Me.PropProf.AutoFillInheritedProps = False
        Me.PropProf.blnFoldrProf = False
        Me.PropProf.ClearDSLKP = False
        Me.PropProf.ConString = ""
        Me.PropProf.Default_ProfileID = Nothing
        Me.PropProf.Desc = Nothing
        resources.ApplyResources(Me.PropProf, "PropProf")
        Me.PropProf.DyanmicProp = False
        Me.PropProf.DynamicFileName = True
        Me.PropProf.DynamicFillingMode = ProfileProperty.ProfileProperty.FillingMode.OnlineMode
        Me.PropProf.Favorites = Nothing
        Me.PropProf.FileName = Nothing
        Me.PropProf.FilenamePath = Nothing
        Me.PropProf.FillAllAvailableProfiles = False
        Me.PropProf.FlagID = CType(0, Short)
        Me.PropProf.FolderNamePath = Nothing
        Me.PropProf.FolderPath = Nothing
        Me.PropProf.GridBorerStyle = False
        Me.PropProf.IsLinkFile = False
        Me.PropProf.Mandatory_indexes = CType(resources.GetObject("PropProf.Mandatory_indexes"), System.Collections.ArrayList)
        Me.PropProf.Name = "PropProf"
        Me.PropProf.Notes = Nothing
        Me.PropProf.OCR = 0
        Me.PropProf.parentid = Nothing
        Me.PropProf.ProfileId = Nothing
        Me.PropProf.ProfProLostfocus = False
        Me.PropProf.RightPanelProfile = False
        Me.PropProf.ScaleFactor = 1R
        Me.PropProf.Sectionid = Nothing
        Me.PropProf.Show_lkpProfile = True
        Me.PropProf.Show_profile_link = False
        Me.PropProf.ShowBtnAICapture = False
        Me.PropProf.ShowFavLink = False
        Me.PropProf.ShowFavProfilesButton = False
        Me.PropProf.ShowOnlyMandatoryRows = False
        Me.PropProf.struseremail = Nothing
        Me.PropProf.struserfullname = Nothing
        Me.PropProf.strUserID = Nothing
        Me.PropProf.strusername = Nothing
        Me.PropProf.WFID = Nothing
        '
        'cmdSave
        '
        resources.ApplyResources(Me.cmdSave, "cmdSave")
        Me.cmdSave.Name = "cmdSave"
        '
        'CmdCancel
        '
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.CmdCancel, "CmdCancel")
        Me.CmdCancel.Name = "CmdCancel"
        '
        'pnlFolderCSV
        '
        Me.pnlFolderCSV.Controls.Add(Me.lblNotesCSV)
        Me.pnlFolderCSV.Controls.Add(Me.txtNotesCSV)
        Me.pnlFolderCSV.Controls.Add(Me.cmbColumnName)
        Me.pnlFolderCSV.Controls.Add(Me.ckbHeader)
        Me.pnlFolderCSV.Controls.Add(Me.lblCsvFile)
        Me.pnlFolderCSV.Controls.Add(Me.btnBrowseCSV)
        Me.pnlFolderCSV.Controls.Add(Me.txtCSVFileName)
        Me.pnlFolderCSV.Controls.Add(Me.lblSelectCSVFile)
        Me.pnlFolderCSV.Controls.Add(Me.lblIconCSV)
        Me.pnlFolderCSV.Controls.Add(Me.lblSectionCSV)
        Me.pnlFolderCSV.Controls.Add(Me.lkupSectionCSV)
        Me.pnlFolderCSV.Controls.Add(Me.lblDescCSV)
        Me.pnlFolderCSV.Controls.Add(Me.PictIconCSV)
        Me.pnlFolderCSV.Controls.Add(Me.HypChangeIconCSV)
        Me.pnlFolderCSV.Controls.Add(Me.lblColumns)
        Me.pnlFolderCSV.Controls.Add(Me.txtDescCSV)
        resources.ApplyResources(Me.pnlFolderCSV, "pnlFolderCSV")
        Me.pnlFolderCSV.Name = "pnlFolderCSV"
        '
        'lblNotesCSV
        '
        resources.ApplyResources(Me.lblNotesCSV, "lblNotesCSV")
        Me.lblNotesCSV.Name = "lblNotesCSV"
        '
        'txtNotesCSV
        '
        resources.ApplyResources(Me.txtNotesCSV, "txtNotesCSV")
        Me.txtNotesCSV.Name = "txtNotesCSV"
        Me.txtNotesCSV.Properties.MaxLength = 500
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtNotesCSV, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtNotesCSV, OptionsSpelling4)
        '
        'cmbColumnName
        '
        resources.ApplyResources(Me.cmbColumnName, "cmbColumnName")
        Me.cmbColumnName.Name = "cmbColumnName"
        Me.cmbColumnName.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbColumnName.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbColumnName.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'ckbHeader
        '
        resources.ApplyResources(Me.ckbHeader, "ckbHeader")
        Me.ckbHeader.Name = "ckbHeader"
        Me.ckbHeader.Properties.Caption = resources.GetString("ckbHeader.Properties.Caption")
        '
        'lblCsvFile
        '
        Me.lblCsvFile.AllowHtmlString = True
        Me.lblCsvFile.Appearance.Options.UseTextOptions = True
        Me.lblCsvFile.Appearance.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        resources.ApplyResources(Me.lblCsvFile, "lblCsvFile")
        Me.lblCsvFile.Name = "lblCsvFile"
        '
        'btnBrowseCSV
        '
        resources.ApplyResources(Me.btnBrowseCSV, "btnBrowseCSV")
        Me.btnBrowseCSV.Name = "btnBrowseCSV"
        '
        'txtCSVFileName
        '
        resources.ApplyResources(Me.txtCSVFileName, "txtCSVFileName")
        Me.txtCSVFileName.Name = "txtCSVFileName"
        Me.txtCSVFileName.Properties.MaxLength = 50
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtCSVFileName, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtCSVFileName, OptionsSpelling5)
        '
        'lblSelectCSVFile
        '
        resources.ApplyResources(Me.lblSelectCSVFile, "lblSelectCSVFile")
        Me.lblSelectCSVFile.Name = "lblSelectCSVFile"
        '
        'lblIconCSV
        '
        resources.ApplyResources(Me.lblIconCSV, "lblIconCSV")
        Me.lblIconCSV.Name = "lblIconCSV"
        '
        'lblSectionCSV
        '
        resources.ApplyResources(Me.lblSectionCSV, "lblSectionCSV")
        Me.lblSectionCSV.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblSectionCSV.Appearance.Options.UseBackColor = True
        Me.lblSectionCSV.Name = "lblSectionCSV"
        '
        'lkupSectionCSV
        '
        resources.ApplyResources(Me.lkupSectionCSV, "lkupSectionCSV")
        Me.lkupSectionCSV.Name = "lkupSectionCSV"
        Me.lkupSectionCSV.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkupSectionCSV.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkupSectionCSV.Properties.MaxLength = 50
        Me.lkupSectionCSV.Properties.NullText = resources.GetString("lkupSectionCSV.Properties.NullText")
        Me.lkupSectionCSV.Properties.ShowFooter = False
        Me.lkupSectionCSV.Properties.ShowHeader = False
        Me.lkupSectionCSV.Properties.ValidateOnEnterKey = True
        '
        'lblDescCSV
        '
        resources.ApplyResources(Me.lblDescCSV, "lblDescCSV")
        Me.lblDescCSV.Name = "lblDescCSV"
        '
        'PictIconCSV
        '
        resources.ApplyResources(Me.PictIconCSV, "PictIconCSV")
        Me.PictIconCSV.Name = "PictIconCSV"
        Me.PictIconCSV.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictIconCSV.Properties.Appearance.Options.UseBackColor = True
        Me.PictIconCSV.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictIconCSV.Properties.ShowMenu = False
        Me.PictIconCSV.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        '
        'HypChangeIconCSV
        '
        resources.ApplyResources(Me.HypChangeIconCSV, "HypChangeIconCSV")
        Me.HypChangeIconCSV.Name = "HypChangeIconCSV"
        Me.HypChangeIconCSV.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.HypChangeIconCSV.Properties.Appearance.Options.UseBackColor = True
        Me.HypChangeIconCSV.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'lblColumns
        '
        resources.ApplyResources(Me.lblColumns, "lblColumns")
        Me.lblColumns.Name = "lblColumns"
        '
        'txtDescCSV
        '
        resources.ApplyResources(Me.txtDescCSV, "txtDescCSV")
        Me.txtDescCSV.Name = "txtDescCSV"
        Me.txtDescCSV.Properties.MaxLength = 500
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtDescCSV, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtDescCSV, OptionsSpelling6)
        '
        'pnlCSVProperties
        '
        Me.pnlCSVProperties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.pnlCSVProperties.Controls.Add(Me.gdProfile)
        Me.pnlCSVProperties.Controls.Add(Me.pnlProfile)
        resources.ApplyResources(Me.pnlCSVProperties, "pnlCSVProperties")
        Me.pnlCSVProperties.Name = "pnlCSVProperties"
        '
        'gdProfile
        '
        resources.ApplyResources(Me.gdProfile, "gdProfile")
        Me.gdProfile.MainView = Me.gvProfile
        Me.gdProfile.Name = "gdProfile"
        Me.gdProfile.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemLookUpEdit1})
        Me.gdProfile.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProfile})
        '
        'gvProfile
        '
        Me.gvProfile.GridControl = Me.gdProfile
        Me.gvProfile.Name = "gvProfile"
        Me.gvProfile.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvProfile.OptionsBehavior.FocusLeaveOnTab = True
        Me.gvProfile.OptionsMenu.EnableColumnMenu = False
        Me.gvProfile.OptionsMenu.EnableFooterMenu = False
        Me.gvProfile.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvProfile.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvProfile.OptionsView.EnableAppearanceOddRow = True
        Me.gvProfile.OptionsView.ShowColumnHeaders = False
        Me.gvProfile.OptionsView.ShowGroupPanel = False
        Me.gvProfile.OptionsView.ShowIndicator = False
        Me.gvProfile.OptionsView.ShowPreviewRowLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvProfile.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'RepositoryItemLookUpEdit1
        '
        resources.ApplyResources(Me.RepositoryItemLookUpEdit1, "RepositoryItemLookUpEdit1")
        Me.RepositoryItemLookUpEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemLookUpEdit1.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemLookUpEdit1.Name = "RepositoryItemLookUpEdit1"
        '
        'pnlProfile
        '
        Me.pnlProfile.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlProfile.Controls.Add(Me.PanelControl1)
        Me.pnlProfile.Controls.Add(Me.lkpProfile)
        Me.pnlProfile.Controls.Add(Me.lblProfile)
        resources.ApplyResources(Me.pnlProfile, "pnlProfile")
        Me.pnlProfile.Name = "pnlProfile"
        '
        'PanelControl1
        '
        Me.PanelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PanelControl1.Appearance.Options.UseBackColor = True
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.cmdCreateProfile)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'cmdCreateProfile
        '
        Me.cmdCreateProfile.ImageOptions.Image = CType(resources.GetObject("cmdCreateProfile.ImageOptions.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.cmdCreateProfile, "cmdCreateProfile")
        Me.cmdCreateProfile.Name = "cmdCreateProfile"
        '
        'lkpProfile
        '
        resources.ApplyResources(Me.lkpProfile, "lkpProfile")
        Me.lkpProfile.Name = "lkpProfile"
        Me.lkpProfile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkpProfile.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkpProfile.Properties.NullText = resources.GetString("lkpProfile.Properties.NullText")
        Me.lkpProfile.Properties.ShowFooter = False
        Me.lkpProfile.Properties.ShowHeader = False
        '
        'lblProfile
        '
        resources.ApplyResources(Me.lblProfile, "lblProfile")
        Me.lblProfile.Name = "lblProfile"
        '
        'imgProfProp
        '
        resources.ApplyResources(Me.imgProfProp, "imgProfProp")
        Me.imgProfProp.ImageStream = CType(resources.GetObject("imgProfProp.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgProfProp.Images.SetKeyName(0, "mallet.png")
        Me.imgProfProp.Images.SetKeyName(1, "key3.png")
        Me.imgProfProp.Images.SetKeyName(2, "1409673466_key.png")
        Me.imgProfProp.Images.SetKeyName(3, "1409674612_bullet_key.png")
        '
        'pnlProCsvVisible
        '
        Me.pnlProCsvVisible.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlProCsvVisible.Controls.Add(Me.pnlCSVProperties)
        Me.pnlProCsvVisible.Controls.Add(Me.pnlProperties)
        resources.ApplyResources(Me.pnlProCsvVisible, "pnlProCsvVisible")
        Me.pnlProCsvVisible.Name = "pnlProCsvVisible"
        '
        'SpellChecker1
        '
        Me.SpellChecker1.Culture = New System.Globalization.CultureInfo("en-US")
        '
        'frmNewfolder
        '
        Me.AcceptButton = Me.cmdSave
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.CmdCancel
        Me.Controls.Add(Me.pnlIcon)
        Me.Controls.Add(Me.pnlProCsvVisible)
        Me.Controls.Add(Me.pnlFoder)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.pnlFolderCSV)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewfolder"
        CType(Me.PictIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HypChangeIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlFoder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFoder.ResumeLayout(False)
        Me.pnlFoder.PerformLayout()
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupSection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupFolderTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoNormal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlIcon.ResumeLayout(False)
        CType(Me.gdIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutIconCard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hypAddRemove.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProperties.ResumeLayout(False)
        CType(Me.pnlFolderCSV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFolderCSV.ResumeLayout(False)
        Me.pnlFolderCSV.PerformLayout()
        CType(Me.txtNotesCSV.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbColumnName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ckbHeader.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCSVFileName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkupSectionCSV.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictIconCSV.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HypChangeIconCSV.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescCSV.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlCSVProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCSVProperties.ResumeLayout(False)
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProfile.ResumeLayout(False)
        Me.pnlProfile.PerformLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.lkpProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgProfProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlProCsvVisible, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProCsvVisible.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
