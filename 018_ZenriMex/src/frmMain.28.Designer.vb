Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart10()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        cmdEditProfile.Appearance.Font = CType(resources.GetObject("cmdEditProfile.Appearance.Font"), System.Drawing.Font)
        cmdEditProfile.Appearance.Options.UseBackColor = True
        cmdEditProfile.Appearance.Options.UseFont = True
        cmdEditProfile.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        cmdEditProfile.ImageOptions.Image = CType(resources.GetObject("cmdEditProfile.ImageOptions.Image"), System.Drawing.Image)
        cmdEditProfile.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        resources.ApplyResources(Me.cmdEditProfile, "cmdEditProfile")
        Me.cmdEditProfile.Name = "cmdEditProfile"
        '
        'cmdProfile
        '
        Me.cmdProfile.AllowFocus = False
        Me.cmdProfile.Appearance.Font = CType(resources.GetObject("cmdProfile.Appearance.Font"), System.Drawing.Font)
        Me.cmdProfile.Appearance.Options.UseFont = True
        cmdProfile.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        cmdProfile.ImageOptions.Image = CType(resources.GetObject("cmdProfile.ImageOptions.Image"), System.Drawing.Image)
        cmdProfile.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        resources.ApplyResources(Me.cmdProfile, "cmdProfile")
        Me.cmdProfile.Name = "cmdProfile"
        '
        'pnlTask
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlTask, CType(resources.GetObject("pnlTask.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.pnlTask.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTask.Controls.Add(Me.grpTasks)
        resources.ApplyResources(Me.pnlTask, "pnlTask")
        Me.pnlTask.Name = "pnlTask"
        '
        'grpTasks
        '
        Me.grpTasks.Appearance.Options.UseTextOptions = True
        Me.grpTasks.Appearance.TextOptions.Trimming = DevExpress.Utils.Trimming.Word
        Me.grpTasks.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.grpTasks.AppearanceCaption.Font = CType(resources.GetObject("grpTasks.AppearanceCaption.Font"), System.Drawing.Font)
        Me.grpTasks.AppearanceCaption.Options.UseFont = True
        Me.grpTasks.Controls.Add(Me.pnlDocumentTasks)
        Me.grpTasks.Controls.Add(Me.gdTasks)
        Me.grpTasks.Controls.Add(Me.pnlTaskIcon)
        resources.ApplyResources(Me.grpTasks, "grpTasks")
        Me.grpTasks.Name = "grpTasks"
        Me.grpTasks.ToolTipController = Me.DefaultToolTipController1.DefaultController
        '
        'pnlDocumentTasks
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlDocumentTasks, CType(resources.GetObject("pnlDocumentTasks.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.pnlDocumentTasks, "pnlDocumentTasks")
        Me.pnlDocumentTasks.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlDocumentTasks.Appearance.Options.UseBackColor = True
        Me.pnlDocumentTasks.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlDocumentTasks.Controls.Add(Me.lblTaskClose)
        Me.pnlDocumentTasks.Controls.Add(Me.cmdTask)
        Me.pnlDocumentTasks.Name = "pnlDocumentTasks"
        '
        'lblTaskClose
        '
        Me.lblTaskClose.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblTaskClose.Appearance.Font = CType(resources.GetObject("lblTaskClose.Appearance.Font"), System.Drawing.Font)
        Me.lblTaskClose.Appearance.Options.UseBackColor = True
        Me.lblTaskClose.Appearance.Options.UseFont = True
        Me.lblTaskClose.Appearance.Options.UseTextOptions = True
        Me.lblTaskClose.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        resources.ApplyResources(Me.lblTaskClose, "lblTaskClose")
        Me.lblTaskClose.Name = "lblTaskClose"
        '
        'cmdTask
        '
        Me.cmdTask.AllowFocus = False
        Me.cmdTask.Appearance.Font = CType(resources.GetObject("cmdTask.Appearance.Font"), System.Drawing.Font)
        Me.cmdTask.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmdTask.Appearance.Options.UseFont = True
        Me.cmdTask.Appearance.Options.UseForeColor = True
        Me.cmdTask.Appearance.Options.UseTextOptions = True
        Me.cmdTask.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdTask.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        resources.ApplyResources(Me.cmdTask, "cmdTask")
        Me.cmdTask.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        cmdTask.ImageOptions.Image = CType(resources.GetObject("cmdTask.ImageOptions.Image"), System.Drawing.Image)
        cmdTask.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.cmdTask.Name = "cmdTask"
        '
        'gdTasks
        '
        resources.ApplyResources(Me.gdTasks, "gdTasks")
        Me.gdTasks.MainView = Me.gvTasks
        Me.gdTasks.Name = "gdTasks"
        Me.gdTasks.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvTasks})
        '
        'gvTasks
        '
        Me.gvTasks.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvTasks.GridControl = Me.gdTasks
        Me.gvTasks.Name = "gvTasks"
        Me.gvTasks.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvTasks.OptionsBehavior.Editable = False
        Me.gvTasks.OptionsView.ShowColumnHeaders = False
        Me.gvTasks.OptionsView.ShowGroupPanel = False
        Me.gvTasks.OptionsView.ShowIndicator = False
        '
        'pnlTaskIcon
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlTaskIcon, CType(resources.GetObject("pnlTaskIcon.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.pnlTaskIcon.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTaskIcon.Controls.Add(Me.picMarkDone)
        Me.pnlTaskIcon.Controls.Add(Me.picDeleteTask)
        Me.pnlTaskIcon.Controls.Add(Me.picEditTask)
        Me.pnlTaskIcon.Controls.Add(Me.picNewTask)
        Me.pnlTaskIcon.Controls.Add(Me.picTaskPriority)
        resources.ApplyResources(Me.pnlTaskIcon, "pnlTaskIcon")
        Me.pnlTaskIcon.Name = "pnlTaskIcon"
        '
        'picMarkDone
        '
        Me.picMarkDone.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.picMarkDone, "picMarkDone")
        Me.picMarkDone.Name = "picMarkDone"
        Me.picMarkDone.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picMarkDone.Properties.Appearance.Options.UseBackColor = True
        Me.picMarkDone.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picMarkDone.Properties.ShowMenu = False
        '
        'picDeleteTask
        '
        Me.picDeleteTask.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.picDeleteTask, "picDeleteTask")
        Me.picDeleteTask.Name = "picDeleteTask"
        Me.picDeleteTask.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picDeleteTask.Properties.Appearance.Options.UseBackColor = True
        Me.picDeleteTask.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picDeleteTask.Properties.ShowMenu = False
        '
        'picEditTask
        '
        Me.picEditTask.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.picEditTask, "picEditTask")
        Me.picEditTask.Name = "picEditTask"
        Me.picEditTask.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picEditTask.Properties.Appearance.Options.UseBackColor = True
        Me.picEditTask.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picEditTask.Properties.ShowMenu = False
        '
        'picNewTask
        '
        Me.picNewTask.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.picNewTask, "picNewTask")
        Me.picNewTask.Name = "picNewTask"
        Me.picNewTask.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picNewTask.Properties.Appearance.Options.UseBackColor = True
        Me.picNewTask.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picNewTask.Properties.ShowMenu = False
        '
        'picTaskPriority
        '
        Me.picTaskPriority.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.picTaskPriority, "picTaskPriority")
        Me.picTaskPriority.Name = "picTaskPriority"
        Me.picTaskPriority.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picTaskPriority.Properties.Appearance.Options.UseBackColor = True
        Me.picTaskPriority.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picTaskPriority.Properties.ShowMenu = False
        '
        'spiltright
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.spiltright, CType(resources.GetObject("spiltright.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.spiltright, "spiltright")
        Me.spiltright.Name = "spiltright"
        Me.spiltright.TabStop = False
        '
        'splitleft
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.splitleft, CType(resources.GetObject("splitleft.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.splitleft, "splitleft")
        Me.splitleft.Name = "splitleft"
        Me.splitleft.TabStop = False
        '
        'splitDocPrev
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.splitDocPrev, CType(resources.GetObject("splitDocPrev.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.splitDocPrev, "splitDocPrev")
        Me.splitDocPrev.Name = "splitDocPrev"
        Me.splitDocPrev.TabStop = False
        '
        'pnlDocView
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlDocView, CType(resources.GetObject("pnlDocView.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.pnlDocView.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlDocView.Controls.Add(Me.DvPDFViewer1)
        Me.pnlDocView.Controls.Add(Me.DvDocViewer)
        resources.ApplyResources(Me.pnlDocView, "pnlDocView")
        Me.pnlDocView.Name = "pnlDocView"
        '
        'DvPDFViewer1
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.DvPDFViewer1, CType(resources.GetObject("DvPDFViewer1.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.DvPDFViewer1.ConnectionString = ""
        resources.ApplyResources(Me.DvPDFViewer1, "DvPDFViewer1")
        Me.DvPDFViewer1.DocumentLoadType = DVDevPDFViewer.PDFViewer.DocLoadType.ByDefault
        Me.DvPDFViewer1.FileID = Nothing
        Me.DvPDFViewer1.LookandFeel = Nothing
        Me.DvPDFViewer1.Name = "DvPDFViewer1"
        Me.DvPDFViewer1.ScaleFactor = 1.0R
        Me.DvPDFViewer1.ShowCaption = True
        Me.DvPDFViewer1.ShowDVCheckOutButton = True
        Me.DvPDFViewer1.ShowDVPrintButton = True
        Me.DvPDFViewer1.ShowDVSaveAsButton = True
        Me.DvPDFViewer1.ShowSplitButton = False
        '
        'DvDocViewer
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.DvDocViewer, CType(resources.GetObject("DvDocViewer.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.DvDocViewer, "DvDocViewer")
        Me.DvDocViewer.ConnectionString = ""
        Me.DvDocViewer.DisableCheckOut = False
        Me.DvDocViewer.DocumentLoadType = DVCommon.ModMain.DocLoadType.ByDefault
        Me.DvDocViewer.FileID = Nothing
        Me.DvDocViewer.LookandFeel = Nothing
        Me.DvDocViewer.Name = "DvDocViewer"
        Me.DvDocViewer.ScaleFactor = 1.0R
        Me.DvDocViewer.ShowCaption = True
        '
        'ContextMenuStrip1
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.ContextMenuStrip1, CType(resources.GetObject("ContextMenuStrip1.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'imglstTaskActions
        '
        resources.ApplyResources(Me.imglstTaskActions, "imglstTaskActions")
        Me.imglstTaskActions.ImageStream = CType(resources.GetObject("imglstTaskActions.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imglstTaskActions.Images.SetKeyName(0, "Task_In_42.png")
        Me.imglstTaskActions.Images.SetKeyName(1, "Task_Out_42.png")
        Me.imglstTaskActions.Images.SetKeyName(2, "Personal_Task_42.png")
        '
        'popupNewFolder
        '
        Me.popupNewFolder.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popupNewFolder1), New DevExpress.XtraBars.LinkPersistInfo(Me.popupNewFolderTemplate), New DevExpress.XtraBars.LinkPersistInfo(Me.popupCSVNewFolder)})
        Me.popupNewFolder.Manager = Me.barMain
        Me.popupNewFolder.Name = "popupNewFolder"
        '
        'popDocuments
        '
        Me.popDocuments.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.miOpen), New DevExpress.XtraBars.LinkPersistInfo(Me.miCheckIn), New DevExpress.XtraBars.LinkPersistInfo(Me.miCheckOut), New DevExpress.XtraBars.LinkPersistInfo(Me.miRequestCheckIn)})
        Me.popDocuments.Manager = Me.barMain
        Me.popDocuments.Name = "popDocuments"
        '
        'popTask
        '
        Me.popTask.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.miNewTask, True), New DevExpress.XtraBars.LinkPersistInfo(Me.miEditTask, True), New DevExpress.XtraBars.LinkPersistInfo(Me.miDeleteTask, True), New DevExpress.XtraBars.LinkPersistInfo(Me.miPriority, True), New DevExpress.XtraBars.LinkPersistInfo(Me.miMarkDone), New DevExpress.XtraBars.LinkPersistInfo(Me.miFileTask, True)})
        Me.popTask.Manager = Me.barMain
        Me.popTask.Name = "popTask"
        '
        'tmrReminder
        '
        Me.tmrReminder.Interval = 60000
        '
        'PopupTreeList
        '
        Me.PopupTreeList.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popOpenNewtabTree), New DevExpress.XtraBars.LinkPersistInfo(Me.popNewCabFolTree), New DevExpress.XtraBars.LinkPersistInfo(Me.popWorkflow, True), New DevExpress.XtraBars.LinkPersistInfo(Me.poptreeAddtoFav, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popImportDoscTree), New DevExpress.XtraBars.LinkPersistInfo(Me.popScanDocsTree), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSubExport), New DevExpress.XtraBars.LinkPersistInfo(Me.popShareLinks, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSharePubliclink), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuDocReqLink), New DevExpress.XtraBars.LinkPersistInfo(Me.popSharedSpaceTree), New DevExpress.XtraBars.LinkPersistInfo(Me.popSearchTree, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popFolderUsageTree, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.popRefreshTree, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popTreeArchive, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popTreeUnarchive), New DevExpress.XtraBars.LinkPersistInfo(Me.btbnRetScheduleTree), New DevExpress.XtraBars.LinkPersistInfo(Me.popPropertiesTree)})
        Me.PopupTreeList.Manager = Me.barMain
        Me.PopupTreeList.Name = "PopupTreeList"
        '
        'PopupGridBlankArea
        '
        Me.PopupGridBlankArea.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popNewcabFolGridBlank, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popImportDocsGridBlank), New DevExpress.XtraBars.LinkPersistInfo(Me.popScanDocsGridBlank), New DevExpress.XtraBars.LinkPersistInfo(Me.popEmailTo), New DevExpress.XtraBars.LinkPersistInfo(Me.popArrIconGridBlank, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popPasteGridBlank, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popCustomizeGridBlank, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popCloseTabGridBlank, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnRefresh, True)})
        Me.PopupGridBlankArea.Manager = Me.barMain
        Me.PopupGridBlankArea.Name = "PopupGridBlankArea"
        '
        'PopupGridFileFolder
        '
        Me.PopupGridFileFolder.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popViewGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popOpenWithGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popgridOpenFileLoc), New DevExpress.XtraBars.LinkPersistInfo(Me.popOpenNewTabGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popAddToFav), New DevExpress.XtraBars.LinkPersistInfo(Me.popRemoveFav), New DevExpress.XtraBars.LinkPersistInfo(Me.popEditInMelranex, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popCheckInGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popCheckOutGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popCompareGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popmnuImportNewVersion), New DevExpress.XtraBars.LinkPersistInfo(Me.popmnuCnvrtToPDF), New DevExpress.XtraBars.LinkPersistInfo(Me.popUndoCheckOutGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popRequestCheckIn), New DevExpress.XtraBars.LinkPersistInfo(Me.popImportDocsGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popScanDocsGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.poppdf), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnesign), New DevExpress.XtraBars.LinkPersistInfo(Me.popSignRequest), New DevExpress.XtraBars.LinkPersistInfo(Me.popWorkflow, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popShareLinks, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSharePubliclink), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuDocReqLink), New DevExpress.XtraBars.LinkPersistInfo(Me.btbnShareDocument), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSubExport), New DevExpress.XtraBars.LinkPersistInfo(Me.popEmailTo), New DevExpress.XtraBars.LinkPersistInfo(Me.popRouteDocument), New DevExpress.XtraBars.LinkPersistInfo(Me.popFlag), New DevExpress.XtraBars.LinkPersistInfo(Me.popCreateLinkGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popRelationGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popSearchGrid, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnusubEdit, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popVersionGrid, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popAudittrailGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popArchiveGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popUnachiveGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popViewRecordGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popAssignRetentionGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popPropertiesGrid, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popSignatureLogGrid)})
        Me.PopupGridFileFolder.Manager = Me.barMain
        Me.PopupGridFileFolder.Name = "PopupGridFileFolder"
        '
        'PopupNotify
        '
        Me.PopupNotify.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popOpenConnect), New DevExpress.XtraBars.LinkPersistInfo(Me.popEnableDropfolder), New DevExpress.XtraBars.LinkPersistInfo(Me.popDisableDropfolder), New DevExpress.XtraBars.LinkPersistInfo(Me.popServerName), New DevExpress.XtraBars.LinkPersistInfo(Me.popLogOut), New DevExpress.XtraBars.LinkPersistInfo(Me.popHelp, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popAbout), New DevExpress.XtraBars.LinkPersistInfo(Me.popOption, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popExit, True)})
        Me.PopupNotify.Manager = Me.barMain
        Me.PopupNotify.Name = "PopupNotify"
        '
        'DefaultLookAndFeel_Skins
        '
        Me.DefaultLookAndFeel_Skins.LookAndFeel.SkinName = "iMaginary"
        '
        'popNewTask
        '
        Me.popNewTask.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.miTaskOut), New DevExpress.XtraBars.LinkPersistInfo(Me.miPersonal)})
        Me.popNewTask.Manager = Me.barMain
        Me.popNewTask.Name = "popNewTask"
        '
        'PopupSearch
        '
        Me.PopupSearch.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popupSaveSearchDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.popupSaveSearchrefine), New DevExpress.XtraBars.LinkPersistInfo(Me.popAddToFav_Tree), New DevExpress.XtraBars.LinkPersistInfo(Me.popupsavesearchEdit)})
        Me.PopupSearch.Manager = Me.barMain
        Me.PopupSearch.Name = "PopupSearch"
        '
        'imgNotifyIcon
        '
        Me.imgNotifyIcon.ImageStream = CType(resources.GetObject("imgNotifyIcon.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgNotifyIcon.Images.SetKeyName(0, "AppIcon")
        Me.imgNotifyIcon.Images.SetKeyName(1, "Disconnect")
        Me.imgNotifyIcon.Images.SetKeyName(2, "LogOut")
        Me.imgNotifyIcon.Images.SetKeyName(3, "Task")
        Me.imgNotifyIcon.Images.SetKeyName(4, "User")
        Me.imgNotifyIcon.Images.SetKeyName(5, "Group")
        Me.imgNotifyIcon.Images.SetKeyName(6, "Alert")
        Me.imgNotifyIcon.Images.SetKeyName(7, "NotifyWindow")
        '
        'imglstcardview
        '
        resources.ApplyResources(Me.imglstcardview, "imglstcardview")
        Me.imglstcardview.ImageStream = CType(resources.GetObject("imglstcardview.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imglstcardview.Images.SetKeyName(0, "foldertofolder_32.png")
        Me.imglstcardview.Images.SetKeyName(1, "FolderClosed_7_2_05.png")
        Me.imglstcardview.Images.SetKeyName(2, "1502_othersettings_28.png")
        '
        'imglstTaskAttributes
        '
        Me.imglstTaskAttributes.ImageStream = CType(resources.GetObject("imglstTaskAttributes.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imglstTaskAttributes.Images.SetKeyName(0, "priorityMark.png")
        Me.imglstTaskAttributes.Images.SetKeyName(1, "NewTask.png")
        Me.imglstTaskAttributes.Images.SetKeyName(5, "EditTask.png")
        Me.imglstTaskAttributes.Images.SetKeyName(6, "TaskIn_16.png")
        Me.imglstTaskAttributes.Images.SetKeyName(7, "TaskOut_16.png")
        Me.imglstTaskAttributes.Images.SetKeyName(8, "Personal_Task_16.png")
        Me.imglstTaskAttributes.Images.SetKeyName(9, "TaskInPriority.png")
        Me.imglstTaskAttributes.Images.SetKeyName(10, "TaskPriorityOut.png")
        Me.imglstTaskAttributes.Images.SetKeyName(11, "Personal_Priority_Task_16.png")
        Me.imglstTaskAttributes.Images.SetKeyName(12, "PriorityTask.png")
        Me.imglstTaskAttributes.Images.SetKeyName(13, "NormalTask.png")
        Me.imglstTaskAttributes.Images.SetKeyName(14, "markdone.png")
        Me.imglstTaskAttributes.Images.SetKeyName(15, "UndoneTask.png")
        Me.imglstTaskAttributes.Images.SetKeyName(16, "DelTask.png")
        Me.imglstTaskAttributes.Images.SetKeyName(17, "-1.png")
        '
        'tmrCheckForNewTasks
        '
        Me.tmrCheckForNewTasks.Interval = 17000
        '
        'BarLargeButtonItem1
        '
        resources.ApplyResources(Me.BarLargeButtonItem1, "BarLargeButtonItem1")
        Me.BarLargeButtonItem1.Id = 161
        Me.BarLargeButtonItem1.ImageOptions.Image = CType(resources.GetObject("BarLargeButtonItem1.ImageOptions.Image"), System.Drawing.Image)
        Me.BarLargeButtonItem1.Name = "BarLargeButtonItem1"
        '
        'popTabPage
        '
        Me.popTabPage.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popTabNewTab), New DevExpress.XtraBars.LinkPersistInfo(Me.popTabRefresh), New DevExpress.XtraBars.LinkPersistInfo(Me.popTabClose, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popTabCloseAll)})
        Me.popTabPage.Manager = Me.barMain
        Me.popTabPage.Name = "popTabPage"
        '
        'lbDocuments
        '
        Me.lbDocuments.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbDocuments.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lbDocuments, "lbDocuments")
        Me.lbDocuments.Name = "lbDocuments"
        '
        'ImgFlag
        '
        Me.ImgFlag.ImageStream = CType(resources.GetObject("ImgFlag.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImgFlag.Images.SetKeyName(0, "black.png")
        Me.ImgFlag.Images.SetKeyName(1, "blue01.png")
        Me.ImgFlag.Images.SetKeyName(2, "blue02.png")
        Me.ImgFlag.Images.SetKeyName(3, "blue03.png")
        Me.ImgFlag.Images.SetKeyName(4, "blue03a.png")
        Me.ImgFlag.Images.SetKeyName(5, "blue04.png")
        Me.ImgFlag.Images.SetKeyName(6, "blue05.png")
        Me.ImgFlag.Images.SetKeyName(7, "blue06.png")
        Me.ImgFlag.Images.SetKeyName(8, "blue07.png")
        Me.ImgFlag.Images.SetKeyName(9, "blue08.png")
        Me.ImgFlag.Images.SetKeyName(10, "brown.png")
        Me.ImgFlag.Images.SetKeyName(11, "brown2.png")
        Me.ImgFlag.Images.SetKeyName(12, "brown3.png")
        Me.ImgFlag.Images.SetKeyName(13, "brown4.png")
        Me.ImgFlag.Images.SetKeyName(14, "brown5.png")
        Me.ImgFlag.Images.SetKeyName(15, "flag.grnyllw.png")
        Me.ImgFlag.Images.SetKeyName(16, "flag_01.png")
        Me.ImgFlag.Images.SetKeyName(17, "flag_BLACK.png")
        Me.ImgFlag.Images.SetKeyName(18, "flag_blueplain.png")
        Me.ImgFlag.Images.SetKeyName(19, "flag_darkearth.png")
        Me.ImgFlag.Images.SetKeyName(20, "flag_doe.png")
        Me.ImgFlag.Images.SetKeyName(21, "flag_grnplain.png")
        Me.ImgFlag.Images.SetKeyName(22, "flag_lightgrey.png")
        Me.ImgFlag.Images.SetKeyName(23, "flag_ornpl.png")
        Me.ImgFlag.Images.SetKeyName(24, "flag_RED1.png")
        Me.ImgFlag.Images.SetKeyName(25, "flag_rose.png")
        Me.ImgFlag.Images.SetKeyName(26, "flagplain.png")
        Me.ImgFlag.Images.SetKeyName(27, "green.png")
        Me.ImgFlag.Images.SetKeyName(28, "green1.png")
        Me.ImgFlag.Images.SetKeyName(29, "green2.png")
        Me.ImgFlag.Images.SetKeyName(30, "green3.png")
        Me.ImgFlag.Images.SetKeyName(31, "green4.png")
        Me.ImgFlag.Images.SetKeyName(32, "green5.png")
        Me.ImgFlag.Images.SetKeyName(33, "grey.png")
        Me.ImgFlag.Images.SetKeyName(34, "grey2.png")
        Me.ImgFlag.Images.SetKeyName(35, "orange.png")
        Me.ImgFlag.Images.SetKeyName(36, "purple.png")
        Me.ImgFlag.Images.SetKeyName(37, "purple1.png")
        Me.ImgFlag.Images.SetKeyName(38, "purple1a.png")
        Me.ImgFlag.Images.SetKeyName(39, "purple2.png")
        Me.ImgFlag.Images.SetKeyName(40, "purple3.png")
        Me.ImgFlag.Images.SetKeyName(41, "purple3b.png")
        Me.ImgFlag.Images.SetKeyName(42, "purple4.png")
        Me.ImgFlag.Images.SetKeyName(43, "red02.png")
        Me.ImgFlag.Images.SetKeyName(44, "red03.png")
        Me.ImgFlag.Images.SetKeyName(45, "red04.png")
        Me.ImgFlag.Images.SetKeyName(46, "46.png")
        '
        'GridView3
        '
        Me.GridView3.Appearance.Row.Options.UseTextOptions = True
        Me.GridView3.Appearance.Row.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridView3.Appearance.Row.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.GridView3.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.GridView3.Name = "GridView3"
        Me.GridView3.OptionsBehavior.AllowIncrementalSearch = True
        Me.GridView3.OptionsBehavior.Editable = False
        Me.GridView3.OptionsCustomization.AllowColumnMoving = False
        Me.GridView3.OptionsCustomization.AllowFilter = False
        Me.GridView3.OptionsMenu.EnableColumnMenu = False
        Me.GridView3.OptionsMenu.EnableFooterMenu = False
        Me.GridView3.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView3.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView3.OptionsView.ColumnAutoWidth = False
        Me.GridView3.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.GridView3.OptionsView.ShowGroupPanel = False
        Me.GridView3.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView3.OptionsView.ShowIndicator = False
        Me.GridView3.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'GridView6
        '
        Me.GridView6.Appearance.Row.Options.UseTextOptions = True
        Me.GridView6.Appearance.Row.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridView6.Appearance.Row.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.GridView6.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.GridView6.Name = "GridView6"
        Me.GridView6.OptionsBehavior.AllowIncrementalSearch = True
        Me.GridView6.OptionsBehavior.Editable = False
        Me.GridView6.OptionsCustomization.AllowColumnMoving = False
        Me.GridView6.OptionsCustomization.AllowFilter = False
        Me.GridView6.OptionsMenu.EnableColumnMenu = False
        Me.GridView6.OptionsMenu.EnableFooterMenu = False
        Me.GridView6.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView6.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView6.OptionsView.ColumnAutoWidth = False
        Me.GridView6.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.GridView6.OptionsView.ShowGroupPanel = False
        Me.GridView6.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView6.OptionsView.ShowIndicator = False
        Me.GridView6.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'imglstlayout
        '
        Me.imglstlayout.ImageStream = CType(resources.GetObject("imglstlayout.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstlayout.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstlayout.Images.SetKeyName(0, "thumbnails_prevt.png")
        Me.imglstlayout.Images.SetKeyName(1, "thumbnails_next.png")
        Me.imglstlayout.Images.SetKeyName(2, "previousGrey.gif")
        Me.imglstlayout.Images.SetKeyName(3, "nextGrey.gif")
        Me.imglstlayout.Images.SetKeyName(4, "nextGreydown.gif")
        Me.imglstlayout.Images.SetKeyName(5, "nextGreyup.gif")
        '
        'popupWF
        '
        Me.popupWF.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuAddStaticWF), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuViewStaticWF)})
        Me.popupWF.Manager = Me.barMain
        Me.popupWF.Name = "popupWF"
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Appearance.Font = CType(resources.GetObject("SimpleButton1.Appearance.Font"), System.Drawing.Font)
        Me.SimpleButton1.Appearance.ForeColor = System.Drawing.Color.Black
        Me.SimpleButton1.Appearance.Options.UseFont = True
        Me.SimpleButton1.Appearance.Options.UseForeColor = True
        Me.SimpleButton1.Appearance.Options.UseTextOptions = True
        Me.SimpleButton1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.SimpleButton1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.SimpleButton1.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.SimpleButton1.ImageOptions.Image = CType(resources.GetObject("SimpleButton1.ImageOptions.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.SimpleButton1, "SimpleButton1")
        Me.SimpleButton1.Name = "SimpleButton1"
        '
        'SimpleButton2
        '
        Me.SimpleButton2.Appearance.Font = CType(resources.GetObject("SimpleButton2.Appearance.Font"), System.Drawing.Font)
        Me.SimpleButton2.Appearance.ForeColor = System.Drawing.Color.Black
        Me.SimpleButton2.Appearance.Options.UseFont = True
        Me.SimpleButton2.Appearance.Options.UseForeColor = True
        Me.SimpleButton2.Appearance.Options.UseTextOptions = True
        Me.SimpleButton2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.SimpleButton2.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.SimpleButton2.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.SimpleButton2.ImageOptions.Image = CType(resources.GetObject("SimpleButton2.ImageOptions.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.SimpleButton2, "SimpleButton2")
        Me.SimpleButton2.Name = "SimpleButton2"
        '
        'popbtmpnl
        '
        Me.popbtmpnl.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popbtmview), New DevExpress.XtraBars.LinkPersistInfo(Me.popbtmCompare), New DevExpress.XtraBars.LinkPersistInfo(Me.popbtmCheckout), New DevExpress.XtraBars.LinkPersistInfo(Me.popbtmUndoCheckout), New DevExpress.XtraBars.LinkPersistInfo(Me.popbtmCheckIn), New DevExpress.XtraBars.LinkPersistInfo(Me.popbtmOpenLoc), New DevExpress.XtraBars.LinkPersistInfo(Me.popbtmRmvRel), New DevExpress.XtraBars.LinkPersistInfo(Me.popbtmMkCrnt), New DevExpress.XtraBars.LinkPersistInfo(Me.popbtmDel), New DevExpress.XtraBars.LinkPersistInfo(Me.popbtmCopyVer), New DevExpress.XtraBars.LinkPersistInfo(Me.popbtmDelShrt), New DevExpress.XtraBars.LinkPersistInfo(Me.popbtmEditVerNt), New DevExpress.XtraBars.LinkPersistInfo(Me.popbtmProperties), New DevExpress.XtraBars.LinkPersistInfo(Me.mnubtmPublicSharelink)})
        Me.popbtmpnl.Manager = Me.barMain
        Me.popbtmpnl.Name = "popbtmpnl"
        '
        'AlertControl1
        '
        Me.AlertControl1.ShowPinButton = False
        '
        'ToolTipControllerGrid
        '
        Me.ToolTipControllerGrid.AllowHtmlText = True
        '
        'imgChkOut
        '
        Me.imgChkOut.ImageStream = CType(resources.GetObject("imgChkOut.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgChkOut.Images.SetKeyName(0, "Green_Lockbottom.png")
        Me.imgChkOut.Images.SetKeyName(1, "redlock_8bottom.png")
        Me.imgChkOut.Images.SetKeyName(2, "retention-16x8.png")
        Me.imgChkOut.Images.SetKeyName(3, "arrow.png")
        Me.imgChkOut.Images.SetKeyName(4, "retention_2-16x8.png")
        '
        'imgThumbnailCheckout
        '
        resources.ApplyResources(Me.imgThumbnailCheckout, "imgThumbnailCheckout")
        Me.imgThumbnailCheckout.ImageStream = CType(resources.GetObject("imgThumbnailCheckout.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgThumbnailCheckout.Images.SetKeyName(0, "greenlock_8.png")
        Me.imgThumbnailCheckout.Images.SetKeyName(1, "redlock_8.png")
        Me.imgThumbnailCheckout.Images.SetKeyName(2, "record-8-02.png")
        Me.imgThumbnailCheckout.Images.SetKeyName(3, "arrow-8.png")
        '
        'popupTreeWF
        '
        Me.popupTreeWF.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popnew_WFTree), New DevExpress.XtraBars.LinkPersistInfo(Me.poprefresh_wftree)})
        Me.popupTreeWF.Manager = Me.barMain
        Me.popupTreeWF.Name = "popupTreeWF"
        '
        'tmrSystemIdle
        '
        Me.tmrSystemIdle.Interval = 500
        '
        'pop_FavFlFldr
        '
        Me.pop_FavFlFldr.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popAddToFav_Tree)})
        Me.pop_FavFlFldr.Manager = Me.barMain
        Me.pop_FavFlFldr.Name = "pop_FavFlFldr"
        '
        'popupWorkflow
        '
        Me.popupWorkflow.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.miView), New DevExpress.XtraBars.LinkPersistInfo(Me.miOpenwith), New DevExpress.XtraBars.LinkPersistInfo(Me.popWFOpenlocaion), New DevExpress.XtraBars.LinkPersistInfo(Me.miSignDoc, True), New DevExpress.XtraBars.LinkPersistInfo(Me.miEditInMelranex, True), New DevExpress.XtraBars.LinkPersistInfo(Me.miCheckInWF, True), New DevExpress.XtraBars.LinkPersistInfo(Me.miCheckOutWF), New DevExpress.XtraBars.LinkPersistInfo(Me.miUndoCheckOutWF), New DevExpress.XtraBars.LinkPersistInfo(Me.miSendEmailReminderWF, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popupWFTakeOwnership, True), New DevExpress.XtraBars.LinkPersistInfo(Me.miDelegateWF), New DevExpress.XtraBars.LinkPersistInfo(Me.miPriorityWF), New DevExpress.XtraBars.LinkPersistInfo(Me.popupWFcancel), New DevExpress.XtraBars.LinkPersistInfo(Me.miWFActionReport), New DevExpress.XtraBars.LinkPersistInfo(Me.popupWFDocsList, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popupWFHistory, True)})
        Me.popupWorkflow.Manager = Me.barMain
        Me.popupWorkflow.Name = "popupWorkflow"
        '
        'img1010
        '
        resources.ApplyResources(Me.img1010, "img1010")
        Me.img1010.ImageStream = CType(resources.GetObject("img1010.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.img1010.Images.SetKeyName(0, "gear.png")
        '
        'imgReportCollection
        '
        Me.imgReportCollection.ImageStream = CType(resources.GetObject("imgReportCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgReportCollection.Images.SetKeyName(0, "daily-task-performance.png")
        Me.imgReportCollection.Images.SetKeyName(1, "manager-daily--task-report.png")
        Me.imgReportCollection.Images.SetKeyName(2, "manager-task-performance-2.png")
        Me.imgReportCollection.Images.SetKeyName(3, "task-performance.png")
        Me.imgReportCollection.Images.SetKeyName(4, "Workflow-Performance.png")
        Me.imgReportCollection.Images.SetKeyName(5, "workflow-pie2a.png")
        '
        'popupShareLinkMenu
        '
        Me.popupShareLinkMenu.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnResendMenuLink), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnEditMenuLink), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnCopyMenuLink), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnExpireLinkMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnReportMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnDeleteMenuLink), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnSignReqSUmmarymenulink), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnCancelReqmenulink), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnSignCertificate), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnopenmenulink)})
        Me.popupShareLinkMenu.Manager = Me.barMain
        Me.popupShareLinkMenu.Name = "popupShareLinkMenu"
        '
        'popupSharedSpace
        '
        Me.popupSharedSpace.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnSharedSpaceEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnSharedSpaceDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnSharedSpaceRequest)})
        Me.popupSharedSpace.Manager = Me.barMain
        Me.popupSharedSpace.Name = "popupSharedSpace"
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        resources.ApplyResources(Me.BarDockControl1, "BarDockControl1")
        Me.BarDockControl1.Manager = Me.BarManager1
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.BarDockControl11)
        Me.BarManager1.DockControls.Add(Me.BarDockControl12)
        Me.BarManager1.DockControls.Add(Me.BarDockControl13)
        Me.BarManager1.DockControls.Add(Me.BarDockControl14)
        Me.BarManager1.Form = Me
        '
        'BarDockControl11
        '
        Me.BarDockControl11.CausesValidation = False
        resources.ApplyResources(Me.BarDockControl11, "BarDockControl11")
        Me.BarDockControl11.Manager = Me.BarManager1
        '
        'BarDockControl12
        '
        Me.BarDockControl12.CausesValidation = False
        resources.ApplyResources(Me.BarDockControl12, "BarDockControl12")
        Me.BarDockControl12.Manager = Me.BarManager1
        '
        'BarDockControl13
        '
        Me.BarDockControl13.CausesValidation = False
        resources.ApplyResources(Me.BarDockControl13, "BarDockControl13")
        Me.BarDockControl13.Manager = Me.BarManager1
        '
        'BarDockControl14
        '
        Me.BarDockControl14.CausesValidation = False
        resources.ApplyResources(Me.BarDockControl14, "BarDockControl14")
        Me.BarDockControl14.Manager = Me.BarManager1
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        resources.ApplyResources(Me.BarDockControl2, "BarDockControl2")
        Me.BarDockControl2.Manager = Me.BarManager1
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        resources.ApplyResources(Me.BarDockControl3, "BarDockControl3")
        Me.BarDockControl3.Manager = Me.BarManager1
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        resources.ApplyResources(Me.BarDockControl4, "BarDockControl4")
        Me.BarDockControl4.Manager = Me.BarManager1
        '
        'BarDockControl5
        '
        Me.BarDockControl5.CausesValidation = False
        resources.ApplyResources(Me.BarDockControl5, "BarDockControl5")
        Me.BarDockControl5.Manager = Me.BarManager1
        '
        'BarDockControl6
        '
        Me.BarDockControl6.CausesValidation = False
        resources.ApplyResources(Me.BarDockControl6, "BarDockControl6")
        Me.BarDockControl6.Manager = Me.BarManager1
        '
        'BarDockControl7
        '
        Me.BarDockControl7.CausesValidation = False
        resources.ApplyResources(Me.BarDockControl7, "BarDockControl7")
        Me.BarDockControl7.Manager = Me.BarManager1
        '
        'BarDockControl8
        '
        Me.BarDockControl8.CausesValidation = False
        resources.ApplyResources(Me.BarDockControl8, "BarDockControl8")
        Me.BarDockControl8.Manager = Me.BarManager1
        '
        'BarDockControl9
        '
        Me.BarDockControl9.CausesValidation = False
        resources.ApplyResources(Me.BarDockControl9, "BarDockControl9")
        Me.BarDockControl9.Manager = Me.BarManager1
        '
        'BarDockControl10
        '
        Me.BarDockControl10.CausesValidation = False
        resources.ApplyResources(Me.BarDockControl10, "BarDockControl10")
        Me.BarDockControl10.Manager = Me.BarManager1
        '
        'popupFavMenu
        '
        Me.popupFavMenu.Manager = Me.barMain
        Me.popupFavMenu.Name = "popupFavMenu"
        '
        'imglstMainBase
        '
        Me.imglstMainBase.ImageStream = CType(resources.GetObject("imglstMainBase.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imglstMainBase.Images.SetKeyName(0, "FolderClosed_16.png")
        Me.imglstMainBase.Images.SetKeyName(1, "FolderOpen.png")
        Me.imglstMainBase.Images.SetKeyName(2, "doc_repositery2_16.png")
        Me.imglstMainBase.Images.SetKeyName(3, "desktop_16.png")
        Me.imglstMainBase.Images.SetKeyName(4, "drive_floppy_16.png")
        Me.imglstMainBase.Images.SetKeyName(5, "my_computer_16.png")
        Me.imglstMainBase.Images.SetKeyName(6, "mynetwork_16.png")
        Me.imglstMainBase.Images.SetKeyName(7, "upfolder_16.png")
        Me.imglstMainBase.Images.SetKeyName(8, "entirenetwork_16.png")
        Me.imglstMainBase.Images.SetKeyName(9, "microsoft_windows_network_16.png")
        Me.imglstMainBase.Images.SetKeyName(10, "entirenetwork_16.png")
        Me.imglstMainBase.Images.SetKeyName(11, "workgroup_16.png")
        Me.imglstMainBase.Images.SetKeyName(12, "My Documents.PNG")
        Me.imglstMainBase.Images.SetKeyName(13, "SaveSearch.png")
        Me.imglstMainBase.Images.SetKeyName(14, "redlock_FolderClosed_16.png")
        Me.imglstMainBase.Images.SetKeyName(15, "redlock_FolderOpened_16.png")
        Me.imglstMainBase.Images.SetKeyName(16, "shared_FolderClosed_16.png")
        Me.imglstMainBase.Images.SetKeyName(17, "shared_FolderOpened_16.png")
        Me.imglstMainBase.Images.SetKeyName(18, "repository2.png")
        Me.imglstMainBase.Images.SetKeyName(19, "greenlock_FolderClosed_16.png")
        Me.imglstMainBase.Images.SetKeyName(20, "greenock_FolderOpened_16.png")
        Me.imglstMainBase.Images.SetKeyName(21, "doc_repositery_16.png")
        Me.imglstMainBase.Images.SetKeyName(22, "drive_removable_16.png")
        Me.imglstMainBase.Images.SetKeyName(23, "server_watch_folder_16x16 (2).png")
        Me.imglstMainBase.Images.SetKeyName(24, "local_folder.png")
        Me.imglstMainBase.Images.SetKeyName(25, "MyDocuments.png")
        Me.imglstMainBase.Images.SetKeyName(26, "watch_folder.png")
        Me.imglstMainBase.Images.SetKeyName(27, "savesearchlock1.png")
        Me.imglstMainBase.Images.SetKeyName(28, "checkout_docx-1.png")
        Me.imglstMainBase.Images.SetKeyName(29, "1workspace_user_medium.png")
        Me.imglstMainBase.Images.SetKeyName(30, "favFolder-1.png")
        Me.imglstMainBase.Images.SetKeyName(31, "favFile-1blu.png")
        Me.imglstMainBase.Images.SetKeyName(32, "accessed-doc-2.png")
        Me.imglstMainBase.Images.SetKeyName(33, "created-doc.png")
        Me.imglstMainBase.Images.SetKeyName(34, "accessed-doc-1.png")
        Me.imglstMainBase.Images.SetKeyName(35, "new-doc.png")
        Me.imglstMainBase.Images.SetKeyName(36, "worlflow_16x16-1.png")
        Me.imglstMainBase.Images.SetKeyName(37, "myWorkflow01.png")
        Me.imglstMainBase.Images.SetKeyName(38, "Participant-1.png")
    End Sub

End Class
