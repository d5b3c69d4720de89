Partial Class frmReportWizard
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportWizard))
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
        Dim EditorButtonImageOptions4 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject13 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject14 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject15 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject16 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Me.tcReport = New DevExpress.XtraTab.XtraTabControl()
        Me.tpPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl4 = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl21 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl20 = New DevExpress.XtraEditors.LabelControl()
        Me.txtReportHeader = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl19 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.txtReportFooter = New DevExpress.XtraEditors.TextEdit()
        Me.cmbpapersize = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.txtReportTitle = New DevExpress.XtraEditors.TextEdit()
        Me.cmbOrientation = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.clrOddRows = New DevExpress.XtraEditors.ColorPickEdit()
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl()
        Me.clrEvenRows = New DevExpress.XtraEditors.ColorPickEdit()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl18 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl17 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl5 = New DevExpress.XtraEditors.PanelControl()
        Me.rdgSecurity = New DevExpress.XtraEditors.RadioGroup()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.btnDeleteCat = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.MemoDesc = New DevExpress.XtraEditors.MemoEdit()
        Me.btnEditCat = New DevExpress.XtraEditors.SimpleButton()
        Me.txtReportname = New DevExpress.XtraEditors.TextEdit()
        Me.btnAddCat = New DevExpress.XtraEditors.SimpleButton()
        Me.lkpCategory = New DevExpress.XtraEditors.LookUpEdit()
        Me.tpPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlAdvSearch = New DevExpress.XtraEditors.PanelControl()
        Me.grpSearchOpt = New DevExpress.XtraEditors.GroupControl()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.chkcrntfolder = New DevExpress.XtraEditors.CheckEdit()
        Me.cmbsearchfor = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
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
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.grpSearchText = New DevExpress.XtraEditors.GroupControl()
        Me.rdoOption = New DevExpress.XtraEditors.RadioGroup()
        Me.txtsearch = New DevExpress.XtraEditors.TextEdit()
        Me.ChkAnnotation = New DevExpress.XtraEditors.CheckEdit()
        Me.cbkInsideFile = New DevExpress.XtraEditors.CheckEdit()
        Me.cbkDescription = New DevExpress.XtraEditors.CheckEdit()
        Me.cbkFileName = New DevExpress.XtraEditors.CheckEdit()
        Me.lblLine = New DevExpress.XtraEditors.LabelControl()
        Me.rdoVersion = New DevExpress.XtraEditors.RadioGroup()
        Me.cbkversionnote = New DevExpress.XtraEditors.CheckEdit()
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
        Me.tpPage3 = New DevExpress.XtraTab.XtraTabPage()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl23 = New DevExpress.XtraEditors.LabelControl()
        Me.lkpSelectcolumns2 = New DevExpress.XtraEditors.LookUpEdit()
        Me.cmbsortorder2 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl22 = New DevExpress.XtraEditors.LabelControl()
        Me.lkpSelectcolumns1 = New DevExpress.XtraEditors.LookUpEdit()
        Me.cmbsortorder1 = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.grpDefProp = New DevExpress.XtraEditors.GroupControl()
        Me.gdAvailProp = New DevExpress.XtraGrid.GridControl()
        Me.gvAvailProp = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gdDefCol = New DevExpress.XtraGrid.GridControl()
        Me.gvDefCol = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.grpAssgProp = New DevExpress.XtraEditors.GroupControl()
        Me.gdAssgProp = New DevExpress.XtraGrid.GridControl()
        Me.gvAssgProp = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.cmdRemoveProperty = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAddProperty = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDown = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdUp = New DevExpress.XtraEditors.SimpleButton()
        Me.btnNext = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPrev = New DevExpress.XtraEditors.SimpleButton()
        Me.btnfinish = New DevExpress.XtraEditors.SimpleButton()
        Me.imgColUserGroup = New DevExpress.Utils.ImageCollection(Me.components)
        Me.chkarchive = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.tcReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcReport.SuspendLayout()
        Me.tpPage1.SuspendLayout()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl4.SuspendLayout()
        CType(Me.txtReportHeader.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReportFooter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbpapersize.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReportTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbOrientation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clrOddRows.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clrEvenRows.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl5.SuspendLayout()
        CType(Me.rdgSecurity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MemoDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReportname.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkpCategory.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpPage2.SuspendLayout()
        CType(Me.pnlAdvSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAdvSearch.SuspendLayout()
        CType(Me.grpSearchOpt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSearchOpt.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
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
        CType(Me.rdoOption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtsearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkAnnotation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbkInsideFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbkDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbkFileName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoVersion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbkversionnote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.tpPage3.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        CType(Me.lkpSelectcolumns2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbsortorder2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkpSelectcolumns1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbsortorder1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.imgColUserGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkarchive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tcReport
        '
        resources.ApplyResources(Me.tcReport, "tcReport")
        Me.tcReport.Name = "tcReport"
        Me.tcReport.SelectedTabPage = Me.tpPage1
        Me.tcReport.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpPage1, Me.tpPage2, Me.tpPage3})
        Me.tcReport.TabStop = False
        '
        'tpPage1
        '
        Me.tpPage1.Controls.Add(Me.PanelControl3)
        Me.tpPage1.Name = "tpPage1"
        resources.ApplyResources(Me.tpPage1, "tpPage1")
        Me.tpPage1.ShowCloseButton = DevExpress.Utils.DefaultBoolean.[False]
        '
        'PanelControl3
        '
        Me.PanelControl3.Controls.Add(Me.LabelControl10)
        Me.PanelControl3.Controls.Add(Me.LabelControl13)
        Me.PanelControl3.Controls.Add(Me.PanelControl4)
        Me.PanelControl3.Controls.Add(Me.PanelControl5)
        resources.ApplyResources(Me.PanelControl3, "PanelControl3")
        Me.PanelControl3.Name = "PanelControl3"
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl10.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.LabelControl10, "LabelControl10")
        Me.LabelControl10.Name = "LabelControl10"
        '
        'LabelControl13
        '
        Me.LabelControl13.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl13.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.LabelControl13, "LabelControl13")
        Me.LabelControl13.Name = "LabelControl13"
        '
        'PanelControl4
        '
        Me.PanelControl4.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl4.Controls.Add(Me.LabelControl21)
        Me.PanelControl4.Controls.Add(Me.LabelControl20)
        Me.PanelControl4.Controls.Add(Me.txtReportHeader)
        Me.PanelControl4.Controls.Add(Me.LabelControl19)
        Me.PanelControl4.Controls.Add(Me.LabelControl9)
        Me.PanelControl4.Controls.Add(Me.txtReportFooter)
        Me.PanelControl4.Controls.Add(Me.cmbpapersize)
        Me.PanelControl4.Controls.Add(Me.LabelControl14)
        Me.PanelControl4.Controls.Add(Me.txtReportTitle)
        Me.PanelControl4.Controls.Add(Me.cmbOrientation)
        Me.PanelControl4.Controls.Add(Me.clrOddRows)
        Me.PanelControl4.Controls.Add(Me.LabelControl15)
        Me.PanelControl4.Controls.Add(Me.clrEvenRows)
        Me.PanelControl4.Controls.Add(Me.LabelControl16)
        Me.PanelControl4.Controls.Add(Me.LabelControl18)
        Me.PanelControl4.Controls.Add(Me.LabelControl17)
        resources.ApplyResources(Me.PanelControl4, "PanelControl4")
        Me.PanelControl4.Name = "PanelControl4"
        '
        'LabelControl21
        '
        Me.LabelControl21.AllowHtmlString = True
        resources.ApplyResources(Me.LabelControl21, "LabelControl21")
        Me.LabelControl21.Name = "LabelControl21"
        '
        'LabelControl20
        '
        Me.LabelControl20.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl20.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.LabelControl20, "LabelControl20")
        Me.LabelControl20.Name = "LabelControl20"
        '
        'txtReportHeader
        '
        resources.ApplyResources(Me.txtReportHeader, "txtReportHeader")
        Me.txtReportHeader.Name = "txtReportHeader"
        Me.txtReportHeader.Properties.MaxLength = 150
        '
        'LabelControl19
        '
        Me.LabelControl19.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl19.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.LabelControl19, "LabelControl19")
        Me.LabelControl19.Name = "LabelControl19"
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl9.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.LabelControl9, "LabelControl9")
        Me.LabelControl9.Name = "LabelControl9"
        '
        'txtReportFooter
        '
        resources.ApplyResources(Me.txtReportFooter, "txtReportFooter")
        Me.txtReportFooter.Name = "txtReportFooter"
        Me.txtReportFooter.Properties.MaxLength = 150
        '
        'cmbpapersize
        '
        resources.ApplyResources(Me.cmbpapersize, "cmbpapersize")
        Me.cmbpapersize.Name = "cmbpapersize"
        Me.cmbpapersize.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbpapersize.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbpapersize.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'LabelControl14
        '
        Me.LabelControl14.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl14.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.LabelControl14, "LabelControl14")
        Me.LabelControl14.Name = "LabelControl14"
        '
        'txtReportTitle
        '
        resources.ApplyResources(Me.txtReportTitle, "txtReportTitle")
        Me.txtReportTitle.Name = "txtReportTitle"
        Me.txtReportTitle.Properties.MaxLength = 150
        '
        'cmbOrientation
        '
        resources.ApplyResources(Me.cmbOrientation, "cmbOrientation")
        Me.cmbOrientation.Name = "cmbOrientation"
        Me.cmbOrientation.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbOrientation.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbOrientation.Properties.Items.AddRange(New Object() {resources.GetString("cmbOrientation.Properties.Items"), resources.GetString("cmbOrientation.Properties.Items1")})
        Me.cmbOrientation.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'clrOddRows
        '
        resources.ApplyResources(Me.clrOddRows, "clrOddRows")
        Me.clrOddRows.Name = "clrOddRows"
        Me.clrOddRows.Properties.AutomaticColor = System.Drawing.Color.Black
        Me.clrOddRows.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("clrOddRows.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("clrOddRows.Properties.Buttons1"), CType(resources.GetObject("clrOddRows.Properties.Buttons2"), Integer), CType(resources.GetObject("clrOddRows.Properties.Buttons3"), Boolean), CType(resources.GetObject("clrOddRows.Properties.Buttons4"), Boolean), CType(resources.GetObject("clrOddRows.Properties.Buttons5"), Boolean), EditorButtonImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, resources.GetString("clrOddRows.Properties.Buttons6"), CType(resources.GetString("clrOddRows.Properties.Buttons7"), Object), CType(resources.GetObject("clrOddRows.Properties.Buttons8"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("clrOddRows.Properties.Buttons9"), DevExpress.Utils.ToolTipAnchor)), New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("clrOddRows.Properties.Buttons10"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("clrOddRows.Properties.Buttons11"), CType(resources.GetObject("clrOddRows.Properties.Buttons12"), Integer), CType(resources.GetObject("clrOddRows.Properties.Buttons13"), Boolean), CType(resources.GetObject("clrOddRows.Properties.Buttons14"), Boolean), CType(resources.GetObject("clrOddRows.Properties.Buttons15"), Boolean), EditorButtonImageOptions2, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject5, SerializableAppearanceObject6, SerializableAppearanceObject7, SerializableAppearanceObject8, resources.GetString("clrOddRows.Properties.Buttons16"), CType(resources.GetString("clrOddRows.Properties.Buttons17"), Object), CType(resources.GetObject("clrOddRows.Properties.Buttons18"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("clrOddRows.Properties.Buttons19"), DevExpress.Utils.ToolTipAnchor))})
        Me.clrOddRows.Properties.NullColor = System.Drawing.Color.Empty
        '
        'LabelControl15
        '
        Me.LabelControl15.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl15.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.LabelControl15, "LabelControl15")
        Me.LabelControl15.Name = "LabelControl15"
        '
        'clrEvenRows
        '
        resources.ApplyResources(Me.clrEvenRows, "clrEvenRows")
        Me.clrEvenRows.Name = "clrEvenRows"
        Me.clrEvenRows.Properties.AutomaticColor = System.Drawing.Color.Black
        Me.clrEvenRows.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("clrEvenRows.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("clrEvenRows.Properties.Buttons1"), CType(resources.GetObject("clrEvenRows.Properties.Buttons2"), Integer), CType(resources.GetObject("clrEvenRows.Properties.Buttons3"), Boolean), CType(resources.GetObject("clrEvenRows.Properties.Buttons4"), Boolean), CType(resources.GetObject("clrEvenRows.Properties.Buttons5"), Boolean), EditorButtonImageOptions3, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject9, SerializableAppearanceObject10, SerializableAppearanceObject11, SerializableAppearanceObject12, resources.GetString("clrEvenRows.Properties.Buttons6"), CType(resources.GetString("clrEvenRows.Properties.Buttons7"), Object), CType(resources.GetObject("clrEvenRows.Properties.Buttons8"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("clrEvenRows.Properties.Buttons9"), DevExpress.Utils.ToolTipAnchor)), New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("clrEvenRows.Properties.Buttons10"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("clrEvenRows.Properties.Buttons11"), CType(resources.GetObject("clrEvenRows.Properties.Buttons12"), Integer), CType(resources.GetObject("clrEvenRows.Properties.Buttons13"), Boolean), CType(resources.GetObject("clrEvenRows.Properties.Buttons14"), Boolean), CType(resources.GetObject("clrEvenRows.Properties.Buttons15"), Boolean), EditorButtonImageOptions4, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject13, SerializableAppearanceObject14, SerializableAppearanceObject15, SerializableAppearanceObject16, resources.GetString("clrEvenRows.Properties.Buttons16"), CType(resources.GetString("clrEvenRows.Properties.Buttons17"), Object), CType(resources.GetObject("clrEvenRows.Properties.Buttons18"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("clrEvenRows.Properties.Buttons19"), DevExpress.Utils.ToolTipAnchor))})
        Me.clrEvenRows.Properties.NullColor = System.Drawing.Color.Empty
        '
        'LabelControl16
        '
        Me.LabelControl16.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl16.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.LabelControl16, "LabelControl16")
        Me.LabelControl16.Name = "LabelControl16"
        '
        'LabelControl18
        '
        Me.LabelControl18.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl18.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.LabelControl18, "LabelControl18")
        Me.LabelControl18.Name = "LabelControl18"
        '
        'LabelControl17
        '
        Me.LabelControl17.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl17.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.LabelControl17, "LabelControl17")
        Me.LabelControl17.Name = "LabelControl17"
        '
        'PanelControl5
        '
        Me.PanelControl5.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl5.Controls.Add(Me.rdgSecurity)
        Me.PanelControl5.Controls.Add(Me.LabelControl11)
        Me.PanelControl5.Controls.Add(Me.btnDeleteCat)
        Me.PanelControl5.Controls.Add(Me.LabelControl12)
        Me.PanelControl5.Controls.Add(Me.MemoDesc)
        Me.PanelControl5.Controls.Add(Me.btnEditCat)
        Me.PanelControl5.Controls.Add(Me.txtReportname)
        Me.PanelControl5.Controls.Add(Me.btnAddCat)
        Me.PanelControl5.Controls.Add(Me.lkpCategory)
        resources.ApplyResources(Me.PanelControl5, "PanelControl5")
        Me.PanelControl5.Name = "PanelControl5"
        '
        'rdgSecurity
        '
        resources.ApplyResources(Me.rdgSecurity, "rdgSecurity")
        Me.rdgSecurity.Name = "rdgSecurity"
        Me.rdgSecurity.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdgSecurity.Properties.Appearance.Options.UseBackColor = True
        Me.rdgSecurity.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdgSecurity.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetString("rdgSecurity.Properties.Items"), resources.GetString("rdgSecurity.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetString("rdgSecurity.Properties.Items2"), resources.GetString("rdgSecurity.Properties.Items3"))})
        '
        'LabelControl11
        '
        Me.LabelControl11.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl11.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.LabelControl11, "LabelControl11")
        Me.LabelControl11.Name = "LabelControl11"
        '
        'btnDeleteCat
        '
        Me.btnDeleteCat.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.btnDeleteCat.ImageOptions.Image = CType(resources.GetObject("btnDeleteCat.ImageOptions.Image"), System.Drawing.Image)
        Me.btnDeleteCat.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        resources.ApplyResources(Me.btnDeleteCat, "btnDeleteCat")
        Me.btnDeleteCat.Name = "btnDeleteCat"
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl12.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.LabelControl12, "LabelControl12")
        Me.LabelControl12.Name = "LabelControl12"
        '
        'MemoDesc
        '
        resources.ApplyResources(Me.MemoDesc, "MemoDesc")
        Me.MemoDesc.Name = "MemoDesc"
        '
        'btnEditCat
        '
        Me.btnEditCat.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.btnEditCat.ImageOptions.Image = My.Resources.Resources.editProfile
        Me.btnEditCat.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        resources.ApplyResources(Me.btnEditCat, "btnEditCat")
        Me.btnEditCat.Name = "btnEditCat"
        '
        'txtReportname
        '
        resources.ApplyResources(Me.txtReportname, "txtReportname")
        Me.txtReportname.Name = "txtReportname"
        Me.txtReportname.Properties.MaxLength = 50
        '
        'btnAddCat
        '
        Me.btnAddCat.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.btnAddCat.ImageOptions.Image = CType(resources.GetObject("btnAddCat.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAddCat.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        resources.ApplyResources(Me.btnAddCat, "btnAddCat")
        Me.btnAddCat.Name = "btnAddCat"
        '
        'lkpCategory
        '
        resources.ApplyResources(Me.lkpCategory, "lkpCategory")
        Me.lkpCategory.Name = "lkpCategory"
        Me.lkpCategory.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkpCategory.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkpCategory.Properties.NullText = resources.GetString("lkpCategory.Properties.NullText")
        Me.lkpCategory.Properties.ShowFooter = False
        Me.lkpCategory.Properties.ShowHeader = False
        Me.lkpCategory.Properties.ShowLines = False
        '
        'tpPage2
        '
        Me.tpPage2.Controls.Add(Me.pnlAdvSearch)
        Me.tpPage2.Name = "tpPage2"
        resources.ApplyResources(Me.tpPage2, "tpPage2")
        '
        'pnlAdvSearch
        '
        Me.pnlAdvSearch.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlAdvSearch.Controls.Add(Me.grpSearchOpt)
        Me.pnlAdvSearch.Controls.Add(Me.lblTitle)
        resources.ApplyResources(Me.pnlAdvSearch, "pnlAdvSearch")
        Me.pnlAdvSearch.Name = "pnlAdvSearch"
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
        Me.GroupControl1.Controls.Add(Me.chkarchive)
        Me.GroupControl1.Controls.Add(Me.chkcrntfolder)
        Me.GroupControl1.Controls.Add(Me.cmbsearchfor)
        Me.GroupControl1.Controls.Add(Me.LabelControl5)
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
        'LabelControl5
        '
        Me.LabelControl5.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl5.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelControl5.Appearance.Options.UseBackColor = True
        Me.LabelControl5.Appearance.Options.UseImageAlign = True
        resources.ApplyResources(Me.LabelControl5, "LabelControl5")
        Me.LabelControl5.Name = "LabelControl5"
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
        Me.grpProfile.Controls.Add(Me.LabelControl6)
        resources.ApplyResources(Me.grpProfile, "grpProfile")
        Me.grpProfile.Name = "grpProfile"
        Me.grpProfile.ShowCaption = False
        '
        'pnlProfileSearch
        '
        Me.pnlProfileSearch.Controls.Add(Me.btnAddPropCond)
        Me.pnlProfileSearch.Controls.Add(Me.gdProfilePropSearch)
        resources.ApplyResources(Me.pnlProfileSearch, "pnlProfileSearch")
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
        Me.rdgProfileProp.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("rdgProfileProp.Properties.Items"), Object), resources.GetString("rdgProfileProp.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("rdgProfileProp.Properties.Items2"), Object), resources.GetString("rdgProfileProp.Properties.Items3"))})
        '
        'LabelControl6
        '
        Me.LabelControl6.AllowHtmlString = True
        Me.LabelControl6.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl6.Appearance.BackColor2 = CType(resources.GetObject("LabelControl6.Appearance.BackColor2"), System.Drawing.Color)
        Me.LabelControl6.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelControl6.Appearance.Options.UseBackColor = True
        Me.LabelControl6.Appearance.Options.UseImageAlign = True
        Me.LabelControl6.Appearance.Options.UseTextOptions = True
        Me.LabelControl6.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.LabelControl6, "LabelControl6")
        Me.LabelControl6.Name = "LabelControl6"
        '
        'grpSearchText
        '
        Me.grpSearchText.Controls.Add(Me.rdoOption)
        Me.grpSearchText.Controls.Add(Me.txtsearch)
        Me.grpSearchText.Controls.Add(Me.ChkAnnotation)
        Me.grpSearchText.Controls.Add(Me.cbkInsideFile)
        Me.grpSearchText.Controls.Add(Me.cbkDescription)
        Me.grpSearchText.Controls.Add(Me.cbkFileName)
        Me.grpSearchText.Controls.Add(Me.lblLine)
        Me.grpSearchText.Controls.Add(Me.rdoVersion)
        Me.grpSearchText.Controls.Add(Me.cbkversionnote)
        resources.ApplyResources(Me.grpSearchText, "grpSearchText")
        Me.grpSearchText.Name = "grpSearchText"
        Me.grpSearchText.ShowCaption = False
        '
        'rdoOption
        '
        resources.ApplyResources(Me.rdoOption, "rdoOption")
        Me.rdoOption.Name = "rdoOption"
        Me.rdoOption.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoOption.Properties.Appearance.Options.UseBackColor = True
        Me.rdoOption.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoOption.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("rdoOption.Properties.Items"), Object), resources.GetString("rdoOption.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("rdoOption.Properties.Items2"), Object), resources.GetString("rdoOption.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("rdoOption.Properties.Items4"), Object), resources.GetString("rdoOption.Properties.Items5"))})
        '
        'txtsearch
        '
        resources.ApplyResources(Me.txtsearch, "txtsearch")
        Me.txtsearch.Name = "txtsearch"
        '
        'ChkAnnotation
        '
        resources.ApplyResources(Me.ChkAnnotation, "ChkAnnotation")
        Me.ChkAnnotation.Name = "ChkAnnotation"
        Me.ChkAnnotation.Properties.Caption = resources.GetString("ChkAnnotation.Properties.Caption")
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
        'rdoVersion
        '
        resources.ApplyResources(Me.rdoVersion, "rdoVersion")
        Me.rdoVersion.Name = "rdoVersion"
        Me.rdoVersion.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoVersion.Properties.Appearance.Options.UseBackColor = True
        Me.rdoVersion.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoVersion.Properties.Columns = 1
        Me.rdoVersion.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("rdoVersion.Properties.Items"), Object), resources.GetString("rdoVersion.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(resources.GetObject("rdoVersion.Properties.Items2"), Object), resources.GetString("rdoVersion.Properties.Items3"))})
        '
        'cbkversionnote
        '
        resources.ApplyResources(Me.cbkversionnote, "cbkversionnote")
        Me.cbkversionnote.Name = "cbkversionnote"
        Me.cbkversionnote.Properties.Caption = resources.GetString("cbkversionnote.Properties.Caption")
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
        Me.GrpFlag.Controls.Add(Me.imgCmbFlag)
        Me.GrpFlag.Controls.Add(Me.lblflag)
        resources.ApplyResources(Me.GrpFlag, "GrpFlag")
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
        Me.grpSize.Controls.Add(Me.spnSize)
        Me.grpSize.Controls.Add(Me.Label4)
        Me.grpSize.Controls.Add(Me.cmbSize)
        resources.ApplyResources(Me.grpSize, "grpSize")
        Me.grpSize.Name = "grpSize"
        Me.grpSize.ShowCaption = False
        '
        'spnSize
        '
        resources.ApplyResources(Me.spnSize, "spnSize")
        Me.spnSize.Name = "spnSize"
        Me.spnSize.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnSize.Properties.IsFloatValue = False
        Me.spnSize.Properties.Mask.EditMask = resources.GetString("spnSize.Properties.Mask.EditMask")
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
        resources.ApplyResources(Me.grpDate, "grpDate")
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
        Me.spnDays.Properties.MaskSettings.Set("mask", "N00")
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
        'tpPage3
        '
        Me.tpPage3.Controls.Add(Me.PanelControl2)
        Me.tpPage3.Name = "tpPage3"
        resources.ApplyResources(Me.tpPage3, "tpPage3")
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.GroupControl3)
        Me.PanelControl2.Controls.Add(Me.LabelControl7)
        Me.PanelControl2.Controls.Add(Me.grpDefProp)
        Me.PanelControl2.Controls.Add(Me.grpAssgProp)
        Me.PanelControl2.Controls.Add(Me.cmdRemoveProperty)
        Me.PanelControl2.Controls.Add(Me.cmdAddProperty)
        Me.PanelControl2.Controls.Add(Me.cmdDown)
        Me.PanelControl2.Controls.Add(Me.cmdUp)
        resources.ApplyResources(Me.PanelControl2, "PanelControl2")
        Me.PanelControl2.Name = "PanelControl2"
        '
        'GroupControl3
        '
        Me.GroupControl3.Controls.Add(Me.LabelControl23)
        Me.GroupControl3.Controls.Add(Me.lkpSelectcolumns2)
        Me.GroupControl3.Controls.Add(Me.cmbsortorder2)
        Me.GroupControl3.Controls.Add(Me.LabelControl22)
        Me.GroupControl3.Controls.Add(Me.lkpSelectcolumns1)
        Me.GroupControl3.Controls.Add(Me.cmbsortorder1)
        resources.ApplyResources(Me.GroupControl3, "GroupControl3")
        Me.GroupControl3.Name = "GroupControl3"
        '
        'LabelControl23
        '
        resources.ApplyResources(Me.LabelControl23, "LabelControl23")
        Me.LabelControl23.Name = "LabelControl23"
        '
        'lkpSelectcolumns2
        '
        resources.ApplyResources(Me.lkpSelectcolumns2, "lkpSelectcolumns2")
        Me.lkpSelectcolumns2.Name = "lkpSelectcolumns2"
        Me.lkpSelectcolumns2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkpSelectcolumns2.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkpSelectcolumns2.Properties.NullText = resources.GetString("lkpSelectcolumns2.Properties.NullText")
        Me.lkpSelectcolumns2.Properties.ShowFooter = False
        Me.lkpSelectcolumns2.Properties.ShowHeader = False
        '
        'cmbsortorder2
        '
        resources.ApplyResources(Me.cmbsortorder2, "cmbsortorder2")
        Me.cmbsortorder2.Name = "cmbsortorder2"
        Me.cmbsortorder2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbsortorder2.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbsortorder2.Properties.Items.AddRange(New Object() {resources.GetString("cmbsortorder2.Properties.Items"), resources.GetString("cmbsortorder2.Properties.Items1")})
        Me.cmbsortorder2.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'LabelControl22
        '
        resources.ApplyResources(Me.LabelControl22, "LabelControl22")
        Me.LabelControl22.Name = "LabelControl22"
        '
        'lkpSelectcolumns1
        '
        resources.ApplyResources(Me.lkpSelectcolumns1, "lkpSelectcolumns1")
        Me.lkpSelectcolumns1.Name = "lkpSelectcolumns1"
        Me.lkpSelectcolumns1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkpSelectcolumns1.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkpSelectcolumns1.Properties.NullText = resources.GetString("lkpSelectcolumns1.Properties.NullText")
        Me.lkpSelectcolumns1.Properties.ShowFooter = False
        Me.lkpSelectcolumns1.Properties.ShowHeader = False
        '
        'cmbsortorder1
        '
        resources.ApplyResources(Me.cmbsortorder1, "cmbsortorder1")
        Me.cmbsortorder1.Name = "cmbsortorder1"
        Me.cmbsortorder1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbsortorder1.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbsortorder1.Properties.Items.AddRange(New Object() {resources.GetString("cmbsortorder1.Properties.Items"), resources.GetString("cmbsortorder1.Properties.Items1")})
        Me.cmbsortorder1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'LabelControl7
        '
        resources.ApplyResources(Me.LabelControl7, "LabelControl7")
        Me.LabelControl7.Name = "LabelControl7"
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
        resources.ApplyResources(Me.gdAvailProp, "gdAvailProp")
        Me.gdAvailProp.EmbeddedNavigator.Margin = CType(resources.GetObject("gdAvailProp.EmbeddedNavigator.Margin"), System.Windows.Forms.Padding)
        GridLevelNode1.RelationName = "Level1"
        Me.gdAvailProp.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1})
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
        Me.gdDefCol.EmbeddedNavigator.Margin = CType(resources.GetObject("gdDefCol.EmbeddedNavigator.Margin"), System.Windows.Forms.Padding)
        Me.gdDefCol.MainView = Me.gvDefCol
        Me.gdDefCol.Name = "gdDefCol"
        Me.gdDefCol.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvDefCol})
        '
        'gvDefCol
        '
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
        resources.ApplyResources(Me.gdAssgProp, "gdAssgProp")
        Me.gdAssgProp.EmbeddedNavigator.Margin = CType(resources.GetObject("gdAssgProp.EmbeddedNavigator.Margin"), System.Windows.Forms.Padding)
        Me.gdAssgProp.MainView = Me.gvAssgProp
        Me.gdAssgProp.Name = "gdAssgProp"
        Me.gdAssgProp.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAssgProp})
        '
        'gvAssgProp
        '
        Me.gvAssgProp.GridControl = Me.gdAssgProp
        Me.gvAssgProp.Name = "gvAssgProp"
        Me.gvAssgProp.OptionsBehavior.AllowIncrementalSearch = True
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
        'btnNext
        '
        resources.ApplyResources(Me.btnNext, "btnNext")
        Me.btnNext.Name = "btnNext"
        '
        'btnPrev
        '
        resources.ApplyResources(Me.btnPrev, "btnPrev")
        Me.btnPrev.Name = "btnPrev"
        '
        'btnfinish
        '
        resources.ApplyResources(Me.btnfinish, "btnfinish")
        Me.btnfinish.Name = "btnfinish"
        '
        'imgColUserGroup
        '
        Me.imgColUserGroup.ImageStream = CType(resources.GetObject("imgColUserGroup.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgColUserGroup.Images.SetKeyName(0, "group_1.png")
        Me.imgColUserGroup.Images.SetKeyName(1, "user.png")
        '
        'chkarchive
        '
        resources.ApplyResources(Me.chkarchive, "chkarchive")
        Me.chkarchive.Name = "chkarchive"
        Me.chkarchive.Properties.Caption = resources.GetString("CheckEdit1.Properties.Caption")
        '
        'frmReportWizard
        '
        Me.AcceptButton = Me.btnfinish
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.btnfinish)
        Me.Controls.Add(Me.btnPrev)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.tcReport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReportWizard"
        CType(Me.tcReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcReport.ResumeLayout(False)
        Me.tpPage1.ResumeLayout(False)
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        Me.PanelControl3.PerformLayout()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl4.ResumeLayout(False)
        Me.PanelControl4.PerformLayout()
        CType(Me.txtReportHeader.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReportFooter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbpapersize.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReportTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbOrientation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clrOddRows.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clrEvenRows.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl5.ResumeLayout(False)
        Me.PanelControl5.PerformLayout()
        CType(Me.rdgSecurity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MemoDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReportname.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkpCategory.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpPage2.ResumeLayout(False)
        CType(Me.pnlAdvSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAdvSearch.ResumeLayout(False)
        Me.pnlAdvSearch.PerformLayout()
        CType(Me.grpSearchOpt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSearchOpt.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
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
        CType(Me.rdoOption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtsearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkAnnotation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbkInsideFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbkDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbkFileName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoVersion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbkversionnote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.tpPage3.ResumeLayout(False)
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        Me.GroupControl3.PerformLayout()
        CType(Me.lkpSelectcolumns2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbsortorder2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkpSelectcolumns1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbsortorder1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.imgColUserGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkarchive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
