Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()

        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim EditorButtonImageOptions3 As EditorButtonImageOptions = New EditorButtonImageOptions()
        Dim optDetls As SerializableAppearanceObject = New SerializableAppearanceObject()
        Dim EditorButtonImageOptions4 As EditorButtonImageOptions = New EditorButtonImageOptions()
        Dim optActivityTarget As SerializableAppearanceObject = New SerializableAppearanceObject()
        Me.trvTask.OptionsView.ShowColumns = False
        Me.trvTask.OptionsView.ShowHorzLines = False
        Me.trvTask.OptionsView.ShowIndentAsRowStyle = True
        Me.trvTask.OptionsView.ShowIndicator = False
        Me.trvTask.OptionsView.ShowVertLines = False
        Me.trvTask.OptionsView.TreeLineStyle = DevExpress.XtraTreeList.LineStyle.Percent50
        Me.trvColTask.AppearanceCell.Font = CType(resources.GetObject("trvColTask.AppearanceCell.Font"), System.Drawing.Font)
        Me.trvColTask.AppearanceCell.Options.UseFont = True
        resources.ApplyResources(Me.trvColTask, "trvColTask")
        Me.trvColTask.FieldName = "Tasks"
        Me.trvColTask.Name = "trvColTask"
        Me.trvColTask.OptionsColumn.AllowEdit = False
        Me.trvColTask.OptionsColumn.AllowMove = False
        Me.trvColTask.OptionsColumn.AllowMoveToCustomizationForm = False
        '
        'trvSearch
        '
        Me.trvSearch.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TRVCOLSEARCH, Me.TRVSOWNER, Me.TRVSECURITY})
        resources.ApplyResources(Me.trvSearch, "trvSearch")
        Me.trvSearch.Name = "trvSearch"
        Me.trvSearch.BeginUnboundLoad()
        Me.trvSearch.AppendNode(New Object() {"Saved Search", Nothing, Nothing}, -1, -1, -1, 13)
        Me.trvSearch.EndUnboundLoad()
        Me.trvSearch.OptionsMenu.EnableColumnMenu = False
        Me.trvSearch.OptionsSelection.InvertSelection = True
        Me.trvSearch.OptionsView.ShowColumns = False
        Me.trvSearch.OptionsView.ShowHorzLines = False
        Me.trvSearch.OptionsView.ShowIndicator = False
        Me.trvSearch.OptionsView.ShowVertLines = False
        Me.trvSearch.StateImageList = Me.imglstmain
        '
        'TRVCOLSEARCH
        '
        resources.ApplyResources(Me.TRVCOLSEARCH, "TRVCOLSEARCH")
        Me.TRVCOLSEARCH.FieldName = "TreeListColumn2"
        Me.TRVCOLSEARCH.Name = "TRVCOLSEARCH"
        Me.TRVCOLSEARCH.OptionsColumn.AllowEdit = False
        Me.TRVCOLSEARCH.OptionsColumn.AllowMove = False
        Me.TRVCOLSEARCH.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.TRVCOLSEARCH.OptionsColumn.AllowSort = False
        '
        'TRVSOWNER
        '
        resources.ApplyResources(Me.TRVSOWNER, "TRVSOWNER")
        Me.TRVSOWNER.FieldName = "TRVSOWNER"
        Me.TRVSOWNER.Name = "TRVSOWNER"
        '
        'TRVSECURITY
        '
        resources.ApplyResources(Me.TRVSECURITY, "TRVSECURITY")
        Me.TRVSECURITY.FieldName = "TRVSECURITY"
        Me.TRVSECURITY.Name = "TRVSECURITY"
        '
        'imglstmain
        '
        Me.imglstmain.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        resources.ApplyResources(Me.imglstmain, "imglstmain")
        Me.imglstmain.TransparentColor = System.Drawing.Color.Transparent
        '
        'pnlSpiltSearchBottom
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlSpiltSearchBottom, CType(resources.GetObject("pnlSpiltSearchBottom.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.pnlSpiltSearchBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        resources.ApplyResources(Me.pnlSpiltSearchBottom, "pnlSpiltSearchBottom")
        Me.pnlSpiltSearchBottom.Name = "pnlSpiltSearchBottom"
        '
        'pnlsearchBottom
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlsearchBottom, CType(resources.GetObject("pnlsearchBottom.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.pnlsearchBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlsearchBottom.Controls.Add(Me.grpAfterSearch)
        resources.ApplyResources(Me.pnlsearchBottom, "pnlsearchBottom")
        Me.pnlsearchBottom.Name = "pnlsearchBottom"
        '
        'grpAfterSearch
        '
        Me.grpAfterSearch.AppearanceCaption.Font = CType(resources.GetObject("grpAfterSearch.AppearanceCaption.Font"), System.Drawing.Font)
        Me.grpAfterSearch.AppearanceCaption.Options.UseFont = True
        Me.grpAfterSearch.Controls.Add(Me.pnlsrchsavesrch)
        Me.grpAfterSearch.Controls.Add(Me.pnlsrchRefinsrch)
        resources.ApplyResources(Me.grpAfterSearch, "grpAfterSearch")
        Me.grpAfterSearch.Name = "grpAfterSearch"
        Me.grpAfterSearch.ToolTipController = Me.DefaultToolTipController1.DefaultController
        '
        'pnlsrchsavesrch
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlsrchsavesrch, CType(resources.GetObject("pnlsrchsavesrch.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.pnlsrchsavesrch.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlsrchsavesrch.Controls.Add(Me.cmdSaveSearch)
        resources.ApplyResources(Me.pnlsrchsavesrch, "pnlsrchsavesrch")
        Me.pnlsrchsavesrch.Name = "pnlsrchsavesrch"
        '
        'cmdSaveSearch
        '
        Me.cmdSaveSearch.ImageOptions.ImageIndex = CType(resources.GetObject("cmdSaveSearch.ImageOptions.ImageIndex"), Integer)
        resources.ApplyResources(Me.cmdSaveSearch, "cmdSaveSearch")
        Me.cmdSaveSearch.Name = "cmdSaveSearch"
        '
        'pnlsrchRefinsrch
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlsrchRefinsrch, CType(resources.GetObject("pnlsrchRefinsrch.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.pnlsrchRefinsrch.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlsrchRefinsrch.Controls.Add(Me.cmdRefineSrch)
        resources.ApplyResources(Me.pnlsrchRefinsrch, "pnlsrchRefinsrch")
        Me.pnlsrchRefinsrch.Name = "pnlsrchRefinsrch"
        '
        'cmdRefineSrch
        '
        Me.cmdRefineSrch.ImageOptions.ImageIndex = CType(resources.GetObject("cmdRefineSrch.ImageOptions.ImageIndex"), Integer)
        resources.ApplyResources(Me.cmdRefineSrch, "cmdRefineSrch")
        Me.cmdRefineSrch.Name = "cmdRefineSrch"
        '
        'profpropFolderProp
        '
        Me.profpropFolderProp.AdditionFields = Nothing
        Me.profpropFolderProp.AddMinusCol_Not_Tabstop = False
        Me.profpropFolderProp.AllowBlankValues = False
        Me.profpropFolderProp.AllowEdit = False
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.profpropFolderProp, CType(resources.GetObject("profpropFolderProp.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.profpropFolderProp.AutoFillInheritedProps = False
        Me.profpropFolderProp.blnFoldrProf = False
        Me.profpropFolderProp.ClearDSLKP = False
        Me.profpropFolderProp.ConString = ""
        Me.profpropFolderProp.Default_ProfileID = Nothing
        Me.profpropFolderProp.Desc = Nothing
        resources.ApplyResources(Me.profpropFolderProp, "profpropFolderProp")
        Me.profpropFolderProp.DyanmicProp = False
        Me.profpropFolderProp.DynamicFileName = False
        Me.profpropFolderProp.DynamicFillingMode = ProfileProperty.ProfileProperty.FillingMode.KeyPair
        Me.profpropFolderProp.Favorites = Nothing
        Me.profpropFolderProp.FileName = Nothing
        Me.profpropFolderProp.FilenamePath = Nothing
        Me.profpropFolderProp.FillAllAvailableProfiles = False
        Me.profpropFolderProp.FlagID = CType(0, Short)
        Me.profpropFolderProp.FolderNamePath = Nothing
        Me.profpropFolderProp.FolderPath = Nothing
        Me.profpropFolderProp.GridBorerStyle = False
        Me.profpropFolderProp.IsLinkFile = False
        Me.profpropFolderProp.Mandatory_indexes = Nothing
        Me.profpropFolderProp.Name = "profpropFolderProp"
        Me.profpropFolderProp.Notes = Nothing
        Me.profpropFolderProp.OCR = 0
        Me.profpropFolderProp.parentid = Nothing
        Me.profpropFolderProp.ProfileId = Nothing
        Me.profpropFolderProp.ProfProLostfocus = False
        Me.profpropFolderProp.RightPanelProfile = False
        Me.profpropFolderProp.ScaleFactor = 1.0R
        Me.profpropFolderProp.Sectionid = Nothing
        Me.profpropFolderProp.Show_lkpProfile = False
        Me.profpropFolderProp.Show_profile_link = False
        Me.profpropFolderProp.ShowBtnAICapture = False
        Me.profpropFolderProp.ShowFavLink = False
        Me.profpropFolderProp.ShowFavProfilesButton = False
        Me.profpropFolderProp.ShowOnlyMandatoryRows = False
        Me.profpropFolderProp.struseremail = Nothing
        Me.profpropFolderProp.struserfullname = Nothing
        Me.profpropFolderProp.strUserID = Nothing
        Me.profpropFolderProp.strusername = Nothing
        Me.profpropFolderProp.WFID = Nothing
        '
        'ProfPropRightPanel
        '
        Me.ProfPropRightPanel.AdditionFields = Nothing
        Me.ProfPropRightPanel.AddMinusCol_Not_Tabstop = True
        Me.ProfPropRightPanel.AllowBlankValues = False
        Me.ProfPropRightPanel.AllowEdit = False
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.ProfPropRightPanel, CType(resources.GetObject("ProfPropRightPanel.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.ProfPropRightPanel.AutoFillInheritedProps = False
        Me.ProfPropRightPanel.blnFoldrProf = True
        Me.ProfPropRightPanel.ClearDSLKP = False
        Me.ProfPropRightPanel.ConString = ""
        Me.ProfPropRightPanel.Default_ProfileID = Nothing
        Me.ProfPropRightPanel.Desc = Nothing
        resources.ApplyResources(Me.ProfPropRightPanel, "ProfPropRightPanel")
        Me.ProfPropRightPanel.DyanmicProp = False
        Me.ProfPropRightPanel.DynamicFileName = False
        Me.ProfPropRightPanel.DynamicFillingMode = ProfileProperty.ProfileProperty.FillingMode.KeyPair
        Me.ProfPropRightPanel.Favorites = Nothing
        Me.ProfPropRightPanel.FileName = Nothing
        Me.ProfPropRightPanel.FilenamePath = Nothing
        Me.ProfPropRightPanel.FillAllAvailableProfiles = False
        Me.ProfPropRightPanel.FlagID = CType(0, Short)
        Me.ProfPropRightPanel.FolderNamePath = Nothing
        Me.ProfPropRightPanel.FolderPath = Nothing
        Me.ProfPropRightPanel.GridBorerStyle = False
        Me.ProfPropRightPanel.IsLinkFile = False
        Me.ProfPropRightPanel.Mandatory_indexes = Nothing
        Me.ProfPropRightPanel.Name = "ProfPropRightPanel"
        Me.ProfPropRightPanel.Notes = Nothing
        Me.ProfPropRightPanel.OCR = 0
        Me.ProfPropRightPanel.parentid = Nothing
        Me.ProfPropRightPanel.ProfileId = Nothing
        Me.ProfPropRightPanel.ProfProLostfocus = False
        Me.ProfPropRightPanel.RightPanelProfile = False
        Me.ProfPropRightPanel.ScaleFactor = 1.0R
        Me.ProfPropRightPanel.Sectionid = Nothing
        Me.ProfPropRightPanel.Show_lkpProfile = False
        Me.ProfPropRightPanel.Show_profile_link = True
        Me.ProfPropRightPanel.ShowBtnAICapture = False
        Me.ProfPropRightPanel.ShowFavLink = False
        Me.ProfPropRightPanel.ShowFavProfilesButton = False
        Me.ProfPropRightPanel.ShowOnlyMandatoryRows = False
        Me.ProfPropRightPanel.struseremail = Nothing
        Me.ProfPropRightPanel.struserfullname = Nothing
        Me.ProfPropRightPanel.strUserID = Nothing
        Me.ProfPropRightPanel.strusername = Nothing
        Me.ProfPropRightPanel.WFID = Nothing
        '
        'CustomFieldsMain
        '
        Me.CustomFieldsMain.AllowEdit = False
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.CustomFieldsMain, CType(resources.GetObject("CustomFieldsMain.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.CustomFieldsMain.ConString = Nothing
        Me.CustomFieldsMain.customfieldId = Nothing
        Me.CustomFieldsMain.CustomFieldsLostfocus = False
        Me.CustomFieldsMain.DisplayOnly = False
        resources.ApplyResources(Me.CustomFieldsMain, "CustomFieldsMain")
        Me.CustomFieldsMain.Name = "CustomFieldsMain"
        Me.CustomFieldsMain.strUserID = Nothing
        '
        'pnlTab
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlTab, CType(resources.GetObject("pnlTab.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.pnlTab.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTab.Controls.Add(Me.spiltInfotab)
        Me.pnlTab.Controls.Add(Me.PnlBottom)
        Me.pnlTab.Controls.Add(Me.pnlSharedSpace)
        Me.pnlTab.Controls.Add(Me.tcmain)
        Me.pnlTab.Controls.Add(Me.pnlCalendar)
        Me.pnlTab.Controls.Add(Me.pnlWFtoolbar)
        Me.pnlTab.Controls.Add(Me.stdocbarmain)
        Me.pnlTab.Controls.Add(Me.stShareLinks)
        Me.pnlTab.Controls.Add(Me.stTasks)
        resources.ApplyResources(Me.pnlTab, "pnlTab")
        Me.pnlTab.Name = "pnlTab"
        '
        'spiltInfotab
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.spiltInfotab, CType(resources.GetObject("spiltInfotab.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.spiltInfotab, "spiltInfotab")
        Me.spiltInfotab.Name = "spiltInfotab"
        Me.spiltInfotab.TabStop = False
        '
        'PnlBottom
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.PnlBottom, CType(resources.GetObject("PnlBottom.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.PnlBottom.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PnlBottom.Controls.Add(Me.txtScale)
        Me.PnlBottom.Controls.Add(Me.pnlWorkFlow)
        Me.PnlBottom.Controls.Add(Me.grpInfoTab)
        resources.ApplyResources(Me.PnlBottom, "PnlBottom")
        Me.PnlBottom.Name = "PnlBottom"
        '
        'txtScale
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.txtScale, CType(resources.GetObject("txtScale.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.txtScale, "txtScale")
        Me.txtScale.Name = "txtScale"
        '
        'pnlWorkFlow
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlWorkFlow, CType(resources.GetObject("pnlWorkFlow.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.pnlWorkFlow.Controls.Add(Me.SeparatorControl1)
        Me.pnlWorkFlow.Controls.Add(Me.standaloneWF)
        resources.ApplyResources(Me.pnlWorkFlow, "pnlWorkFlow")
        Me.pnlWorkFlow.Name = "pnlWorkFlow"
        '
        'SeparatorControl1
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.SeparatorControl1, CType(resources.GetObject("SeparatorControl1.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.SeparatorControl1.AutoSizeMode = True
        Me.SeparatorControl1.LineColor = System.Drawing.Color.Silver
        Me.SeparatorControl1.LineOrientation = System.Windows.Forms.Orientation.Vertical
        Me.SeparatorControl1.LineThickness = 1
        resources.ApplyResources(Me.SeparatorControl1, "SeparatorControl1")
        Me.SeparatorControl1.Name = "SeparatorControl1"
        '
        'grpInfoTab
        '
        Me.grpInfoTab.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpInfoTab.Controls.Add(Me.TabInfo)
        resources.ApplyResources(Me.grpInfoTab, "grpInfoTab")
        Me.grpInfoTab.Name = "grpInfoTab"
        Me.grpInfoTab.ShowCaption = False
        Me.grpInfoTab.ToolTipController = Me.DefaultToolTipController1.DefaultController
        '
        'TabInfo
        '
        resources.ApplyResources(Me.TabInfo, "TabInfo")
        '
        'EditorButtonImageOptions3
        '
        resources.ApplyResources(EditorButtonImageOptions3, "EditorButtonImageOptions3")
        EditorButtonImageOptions3.ImageList = Me.imgMenu
        '
        'EditorButtonImageOptions4
        '
        resources.ApplyResources(EditorButtonImageOptions4, "EditorButtonImageOptions4")
        Me.TabInfo.CustomHeaderButtons.AddRange(New DevExpress.XtraTab.Buttons.CustomHeaderButton() {New DevExpress.XtraTab.Buttons.CustomHeaderButton(CType(resources.GetObject("TabInfo.CustomHeaderButtons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("TabInfo.CustomHeaderButtons1"), CType(resources.GetObject("TabInfo.CustomHeaderButtons2"), Integer), CType(CType(resources.GetObject("TabInfo.CustomHeaderButtons3"), Boolean), Boolean), CType(CType(resources.GetObject("TabInfo.CustomHeaderButtons4"), Boolean), Boolean), EditorButtonImageOptions3, optDetls, resources.GetString("TabInfo.CustomHeaderButtons5"), CType(resources.GetString("TabInfo.CustomHeaderButtons6"), Object), CType(resources.GetObject("TabInfo.CustomHeaderButtons7"), DevExpress.Utils.SuperToolTip)), New DevExpress.XtraTab.Buttons.CustomHeaderButton(CType(resources.GetObject("TabInfo.CustomHeaderButtons8"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("TabInfo.CustomHeaderButtons9"), CType(resources.GetObject("TabInfo.CustomHeaderButtons10"), Integer), CType(CType(resources.GetObject("TabInfo.CustomHeaderButtons11"), Boolean), Boolean), CType(CType(resources.GetObject("TabInfo.CustomHeaderButtons12"), Boolean), Boolean), EditorButtonImageOptions4, optActivityTarget, resources.GetString("TabInfo.CustomHeaderButtons13"), CType(resources.GetString("TabInfo.CustomHeaderButtons14"), Object), CType(resources.GetObject("TabInfo.CustomHeaderButtons15"), DevExpress.Utils.SuperToolTip))})
        Me.TabInfo.Name = "TabInfo"
        Me.TabInfo.SelectedTabPage = Me.tpGeneral
        Me.TabInfo.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpGeneral, Me.tpVersion, Me.tpRelation, Me.tpSecurity, Me.tpAuditTrail, Me.tpShortcuts, Me.tpRetention})
        '
        'tpGeneral
        '
        resources.ApplyResources(Me.tpGeneral, "tpGeneral")
        Me.tpGeneral.Controls.Add(Me.scrollGeneral)
        Me.tpGeneral.Controls.Add(Me.grpGenImage)
        Me.tpGeneral.Name = "tpGeneral"
        '
        'scrollGeneral
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.scrollGeneral, CType(resources.GetObject("scrollGeneral.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.scrollGeneral.Controls.Add(Me.PictIcon)
        Me.scrollGeneral.Controls.Add(Me.imgComboDocStatus)
        Me.scrollGeneral.Controls.Add(Me.lbltxtDocumentID)
        Me.scrollGeneral.Controls.Add(Me.lblDocumentID)
        Me.scrollGeneral.Controls.Add(Me.lblDigitalSignStatus)
        Me.scrollGeneral.Controls.Add(Me.lblDigitalSign)
        Me.scrollGeneral.Controls.Add(Me.txtGeneralTabWFname)
        Me.scrollGeneral.Controls.Add(Me.lblOwner)
        Me.scrollGeneral.Controls.Add(Me.lblGeneralTabWFname)
        Me.scrollGeneral.Controls.Add(Me.lbltarget)
        Me.scrollGeneral.Controls.Add(Me.txtUnqID)
        Me.scrollGeneral.Controls.Add(Me.lblversion)
        Me.scrollGeneral.Controls.Add(Me.lbUnqID)
        Me.scrollGeneral.Controls.Add(Me.txtTarget)
        Me.scrollGeneral.Controls.Add(Me.txtOCRStatus)
        Me.scrollGeneral.Controls.Add(Me.lblDesc)
        Me.scrollGeneral.Controls.Add(Me.lblOCRStatus)
        Me.scrollGeneral.Controls.Add(Me.txtOwner)
        Me.scrollGeneral.Controls.Add(Me.lblVernote)
        Me.scrollGeneral.Controls.Add(Me.txtDescp)
        Me.scrollGeneral.Controls.Add(Me.txtVer)
        Me.scrollGeneral.Controls.Add(Me.txtCheckOutBy)
        Me.scrollGeneral.Controls.Add(Me.lblFlags)
        Me.scrollGeneral.Controls.Add(Me.txtVerNote)
        Me.scrollGeneral.Controls.Add(Me.lblCheckout)
        resources.ApplyResources(Me.scrollGeneral, "scrollGeneral")
        Me.scrollGeneral.Name = "scrollGeneral"
        '
        'PictIcon
        '
        Me.PictIcon.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.PictIcon, "PictIcon")
        Me.PictIcon.Name = "PictIcon"
        Me.PictIcon.Properties.AllowFocused = False
        Me.PictIcon.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictIcon.Properties.Appearance.Options.UseBackColor = True
        Me.PictIcon.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictIcon.Properties.ShowMenu = False
        Me.PictIcon.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        '
        'imgComboDocStatus
        '
        resources.ApplyResources(Me.imgComboDocStatus, "imgComboDocStatus")
        Me.imgComboDocStatus.MenuManager = Me.barMain
        Me.imgComboDocStatus.Name = "imgComboDocStatus"
        Me.imgComboDocStatus.Properties.AllowFocused = False
        Me.imgComboDocStatus.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.imgComboDocStatus.Properties.Appearance.Options.UseBackColor = True
        Me.imgComboDocStatus.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.imgComboDocStatus.Properties.PopupSizeable = True
        Me.imgComboDocStatus.Properties.ReadOnly = True
        Me.imgComboDocStatus.Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.Never
        '
        'lbltxtDocumentID
        '
        Me.lbltxtDocumentID.Appearance.Options.UseBackColor = True
        Me.lbltxtDocumentID.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        resources.ApplyResources(Me.lbltxtDocumentID, "lbltxtDocumentID")
        Me.lbltxtDocumentID.Name = "lbltxtDocumentID"
        '
        'lblDocumentID
        '
        Me.lblDocumentID.Appearance.Font = CType(resources.GetObject("lblDocumentID.Appearance.Font"), System.Drawing.Font)
        Me.lblDocumentID.Appearance.Options.UseBackColor = True
        Me.lblDocumentID.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblDocumentID, "lblDocumentID")
        Me.lblDocumentID.Name = "lblDocumentID"
        '
        'lblDigitalSignStatus
        '
        Me.lblDigitalSignStatus.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblDigitalSignStatus.Appearance.Options.UseBackColor = True
        Me.lblDigitalSignStatus.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        resources.ApplyResources(Me.lblDigitalSignStatus, "lblDigitalSignStatus")
        Me.lblDigitalSignStatus.Name = "lblDigitalSignStatus"
        '
        'lblDigitalSign
        '
        Me.lblDigitalSign.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblDigitalSign.Appearance.Font = CType(resources.GetObject("lblDigitalSign.Appearance.Font"), System.Drawing.Font)
        Me.lblDigitalSign.Appearance.Options.UseBackColor = True
        Me.lblDigitalSign.Appearance.Options.UseFont = True
        Me.lblDigitalSign.Appearance.Options.UseTextOptions = True
        Me.lblDigitalSign.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.lblDigitalSign, "lblDigitalSign")
        Me.lblDigitalSign.Name = "lblDigitalSign"
        '
        'txtGeneralTabWFname
        '
        Me.txtGeneralTabWFname.AllowHtmlString = True
        Me.txtGeneralTabWFname.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtGeneralTabWFname.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.txtGeneralTabWFname, "txtGeneralTabWFname")
        Me.txtGeneralTabWFname.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtGeneralTabWFname.Name = "txtGeneralTabWFname"
        '
        'lblOwner
        '
        Me.lblOwner.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblOwner.Appearance.Font = CType(resources.GetObject("lblOwner.Appearance.Font"), System.Drawing.Font)
        Me.lblOwner.Appearance.Options.UseBackColor = True
        Me.lblOwner.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblOwner, "lblOwner")
        Me.lblOwner.Name = "lblOwner"
        '
        'lblGeneralTabWFname
        '
        Me.lblGeneralTabWFname.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblGeneralTabWFname.Appearance.Font = CType(resources.GetObject("lblGeneralTabWFname.Appearance.Font"), System.Drawing.Font)
        Me.lblGeneralTabWFname.Appearance.Options.UseBackColor = True
        Me.lblGeneralTabWFname.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblGeneralTabWFname, "lblGeneralTabWFname")
        Me.lblGeneralTabWFname.Name = "lblGeneralTabWFname"
        '
        'lbltarget
        '
        Me.lbltarget.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lbltarget.Appearance.Font = CType(resources.GetObject("lbltarget.Appearance.Font"), System.Drawing.Font)
        Me.lbltarget.Appearance.Options.UseBackColor = True
        Me.lbltarget.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lbltarget, "lbltarget")
        Me.lbltarget.Name = "lbltarget"
        '
        'txtUnqID
        '
        Me.txtUnqID.Appearance.Options.UseTextOptions = True
        Me.txtUnqID.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.txtUnqID, "txtUnqID")
        Me.txtUnqID.Name = "txtUnqID"
        '
        'lblversion
        '
        Me.lblversion.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblversion.Appearance.Font = CType(resources.GetObject("lblversion.Appearance.Font"), System.Drawing.Font)
        Me.lblversion.Appearance.Options.UseBackColor = True
        Me.lblversion.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblversion, "lblversion")
        Me.lblversion.Name = "lblversion"
        '
        'lbUnqID
        '
        Me.lbUnqID.Appearance.Font = CType(resources.GetObject("lbUnqID.Appearance.Font"), System.Drawing.Font)
        Me.lbUnqID.Appearance.Options.UseFont = True
        Me.lbUnqID.Appearance.Options.UseTextOptions = True
        Me.lbUnqID.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.lbUnqID, "lbUnqID")
        Me.lbUnqID.Name = "lbUnqID"
        '
        'txtTarget
        '
        Me.txtTarget.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtTarget.Appearance.Options.UseBackColor = True
        Me.txtTarget.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        resources.ApplyResources(Me.txtTarget, "txtTarget")
        Me.txtTarget.Name = "txtTarget"
        '
        'txtOCRStatus
        '
        Me.txtOCRStatus.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtOCRStatus.Appearance.Options.UseBackColor = True
        Me.txtOCRStatus.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        resources.ApplyResources(Me.txtOCRStatus, "txtOCRStatus")
        Me.txtOCRStatus.Name = "txtOCRStatus"
        '
        'lblDesc
        '
        Me.lblDesc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblDesc.Appearance.Font = CType(resources.GetObject("lblDesc.Appearance.Font"), System.Drawing.Font)
        Me.lblDesc.Appearance.Options.UseBackColor = True
        Me.lblDesc.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblDesc, "lblDesc")
        Me.lblDesc.Name = "lblDesc"
        '
        'lblOCRStatus
        '
        Me.lblOCRStatus.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblOCRStatus.Appearance.Font = CType(resources.GetObject("lblOCRStatus.Appearance.Font"), System.Drawing.Font)
        Me.lblOCRStatus.Appearance.Options.UseBackColor = True
        Me.lblOCRStatus.Appearance.Options.UseFont = True
        Me.lblOCRStatus.Appearance.Options.UseTextOptions = True
        Me.lblOCRStatus.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.lblOCRStatus, "lblOCRStatus")
        Me.lblOCRStatus.Name = "lblOCRStatus"
        '
        'txtOwner
        '
        Me.txtOwner.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtOwner.Appearance.Options.UseBackColor = True
        Me.txtOwner.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        resources.ApplyResources(Me.txtOwner, "txtOwner")
        Me.txtOwner.Name = "txtOwner"
        '
        'lblVernote
        '
        Me.lblVernote.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblVernote.Appearance.Font = CType(resources.GetObject("lblVernote.Appearance.Font"), System.Drawing.Font)
        Me.lblVernote.Appearance.Options.UseBackColor = True
        Me.lblVernote.Appearance.Options.UseFont = True
        Me.lblVernote.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        resources.ApplyResources(Me.lblVernote, "lblVernote")
        Me.lblVernote.Name = "lblVernote"
        '
        'txtDescp
        '
        Me.txtDescp.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtDescp.Appearance.Options.UseBackColor = True
        Me.txtDescp.AutoEllipsis = True
        resources.ApplyResources(Me.txtDescp, "txtDescp")
        Me.txtDescp.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtDescp.Name = "txtDescp"
        Me.txtDescp.UseMnemonic = False
        '
        'txtVer
        '
        Me.txtVer.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtVer.Appearance.Options.UseBackColor = True
        Me.txtVer.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        resources.ApplyResources(Me.txtVer, "txtVer")
        Me.txtVer.Name = "txtVer"
        '
        'txtCheckOutBy
        '
        resources.ApplyResources(Me.txtCheckOutBy, "txtCheckOutBy")
        Me.txtCheckOutBy.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtCheckOutBy.Appearance.Options.UseBackColor = True
        Me.txtCheckOutBy.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtCheckOutBy.Name = "txtCheckOutBy"
        '
        'lblFlags
        '
        Me.lblFlags.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblFlags.Appearance.Font = CType(resources.GetObject("lblFlags.Appearance.Font"), System.Drawing.Font)
        Me.lblFlags.Appearance.Options.UseBackColor = True
        Me.lblFlags.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblFlags, "lblFlags")
        Me.lblFlags.Name = "lblFlags"
        '
        'txtVerNote
        '
        Me.txtVerNote.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtVerNote.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.txtVerNote, "txtVerNote")
        Me.txtVerNote.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtVerNote.Name = "txtVerNote"
        '
        'lblCheckout
        '
        Me.lblCheckout.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblCheckout.Appearance.Font = CType(resources.GetObject("lblCheckout.Appearance.Font"), System.Drawing.Font)
        Me.lblCheckout.Appearance.Options.UseBackColor = True
        Me.lblCheckout.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblCheckout, "lblCheckout")
        Me.lblCheckout.Name = "lblCheckout"
        '
        'grpGenImage
        '
        Me.grpGenImage.AppearanceCaption.Font = CType(resources.GetObject("grpGenImage.AppearanceCaption.Font"), System.Drawing.Font)
        Me.grpGenImage.AppearanceCaption.Options.UseFont = True
        Me.grpGenImage.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpGenImage.Controls.Add(Me.grpImage)
        resources.ApplyResources(Me.grpGenImage, "grpGenImage")
        Me.grpGenImage.Name = "grpGenImage"
        Me.grpGenImage.ShowCaption = False
        Me.grpGenImage.ToolTipController = Me.DefaultToolTipController1.DefaultController
        '
        'grpImage
        '
        Me.grpImage.AppearanceCaption.Font = CType(resources.GetObject("grpImage.AppearanceCaption.Font"), System.Drawing.Font)
        Me.grpImage.AppearanceCaption.Options.UseFont = True
        Me.grpImage.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpImage.Controls.Add(Me.txtsize)
        Me.grpImage.Controls.Add(Me.lblsize)
        Me.grpImage.Controls.Add(Me.txtCreated)
        Me.grpImage.Controls.Add(Me.lblcreated)
        Me.grpImage.Controls.Add(Me.txtmodifd)
        Me.grpImage.Controls.Add(Me.lblModifd)
        Me.grpImage.Controls.Add(Me.pnlPrevNext)
        Me.grpImage.Controls.Add(Me.pnlImagePreview)
        Me.grpImage.Controls.Add(Me.pictbtmpanel)
        resources.ApplyResources(Me.grpImage, "grpImage")
        Me.grpImage.Name = "grpImage"
        Me.grpImage.ShowCaption = False
        Me.grpImage.ToolTipController = Me.DefaultToolTipController1.DefaultController
        '
        'txtsize
        '
        resources.ApplyResources(Me.txtsize, "txtsize")
        Me.txtsize.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtsize.Appearance.Options.UseBackColor = True
        Me.txtsize.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtsize.Name = "txtsize"
        '
        'lblsize
        '
        Me.lblsize.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblsize.Appearance.Font = CType(resources.GetObject("lblsize.Appearance.Font"), System.Drawing.Font)
        Me.lblsize.Appearance.Options.UseBackColor = True
        Me.lblsize.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblsize, "lblsize")
        Me.lblsize.Name = "lblsize"
        '
        'txtCreated
        '
        resources.ApplyResources(Me.txtCreated, "txtCreated")
        Me.txtCreated.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtCreated.Appearance.Options.UseBackColor = True
        Me.txtCreated.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtCreated.Name = "txtCreated"
        '
        'lblcreated
        '
        Me.lblcreated.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblcreated.Appearance.Font = CType(resources.GetObject("lblcreated.Appearance.Font"), System.Drawing.Font)
        Me.lblcreated.Appearance.Options.UseBackColor = True
        Me.lblcreated.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblcreated, "lblcreated")
        Me.lblcreated.Name = "lblcreated"
        '
        'txtmodifd
        '
        resources.ApplyResources(Me.txtmodifd, "txtmodifd")
        Me.txtmodifd.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtmodifd.Appearance.Options.UseBackColor = True
        Me.txtmodifd.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtmodifd.Name = "txtmodifd"
        '
        'lblModifd
        '
        Me.lblModifd.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblModifd.Appearance.Font = CType(resources.GetObject("lblModifd.Appearance.Font"), System.Drawing.Font)
        Me.lblModifd.Appearance.Options.UseBackColor = True
        Me.lblModifd.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblModifd, "lblModifd")
        Me.lblModifd.Name = "lblModifd"
        '
        'pnlPrevNext
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlPrevNext, CType(resources.GetObject("pnlPrevNext.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.pnlPrevNext, "pnlPrevNext")
        Me.pnlPrevNext.Appearance.BackColor = System.Drawing.Color.Transparent
    End Sub

End Class
