Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl

    Friend WithEvents MainMenu As DevExpress.XtraBars.Bar
    Friend WithEvents StatusBar As DevExpress.XtraBars.Bar
    Friend WithEvents defLookFeelMain As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents trvExplorer As DevExpress.XtraTreeList.TreeList
    Friend WithEvents Folder As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents PATH As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents mnuVersion As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnShowFindPanel As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuAIServiceLog As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popmnuChangeProfile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuCOISearch As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents searchTabTooltipctrl As DevExpress.Utils.ToolTipController
    Friend WithEvents DefaultToolTipController1 As DevExpress.Utils.DefaultToolTipController
    Friend WithEvents tbtnConflictCheck As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnStaticList As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnEditDesc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnTemplates1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Bar5 As DevExpress.XtraBars.Bar
    Friend WithEvents btnSubManageTemplates As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSubNewTemplate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupFileTemplates As DevExpress.XtraBars.PopupMenu
    Friend WithEvents tbtnTemplates As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents mnuEditDesc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mnuChangeProfile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents gvAuditTrail As DevExpress.XtraGrid.Views.Grid.GridView

    Public Sub New()
        OpenFolderInNewTab = False
        scaleFactor = 1.0
        IsWorkflowManagerWatcher = False
        IsDropZoneVisible = False
        frmdrop = New frmDropFolder()
        dvFolder = New dvDropfolder()
        _isCollapsing = False
        dsCalendar = New DataSet()
        blnLockFocusChange = False
        blnShowXbtnSrchMain = False
        pnlBottomWidthExplorer = 154
        pnlBottomWidthWorkFlow = 214
        pnlBottomPanelCollepseheight = 33
        strloc = New ArrayList()
        blnFolderSearch = False
        picphoto = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        picPrev = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        picNext = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        picPage = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        dslkpProp = New DataSet()
        dsLkpPropStatic = New DataSet()
        dsReport = New DataSet()
        repspnedit = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        repDateedit = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        repcmbedit = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        repchkedit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        repLkpupEdit = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        repPicAdd = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        imgFlagcombo = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        trackvalue = 50
        br = New SolidBrush(Color.Black)
        blnpswd_notGiven = False
        intNoOfPages = 0
        SharedSpaceSelectedFolderID = ""
        SharedSpaceSelectedFolderIDList = ""
        SharedSpaceSelectedFolderNameList = ""
        SharedSpaceID = ""
        SharedSpaceSharedWith = ""
        SharedSpaceSharedBy = ""
        SharedSpaceAccessRights = ""
        SharedSpaceExpiryString = "a"
        SharedSpaceAccessRightsEnum = ""
        SharedWithMEID = ""
        SharedByMEID = ""
        arrSpecialTags = New ArrayList()
        winSize = New String(5) {}
        pt = New Point()
        documents = New ArrayList()
        HitPoint = New Point()
        dtProperty = New DataTable()
        dslkp = New DataSet()
        rpilookupedit = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        components = Nothing
        arrParam1 = New ArrayList()
        arrValue1 = New ArrayList()
        frmOpVault = New OpenVault.frmOpenvault()
        objfrmpswd = New frmPdfPswd()
        dsInfo = New DataSet()
        blnrefillshare = True
        blnrefillsharedspace = True
        iEmailTempltCount = 0
        dateControlExists = True
        DonotCallSelectChange = False
        blnExpanded = False
        SaveTabCrash = New frmMain.PasteMenu(AddressOf HandlePasteMenu)
        Runtimer = New frmMain.StartStop_Timer(AddressOf StartStopTimer)
        blnTimerProcess = True
        LoadDocument_Delegate = New frmMain.LoadDocument(AddressOf PreviewDocument)
        blnPrevDoc = False
        ImgSize = New Size(90, 130)
        SizeConst = New Size(90, 130)
        blnAskLogout = True
        m_attachments = New List(Of String)()
        m_aFiles = New List(Of String)()
        m_Inst = Nothing
        m_Inst1 = Nothing
        m_pxcInst = Nothing
        m_pxcInst1 = Nothing
        m_nID = 0
        m_nID1 = 0
        fsInst = Nothing
        blnPreventEventOnGridDoubleClick = False
        blnNodesClear = False
        hitInfoVersion = Nothing
        blnDragFileDownloadedVer = False
        blnDragOrSelectVer = False

        InitializeComponent()

        stdocbarmain.Height = barGridLayout.FloatSize.Height

        For Each taskNode As DevExpress.XtraTreeList.Nodes.TreeListNode In trvTask.Nodes
            Select Case taskNode(0).ToString().ToUpper(MainModule.Cl_En)
                Case "TASK IN"
                    taskNode(0) = My.Resources.clsTask_Type_In
                    taskNode.Tag = "Task In"
                Case "TASK OUT"
                    taskNode(0) = My.Resources.clsTask_Type_Out
                    taskNode.Tag = "Task Out"
                Case "PERSONAL"
                    taskNode(0) = My.Resources.clsTask_Type_Personal
                    taskNode.Tag = "Personal"
            End Select
        Next

        For Each searchNode As DevExpress.XtraTreeList.Nodes.TreeListNode In trvSearch.Nodes
            If searchNode(0).ToString().ToUpper(MainModule.Cl_En) = "SAVED SEARCH" Then
                searchNode(0) = My.Resources.Saved_Search
            End If
        Next

        DevExpress.XtraTab.Registrator.PaintStyleCollection.DefaultPaintStyles.Add(New CustomSkinViewInfoRegistrator())
        DevExpress.LookAndFeel.LookAndFeelHelper.ForceDefaultLookAndFeelChanged()

        If String.IsNullOrEmpty(MainModule.strSkinName) Then
            MainModule.strSkinName = CStr(MainModule.objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.SkinName, Nothing))
        Else
            MainModule.objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.SkinName, MainModule.strSkinName)
        End If

        If Not String.IsNullOrEmpty(MainModule.strSkinName) Then
            DefaultLookAndFeel_Skins.LookAndFeel.SkinName = MainModule.strSkinName
        Else
            DefaultLookAndFeel_Skins.LookAndFeel.SkinName = "WXI"
            MainModule.strSkinName = "WXI"
        End If

        MainModule.blnIsSpellCheckEnabled = CBool(MainModule.objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.EnableSpellCheck, Nothing))

        InitPDFControl()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If MainModule.mySocket.clientsocket.Connected Then
                MainModule.mySocket.SocketClose()
                MainModule.mySocket = Nothing
            End If
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
