' Lays out a fixed-size dialog with five tabs (General, Profile, Security, Audit Settings and
' Fields) above OK, Cancel and Apply buttons.
Imports ZenriMex
Imports DevExpress.LookAndFeel
Imports DevExpress.Skins
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils.Drawing

Namespace Global.ZenleRex
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditCabinetFolder))
        Me.tabctrlNew = New DevExpress.XtraTab.XtraTabControl
        Me.tabPageGeneral = New DevExpress.XtraTab.XtraTabPage
        Me.hkLinkTo = New DevExpress.XtraEditors.HyperLinkEdit
        Me.lblLocation = New System.Windows.Forms.Label
        Me.lblLoc = New DevExpress.XtraEditors.TextEdit
        Me.pictFolfil = New System.Windows.Forms.PictureBox
        Me.imgIcon = New DevExpress.XtraEditors.ImageComboBoxEdit
        Me.txtVer = New DevExpress.XtraEditors.TextEdit
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblName = New System.Windows.Forms.Label
        Me.lblDescription = New System.Windows.Forms.Label
        Me.txtDescr = New DevExpress.XtraEditors.TextEdit
        Me.txtName = New DevExpress.XtraEditors.TextEdit
        Me.lblIcon = New System.Windows.Forms.Label
        Me.cmbIcon = New DevExpress.XtraEditors.ImageComboBoxEdit
        Me.cmdOwn = New DevExpress.XtraEditors.SimpleButton
        Me.lblOwn = New System.Windows.Forms.Label
        Me.lblline3 = New System.Windows.Forms.Label
        Me.lblline2 = New System.Windows.Forms.Label
        Me.lblCkOut = New System.Windows.Forms.Label
        Me.lblChOut = New System.Windows.Forms.Label
        Me.lblOwner = New System.Windows.Forms.Label
        Me.lblFileFol = New System.Windows.Forms.Label
        Me.lblbyte = New System.Windows.Forms.Label
        Me.lblCrt = New System.Windows.Forms.Label
        Me.lblFile = New System.Windows.Forms.Label
        Me.lblContain = New System.Windows.Forms.Label
        Me.lblCreate = New System.Windows.Forms.Label
        Me.lblSize = New System.Windows.Forms.Label
        Me.lblType = New System.Windows.Forms.Label
        Me.lblline1 = New System.Windows.Forms.Label
        Me.lbl = New System.Windows.Forms.Label
        Me.tabpagProf = New DevExpress.XtraTab.XtraTabPage
        Me.lblProfile = New System.Windows.Forms.Label
        Me.cmbProfile = New DevExpress.XtraEditors.ComboBoxEdit
        Me.chkProfileSub = New DevExpress.XtraEditors.CheckEdit
        Me.gdProfile = New DevExpress.XtraGrid.GridControl
        Me.gvProfile = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.gvprofile1 = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.pbxFolder = New System.Windows.Forms.PictureBox
        Me.lblFolProf = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.tabpageSec = New DevExpress.XtraTab.XtraTabPage
        Me.lblAssign = New System.Windows.Forms.Label
        Me.chkSecSub = New DevExpress.XtraEditors.CheckEdit
        Me.cmdRemove = New DevExpress.XtraEditors.SimpleButton
        Me.grpSecurity = New DevExpress.XtraEditors.GroupControl
        Me.clboxRight = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.gdRight = New DevExpress.XtraGrid.GridControl
        Me.gvRight = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.tabctrlUG = New DevExpress.XtraTab.XtraTabControl
        Me.tabUser = New DevExpress.XtraTab.XtraTabPage
        Me.ilbxUser = New DevExpress.XtraEditors.ImageListBoxControl
        Me.imgUser = New DevExpress.Utils.ImageCollection(Me.components)
        Me.tabGroup = New DevExpress.XtraTab.XtraTabPage
        Me.ilbxGroup = New DevExpress.XtraEditors.ImageListBoxControl
        Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton
        Me.tabpageAud = New DevExpress.XtraTab.XtraTabPage
        Me.ChkAuditSub = New DevExpress.XtraEditors.CheckEdit
        Me.pnlAuditSetting = New DevExpress.XtraEditors.PanelControl
        Me.lblAuditEvents = New System.Windows.Forms.Label
        Me.chkScanned = New DevExpress.XtraEditors.CheckEdit
        Me.ChkAudit = New DevExpress.XtraEditors.CheckEdit
        Me.chkVersion = New DevExpress.XtraEditors.CheckEdit
        Me.chkView = New DevExpress.XtraEditors.CheckEdit
        Me.chkRoute = New DevExpress.XtraEditors.CheckEdit
        Me.chkRestore = New DevExpress.XtraEditors.CheckEdit
        Me.chkRename = New DevExpress.XtraEditors.CheckEdit
        Me.chkPerDeleted = New DevExpress.XtraEditors.CheckEdit
        Me.chkProfile = New DevExpress.XtraEditors.CheckEdit
        Me.chkMoved2Trash = New DevExpress.XtraEditors.CheckEdit
        Me.chkCheckedout = New DevExpress.XtraEditors.CheckEdit
        Me.chkMove = New DevExpress.XtraEditors.CheckEdit
        Me.chkCopy = New DevExpress.XtraEditors.CheckEdit
        Me.chkCheckedin = New DevExpress.XtraEditors.CheckEdit
        Me.chkChangedOwner = New DevExpress.XtraEditors.CheckEdit
        Me.chkSecurity = New DevExpress.XtraEditors.CheckEdit
        Me.chkAdd = New DevExpress.XtraEditors.CheckEdit
        Me.chkAll = New DevExpress.XtraEditors.CheckEdit
        Me.chkSubsettings = New DevExpress.XtraEditors.CheckEdit
        Me.tabColumnChoser = New DevExpress.XtraTab.XtraTabPage
        Me.grpDefProp = New DevExpress.XtraEditors.GroupControl
        Me.gdAvailProp = New DevExpress.XtraGrid.GridControl
        Me.gvAvailProp = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.gdDefCol = New DevExpress.XtraGrid.GridControl
        Me.gvDefCol = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.grpAssgProp = New DevExpress.XtraEditors.GroupControl
        Me.gdAssgProp = New DevExpress.XtraGrid.GridControl
        Me.gvAssgProp = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.chkSubFolder = New DevExpress.XtraEditors.CheckEdit
        Me.cmdRemoveAll = New DevExpress.XtraEditors.SimpleButton
        Me.cmdRemoveProperty = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAddAll = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAddProperty = New DevExpress.XtraEditors.SimpleButton
        Me.cmdDown = New DevExpress.XtraEditors.SimpleButton
        Me.cmdUp = New DevExpress.XtraEditors.SimpleButton
        Me.ChkPropertyDisplay = New System.Windows.Forms.CheckBox
        Me.cmdOk = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.CmdApply = New DevExpress.XtraEditors.SimpleButton
        Me.imgDIcon = New DevExpress.Utils.ImageCollection(Me.components)
        Me.imglist = New DevExpress.Utils.ImageCollection(Me.components)
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn
        CType(Me.tabctrlNew, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabctrlNew.SuspendLayout()
        Me.tabPageGeneral.SuspendLayout()
        CType(Me.hkLinkTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictFolfil, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpagProf.SuspendLayout()
        CType(Me.cmbProfile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProfileSub.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvprofile1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpageSec.SuspendLayout()
        CType(Me.chkSecSub.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSecurity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSecurity.SuspendLayout()
        CType(Me.clboxRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabctrlUG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabctrlUG.SuspendLayout()
        Me.tabUser.SuspendLayout()
        CType(Me.ilbxUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabGroup.SuspendLayout()
        CType(Me.ilbxGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpageAud.SuspendLayout()
        CType(Me.ChkAuditSub.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlAuditSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAuditSetting.SuspendLayout()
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
        CType(Me.chkSubsettings.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.chkSubFolder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgDIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imglist, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabctrlNew
        '
        Me.tabctrlNew.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.tabctrlNew.Appearance.Options.UseBackColor = True
        Me.tabctrlNew.Location = New System.Drawing.Point(4, 8)
        Me.tabctrlNew.Name = "tabctrlNew"
        Me.tabctrlNew.SelectedTabPage = Me.tabPageGeneral
        Me.tabctrlNew.Size = New System.Drawing.Size(372, 360)
        Me.tabctrlNew.TabIndex = 7
        Me.tabctrlNew.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabPageGeneral, Me.tabpagProf, Me.tabpageSec, Me.tabpageAud, Me.tabColumnChoser})
        Me.tabctrlNew.TabStop = False
        Me.tabctrlNew.Tag = ""
        '
        'tabPageGeneral
        '
        Me.tabPageGeneral.Controls.Add(Me.hkLinkTo)
        Me.tabPageGeneral.Controls.Add(Me.lblLocation)
        Me.tabPageGeneral.Controls.Add(Me.lblLoc)
        Me.tabPageGeneral.Controls.Add(Me.pictFolfil)
        Me.tabPageGeneral.Controls.Add(Me.imgIcon)
        Me.tabPageGeneral.Controls.Add(Me.txtVer)
        Me.tabPageGeneral.Controls.Add(Me.lblVersion)
        Me.tabPageGeneral.Controls.Add(Me.lblName)
        Me.tabPageGeneral.Controls.Add(Me.lblDescription)
        Me.tabPageGeneral.Controls.Add(Me.txtDescr)
        Me.tabPageGeneral.Controls.Add(Me.txtName)
        Me.tabPageGeneral.Controls.Add(Me.lblIcon)
        Me.tabPageGeneral.Controls.Add(Me.cmbIcon)
        Me.tabPageGeneral.Controls.Add(Me.cmdOwn)
        Me.tabPageGeneral.Controls.Add(Me.lblOwn)
        Me.tabPageGeneral.Controls.Add(Me.lblline3)
        Me.tabPageGeneral.Controls.Add(Me.lblline2)
        Me.tabPageGeneral.Controls.Add(Me.lblCkOut)
        Me.tabPageGeneral.Controls.Add(Me.lblChOut)
        Me.tabPageGeneral.Controls.Add(Me.lblOwner)
        Me.tabPageGeneral.Controls.Add(Me.lblFileFol)
        Me.tabPageGeneral.Controls.Add(Me.lblbyte)
        Me.tabPageGeneral.Controls.Add(Me.lblCrt)
        Me.tabPageGeneral.Controls.Add(Me.lblFile)
        Me.tabPageGeneral.Controls.Add(Me.lblContain)
        Me.tabPageGeneral.Controls.Add(Me.lblCreate)
        Me.tabPageGeneral.Controls.Add(Me.lblSize)
        Me.tabPageGeneral.Controls.Add(Me.lblType)
        Me.tabPageGeneral.Controls.Add(Me.lblline1)
        Me.tabPageGeneral.Controls.Add(Me.lbl)
        Me.tabPageGeneral.Name = "tabPageGeneral"
        Me.tabPageGeneral.Size = New System.Drawing.Size(363, 330)
        Me.tabPageGeneral.Text = "&General"
        '
        'hkLinkTo
        '
        Me.hkLinkTo.EditValue = "Link Files"
        Me.hkLinkTo.Location = New System.Drawing.Point(304, 80)
        Me.hkLinkTo.Name = "hkLinkTo"
        Me.hkLinkTo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hkLinkTo.Properties.Appearance.Options.UseBackColor = True
        Me.hkLinkTo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.hkLinkTo.Size = New System.Drawing.Size(56, 18)
        Me.hkLinkTo.TabIndex = 101
        Me.hkLinkTo.Visible = False
        '
        'lblLocation
        '
        Me.lblLocation.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblLocation.Location = New System.Drawing.Point(16, 106)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(78, 16)
        Me.lblLocation.TabIndex = 87
        Me.lblLocation.Text = "Location:"
        '
        'lblLoc
        '
        Me.lblLoc.Location = New System.Drawing.Point(122, 104)
        Me.lblLoc.Name = "lblLoc"
        Me.lblLoc.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoc.Properties.Appearance.Options.UseFont = True
        Me.lblLoc.Properties.ReadOnly = True
        Me.lblLoc.Size = New System.Drawing.Size(238, 22)
        Me.lblLoc.TabIndex = 97
        '
        'pictFolfil
        '
        Me.pictFolfil.BackColor = System.Drawing.Color.Transparent
        Me.pictFolfil.Location = New System.Drawing.Point(16, 8)
        Me.pictFolfil.Name = "pictFolfil"
        Me.pictFolfil.Size = New System.Drawing.Size(28, 28)
        Me.pictFolfil.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pictFolfil.TabIndex = 74
        Me.pictFolfil.TabStop = False
        '
        'imgIcon
        '
        Me.imgIcon.Location = New System.Drawing.Point(122, 216)
        Me.imgIcon.Name = "imgIcon"
        Me.imgIcon.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.imgIcon.Size = New System.Drawing.Size(62, 20)
        Me.imgIcon.TabIndex = 98
        Me.imgIcon.Visible = False
        '
        'txtVer
        '
        Me.txtVer.EditValue = ""
        Me.txtVer.Location = New System.Drawing.Point(122, 296)
        Me.txtVer.Name = "txtVer"
        Me.txtVer.Properties.MaxLength = 250
        Me.txtVer.Size = New System.Drawing.Size(238, 20)
        Me.txtVer.TabIndex = 100
        Me.txtVer.Visible = False
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblVersion.Location = New System.Drawing.Point(16, 296)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(96, 16)
        Me.lblVersion.TabIndex = 99
        Me.lblVersion.Text = "Version Notes:"
        Me.lblVersion.Visible = False
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblName.Location = New System.Drawing.Point(56, 19)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(48, 17)
        Me.lblName.TabIndex = 98
        Me.lblName.Text = "Name:"
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblDescription.Location = New System.Drawing.Point(16, 48)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(81, 17)
        Me.lblDescription.TabIndex = 97
        Me.lblDescription.Text = "Description:"
        '
        'txtDescr
        '
        Me.txtDescr.EditValue = ""
        Me.txtDescr.Location = New System.Drawing.Point(122, 46)
        Me.txtDescr.Name = "txtDescr"
        Me.txtDescr.Properties.MaxLength = 500
        Me.txtDescr.Size = New System.Drawing.Size(238, 20)
        Me.txtDescr.TabIndex = 96
        '
        'txtName
        '
        Me.txtName.EditValue = ""
        Me.txtName.Location = New System.Drawing.Point(122, 17)
        Me.txtName.Name = "txtName"
        Me.txtName.Properties.MaxLength = 150
        Me.txtName.Size = New System.Drawing.Size(238, 20)
        Me.txtName.TabIndex = 95
        '
        'lblIcon
        '
        Me.lblIcon.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblIcon.Location = New System.Drawing.Point(328, 17)
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.Size = New System.Drawing.Size(41, 16)
        Me.lblIcon.TabIndex = 94
        Me.lblIcon.Text = "Icon:"
        Me.lblIcon.Visible = False
        '
        'cmbIcon
        '
        Me.cmbIcon.EditValue = "ImageComboBoxEdit1"
        Me.cmbIcon.Location = New System.Drawing.Point(376, 17)
        Me.cmbIcon.Name = "cmbIcon"
        Me.cmbIcon.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbIcon.Size = New System.Drawing.Size(49, 20)
        Me.cmbIcon.TabIndex = 93
        Me.cmbIcon.Visible = False
        '
        'cmdOwn
        '
        Me.cmdOwn.Enabled = False
        Me.cmdOwn.Location = New System.Drawing.Point(200, 256)
        Me.cmdOwn.Name = "cmdOwn"
        Me.cmdOwn.Size = New System.Drawing.Size(82, 25)
        Me.cmdOwn.TabIndex = 99
        Me.cmdOwn.Text = "Cha&nge..."
        '
        'lblOwn
        '
        Me.lblOwn.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblOwn.Location = New System.Drawing.Point(122, 264)
        Me.lblOwn.Name = "lblOwn"
        Me.lblOwn.Size = New System.Drawing.Size(70, 16)
        Me.lblOwn.TabIndex = 91
        '
        'lblline3
        '
        Me.lblline3.BackColor = System.Drawing.Color.White
        Me.lblline3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblline3.Location = New System.Drawing.Point(4, 243)
        Me.lblline3.Name = "lblline3"
        Me.lblline3.Size = New System.Drawing.Size(356, 3)
        Me.lblline3.TabIndex = 90
        '
        'lblline2
        '
        Me.lblline2.BackColor = System.Drawing.Color.White
        Me.lblline2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblline2.Location = New System.Drawing.Point(4, 181)
        Me.lblline2.Name = "lblline2"
        Me.lblline2.Size = New System.Drawing.Size(356, 3)
        Me.lblline2.TabIndex = 89
        '
        'lblCkOut
        '
        Me.lblCkOut.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblCkOut.Location = New System.Drawing.Point(122, 218)
        Me.lblCkOut.Name = "lblCkOut"
        Me.lblCkOut.Size = New System.Drawing.Size(238, 16)
        Me.lblCkOut.TabIndex = 86
        '
        'lblChOut
        '
        Me.lblChOut.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblChOut.Location = New System.Drawing.Point(16, 218)
        Me.lblChOut.Name = "lblChOut"
        Me.lblChOut.Size = New System.Drawing.Size(106, 16)
        Me.lblChOut.TabIndex = 85
        Me.lblChOut.Text = "Checked Out By:"
        '
        'lblOwner
        '
        Me.lblOwner.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblOwner.Location = New System.Drawing.Point(16, 264)
        Me.lblOwner.Name = "lblOwner"
        Me.lblOwner.Size = New System.Drawing.Size(61, 16)
        Me.lblOwner.TabIndex = 84
        Me.lblOwner.Text = "Owner:"
        '
        'lblFileFol
        '
        Me.lblFileFol.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblFileFol.Location = New System.Drawing.Point(122, 131)
        Me.lblFileFol.Name = "lblFileFol"
        Me.lblFileFol.Size = New System.Drawing.Size(238, 16)
        Me.lblFileFol.TabIndex = 83
        '
        'lblbyte
        '
        Me.lblbyte.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblbyte.Location = New System.Drawing.Point(122, 156)
        Me.lblbyte.Name = "lblbyte"
        Me.lblbyte.Size = New System.Drawing.Size(238, 16)
        Me.lblbyte.TabIndex = 82
        '
        'lblCrt
        '
        Me.lblCrt.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblCrt.Location = New System.Drawing.Point(122, 191)
        Me.lblCrt.Name = "lblCrt"
        Me.lblCrt.Size = New System.Drawing.Size(238, 16)
        Me.lblCrt.TabIndex = 81
        '
        'lblFile
        '
        Me.lblFile.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblFile.Location = New System.Drawing.Point(122, 81)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(174, 16)
        Me.lblFile.TabIndex = 80
        Me.lblFile.Text = "File Folder "
        '
        'lblContain
        '
        Me.lblContain.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblContain.Location = New System.Drawing.Point(16, 131)
        Me.lblContain.Name = "lblContain"
        Me.lblContain.Size = New System.Drawing.Size(78, 16)
        Me.lblContain.TabIndex = 79
        Me.lblContain.Text = "Contains:"
        '
        'lblCreate
        '
        Me.lblCreate.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblCreate.Location = New System.Drawing.Point(16, 191)
        Me.lblCreate.Name = "lblCreate"
        Me.lblCreate.Size = New System.Drawing.Size(88, 16)
        Me.lblCreate.TabIndex = 78
        Me.lblCreate.Text = "Created:"
        '
        'lblSize
        '
        Me.lblSize.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblSize.Location = New System.Drawing.Point(16, 156)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Size = New System.Drawing.Size(70, 16)
        Me.lblSize.TabIndex = 77
        Me.lblSize.Text = "Size:"
        '
        'lblType
        '
        Me.lblType.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblType.Location = New System.Drawing.Point(16, 81)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(70, 16)
        Me.lblType.TabIndex = 76
        Me.lblType.Text = "Type:"
        '
        'lblline1
        '
        Me.lblline1.BackColor = System.Drawing.Color.White
        Me.lblline1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblline1.Location = New System.Drawing.Point(4, 72)
        Me.lblline1.Name = "lblline1"
        Me.lblline1.Size = New System.Drawing.Size(356, 3)
        Me.lblline1.TabIndex = 75
        '
        'lbl
        '
        Me.lbl.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lbl.Location = New System.Drawing.Point(104, 17)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(218, 16)
        Me.lbl.TabIndex = 73
        Me.lbl.Text = "Folder"
        Me.lbl.Visible = False
        '
        'tabpagProf
        '
        Me.tabpagProf.Controls.Add(Me.lblProfile)
        Me.tabpagProf.Controls.Add(Me.cmbProfile)
        Me.tabpagProf.Controls.Add(Me.chkProfileSub)
        Me.tabpagProf.Controls.Add(Me.gdProfile)
        Me.tabpagProf.Controls.Add(Me.pbxFolder)
        Me.tabpagProf.Controls.Add(Me.lblFolProf)
        Me.tabpagProf.Controls.Add(Me.Label1)
        Me.tabpagProf.Name = "tabpagProf"
        Me.tabpagProf.Size = New System.Drawing.Size(363, 330)
        Me.tabpagProf.Tag = ""
        Me.tabpagProf.Text = "&Profile"
        '
        'lblProfile
        '
        Me.lblProfile.Location = New System.Drawing.Point(7, 8)
        Me.lblProfile.Name = "lblProfile"
        Me.lblProfile.Size = New System.Drawing.Size(40, 20)
        Me.lblProfile.TabIndex = 27
        Me.lblProfile.Text = "Profile:"
        Me.lblProfile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbProfile
        '
        Me.cmbProfile.Location = New System.Drawing.Point(80, 8)
        Me.cmbProfile.Name = "cmbProfile"
        Me.cmbProfile.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbProfile.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.cmbProfile.Size = New System.Drawing.Size(184, 20)
        Me.cmbProfile.TabIndex = 0
        '
        'chkProfileSub
        '
        Me.chkProfileSub.Location = New System.Drawing.Point(4, 307)
        Me.chkProfileSub.Name = "chkProfileSub"
        Me.chkProfileSub.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkProfileSub.Properties.Appearance.Options.UseFont = True
        Me.chkProfileSub.Properties.Caption = "Apply to subfolders and files"
        Me.chkProfileSub.Size = New System.Drawing.Size(196, 19)
        Me.chkProfileSub.TabIndex = 3
        Me.chkProfileSub.Visible = False
        '
        'gdProfile
        '
        Me.gdProfile.EmbeddedNavigator.Name = ""
        Me.gdProfile.Location = New System.Drawing.Point(6, 46)
        Me.gdProfile.MainView = Me.gvProfile
        Me.gdProfile.Name = "gdProfile"
        Me.gdProfile.Size = New System.Drawing.Size(355, 258)
        Me.gdProfile.TabIndex = 2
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
        Me.gvProfile.OptionsView.ShowFilterPanel = False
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
        Me.gvprofile1.OptionsView.ShowFilterPanel = False
        Me.gvprofile1.OptionsView.ShowGroupPanel = False
        Me.gvprofile1.OptionsView.ShowIndicator = False
        '
        'pbxFolder
        '
        Me.pbxFolder.Image = CType(resources.GetObject("pbxFolder.Image"), System.Drawing.Image)
        Me.pbxFolder.Location = New System.Drawing.Point(8, 6)
        Me.pbxFolder.Name = "pbxFolder"
        Me.pbxFolder.Size = New System.Drawing.Size(32, 32)
        Me.pbxFolder.TabIndex = 24
        Me.pbxFolder.TabStop = False
        Me.pbxFolder.Visible = False
        '
        'lblFolProf
        '
        Me.lblFolProf.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFolProf.Location = New System.Drawing.Point(48, 14)
        Me.lblFolProf.Name = "lblFolProf"
        Me.lblFolProf.Size = New System.Drawing.Size(120, 16)
        Me.lblFolProf.TabIndex = 23
        Me.lblFolProf.Text = "Folder Profile"
        Me.lblFolProf.Visible = False
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(7, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(353, 3)
        Me.Label1.TabIndex = 0
        '
        'tabpageSec
        '
        Me.tabpageSec.Controls.Add(Me.lblAssign)
        Me.tabpageSec.Controls.Add(Me.chkSecSub)
        Me.tabpageSec.Controls.Add(Me.cmdRemove)
        Me.tabpageSec.Controls.Add(Me.grpSecurity)
        Me.tabpageSec.Controls.Add(Me.gdRight)
        Me.tabpageSec.Controls.Add(Me.tabctrlUG)
        Me.tabpageSec.Controls.Add(Me.cmdAdd)
        Me.tabpageSec.Name = "tabpageSec"
        Me.tabpageSec.Size = New System.Drawing.Size(363, 330)
        Me.tabpageSec.Tag = ""
        Me.tabpageSec.Text = "S&ecurity"
        '
        'lblAssign
        '
        Me.lblAssign.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblAssign.Location = New System.Drawing.Point(8, 156)
        Me.lblAssign.Name = "lblAssign"
        Me.lblAssign.Size = New System.Drawing.Size(104, 16)
        Me.lblAssign.TabIndex = 27
        Me.lblAssign.Text = "Assigned rights:"
        '
        'chkSecSub
        '
        Me.chkSecSub.Location = New System.Drawing.Point(4, 307)
        Me.chkSecSub.Name = "chkSecSub"
        Me.chkSecSub.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkSecSub.Properties.Appearance.Options.UseFont = True
        Me.chkSecSub.Properties.Caption = "Apply to subfolders and files"
        Me.chkSecSub.Size = New System.Drawing.Size(180, 19)
        Me.chkSecSub.TabIndex = 26
        '
        'cmdRemove
        '
        Me.cmdRemove.Location = New System.Drawing.Point(291, 303)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(64, 25)
        Me.cmdRemove.TabIndex = 3
        Me.cmdRemove.Text = "Remove"
        Me.cmdRemove.ToolTip = "Clicking this button will entirely remove the selected user or group from the rights table above"
        '
        'grpSecurity
        '
        Me.grpSecurity.Controls.Add(Me.clboxRight)
        Me.grpSecurity.Location = New System.Drawing.Point(140, 9)
        Me.grpSecurity.Name = "grpSecurity"
        Me.grpSecurity.Size = New System.Drawing.Size(221, 141)
        Me.grpSecurity.TabIndex = 1
        Me.grpSecurity.Text = "Security Options"
        '
        'clboxRight
        '
        Me.clboxRight.CheckOnClick = True
        Me.clboxRight.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.clboxRight.ItemHeight = 20
        Me.clboxRight.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem("List"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Read"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("New Version"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Overwrite"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Delete"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Change Profile"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Undo Checkout"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Change Security"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("Change Owner")})
        Me.clboxRight.Location = New System.Drawing.Point(7, 24)
        Me.clboxRight.MultiColumn = True
        Me.clboxRight.Name = "clboxRight"
        Me.clboxRight.Size = New System.Drawing.Size(208, 110)
        Me.clboxRight.TabIndex = 0
        '
        'gdRight
        '
        Me.gdRight.EmbeddedNavigator.Name = ""
        Me.gdRight.Location = New System.Drawing.Point(6, 180)
        Me.gdRight.MainView = Me.gvRight
        Me.gdRight.Name = "gdRight"
        Me.gdRight.Size = New System.Drawing.Size(355, 122)
        Me.gdRight.TabIndex = 4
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
        Me.gvRight.OptionsBehavior.Editable = False
        Me.gvRight.OptionsCustomization.AllowColumnMoving = False
        Me.gvRight.OptionsCustomization.AllowFilter = False
        Me.gvRight.OptionsMenu.EnableColumnMenu = False
        Me.gvRight.OptionsMenu.EnableFooterMenu = False
        Me.gvRight.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvRight.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvRight.OptionsView.ColumnAutoWidth = False
        Me.gvRight.OptionsView.ShowFilterPanel = False
        Me.gvRight.OptionsView.ShowGroupPanel = False
        Me.gvRight.OptionsView.ShowHorzLines = False
        Me.gvRight.OptionsView.ShowIndicator = False
        Me.gvRight.OptionsView.ShowVertLines = False
        '
        'tabctrlUG
        '
        Me.tabctrlUG.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabctrlUG.Appearance.Options.UseBackColor = True
        Me.tabctrlUG.Location = New System.Drawing.Point(5, 6)
        Me.tabctrlUG.Name = "tabctrlUG"
        Me.tabctrlUG.SelectedTabPage = Me.tabUser
        Me.tabctrlUG.Size = New System.Drawing.Size(132, 145)
        Me.tabctrlUG.TabIndex = 0
        Me.tabctrlUG.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabUser, Me.tabGroup})
        '
        'tabUser
        '
        Me.tabUser.Appearance.PageClient.BackColor = System.Drawing.Color.WhiteSmoke
        Me.tabUser.Appearance.PageClient.Options.UseBackColor = True
        Me.tabUser.Controls.Add(Me.ilbxUser)
        Me.tabUser.Name = "tabUser"
        Me.tabUser.Size = New System.Drawing.Size(123, 115)
        Me.tabUser.Text = "&User"
        '
        'ilbxUser
        '
        Me.ilbxUser.ImageList = Me.imgUser
        Me.ilbxUser.ItemHeight = 18
        Me.ilbxUser.Location = New System.Drawing.Point(4, 4)
        Me.ilbxUser.Name = "ilbxUser"
        Me.ilbxUser.Size = New System.Drawing.Size(116, 108)
        Me.ilbxUser.TabIndex = 1
        '
        'imgUser
        '
        Me.imgUser.ImageStream = CType(resources.GetObject("imgUser.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'tabGroup
        '
        Me.tabGroup.Controls.Add(Me.ilbxGroup)
        Me.tabGroup.Name = "tabGroup"
        Me.tabGroup.Size = New System.Drawing.Size(123, 115)
        Me.tabGroup.Text = "&Group"
        '
        'ilbxGroup
        '
        Me.ilbxGroup.ImageList = Me.imgUser
        Me.ilbxGroup.ItemHeight = 18
        Me.ilbxGroup.Location = New System.Drawing.Point(4, 4)
        Me.ilbxGroup.Name = "ilbxGroup"
        Me.ilbxGroup.Size = New System.Drawing.Size(116, 108)
        Me.ilbxGroup.TabIndex = 2
        '
        'cmdAdd
        '
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.ImageAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.cmdAdd.Location = New System.Drawing.Point(288, 152)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(64, 25)
        Me.cmdAdd.TabIndex = 2
        Me.cmdAdd.Text = "Add"
        Me.cmdAdd.ToolTip = "Select appropriate rights for this user or group and click this button to assign the rights"
        '
        'tabpageAud
        '
        Me.tabpageAud.Controls.Add(Me.ChkAuditSub)
        Me.tabpageAud.Controls.Add(Me.pnlAuditSetting)
        Me.tabpageAud.Controls.Add(Me.chkSubsettings)
        Me.tabpageAud.Name = "tabpageAud"
        Me.tabpageAud.Size = New System.Drawing.Size(363, 330)
        Me.tabpageAud.Text = "A&udit Settings"
        '
        'ChkAuditSub
        '
        Me.ChkAuditSub.Location = New System.Drawing.Point(288, 304)
        Me.ChkAuditSub.Name = "ChkAuditSub"
        Me.ChkAuditSub.Properties.Caption = "~`"
        Me.ChkAuditSub.Size = New System.Drawing.Size(149, 19)
        Me.ChkAuditSub.TabIndex = 26
        Me.ChkAuditSub.Visible = False
        '
        'pnlAuditSetting
        '
        Me.pnlAuditSetting.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlAuditSetting.Appearance.Options.UseBackColor = True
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
        Me.pnlAuditSetting.Location = New System.Drawing.Point(5, 6)
        Me.pnlAuditSetting.Name = "pnlAuditSetting"
        Me.pnlAuditSetting.Size = New System.Drawing.Size(353, 298)
        Me.pnlAuditSetting.TabIndex = 0
        Me.pnlAuditSetting.Text = "Audit Setting"
        '
        'lblAuditEvents
        '
        Me.lblAuditEvents.BackColor = System.Drawing.Color.Transparent
        Me.lblAuditEvents.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblAuditEvents.ForeColor = System.Drawing.Color.Black
        Me.lblAuditEvents.Location = New System.Drawing.Point(12, 8)
        Me.lblAuditEvents.Name = "lblAuditEvents"
        Me.lblAuditEvents.Size = New System.Drawing.Size(328, 16)
        Me.lblAuditEvents.TabIndex = 21
        Me.lblAuditEvents.Text = "Select all events that you would like to be logged for this object."
        '
        'chkScanned
        '
        Me.chkScanned.Location = New System.Drawing.Point(296, 312)
        Me.chkScanned.Name = "chkScanned"
        Me.chkScanned.Properties.Caption = "Scanned"
        Me.chkScanned.Size = New System.Drawing.Size(88, 19)
        Me.chkScanned.TabIndex = 20
        Me.chkScanned.Visible = False
        '
        'ChkAudit
        '
        Me.ChkAudit.Location = New System.Drawing.Point(184, 104)
        Me.ChkAudit.Name = "ChkAudit"
        Me.ChkAudit.Properties.Caption = "Audit Settings Change"
        Me.ChkAudit.Size = New System.Drawing.Size(136, 19)
        Me.ChkAudit.TabIndex = 10
        '
        'chkVersion
        '
        Me.chkVersion.Location = New System.Drawing.Point(184, 80)
        Me.chkVersion.Name = "chkVersion"
        Me.chkVersion.Properties.Caption = "Version"
        Me.chkVersion.Size = New System.Drawing.Size(104, 19)
        Me.chkVersion.TabIndex = 9
        '
        'chkView
        '
        Me.chkView.Location = New System.Drawing.Point(32, 80)
        Me.chkView.Name = "chkView"
        Me.chkView.Properties.Caption = "View"
        Me.chkView.Size = New System.Drawing.Size(88, 19)
        Me.chkView.TabIndex = 1
        '
        'chkRoute
        '
        Me.chkRoute.Location = New System.Drawing.Point(32, 152)
        Me.chkRoute.Name = "chkRoute"
        Me.chkRoute.Properties.Caption = "Route"
        Me.chkRoute.Size = New System.Drawing.Size(88, 19)
        Me.chkRoute.TabIndex = 4
        '
        'chkRestore
        '
        Me.chkRestore.Location = New System.Drawing.Point(184, 224)
        Me.chkRestore.Name = "chkRestore"
        Me.chkRestore.Properties.Caption = "Restore from Recycle Bin"
        Me.chkRestore.Size = New System.Drawing.Size(152, 19)
        Me.chkRestore.TabIndex = 15
        '
        'chkRename
        '
        Me.chkRename.Location = New System.Drawing.Point(32, 176)
        Me.chkRename.Name = "chkRename"
        Me.chkRename.Properties.Caption = "Rename"
        Me.chkRename.Size = New System.Drawing.Size(75, 19)
        Me.chkRename.TabIndex = 5
        '
        'chkPerDeleted
        '
        Me.chkPerDeleted.Location = New System.Drawing.Point(184, 248)
        Me.chkPerDeleted.Name = "chkPerDeleted"
        Me.chkPerDeleted.Properties.Caption = "Delete from Recycle Bin"
        Me.chkPerDeleted.Size = New System.Drawing.Size(136, 19)
        Me.chkPerDeleted.TabIndex = 16
        '
        'chkProfile
        '
        Me.chkProfile.Location = New System.Drawing.Point(184, 128)
        Me.chkProfile.Name = "chkProfile"
        Me.chkProfile.Properties.Caption = "Profile Change"
        Me.chkProfile.Size = New System.Drawing.Size(104, 19)
        Me.chkProfile.TabIndex = 11
        '
        'chkMoved2Trash
        '
        Me.chkMoved2Trash.Location = New System.Drawing.Point(184, 200)
        Me.chkMoved2Trash.Name = "chkMoved2Trash"
        Me.chkMoved2Trash.Properties.Caption = "Delete"
        Me.chkMoved2Trash.Size = New System.Drawing.Size(128, 19)
        Me.chkMoved2Trash.TabIndex = 14
        '
        'chkCheckedout
        '
        Me.chkCheckedout.Location = New System.Drawing.Point(32, 248)
        Me.chkCheckedout.Name = "chkCheckedout"
        Me.chkCheckedout.Properties.Caption = "Check Out"
        Me.chkCheckedout.Size = New System.Drawing.Size(112, 19)
        Me.chkCheckedout.TabIndex = 8
        '
        'chkMove
        '
        Me.chkMove.Location = New System.Drawing.Point(32, 200)
        Me.chkMove.Name = "chkMove"
        Me.chkMove.Properties.Caption = "Move"
        Me.chkMove.Size = New System.Drawing.Size(112, 19)
        Me.chkMove.TabIndex = 6
        '
        'chkCopy
        '
        Me.chkCopy.Location = New System.Drawing.Point(32, 128)
        Me.chkCopy.Name = "chkCopy"
        Me.chkCopy.Properties.Caption = "Copy"
        Me.chkCopy.Size = New System.Drawing.Size(112, 19)
        Me.chkCopy.TabIndex = 3
        '
        'chkCheckedin
        '
        Me.chkCheckedin.Location = New System.Drawing.Point(32, 224)
        Me.chkCheckedin.Name = "chkCheckedin"
        Me.chkCheckedin.Properties.Caption = "Check In"
        Me.chkCheckedin.Size = New System.Drawing.Size(112, 19)
        Me.chkCheckedin.TabIndex = 7
        '
        'chkChangedOwner
        '
        Me.chkChangedOwner.Location = New System.Drawing.Point(184, 176)
        Me.chkChangedOwner.Name = "chkChangedOwner"
        Me.chkChangedOwner.Properties.Caption = "Owner Change"
        Me.chkChangedOwner.Size = New System.Drawing.Size(112, 19)
        Me.chkChangedOwner.TabIndex = 13
        '
        'chkSecurity
        '
        Me.chkSecurity.Location = New System.Drawing.Point(184, 152)
        Me.chkSecurity.Name = "chkSecurity"
        Me.chkSecurity.Properties.Caption = "Security Change"
        Me.chkSecurity.Size = New System.Drawing.Size(112, 19)
        Me.chkSecurity.TabIndex = 12
        '
        'chkAdd
        '
        Me.chkAdd.Location = New System.Drawing.Point(32, 104)
        Me.chkAdd.Name = "chkAdd"
        Me.chkAdd.Properties.Caption = "Import/Scan"
        Me.chkAdd.Size = New System.Drawing.Size(112, 19)
        Me.chkAdd.TabIndex = 2
        '
        'chkAll
        '
        Me.chkAll.Location = New System.Drawing.Point(11, 40)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Properties.Caption = "Select all events/flags"
        Me.chkAll.Size = New System.Drawing.Size(141, 19)
        Me.chkAll.TabIndex = 0
        '
        'chkSubsettings
        '
        Me.chkSubsettings.Location = New System.Drawing.Point(8, 304)
        Me.chkSubsettings.Name = "chkSubsettings"
        Me.chkSubsettings.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkSubsettings.Properties.Appearance.Options.UseFont = True
        Me.chkSubsettings.Properties.Caption = "Apply to subfolders and files"
        Me.chkSubsettings.Size = New System.Drawing.Size(184, 19)
        Me.chkSubsettings.TabIndex = 17
        '
        'tabColumnChoser
        '
        Me.tabColumnChoser.Controls.Add(Me.grpDefProp)
        Me.tabColumnChoser.Controls.Add(Me.grpAssgProp)
        Me.tabColumnChoser.Controls.Add(Me.chkSubFolder)
        Me.tabColumnChoser.Controls.Add(Me.cmdRemoveAll)
        Me.tabColumnChoser.Controls.Add(Me.cmdRemoveProperty)
        Me.tabColumnChoser.Controls.Add(Me.cmdAddAll)
        Me.tabColumnChoser.Controls.Add(Me.cmdAddProperty)
        Me.tabColumnChoser.Controls.Add(Me.cmdDown)
        Me.tabColumnChoser.Controls.Add(Me.cmdUp)
        Me.tabColumnChoser.Controls.Add(Me.ChkPropertyDisplay)
        Me.tabColumnChoser.Name = "tabColumnChoser"
        Me.tabColumnChoser.Size = New System.Drawing.Size(363, 330)
        Me.tabColumnChoser.Text = "&Fields"
        '
        'grpDefProp
        '
        Me.grpDefProp.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpDefProp.Appearance.Options.UseBackColor = True
        Me.grpDefProp.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpDefProp.Controls.Add(Me.gdAvailProp)
        Me.grpDefProp.Controls.Add(Me.gdDefCol)
        Me.grpDefProp.Location = New System.Drawing.Point(7, 29)
        Me.grpDefProp.Name = "grpDefProp"
        Me.grpDefProp.Size = New System.Drawing.Size(146, 278)
        Me.grpDefProp.TabIndex = 40
        Me.grpDefProp.Text = "GroupControl1"
        '
        'gdAvailProp
        '
        Me.gdAvailProp.EmbeddedNavigator.Name = ""
        Me.gdAvailProp.Location = New System.Drawing.Point(10, 134)
        Me.gdAvailProp.MainView = Me.gvAvailProp
        Me.gdAvailProp.Name = "gdAvailProp"
        Me.gdAvailProp.Size = New System.Drawing.Size(130, 134)
        Me.gdAvailProp.TabIndex = 37
        Me.gdAvailProp.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAvailProp})
        '
        'gvAvailProp
        '
        Me.gvAvailProp.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvAvailProp.GridControl = Me.gdAvailProp
        Me.gvAvailProp.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
        Me.gvAvailProp.Name = "gvAvailProp"
        Me.gvAvailProp.OptionsBehavior.Editable = False
        Me.gvAvailProp.OptionsCustomization.AllowColumnMoving = False
        Me.gvAvailProp.OptionsCustomization.AllowFilter = False
        Me.gvAvailProp.OptionsMenu.EnableColumnMenu = False
        Me.gvAvailProp.OptionsMenu.EnableFooterMenu = False
        Me.gvAvailProp.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvAvailProp.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvAvailProp.OptionsView.ColumnAutoWidth = False
        Me.gvAvailProp.OptionsView.ShowFilterPanel = False
        Me.gvAvailProp.OptionsView.ShowGroupPanel = False
        Me.gvAvailProp.OptionsView.ShowHorzLines = False
        Me.gvAvailProp.OptionsView.ShowIndicator = False
        Me.gvAvailProp.OptionsView.ShowVertLines = False
        '
        'gdDefCol
        '
        Me.gdDefCol.EmbeddedNavigator.Name = ""
        Me.gdDefCol.Location = New System.Drawing.Point(10, 5)
        Me.gdDefCol.MainView = Me.gvDefCol
        Me.gdDefCol.Name = "gdDefCol"
        Me.gdDefCol.Size = New System.Drawing.Size(130, 125)
        Me.gdDefCol.TabIndex = 36
        Me.gdDefCol.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvDefCol})
        '
        'gvDefCol
        '
        Me.gvDefCol.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn2})
        Me.gvDefCol.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvDefCol.GridControl = Me.gdDefCol
        Me.gvDefCol.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
        Me.gvDefCol.Name = "gvDefCol"
        Me.gvDefCol.OptionsBehavior.Editable = False
        Me.gvDefCol.OptionsCustomization.AllowColumnMoving = False
        Me.gvDefCol.OptionsCustomization.AllowFilter = False
        Me.gvDefCol.OptionsLayout.Columns.AddNewColumns = False
        Me.gvDefCol.OptionsMenu.EnableColumnMenu = False
        Me.gvDefCol.OptionsMenu.EnableFooterMenu = False
        Me.gvDefCol.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvDefCol.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvDefCol.OptionsView.ColumnAutoWidth = False
        Me.gvDefCol.OptionsView.ShowFilterPanel = False
        Me.gvDefCol.OptionsView.ShowGroupPanel = False
        Me.gvDefCol.OptionsView.ShowHorzLines = False
        Me.gvDefCol.OptionsView.ShowIndicator = False
        Me.gvDefCol.OptionsView.ShowVertLines = False
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "GridColumn2"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.Width = 193
        '
        'grpAssgProp
        '
        Me.grpAssgProp.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpAssgProp.Appearance.Options.UseBackColor = True
        Me.grpAssgProp.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.grpAssgProp.Controls.Add(Me.gdAssgProp)
        Me.grpAssgProp.Location = New System.Drawing.Point(191, 29)
        Me.grpAssgProp.Name = "grpAssgProp"
        Me.grpAssgProp.Size = New System.Drawing.Size(143, 278)
        Me.grpAssgProp.TabIndex = 39
        Me.grpAssgProp.Text = "GroupControl1"
        '
        'gdAssgProp
        '
        Me.gdAssgProp.EmbeddedNavigator.Name = ""
        Me.gdAssgProp.Location = New System.Drawing.Point(7, 8)
        Me.gdAssgProp.MainView = Me.gvAssgProp
        Me.gdAssgProp.Name = "gdAssgProp"
        Me.gdAssgProp.Size = New System.Drawing.Size(130, 263)
        Me.gdAssgProp.TabIndex = 38
        Me.gdAssgProp.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvAssgProp})
        '
        'gvAssgProp
        '
        Me.gvAssgProp.GridControl = Me.gdAssgProp
        Me.gvAssgProp.Name = "gvAssgProp"
        Me.gvAssgProp.OptionsBehavior.Editable = False
        Me.gvAssgProp.OptionsCustomization.AllowColumnMoving = False
        Me.gvAssgProp.OptionsCustomization.AllowFilter = False
        Me.gvAssgProp.OptionsCustomization.AllowSort = False
        Me.gvAssgProp.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvAssgProp.OptionsView.ShowFilterPanel = False
        Me.gvAssgProp.OptionsView.ShowGroupPanel = False
        Me.gvAssgProp.OptionsView.ShowHorzLines = False
        Me.gvAssgProp.OptionsView.ShowIndicator = False
        Me.gvAssgProp.OptionsView.ShowVertLines = False
        '
        'chkSubFolder
        '
        Me.chkSubFolder.Location = New System.Drawing.Point(17, 308)
        Me.chkSubFolder.Name = "chkSubFolder"
        Me.chkSubFolder.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkSubFolder.Properties.Appearance.Options.UseFont = True
        Me.chkSubFolder.Properties.Caption = "Apply to subfolders"
        Me.chkSubFolder.Size = New System.Drawing.Size(184, 19)
        Me.chkSubFolder.TabIndex = 34
        '
        'cmdRemoveAll
        '
        Me.cmdRemoveAll.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdRemoveAll.Appearance.Options.UseForeColor = True
        Me.cmdRemoveAll.Location = New System.Drawing.Point(153, 258)
        Me.cmdRemoveAll.Name = "cmdRemoveAll"
        Me.cmdRemoveAll.Size = New System.Drawing.Size(36, 25)
        Me.cmdRemoveAll.TabIndex = 31
        Me.cmdRemoveAll.Text = "<<"
        Me.cmdRemoveAll.Visible = False
        '
        'cmdRemoveProperty
        '
        Me.cmdRemoveProperty.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdRemoveProperty.Appearance.Options.UseForeColor = True
        Me.cmdRemoveProperty.Location = New System.Drawing.Point(153, 184)
        Me.cmdRemoveProperty.Name = "cmdRemoveProperty"
        Me.cmdRemoveProperty.Size = New System.Drawing.Size(36, 25)
        Me.cmdRemoveProperty.TabIndex = 30
        Me.cmdRemoveProperty.Text = "<"
        '
        'cmdAddAll
        '
        Me.cmdAddAll.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdAddAll.Appearance.Options.UseForeColor = True
        Me.cmdAddAll.Location = New System.Drawing.Point(153, 88)
        Me.cmdAddAll.Name = "cmdAddAll"
        Me.cmdAddAll.Size = New System.Drawing.Size(36, 25)
        Me.cmdAddAll.TabIndex = 29
        Me.cmdAddAll.Text = ">>"
        Me.cmdAddAll.Visible = False
        '
        'cmdAddProperty
        '
        Me.cmdAddProperty.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdAddProperty.Appearance.Options.UseForeColor = True
        Me.cmdAddProperty.Location = New System.Drawing.Point(153, 153)
        Me.cmdAddProperty.Name = "cmdAddProperty"
        Me.cmdAddProperty.Size = New System.Drawing.Size(36, 25)
        Me.cmdAddProperty.TabIndex = 28
        Me.cmdAddProperty.Text = ">"
        '
        'cmdDown
        '
        Me.cmdDown.Image = CType(resources.GetObject("cmdDown.Image"), System.Drawing.Image)
        Me.cmdDown.Location = New System.Drawing.Point(335, 184)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(24, 32)
        Me.cmdDown.TabIndex = 27
        Me.cmdDown.ToolTip = "Move Down"
        '
        'cmdUp
        '
        Me.cmdUp.Image = CType(resources.GetObject("cmdUp.Image"), System.Drawing.Image)
        Me.cmdUp.Location = New System.Drawing.Point(335, 144)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(24, 32)
        Me.cmdUp.TabIndex = 26
        Me.cmdUp.ToolTip = "Move Up"
        '
        'ChkPropertyDisplay
        '
        Me.ChkPropertyDisplay.AutoSize = True
        Me.ChkPropertyDisplay.Location = New System.Drawing.Point(17, 12)
        Me.ChkPropertyDisplay.Name = "ChkPropertyDisplay"
        Me.ChkPropertyDisplay.Size = New System.Drawing.Size(105, 17)
        Me.ChkPropertyDisplay.TabIndex = 23
        Me.ChkPropertyDisplay.Text = "Customize Fields"
        Me.ChkPropertyDisplay.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.ImageAlignment = DevExpress.Utils.HorzAlignment.Default
        Me.cmdOk.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdOk.Location = New System.Drawing.Point(139, 373)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 25)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(219, 373)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Cancel"
        '
        'CmdApply
        '
        Me.CmdApply.Location = New System.Drawing.Point(299, 373)
        Me.CmdApply.Name = "CmdApply"
        Me.CmdApply.Size = New System.Drawing.Size(75, 25)
        Me.CmdApply.TabIndex = 3
        Me.CmdApply.Text = "&Apply"
        '
        'imgDIcon
        '
        Me.imgDIcon.ImageSize = New System.Drawing.Size(28, 28)
        Me.imgDIcon.ImageStream = CType(resources.GetObject("imgDIcon.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'imglist
        '
        Me.imglist.ImageStream = CType(resources.GetObject("imglist.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "GridColumn1"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 0
        '
        'frmEditCabinetFolder
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(378, 405)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.CmdApply)
        Me.Controls.Add(Me.tabctrlNew)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditCabinetFolder"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmEditCabinetFolder"
        CType(Me.tabctrlNew, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabctrlNew.ResumeLayout(False)
        Me.tabPageGeneral.ResumeLayout(False)
        Me.tabPageGeneral.PerformLayout()
        CType(Me.hkLinkTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictFolfil, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpagProf.ResumeLayout(False)
        CType(Me.cmbProfile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProfileSub.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvprofile1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxFolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpageSec.ResumeLayout(False)
        CType(Me.chkSecSub.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSecurity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSecurity.ResumeLayout(False)
        CType(Me.clboxRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabctrlUG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabctrlUG.ResumeLayout(False)
        Me.tabUser.ResumeLayout(False)
        CType(Me.ilbxUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabGroup.ResumeLayout(False)
        CType(Me.ilbxGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpageAud.ResumeLayout(False)
        CType(Me.ChkAuditSub.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlAuditSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAuditSetting.ResumeLayout(False)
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
        CType(Me.chkSubsettings.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.chkSubFolder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgDIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imglist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblAudit As System.Windows.Forms.Label
    ''' <summary>
    ''' Public, so code outside this form can read or set the Fields tab's "Apply to subfolders"
    ''' check box.
    ''' </summary>
    Public WithEvents chkSubFolder As DevExpress.XtraEditors.CheckEdit
End Class
End Namespace
