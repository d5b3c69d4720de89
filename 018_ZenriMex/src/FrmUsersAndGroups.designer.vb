Partial Class FrmUsersAndGroups
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmUsersAndGroups))
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.tcUserAndGroup = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPageUserLog = New DevExpress.XtraTab.XtraTabPage()
        Me.DvUserLog = New DVUser.DVUserLog()
        Me.XtraTabPageUsers = New DevExpress.XtraTab.XtraTabPage()
        Me.tcUsers = New DevExpress.XtraTab.XtraTabControl()
        Me.tpAllUsers = New DevExpress.XtraTab.XtraTabPage()
        Me.PanelControl9 = New DevExpress.XtraEditors.PanelControl()
        Me.dlUser = New dvListExportAs.dvListExportas()
        Me.gdUsers = New DevExpress.XtraGrid.GridControl()
        Me.gvUsers = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblNormalUserCntAns = New DevExpress.XtraEditors.LabelControl()
        Me.lblNormalUserCnt = New DevExpress.XtraEditors.LabelControl()
        Me.cmdAddUser = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditUser = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDeleteUser = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl()
        Me.tpADUsers = New DevExpress.XtraTab.XtraTabPage()
        Me.PanelControl12 = New DevExpress.XtraEditors.PanelControl()
        Me.dlADUser = New dvListExportAs.dvListExportas()
        Me.gdADUsers = New DevExpress.XtraGrid.GridControl()
        Me.gvADUsers = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblNormalADUserCntAns = New DevExpress.XtraEditors.LabelControl()
        Me.lblNormalADUserCnt = New DevExpress.XtraEditors.LabelControl()
        Me.cmdAddADUsers = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl4 = New DevExpress.XtraEditors.PanelControl()
        Me.XtraTabPageExternalUsers = New DevExpress.XtraTab.XtraTabPage()
        Me.PanelControl16 = New DevExpress.XtraEditors.PanelControl()
        Me.dlExtUser = New dvListExportAs.dvListExportas()
        Me.gdExtUser = New DevExpress.XtraGrid.GridControl()
        Me.gvExtUser = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblExtUserCntAns = New DevExpress.XtraEditors.LabelControl()
        Me.lblExtUserCnt = New DevExpress.XtraEditors.LabelControl()
        Me.btnNewExtUser = New DevExpress.XtraEditors.SimpleButton()
        Me.btnExditExtUser = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDelExtUser = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl5 = New DevExpress.XtraEditors.PanelControl()
        Me.XtraTabPageConcurrentUser = New DevExpress.XtraTab.XtraTabPage()
        Me.tpConcAllUser = New DevExpress.XtraTab.XtraTabControl()
        Me.tcConcUsers = New DevExpress.XtraTab.XtraTabPage()
        Me.PanelControl21 = New DevExpress.XtraEditors.PanelControl()
        Me.dlConcUser = New dvListExportAs.dvListExportas()
        Me.gdConcUser = New DevExpress.XtraGrid.GridControl()
        Me.gvConcUser = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblConcUserCntAns = New DevExpress.XtraEditors.LabelControl()
        Me.lblConcUserCnt = New DevExpress.XtraEditors.LabelControl()
        Me.btnConcNew = New DevExpress.XtraEditors.SimpleButton()
        Me.btnConcEdit = New DevExpress.XtraEditors.SimpleButton()
        Me.btnConcDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl8 = New DevExpress.XtraEditors.PanelControl()
        Me.tpConcADUser = New DevExpress.XtraTab.XtraTabPage()
        Me.PanelControl22 = New DevExpress.XtraEditors.PanelControl()
        Me.dlConcADUser = New dvListExportAs.dvListExportas()
        Me.gdConcADUser = New DevExpress.XtraGrid.GridControl()
        Me.gvConcADUser = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblConcADUserCntAns = New DevExpress.XtraEditors.LabelControl()
        Me.lblConcADUserCnt = New DevExpress.XtraEditors.LabelControl()
        Me.btnConcActAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl6 = New DevExpress.XtraEditors.PanelControl()
        Me.XtraTabPageGroups = New DevExpress.XtraTab.XtraTabPage()
        Me.PanelControl15 = New DevExpress.XtraEditors.PanelControl()
        Me.dlGroup = New dvListExportAs.dvListExportas()
        Me.gdGroup = New DevExpress.XtraGrid.GridControl()
        Me.gvGroup = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gvIndex = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.cmdAddGroup = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdEditGroup = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdDeleteGroup = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl7 = New DevExpress.XtraEditors.PanelControl()
        Me.XtraTabPageADSetting = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlADSetting = New DevExpress.XtraEditors.PanelControl()
        Me.AdConfigUserControl1 = New DVUser.ADConfigUserControl()
        Me.XtraTabPageUserDefaults = New DevExpress.XtraTab.XtraTabPage()
        Me.DvUserDefaults1 = New dvUserDefaults.dvUserDefaults()
        Me.XtraTabPageLoginSettings = New DevExpress.XtraTab.XtraTabPage()
        Me.DvLoginAttempts1 = New DVUser.dvLoginAttempts()
        Me.NavBarControl1 = New DevExpress.XtraNavBar.NavBarControl()
        Me.NBGUsers = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NbitemUser = New DevExpress.XtraNavBar.NavBarItem()
        Me.NbitemGroup = New DevExpress.XtraNavBar.NavBarItem()
        Me.NbitemAdSettings = New DevExpress.XtraNavBar.NavBarItem()
        Me.NbitemExtUsers = New DevExpress.XtraNavBar.NavBarItem()
        Me.NbitemConcUser = New DevExpress.XtraNavBar.NavBarItem()
        Me.nbItemUserDefaults = New DevExpress.XtraNavBar.NavBarItem()
        Me.NBGConnectedUsers = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NbitemCurrent = New DevExpress.XtraNavBar.NavBarItem()
        Me.NbitemConnLog = New DevExpress.XtraNavBar.NavBarItem()
        Me.NbitemLoginSetting = New DevExpress.XtraNavBar.NavBarItem()
        Me.imgFolder = New DevExpress.Utils.ImageCollection(Me.components)
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.NavBarItem1 = New DevExpress.XtraNavBar.NavBarItem()
        Me.NbitemGroups = New DevExpress.XtraNavBar.NavBarItem()
        Me.NbitemConcurrentUser = New DevExpress.XtraNavBar.NavBarItem()
        Me.NbitemExternalUser = New DevExpress.XtraNavBar.NavBarItem()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.tcUserAndGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcUserAndGroup.SuspendLayout()
        Me.XtraTabPageUserLog.SuspendLayout()
        Me.XtraTabPageUsers.SuspendLayout()
        CType(Me.tcUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcUsers.SuspendLayout()
        Me.tpAllUsers.SuspendLayout()
        CType(Me.PanelControl9, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl9.SuspendLayout()
        CType(Me.gdUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        Me.tpADUsers.SuspendLayout()
        CType(Me.PanelControl12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl12.SuspendLayout()
        CType(Me.gdADUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvADUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl4.SuspendLayout()
        Me.XtraTabPageExternalUsers.SuspendLayout()
        CType(Me.PanelControl16, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl16.SuspendLayout()
        CType(Me.gdExtUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvExtUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl5.SuspendLayout()
        Me.XtraTabPageConcurrentUser.SuspendLayout()
        CType(Me.tpConcAllUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpConcAllUser.SuspendLayout()
        Me.tcConcUsers.SuspendLayout()
        CType(Me.PanelControl21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl21.SuspendLayout()
        CType(Me.gdConcUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvConcUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl8.SuspendLayout()
        Me.tpConcADUser.SuspendLayout()
        CType(Me.PanelControl22, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl22.SuspendLayout()
        CType(Me.gdConcADUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvConcADUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl6.SuspendLayout()
        Me.XtraTabPageGroups.SuspendLayout()
        CType(Me.PanelControl15, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl15.SuspendLayout()
        CType(Me.gdGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl7.SuspendLayout()
        Me.XtraTabPageADSetting.SuspendLayout()
        CType(Me.pnlADSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlADSetting.SuspendLayout()
        Me.XtraTabPageUserDefaults.SuspendLayout()
        Me.XtraTabPageLoginSettings.SuspendLayout()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.PanelControl2)
        Me.PanelControl1.Controls.Add(Me.NavBarControl1)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'PanelControl2
        '
        Me.PanelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl2.Controls.Add(Me.tcUserAndGroup)
        resources.ApplyResources(Me.PanelControl2, "PanelControl2")
        Me.PanelControl2.Name = "PanelControl2"
        '
        'tcUserAndGroup
        '
        resources.ApplyResources(Me.tcUserAndGroup, "tcUserAndGroup")
        Me.tcUserAndGroup.Name = "tcUserAndGroup"
        Me.tcUserAndGroup.SelectedTabPage = Me.XtraTabPageUserLog
        Me.tcUserAndGroup.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPageUsers, Me.XtraTabPageExternalUsers, Me.XtraTabPageConcurrentUser, Me.XtraTabPageGroups, Me.XtraTabPageADSetting, Me.XtraTabPageUserDefaults, Me.XtraTabPageLoginSettings, Me.XtraTabPageUserLog})
        '
        'XtraTabPageUserLog
        '
        Me.XtraTabPageUserLog.Controls.Add(Me.DvUserLog)
        resources.ApplyResources(Me.XtraTabPageUserLog, "XtraTabPageUserLog")
        Me.XtraTabPageUserLog.Name = "XtraTabPageUserLog"
        '
        'DvUserLog
        '
        resources.ApplyResources(Me.DvUserLog, "DvUserLog")
        Me.DvUserLog.ConnectionString = ""
        Me.DvUserLog.ControlUseAt = DVUser.DVUserModule.UseAt.Single
        Me.DvUserLog.Name = "DvUserLog"
        Me.DvUserLog.ScaleFactor = 1.0!
        '
        'XtraTabPageUsers
        '
        Me.XtraTabPageUsers.Controls.Add(Me.tcUsers)
        Me.XtraTabPageUsers.Name = "XtraTabPageUsers"
        resources.ApplyResources(Me.XtraTabPageUsers, "XtraTabPageUsers")
        '
        'tcUsers
        '
        resources.ApplyResources(Me.tcUsers, "tcUsers")
        Me.tcUsers.Name = "tcUsers"
        Me.tcUsers.SelectedTabPage = Me.tpAllUsers
        Me.tcUsers.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpAllUsers, Me.tpADUsers})
        '
        'tpAllUsers
        '
        Me.tpAllUsers.Controls.Add(Me.PanelControl9)
        Me.tpAllUsers.Controls.Add(Me.PanelControl3)
        Me.tpAllUsers.Name = "tpAllUsers"
        resources.ApplyResources(Me.tpAllUsers, "tpAllUsers")
        Me.tpAllUsers.Tag = "Users"
        '
        'PanelControl9
        '
        Me.PanelControl9.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl9.Controls.Add(Me.dlUser)
        Me.PanelControl9.Controls.Add(Me.lblNormalUserCntAns)
        Me.PanelControl9.Controls.Add(Me.lblNormalUserCnt)
        Me.PanelControl9.Controls.Add(Me.cmdAddUser)
        Me.PanelControl9.Controls.Add(Me.cmdEditUser)
        Me.PanelControl9.Controls.Add(Me.cmdDeleteUser)
        resources.ApplyResources(Me.PanelControl9, "PanelControl9")
        Me.PanelControl9.Name = "PanelControl9"
        '
        'dlUser
        '
        Me.dlUser.ExpandAll = False
        Me.dlUser.ExportFileName = "User"
        Me.dlUser.GrdPrint = Me.gdUsers
        resources.ApplyResources(Me.dlUser, "dlUser")
        Me.dlUser.Name = "dlUser"
        '
        'gdUsers
        '
        resources.ApplyResources(Me.gdUsers, "gdUsers")
        Me.gdUsers.MainView = Me.gvUsers
        Me.gdUsers.Name = "gdUsers"
        Me.gdUsers.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvUsers})
        '
        'gvUsers
        '
        Me.gvUsers.GridControl = Me.gdUsers
        Me.gvUsers.Name = "gvUsers"
        Me.gvUsers.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvUsers.OptionsBehavior.Editable = False
        Me.gvUsers.OptionsCustomization.AllowColumnMoving = False
        Me.gvUsers.OptionsMenu.EnableColumnMenu = False
        Me.gvUsers.OptionsMenu.EnableFooterMenu = False
        Me.gvUsers.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvUsers.OptionsNavigation.UseTabKey = False
        Me.gvUsers.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvUsers.OptionsView.ColumnAutoWidth = False
        Me.gvUsers.OptionsView.ShowGroupPanel = False
        Me.gvUsers.OptionsView.ShowIndicator = False
        '
        'lblNormalUserCntAns
        '
        resources.ApplyResources(Me.lblNormalUserCntAns, "lblNormalUserCntAns")
        Me.lblNormalUserCntAns.Name = "lblNormalUserCntAns"
        '
        'lblNormalUserCnt
        '
        resources.ApplyResources(Me.lblNormalUserCnt, "lblNormalUserCnt")
        Me.lblNormalUserCnt.Name = "lblNormalUserCnt"
        '
        'cmdAddUser
        '
        resources.ApplyResources(Me.cmdAddUser, "cmdAddUser")
        Me.cmdAddUser.Name = "cmdAddUser"
        '
        'cmdEditUser
        '
        resources.ApplyResources(Me.cmdEditUser, "cmdEditUser")
        Me.cmdEditUser.Name = "cmdEditUser"
        '
        'cmdDeleteUser
        '
        resources.ApplyResources(Me.cmdDeleteUser, "cmdDeleteUser")
        Me.cmdDeleteUser.Name = "cmdDeleteUser"
        '
        'PanelControl3
        '
        Me.PanelControl3.Controls.Add(Me.gdUsers)
        resources.ApplyResources(Me.PanelControl3, "PanelControl3")
        Me.PanelControl3.Name = "PanelControl3"
        '
        'tpADUsers
        '
        Me.tpADUsers.Controls.Add(Me.PanelControl12)
        Me.tpADUsers.Controls.Add(Me.PanelControl4)
        Me.tpADUsers.Name = "tpADUsers"
        resources.ApplyResources(Me.tpADUsers, "tpADUsers")
        Me.tpADUsers.Tag = "AD Users"
        '
        'PanelControl12
        '
        Me.PanelControl12.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl12.Controls.Add(Me.dlADUser)
        Me.PanelControl12.Controls.Add(Me.lblNormalADUserCntAns)
        Me.PanelControl12.Controls.Add(Me.lblNormalADUserCnt)
        Me.PanelControl12.Controls.Add(Me.cmdAddADUsers)
        resources.ApplyResources(Me.PanelControl12, "PanelControl12")
        Me.PanelControl12.Name = "PanelControl12"
        '
        'dlADUser
        '
        Me.dlADUser.ExpandAll = False
        Me.dlADUser.ExportFileName = "ADUser"
        Me.dlADUser.GrdPrint = Me.gdADUsers
        resources.ApplyResources(Me.dlADUser, "dlADUser")
        Me.dlADUser.Name = "dlADUser"
        '
        'gdADUsers
        '
        resources.ApplyResources(Me.gdADUsers, "gdADUsers")
        Me.gdADUsers.MainView = Me.gvADUsers
        Me.gdADUsers.Name = "gdADUsers"
        Me.gdADUsers.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvADUsers})
        '
        'gvADUsers
        '
        Me.gvADUsers.GridControl = Me.gdADUsers
        Me.gvADUsers.Name = "gvADUsers"
        Me.gvADUsers.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvADUsers.OptionsBehavior.Editable = False
        Me.gvADUsers.OptionsCustomization.AllowColumnMoving = False
        Me.gvADUsers.OptionsMenu.EnableColumnMenu = False
        Me.gvADUsers.OptionsMenu.EnableFooterMenu = False
        Me.gvADUsers.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvADUsers.OptionsNavigation.UseTabKey = False
        Me.gvADUsers.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvADUsers.OptionsView.ColumnAutoWidth = False
        Me.gvADUsers.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvADUsers.OptionsView.ShowGroupPanel = False
        Me.gvADUsers.OptionsView.ShowIndicator = False
        '
        'lblNormalADUserCntAns
        '
        resources.ApplyResources(Me.lblNormalADUserCntAns, "lblNormalADUserCntAns")
        Me.lblNormalADUserCntAns.Name = "lblNormalADUserCntAns"
        '
        'lblNormalADUserCnt
        '
        resources.ApplyResources(Me.lblNormalADUserCnt, "lblNormalADUserCnt")
        Me.lblNormalADUserCnt.Name = "lblNormalADUserCnt"
        '
        'cmdAddADUsers
        '
        resources.ApplyResources(Me.cmdAddADUsers, "cmdAddADUsers")
        Me.cmdAddADUsers.Name = "cmdAddADUsers"
        '
        'PanelControl4
        '
        Me.PanelControl4.Controls.Add(Me.gdADUsers)
        resources.ApplyResources(Me.PanelControl4, "PanelControl4")
        Me.PanelControl4.Name = "PanelControl4"
        '
        'XtraTabPageExternalUsers
        '
        Me.XtraTabPageExternalUsers.Controls.Add(Me.PanelControl16)
        Me.XtraTabPageExternalUsers.Controls.Add(Me.PanelControl5)
        Me.XtraTabPageExternalUsers.Name = "XtraTabPageExternalUsers"
        resources.ApplyResources(Me.XtraTabPageExternalUsers, "XtraTabPageExternalUsers")
        '
        'PanelControl16
        '
        Me.PanelControl16.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl16.Controls.Add(Me.dlExtUser)
        Me.PanelControl16.Controls.Add(Me.lblExtUserCntAns)
        Me.PanelControl16.Controls.Add(Me.lblExtUserCnt)
        Me.PanelControl16.Controls.Add(Me.btnNewExtUser)
        Me.PanelControl16.Controls.Add(Me.btnExditExtUser)
        Me.PanelControl16.Controls.Add(Me.btnDelExtUser)
        resources.ApplyResources(Me.PanelControl16, "PanelControl16")
        Me.PanelControl16.Name = "PanelControl16"
        '
        'dlExtUser
        '
        Me.dlExtUser.ExpandAll = False
        Me.dlExtUser.ExportFileName = "ExternalUser"
        Me.dlExtUser.GrdPrint = Me.gdExtUser
        resources.ApplyResources(Me.dlExtUser, "dlExtUser")
        Me.dlExtUser.Name = "dlExtUser"
        '
        'gdExtUser
        '
        resources.ApplyResources(Me.gdExtUser, "gdExtUser")
        Me.gdExtUser.MainView = Me.gvExtUser
        Me.gdExtUser.Name = "gdExtUser"
        Me.gdExtUser.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvExtUser})
        '
        'gvExtUser
        '
        Me.gvExtUser.GridControl = Me.gdExtUser
        Me.gvExtUser.Name = "gvExtUser"
        Me.gvExtUser.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvExtUser.OptionsBehavior.Editable = False
        Me.gvExtUser.OptionsCustomization.AllowColumnMoving = False
        Me.gvExtUser.OptionsMenu.EnableColumnMenu = False
        Me.gvExtUser.OptionsMenu.EnableFooterMenu = False
        Me.gvExtUser.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvExtUser.OptionsNavigation.UseTabKey = False
        Me.gvExtUser.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvExtUser.OptionsView.ColumnAutoWidth = False
        Me.gvExtUser.OptionsView.ShowGroupPanel = False
        Me.gvExtUser.OptionsView.ShowIndicator = False
        '
        'lblExtUserCntAns
        '
        resources.ApplyResources(Me.lblExtUserCntAns, "lblExtUserCntAns")
        Me.lblExtUserCntAns.Name = "lblExtUserCntAns"
        '
        'lblExtUserCnt
        '
        resources.ApplyResources(Me.lblExtUserCnt, "lblExtUserCnt")
        Me.lblExtUserCnt.Name = "lblExtUserCnt"
        '
        'btnNewExtUser
        '
        resources.ApplyResources(Me.btnNewExtUser, "btnNewExtUser")
        Me.btnNewExtUser.Name = "btnNewExtUser"
        '
        'btnExditExtUser
        '
        resources.ApplyResources(Me.btnExditExtUser, "btnExditExtUser")
        Me.btnExditExtUser.Name = "btnExditExtUser"
        '
        'btnDelExtUser
        '
        resources.ApplyResources(Me.btnDelExtUser, "btnDelExtUser")
        Me.btnDelExtUser.Name = "btnDelExtUser"
        '
        'PanelControl5
        '
        Me.PanelControl5.Controls.Add(Me.gdExtUser)
        resources.ApplyResources(Me.PanelControl5, "PanelControl5")
        Me.PanelControl5.Name = "PanelControl5"
        '
        'XtraTabPageConcurrentUser
        '
        Me.XtraTabPageConcurrentUser.Controls.Add(Me.tpConcAllUser)
        Me.XtraTabPageConcurrentUser.Name = "XtraTabPageConcurrentUser"
        resources.ApplyResources(Me.XtraTabPageConcurrentUser, "XtraTabPageConcurrentUser")
        '
        'tpConcAllUser
        '
        resources.ApplyResources(Me.tpConcAllUser, "tpConcAllUser")
        Me.tpConcAllUser.Name = "tpConcAllUser"
        Me.tpConcAllUser.SelectedTabPage = Me.tcConcUsers
        Me.tpConcAllUser.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tcConcUsers, Me.tpConcADUser})
        '
        'tcConcUsers
        '
        Me.tcConcUsers.Controls.Add(Me.PanelControl21)
        Me.tcConcUsers.Controls.Add(Me.PanelControl8)
        Me.tcConcUsers.Name = "tcConcUsers"
        resources.ApplyResources(Me.tcConcUsers, "tcConcUsers")
        Me.tcConcUsers.Tag = "Users"
        '
        'PanelControl21
        '
        Me.PanelControl21.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl21.Controls.Add(Me.dlConcUser)
        Me.PanelControl21.Controls.Add(Me.lblConcUserCntAns)
        Me.PanelControl21.Controls.Add(Me.lblConcUserCnt)
        Me.PanelControl21.Controls.Add(Me.btnConcNew)
        Me.PanelControl21.Controls.Add(Me.btnConcEdit)
        Me.PanelControl21.Controls.Add(Me.btnConcDelete)
        resources.ApplyResources(Me.PanelControl21, "PanelControl21")
        Me.PanelControl21.Name = "PanelControl21"
        '
        'dlConcUser
        '
        Me.dlConcUser.ExpandAll = False
        Me.dlConcUser.ExportFileName = "ConcurrentUser"
        Me.dlConcUser.GrdPrint = Me.gdConcUser
        resources.ApplyResources(Me.dlConcUser, "dlConcUser")
        Me.dlConcUser.Name = "dlConcUser"
        '
        'gdConcUser
        '
        resources.ApplyResources(Me.gdConcUser, "gdConcUser")
        Me.gdConcUser.MainView = Me.gvConcUser
        Me.gdConcUser.Name = "gdConcUser"
        Me.gdConcUser.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvConcUser})
        '
        'gvConcUser
        '
        Me.gvConcUser.GridControl = Me.gdConcUser
        Me.gvConcUser.Name = "gvConcUser"
        Me.gvConcUser.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvConcUser.OptionsBehavior.Editable = False
        Me.gvConcUser.OptionsCustomization.AllowColumnMoving = False
        Me.gvConcUser.OptionsMenu.EnableColumnMenu = False
        Me.gvConcUser.OptionsMenu.EnableFooterMenu = False
        Me.gvConcUser.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvConcUser.OptionsNavigation.UseTabKey = False
        Me.gvConcUser.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvConcUser.OptionsView.ColumnAutoWidth = False
        Me.gvConcUser.OptionsView.ShowGroupPanel = False
        Me.gvConcUser.OptionsView.ShowIndicator = False
        '
        'lblConcUserCntAns
        '
        resources.ApplyResources(Me.lblConcUserCntAns, "lblConcUserCntAns")
        Me.lblConcUserCntAns.Name = "lblConcUserCntAns"
        '
        'lblConcUserCnt
        '
        resources.ApplyResources(Me.lblConcUserCnt, "lblConcUserCnt")
        Me.lblConcUserCnt.Name = "lblConcUserCnt"
        '
        'btnConcNew
        '
        resources.ApplyResources(Me.btnConcNew, "btnConcNew")
        Me.btnConcNew.Name = "btnConcNew"
        '
        'btnConcEdit
        '
        resources.ApplyResources(Me.btnConcEdit, "btnConcEdit")
        Me.btnConcEdit.Name = "btnConcEdit"
        '
        'btnConcDelete
        '
        resources.ApplyResources(Me.btnConcDelete, "btnConcDelete")
        Me.btnConcDelete.Name = "btnConcDelete"
        '
        'PanelControl8
        '
        Me.PanelControl8.Controls.Add(Me.gdConcUser)
        resources.ApplyResources(Me.PanelControl8, "PanelControl8")
        Me.PanelControl8.Name = "PanelControl8"
        '
        'tpConcADUser
        '
        Me.tpConcADUser.Controls.Add(Me.PanelControl22)
        Me.tpConcADUser.Controls.Add(Me.PanelControl6)
        Me.tpConcADUser.Name = "tpConcADUser"
        resources.ApplyResources(Me.tpConcADUser, "tpConcADUser")
        Me.tpConcADUser.Tag = "AD Users"
        '
        'PanelControl22
        '
        Me.PanelControl22.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl22.Controls.Add(Me.dlConcADUser)
        Me.PanelControl22.Controls.Add(Me.lblConcADUserCntAns)
        Me.PanelControl22.Controls.Add(Me.lblConcADUserCnt)
        Me.PanelControl22.Controls.Add(Me.btnConcActAdd)
        resources.ApplyResources(Me.PanelControl22, "PanelControl22")
        Me.PanelControl22.Name = "PanelControl22"
        '
        'dlConcADUser
        '
        Me.dlConcADUser.ExpandAll = False
        Me.dlConcADUser.ExportFileName = "ConcurrnetADUser"
        Me.dlConcADUser.GrdPrint = Me.gdConcADUser
        resources.ApplyResources(Me.dlConcADUser, "dlConcADUser")
        Me.dlConcADUser.Name = "dlConcADUser"
        '
        'gdConcADUser
        '
        resources.ApplyResources(Me.gdConcADUser, "gdConcADUser")
        GridLevelNode1.RelationName = "Level1"
        Me.gdConcADUser.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1})
        Me.gdConcADUser.MainView = Me.gvConcADUser
        Me.gdConcADUser.Name = "gdConcADUser"
        Me.gdConcADUser.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvConcADUser})
        '
        'gvConcADUser
        '
        Me.gvConcADUser.GridControl = Me.gdConcADUser
        Me.gvConcADUser.Name = "gvConcADUser"
        Me.gvConcADUser.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvConcADUser.OptionsBehavior.Editable = False
        Me.gvConcADUser.OptionsCustomization.AllowColumnMoving = False
        Me.gvConcADUser.OptionsMenu.EnableColumnMenu = False
        Me.gvConcADUser.OptionsMenu.EnableFooterMenu = False
        Me.gvConcADUser.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvConcADUser.OptionsNavigation.UseTabKey = False
        Me.gvConcADUser.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvConcADUser.OptionsView.ColumnAutoWidth = False
        Me.gvConcADUser.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvConcADUser.OptionsView.ShowGroupPanel = False
        Me.gvConcADUser.OptionsView.ShowIndicator = False
        '
        'lblConcADUserCntAns
        '
        resources.ApplyResources(Me.lblConcADUserCntAns, "lblConcADUserCntAns")
        Me.lblConcADUserCntAns.Name = "lblConcADUserCntAns"
        '
        'lblConcADUserCnt
        '
        resources.ApplyResources(Me.lblConcADUserCnt, "lblConcADUserCnt")
        Me.lblConcADUserCnt.Name = "lblConcADUserCnt"
        '
        'btnConcActAdd
        '
        resources.ApplyResources(Me.btnConcActAdd, "btnConcActAdd")
        Me.btnConcActAdd.Name = "btnConcActAdd"
        '
        'PanelControl6
        '
        Me.PanelControl6.Controls.Add(Me.gdConcADUser)
        resources.ApplyResources(Me.PanelControl6, "PanelControl6")
        Me.PanelControl6.Name = "PanelControl6"
        '
        'XtraTabPageGroups
        '
        Me.XtraTabPageGroups.Controls.Add(Me.PanelControl15)
        Me.XtraTabPageGroups.Controls.Add(Me.PanelControl7)
        Me.XtraTabPageGroups.Name = "XtraTabPageGroups"
        resources.ApplyResources(Me.XtraTabPageGroups, "XtraTabPageGroups")
        '
        'PanelControl15
        '
        Me.PanelControl15.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl15.Controls.Add(Me.dlGroup)
        Me.PanelControl15.Controls.Add(Me.cmdAddGroup)
        Me.PanelControl15.Controls.Add(Me.cmdEditGroup)
        Me.PanelControl15.Controls.Add(Me.cmdDeleteGroup)
        resources.ApplyResources(Me.PanelControl15, "PanelControl15")
        Me.PanelControl15.Name = "PanelControl15"
        '
        'dlGroup
        '
        Me.dlGroup.ExpandAll = False
        Me.dlGroup.ExportFileName = "Group"
        Me.dlGroup.GrdPrint = Me.gdGroup
        resources.ApplyResources(Me.dlGroup, "dlGroup")
        Me.dlGroup.Name = "dlGroup"
        '
        'gdGroup
        '
        resources.ApplyResources(Me.gdGroup, "gdGroup")
        Me.gdGroup.MainView = Me.gvGroup
        Me.gdGroup.Name = "gdGroup"
        Me.gdGroup.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvGroup, Me.gvIndex})
        '
        'gvGroup
        '
        Me.gvGroup.GridControl = Me.gdGroup
        Me.gvGroup.Name = "gvGroup"
        Me.gvGroup.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvGroup.OptionsBehavior.Editable = False
        Me.gvGroup.OptionsCustomization.AllowColumnMoving = False
        Me.gvGroup.OptionsCustomization.AllowFilter = False
        Me.gvGroup.OptionsMenu.EnableColumnMenu = False
        Me.gvGroup.OptionsMenu.EnableFooterMenu = False
        Me.gvGroup.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvGroup.OptionsNavigation.UseTabKey = False
        Me.gvGroup.OptionsView.ColumnAutoWidth = False
        Me.gvGroup.OptionsView.ShowGroupPanel = False
        Me.gvGroup.OptionsView.ShowIndicator = False
        '
        'gvIndex
        '
        Me.gvIndex.GridControl = Me.gdGroup
        Me.gvIndex.Name = "gvIndex"
        Me.gvIndex.OptionsBehavior.Editable = False
        Me.gvIndex.OptionsCustomization.AllowFilter = False
        Me.gvIndex.OptionsMenu.EnableColumnMenu = False
        Me.gvIndex.OptionsMenu.EnableFooterMenu = False
        Me.gvIndex.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvIndex.OptionsNavigation.UseTabKey = False
        Me.gvIndex.OptionsView.ShowGroupPanel = False
        Me.gvIndex.OptionsView.ShowIndicator = False
        '
        'cmdAddGroup
        '
        resources.ApplyResources(Me.cmdAddGroup, "cmdAddGroup")
        Me.cmdAddGroup.Name = "cmdAddGroup"
        '
        'cmdEditGroup
        '
        resources.ApplyResources(Me.cmdEditGroup, "cmdEditGroup")
        Me.cmdEditGroup.Name = "cmdEditGroup"
        '
        'cmdDeleteGroup
        '
        resources.ApplyResources(Me.cmdDeleteGroup, "cmdDeleteGroup")
        Me.cmdDeleteGroup.Name = "cmdDeleteGroup"
        '
        'PanelControl7
        '
        Me.PanelControl7.Controls.Add(Me.gdGroup)
        resources.ApplyResources(Me.PanelControl7, "PanelControl7")
        Me.PanelControl7.Name = "PanelControl7"
        '
        'XtraTabPageADSetting
        '
        Me.XtraTabPageADSetting.Controls.Add(Me.pnlADSetting)
        Me.XtraTabPageADSetting.Name = "XtraTabPageADSetting"
        resources.ApplyResources(Me.XtraTabPageADSetting, "XtraTabPageADSetting")
        '
        'pnlADSetting
        '
        Me.pnlADSetting.Controls.Add(Me.AdConfigUserControl1)
        resources.ApplyResources(Me.pnlADSetting, "pnlADSetting")
        Me.pnlADSetting.Name = "pnlADSetting"
        '
        'AdConfigUserControl1
        '
        Me.AdConfigUserControl1.ConnectionString = ""
        resources.ApplyResources(Me.AdConfigUserControl1, "AdConfigUserControl1")
        Me.AdConfigUserControl1.Name = "AdConfigUserControl1"
        '
        'XtraTabPageUserDefaults
        '
        Me.XtraTabPageUserDefaults.Controls.Add(Me.DvUserDefaults1)
        Me.XtraTabPageUserDefaults.Name = "XtraTabPageUserDefaults"
        resources.ApplyResources(Me.XtraTabPageUserDefaults, "XtraTabPageUserDefaults")
        '
        'DvUserDefaults1
        '
        Me.DvUserDefaults1.ConnectionString = ""
        Me.DvUserDefaults1.ControlUseAt = dvUserDefaults.dvUserDefaults.UseAt.Single
        resources.ApplyResources(Me.DvUserDefaults1, "DvUserDefaults1")
        Me.DvUserDefaults1.Name = "DvUserDefaults1"
        '
        'XtraTabPageLoginSettings
        '
        Me.XtraTabPageLoginSettings.Controls.Add(Me.DvLoginAttempts1)
        Me.XtraTabPageLoginSettings.Name = "XtraTabPageLoginSettings"
        resources.ApplyResources(Me.XtraTabPageLoginSettings, "XtraTabPageLoginSettings")
        '
        'DvLoginAttempts1
        '
        resources.ApplyResources(Me.DvLoginAttempts1, "DvLoginAttempts1")
        Me.DvLoginAttempts1.ConnectionString = ""
        Me.DvLoginAttempts1.ControlUseAt = DVUser.DVUserModule.UseAt.Single
        Me.DvLoginAttempts1.Name = "DvLoginAttempts1"
        Me.DvLoginAttempts1.ScaleFactor = 1.0!
        Me.DvLoginAttempts1.TwoFARemDev_Days = 0
        Me.DvLoginAttempts1.TwoFARemDevice = False
        Me.DvLoginAttempts1.TwoFAUseApp = False
        Me.DvLoginAttempts1.TwoFAUseEmail = False
        '
        'NavBarControl1
        '
        Me.NavBarControl1.ActiveGroup = Me.NBGUsers
        Me.NavBarControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        resources.ApplyResources(Me.NavBarControl1, "NavBarControl1")
        Me.NavBarControl1.DragDropFlags = DevExpress.XtraNavBar.NavBarDragDrop.None
        Me.NavBarControl1.ExplorerBarShowGroupButtons = False
        Me.NavBarControl1.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.NBGUsers, Me.NBGConnectedUsers})
        Me.NavBarControl1.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.NbitemUser, Me.NbitemGroup, Me.NbitemAdSettings, Me.NbitemExtUsers, Me.NbitemConcUser, Me.NbitemCurrent, Me.NbitemConnLog, Me.nbItemUserDefaults, Me.NbitemLoginSetting})
        Me.NavBarControl1.LinkSelectionMode = CType(1, DevExpress.XtraNavBar.LinkSelectionModeType)
        Me.NavBarControl1.Name = "NavBarControl1"
        Me.NavBarControl1.OptionsNavPane.ExpandedWidth = CType(resources.GetObject("resource.ExpandedWidth"), Integer)
        Me.NavBarControl1.PaintStyleKind = CType(1, DevExpress.XtraNavBar.NavBarViewKind)
        Me.NavBarControl1.SmallImages = Me.imgFolder
        Me.NavBarControl1.StoreDefaultPaintStyleName = True
        '
        'NBGUsers
        '
        Me.NBGUsers.AllowHtmlString = DevExpress.Utils.DefaultBoolean.[True]
        resources.ApplyResources(Me.NBGUsers, "NBGUsers")
        Me.NBGUsers.Expanded = True
        Me.NBGUsers.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NbitemUser), New DevExpress.XtraNavBar.NavBarItemLink(Me.NbitemGroup), New DevExpress.XtraNavBar.NavBarItemLink(Me.NbitemAdSettings), New DevExpress.XtraNavBar.NavBarItemLink(Me.NbitemExtUsers), New DevExpress.XtraNavBar.NavBarItemLink(Me.NbitemConcUser), New DevExpress.XtraNavBar.NavBarItemLink(Me.nbItemUserDefaults)})
        Me.NBGUsers.Name = "NBGUsers"
        '
        'NbitemUser
        '
        resources.ApplyResources(Me.NbitemUser, "NbitemUser")
        Me.NbitemUser.ImageOptions.SmallImageIndex = 16
        Me.NbitemUser.Name = "NbitemUser"
        '
        'NbitemGroup
        '
        resources.ApplyResources(Me.NbitemGroup, "NbitemGroup")
        Me.NbitemGroup.ImageOptions.SmallImageIndex = 11
        Me.NbitemGroup.Name = "NbitemGroup"
        '
        'NbitemAdSettings
        '
        resources.ApplyResources(Me.NbitemAdSettings, "NbitemAdSettings")
        Me.NbitemAdSettings.ImageOptions.SmallImageIndex = 36
        Me.NbitemAdSettings.Name = "NbitemAdSettings"
        '
        'NbitemExtUsers
        '
        resources.ApplyResources(Me.NbitemExtUsers, "NbitemExtUsers")
        Me.NbitemExtUsers.ImageOptions.SmallImageIndex = 68
        Me.NbitemExtUsers.Name = "NbitemExtUsers"
        '
        'NbitemConcUser
        '
        resources.ApplyResources(Me.NbitemConcUser, "NbitemConcUser")
        Me.NbitemConcUser.ImageOptions.SmallImageIndex = 84
        Me.NbitemConcUser.Name = "NbitemConcUser"
        '
        'nbItemUserDefaults
        '
        resources.ApplyResources(Me.nbItemUserDefaults, "nbItemUserDefaults")
        Me.nbItemUserDefaults.ImageOptions.SmallImageIndex = 51
        Me.nbItemUserDefaults.Name = "nbItemUserDefaults"
        '
        'NBGConnectedUsers
        '
        Me.NBGConnectedUsers.AllowHtmlString = DevExpress.Utils.DefaultBoolean.[True]
        resources.ApplyResources(Me.NBGConnectedUsers, "NBGConnectedUsers")
        Me.NBGConnectedUsers.Expanded = True
        Me.NBGConnectedUsers.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.NbitemCurrent), New DevExpress.XtraNavBar.NavBarItemLink(Me.NbitemConnLog), New DevExpress.XtraNavBar.NavBarItemLink(Me.NbitemLoginSetting)})
        Me.NBGConnectedUsers.Name = "NBGConnectedUsers"
        Me.NBGConnectedUsers.SelectedLinkIndex = 2
        '
        'NbitemCurrent
        '
        resources.ApplyResources(Me.NbitemCurrent, "NbitemCurrent")
        Me.NbitemCurrent.ImageOptions.SmallImageIndex = 78
        Me.NbitemCurrent.Name = "NbitemCurrent"
        '
        'NbitemConnLog
        '
        resources.ApplyResources(Me.NbitemConnLog, "NbitemConnLog")
        Me.NbitemConnLog.ImageOptions.SmallImageIndex = 79
        Me.NbitemConnLog.Name = "NbitemConnLog"
        '
        'NbitemLoginSetting
        '
        resources.ApplyResources(Me.NbitemLoginSetting, "NbitemLoginSetting")
        Me.NbitemLoginSetting.ImageOptions.SmallImageIndex = 88
        Me.NbitemLoginSetting.Name = "NbitemLoginSetting"
        '
        'imgFolder
        '
        Me.imgFolder.ImageStream = CType(resources.GetObject("imgFolder.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgFolder.Images.SetKeyName(0, "dvServer.png")
        Me.imgFolder.Images.SetKeyName(1, "dvStart.png")
        Me.imgFolder.Images.SetKeyName(7, "Help.png")
        Me.imgFolder.Images.SetKeyName(10, "connected_clients1.png")
        Me.imgFolder.Images.SetKeyName(11, "group_1.png")
        Me.imgFolder.Images.SetKeyName(12, "licensing.png")
        Me.imgFolder.Images.SetKeyName(13, "ocr.png")
        Me.imgFolder.Images.SetKeyName(14, "repository.png")
        Me.imgFolder.Images.SetKeyName(15, "service.png")
        Me.imgFolder.Images.SetKeyName(16, "user.png")
        Me.imgFolder.Images.SetKeyName(17, "email_alert.png")
        Me.imgFolder.Images.SetKeyName(18, "about.png")
        Me.imgFolder.Images.SetKeyName(19, "alert.png")
        Me.imgFolder.Images.SetKeyName(20, "server_watch_folder_16x16.png")
        Me.imgFolder.Images.SetKeyName(21, "Audit_Trial1.png")
        Me.imgFolder.Images.SetKeyName(22, "backup.png")
        Me.imgFolder.Images.SetKeyName(23, "log_out.png")
        Me.imgFolder.Images.SetKeyName(24, "repository.png")
        Me.imgFolder.Images.SetKeyName(25, "audit_trail1.png")
        Me.imgFolder.Images.SetKeyName(26, "email_setup.png")
        Me.imgFolder.Images.SetKeyName(27, "profile_property1.png")
        Me.imgFolder.Images.SetKeyName(28, "service.png")
        Me.imgFolder.Images.SetKeyName(29, "other.png")
        Me.imgFolder.Images.SetKeyName(30, "email.png")
        Me.imgFolder.Images.SetKeyName(31, "emailAlert.jpg")
        Me.imgFolder.Images.SetKeyName(32, "emailSettings.png")
        Me.imgFolder.Images.SetKeyName(33, "about.png")
        Me.imgFolder.Images.SetKeyName(34, "restore_1.png")
        Me.imgFolder.Images.SetKeyName(35, "backup_1.png")
        Me.imgFolder.Images.SetKeyName(36, "activeDirectoryUsers2.png")
        Me.imgFolder.Images.SetKeyName(37, "services.png")
        Me.imgFolder.Images.SetKeyName(38, "play_16.png")
        Me.imgFolder.Images.SetKeyName(39, "stop_16.png")
        Me.imgFolder.Images.SetKeyName(40, "playBlack.png")
        Me.imgFolder.Images.SetKeyName(41, "StopBlack.png")
        Me.imgFolder.Images.SetKeyName(42, "REFRESH.png")
        Me.imgFolder.Images.SetKeyName(43, "help2.png")
        Me.imgFolder.Images.SetKeyName(44, "logout1.png")
        Me.imgFolder.Images.SetKeyName(45, "audit_trail.png")
        Me.imgFolder.Images.SetKeyName(46, "DV_16.png")
        Me.imgFolder.Images.SetKeyName(47, "login_redgreen.png")
        Me.imgFolder.Images.SetKeyName(48, "1280987009_advancedsettings.png")
        Me.imgFolder.Images.SetKeyName(49, "licensinggreen1.png")
        Me.imgFolder.Images.SetKeyName(50, "repository_stackofdocs.png")
        Me.imgFolder.Images.SetKeyName(51, "services (2).png")
        Me.imgFolder.Images.SetKeyName(52, "otherServer.png")
        Me.imgFolder.Images.SetKeyName(53, "StopServices.png")
        Me.imgFolder.Images.SetKeyName(54, "logout-1.png")
        Me.imgFolder.Images.SetKeyName(55, "full-text-search-16x16.png")
        Me.imgFolder.Images.SetKeyName(56, "circulation.png")
        Me.imgFolder.Images.SetKeyName(57, "customfields.png")
        Me.imgFolder.Images.SetKeyName(58, "dispose-3.png")
        Me.imgFolder.Images.SetKeyName(59, "fiscalyear-4.png")
        Me.imgFolder.Images.SetKeyName(60, "fiscalyear-5.png")
        Me.imgFolder.Images.SetKeyName(61, "report (3).png")
        Me.imgFolder.Images.SetKeyName(62, "reports.png")
        Me.imgFolder.Images.SetKeyName(63, "retention_03.png")
        Me.imgFolder.Images.SetKeyName(64, "Securityfolder-icon.png")
        Me.imgFolder.Images.SetKeyName(65, "customization.png")
        Me.imgFolder.Images.SetKeyName(66, "WatchfolderServer.png")
        Me.imgFolder.Images.SetKeyName(67, "export.png")
        Me.imgFolder.Images.SetKeyName(68, "external_user_1.png")
        Me.imgFolder.Images.SetKeyName(69, "email_capture16-3.png")
        Me.imgFolder.Images.SetKeyName(70, "emailcapture.png")
        Me.imgFolder.Images.SetKeyName(71, "REFRESH_diabled.png")
        Me.imgFolder.Images.SetKeyName(72, "autoemaiSetup-02.png")
        Me.imgFolder.Images.SetKeyName(73, "email_jobs.png")
        Me.imgFolder.Images.SetKeyName(74, "email_log.png")
        Me.imgFolder.Images.SetKeyName(75, "1340081883_advancedsettings.png")
        Me.imgFolder.Images.SetKeyName(76, "1378910849_check_yes.png")
        Me.imgFolder.Images.SetKeyName(77, "worlflow_16x16-1.png")
        Me.imgFolder.Images.SetKeyName(78, "connected-users-2.png")
        Me.imgFolder.Images.SetKeyName(79, "login-log-1.png")
        Me.imgFolder.Images.SetKeyName(80, "badge-blue.png")
        Me.imgFolder.Images.SetKeyName(81, "revoke-certificate.png")
        Me.imgFolder.Images.SetKeyName(82, "server-certificate.png")
        Me.imgFolder.Images.SetKeyName(83, "concurrent-1.png")
        Me.imgFolder.Images.SetKeyName(84, "concurrent-2.png")
        Me.imgFolder.Images.SetKeyName(85, "concurrent-3.png")
        Me.imgFolder.Images.SetKeyName(86, "e-form-16X16.png")
        Me.imgFolder.Images.SetKeyName(87, "advanced-import.png")
        Me.imgFolder.Images.SetKeyName(88, "login-setting.png")
        '
        'GridView1
        '
        Me.GridView1.Name = "GridView1"
        '
        'GridView2
        '
        Me.GridView2.Name = "GridView2"
        '
        'NavBarItem1
        '
        Me.NavBarItem1.Name = "NavBarItem1"
        '
        'NbitemGroups
        '
        resources.ApplyResources(Me.NbitemGroups, "NbitemGroups")
        Me.NbitemGroups.ImageOptions.SmallImageIndex = 83
        Me.NbitemGroups.Name = "NbitemGroups"
        '
        'NbitemConcurrentUser
        '
        resources.ApplyResources(Me.NbitemConcurrentUser, "NbitemConcurrentUser")
        Me.NbitemConcurrentUser.ImageOptions.SmallImageIndex = 84
        Me.NbitemConcurrentUser.Name = "NbitemConcurrentUser"
        '
        'NbitemExternalUser
        '
        resources.ApplyResources(Me.NbitemExternalUser, "NbitemExternalUser")
        Me.NbitemExternalUser.ImageOptions.SmallImageIndex = 68
        Me.NbitemExternalUser.Name = "NbitemExternalUser"
        '
        'FrmUsersAndGroups
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmUsersAndGroups"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.tcUserAndGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcUserAndGroup.ResumeLayout(False)
        Me.XtraTabPageUserLog.ResumeLayout(False)
        Me.XtraTabPageUserLog.PerformLayout()
        Me.XtraTabPageUsers.ResumeLayout(False)
        CType(Me.tcUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcUsers.ResumeLayout(False)
        Me.tpAllUsers.ResumeLayout(False)
        CType(Me.PanelControl9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl9.ResumeLayout(False)
        Me.PanelControl9.PerformLayout()
        CType(Me.gdUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        Me.tpADUsers.ResumeLayout(False)
        CType(Me.PanelControl12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl12.ResumeLayout(False)
        Me.PanelControl12.PerformLayout()
        CType(Me.gdADUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvADUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl4.ResumeLayout(False)
        Me.XtraTabPageExternalUsers.ResumeLayout(False)
        CType(Me.PanelControl16, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl16.ResumeLayout(False)
        Me.PanelControl16.PerformLayout()
        CType(Me.gdExtUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvExtUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl5.ResumeLayout(False)
        Me.XtraTabPageConcurrentUser.ResumeLayout(False)
        CType(Me.tpConcAllUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpConcAllUser.ResumeLayout(False)
        Me.tcConcUsers.ResumeLayout(False)
        CType(Me.PanelControl21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl21.ResumeLayout(False)
        Me.PanelControl21.PerformLayout()
        CType(Me.gdConcUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvConcUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl8.ResumeLayout(False)
        Me.tpConcADUser.ResumeLayout(False)
        CType(Me.PanelControl22, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl22.ResumeLayout(False)
        Me.PanelControl22.PerformLayout()
        CType(Me.gdConcADUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvConcADUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl6.ResumeLayout(False)
        Me.XtraTabPageGroups.ResumeLayout(False)
        CType(Me.PanelControl15, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl15.ResumeLayout(False)
        CType(Me.gdGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvIndex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl7.ResumeLayout(False)
        Me.XtraTabPageADSetting.ResumeLayout(False)
        CType(Me.pnlADSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlADSetting.ResumeLayout(False)
        Me.XtraTabPageUserDefaults.ResumeLayout(False)
        Me.XtraTabPageLoginSettings.ResumeLayout(False)
        Me.XtraTabPageLoginSettings.PerformLayout()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
