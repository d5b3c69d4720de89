Imports DevExpress.XtraBars
Imports DevExpress.Utils

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        CType(Me.barEdit, DevExpress.XtraBars.BarLinkContainerItem).LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuCut), New DevExpress.XtraBars.LinkPersistInfo(Me.mnucopy), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuPaste), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuDelete, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuRename), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSelectAll, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuProperties), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuEditDesc), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuChangeProfile)})
        resources.ApplyResources(Me.barEdit, "barEdit")
        Me.barEdit.Name = "barEdit"
        resources.ApplyResources(Me.mnuCut, "mnuCut")
        Me.mnuCut.Id = 104
        Me.mnuCut.ImageOptions.ImageIndex = CType(resources.GetObject("mnuCut.ImageOptions.ImageIndex"), Integer)
        Me.mnuCut.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X))
        Me.mnuCut.Name = "mnuCut"
        resources.ApplyResources(Me.mnucopy, "mnucopy")
        Me.mnucopy.Id = 105
        Me.mnucopy.ImageOptions.ImageIndex = CType(resources.GetObject("mnucopy.ImageOptions.ImageIndex"), Integer)
        Me.mnucopy.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C))
        Me.mnucopy.Name = "mnucopy"
        resources.ApplyResources(Me.mnuPaste, "mnuPaste")
        Me.mnuPaste.Id = 106
        Me.mnuPaste.ImageOptions.ImageIndex = CType(resources.GetObject("mnuPaste.ImageOptions.ImageIndex"), Integer)
        Me.mnuPaste.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V))
        Me.mnuPaste.Name = "mnuPaste"
        resources.ApplyResources(Me.mnuDelete, "mnuDelete")
        Me.mnuDelete.Id = 107
        Me.mnuDelete.ImageOptions.ImageIndex = CType(resources.GetObject("mnuDelete.ImageOptions.ImageIndex"), Integer)
        Me.mnuDelete.Name = "mnuDelete"
        resources.ApplyResources(Me.mnuRename, "mnuRename")
        Me.mnuRename.Id = 108
        Me.mnuRename.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F2)
        Me.mnuRename.Name = "mnuRename"
        resources.ApplyResources(Me.mnuSelectAll, "mnuSelectAll")
        Me.mnuSelectAll.Id = 109
        Me.mnuSelectAll.Name = "mnuSelectAll"
        resources.ApplyResources(Me.mnuProperties, "mnuProperties")
        Me.mnuProperties.Id = 110
        Me.mnuProperties.ImageOptions.ImageIndex = CType(resources.GetObject("mnuProperties.ImageOptions.ImageIndex"), Integer)
        Me.mnuProperties.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Enter))
        Me.mnuProperties.Name = "mnuProperties"
        resources.ApplyResources(Me.mnuEditDesc, "mnuEditDesc")
        Me.mnuEditDesc.Id = 642
        Me.mnuEditDesc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F7)
        Me.mnuEditDesc.Name = "mnuEditDesc"
        resources.ApplyResources(Me.mnuChangeProfile, "mnuChangeProfile")
        Me.mnuChangeProfile.Id = 643
        Me.mnuChangeProfile.Name = "mnuChangeProfile"
        resources.ApplyResources(Me.barView, "barView")
        Me.barView.Id = 2
        CType(Me.barView, DevExpress.XtraBars.BarLinkContainerItem).LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSubRightPanel), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuBtmPnl), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuShowDocViewer), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSubFavBar, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSubArrangeIcon, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItemTheme), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuThumbnails), New DevExpress.XtraBars.LinkPersistInfo(Me.popCustomizeGridBlank, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnRefresh)})
        Me.barView.Name = "barView"
        resources.ApplyResources(Me.mnuSubRightPanel, "mnuSubRightPanel")
        Me.mnuSubRightPanel.Id = 145
        CType(Me.mnuSubRightPanel, DevExpress.XtraBars.BarLinkContainerItem).LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuChkProfile), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuChkNote), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuChkTask)})
        Me.mnuSubRightPanel.Name = "mnuSubRightPanel"
        resources.ApplyResources(Me.mnuChkProfile, "mnuChkProfile")
        Me.mnuChkProfile.Id = 146
        Me.mnuChkProfile.Name = "mnuChkProfile"
        resources.ApplyResources(Me.mnuChkNote, "mnuChkNote")
        Me.mnuChkNote.Id = 149
        Me.mnuChkNote.Name = "mnuChkNote"
        resources.ApplyResources(Me.mnuChkTask, "mnuChkTask")
        Me.mnuChkTask.Id = 147
        Me.mnuChkTask.Name = "mnuChkTask"
        Me.mnuBtmPnl.BindableChecked = True
        resources.ApplyResources(Me.mnuBtmPnl, "mnuBtmPnl")
        Me.mnuBtmPnl.Checked = True
        Me.mnuBtmPnl.Id = 256
        Me.mnuBtmPnl.Name = "mnuBtmPnl"
        Me.mnuShowDocViewer.BindableChecked = True
        resources.ApplyResources(Me.mnuShowDocViewer, "mnuShowDocViewer")
        Me.mnuShowDocViewer.Checked = True
        Me.mnuShowDocViewer.Id = 364
        Me.mnuShowDocViewer.Name = "mnuShowDocViewer"
        resources.ApplyResources(Me.mnuSubFavBar, "mnuSubFavBar")
        Me.mnuSubFavBar.Id = 545
        CType(Me.mnuSubFavBar, DevExpress.XtraBars.BarLinkContainerItem).LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuShowHideFavBar), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuManageFavorites, True)})
        Me.mnuSubFavBar.Name = "mnuSubFavBar"
        resources.ApplyResources(Me.mnuShowHideFavBar, "mnuShowHideFavBar")
        Me.mnuShowHideFavBar.Id = 546
        Me.mnuShowHideFavBar.Name = "mnuShowHideFavBar"
        resources.ApplyResources(Me.mnuManageFavorites, "mnuManageFavorites")
        Me.mnuManageFavorites.Id = 543
        Me.mnuManageFavorites.Name = "mnuManageFavorites"
        resources.ApplyResources(Me.mnuSubArrangeIcon, "mnuSubArrangeIcon")
        Me.mnuSubArrangeIcon.Id = 116
        CType(Me.mnuSubArrangeIcon, DevExpress.XtraBars.BarLinkContainerItem).LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.mnu_btnByName, DevExpress.XtraBars.BarItemPaintStyle.Standard), New DevExpress.XtraBars.LinkPersistInfo(Me.mnu_btnBySize), New DevExpress.XtraBars.LinkPersistInfo(Me.mnu_btnByDate), New DevExpress.XtraBars.LinkPersistInfo(Me.mnu_btnByIcon)})
        Me.mnuSubArrangeIcon.Name = "mnuSubArrangeIcon"
        Me.mnu_btnByName.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.mnu_btnByName, "mnu_btnByName")
        Me.mnu_btnByName.Id = 171
        Me.mnu_btnByName.Name = "mnu_btnByName"
        Me.mnu_btnByName.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.mnu_btnBySize.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.mnu_btnBySize, "mnu_btnBySize")
        Me.mnu_btnBySize.Id = 172
        Me.mnu_btnBySize.Name = "mnu_btnBySize"
        Me.mnu_btnByDate.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.mnu_btnByDate, "mnu_btnByDate")
        Me.mnu_btnByDate.Id = 173
        Me.mnu_btnByDate.Name = "mnu_btnByDate"
        Me.mnu_btnByIcon.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.mnu_btnByIcon, "mnu_btnByIcon")
        Me.mnu_btnByIcon.Id = 174
        Me.mnu_btnByIcon.Name = "mnu_btnByIcon"
        resources.ApplyResources(Me.BarSubItemTheme, "BarSubItemTheme")
        Me.BarSubItemTheme.Id = 257
        Me.BarSubItemTheme.Name = "BarSubItemTheme"
        resources.ApplyResources(Me.mnuThumbnails, "mnuThumbnails")
        Me.mnuThumbnails.Id = 212
        Me.mnuThumbnails.Name = "mnuThumbnails"
        Me.mnuThumbnails.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        resources.ApplyResources(Me.popCustomizeGridBlank, "popCustomizeGridBlank")
        Me.popCustomizeGridBlank.Id = 51
        Me.popCustomizeGridBlank.Name = "popCustomizeGridBlank"
        resources.ApplyResources(Me.tbtnRefresh, "tbtnRefresh")
        Me.tbtnRefresh.Id = 277
        Me.tbtnRefresh.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnRefresh.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnRefresh.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F5)
        Me.tbtnRefresh.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnRefresh.Name = "tbtnRefresh"
        Me.tbtnRefresh.Tag = "ExplorerSearchWORKFLOWSHAREDSPACE"
        resources.ApplyResources(Me.barTool, "barTool")
        Me.barTool.Id = 3
        Me.barTool.ImageOptions.ImageIndex = CType(resources.GetObject("barTool.ImageOptions.ImageIndex"), Integer)
        Me.barTool.ImageOptions.LargeImage = CType(resources.GetObject("barTool.ImageOptions.LargeImage"), System.Drawing.Image)
        CType(Me.barTool, DevExpress.XtraBars.BarLinkContainerItem).LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuTask), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnStaticList), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnConflictCheck), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSearch), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnFillingArea), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuRecyclebin), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuMyProfile, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItemAdrsbook), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnEmailLog), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuEmailAlerts), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuFindDuplicates, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuOptions, True)})
        Me.barTool.Name = "barTool"
        resources.ApplyResources(Me.mnuTask, "mnuTask")
        Me.mnuTask.Id = 121
        Me.mnuTask.ImageOptions.ImageIndex = CType(resources.GetObject("mnuTask.ImageOptions.ImageIndex"), Integer)
        Me.mnuTask.Name = "mnuTask"
        resources.ApplyResources(Me.tbtnStaticList, "tbtnStaticList")
        Me.tbtnStaticList.Id = 636
        Me.tbtnStaticList.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnStaticList.ImageOptions.ImageIndex"), Integer)
        Me.tbtnStaticList.Name = "tbtnStaticList"
        Me.tbtnStaticList.Tag = "ExplorerSearchWORKFLOWSHAREDSPACE"
        resources.ApplyResources(Me.tbtnConflictCheck, "tbtnConflictCheck")
        Me.tbtnConflictCheck.Id = 635
        Me.tbtnConflictCheck.ImageOptions.SvgImage = CType(resources.GetObject("tbtnConflictCheck.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.tbtnConflictCheck.ImageOptions.SvgImageSize = New System.Drawing.Size(16, 16)
        Me.tbtnConflictCheck.Name = "tbtnConflictCheck"
        Me.tbtnConflictCheck.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tbtnConflictCheck.Tag = "ExplorerSearchWORKFLOWSHAREDSPACE"
        resources.ApplyResources(Me.mnuSearch, "mnuSearch")
        Me.mnuSearch.Id = 122
        Me.mnuSearch.ImageOptions.ImageIndex = CType(resources.GetObject("mnuSearch.ImageOptions.ImageIndex"), Integer)
        Me.mnuSearch.Name = "mnuSearch"
        resources.ApplyResources(Me.tbtnFillingArea, "tbtnFillingArea")
        Me.tbtnFillingArea.Id = 294
        Me.tbtnFillingArea.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnFillingArea.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnFillingArea.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnFillingArea.Name = "tbtnFillingArea"
        Me.tbtnFillingArea.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tbtnFillingArea.Tag = "ExplorerSHAREDSPACE"
        resources.ApplyResources(Me.mnuRecyclebin, "mnuRecyclebin")
        Me.mnuRecyclebin.Id = 115
        Me.mnuRecyclebin.ImageOptions.ImageIndex = CType(resources.GetObject("mnuRecyclebin.ImageOptions.ImageIndex"), Integer)
        Me.mnuRecyclebin.Name = "mnuRecyclebin"
        resources.ApplyResources(Me.mnuMyProfile, "mnuMyProfile")
        Me.mnuMyProfile.Id = 144
        Me.mnuMyProfile.ImageOptions.ImageIndex = CType(resources.GetObject("mnuMyProfile.ImageOptions.ImageIndex"), Integer)
        Me.mnuMyProfile.Name = "mnuMyProfile"
        resources.ApplyResources(Me.BarSubItemAdrsbook, "BarSubItemAdrsbook")
        Me.BarSubItemAdrsbook.Id = 469
        CType(Me.BarSubItemAdrsbook, DevExpress.XtraBars.BarLinkContainerItem).LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnAddEmail), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnManageEmails)})
        Me.BarSubItemAdrsbook.Name = "BarSubItemAdrsbook"
        resources.ApplyResources(Me.tbtnAddEmail, "tbtnAddEmail")
        Me.tbtnAddEmail.Id = 470
        Me.tbtnAddEmail.Name = "tbtnAddEmail"
        resources.ApplyResources(Me.tbtnManageEmails, "tbtnManageEmails")
        Me.tbtnManageEmails.Id = 471
        Me.tbtnManageEmails.Name = "tbtnManageEmails"
        resources.ApplyResources(Me.tbtnEmailLog, "tbtnEmailLog")
        Me.tbtnEmailLog.Id = 472
        Me.tbtnEmailLog.Name = "tbtnEmailLog"
        resources.ApplyResources(Me.mnuEmailAlerts, "mnuEmailAlerts")
        Me.mnuEmailAlerts.Id = 274
        Me.mnuEmailAlerts.Name = "mnuEmailAlerts"
        resources.ApplyResources(Me.mnuFindDuplicates, "mnuFindDuplicates")
        Me.mnuFindDuplicates.Id = 434
        Me.mnuFindDuplicates.Name = "mnuFindDuplicates"
        resources.ApplyResources(Me.mnuOptions, "mnuOptions")
        Me.mnuOptions.Id = 33
        Me.mnuOptions.Name = "mnuOptions"
        resources.ApplyResources(Me.BarAdmin, "BarAdmin")
        Me.BarAdmin.Id = 455
        CType(Me.BarAdmin, DevExpress.XtraBars.BarLinkContainerItem).LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnEmailFailLog), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuAuditquery), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuShowSignatureLog), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuQueryWFHistory), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnSignReqAuditLog), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuArchiveLog), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuAIServiceLog), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSecurityReport), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnManageUsers, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnManageWF), New DevExpress.XtraBars.LinkPersistInfo(Me.popCustomizeFlag, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnEditProfIndx), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuArchiveDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuRecordMgt), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuFolderTemplates1), New DevExpress.XtraBars.LinkPersistInfo(Me.TbtnEmailConfig), New DevExpress.XtraBars.LinkPersistInfo(Me.btbnEmailSender), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnDefaultSiteURL)})
        Me.BarAdmin.Name = "BarAdmin"
        resources.ApplyResources(Me.tbtnEmailFailLog, "tbtnEmailFailLog")
        Me.tbtnEmailFailLog.Id = 481
        Me.tbtnEmailFailLog.Name = "tbtnEmailFailLog"
        resources.ApplyResources(Me.mnuAuditquery, "mnuAuditquery")
        Me.mnuAuditquery.Id = 90
        Me.mnuAuditquery.Name = "mnuAuditquery"
        resources.ApplyResources(Me.mnuShowSignatureLog, "mnuShowSignatureLog")
        Me.mnuShowSignatureLog.Id = 366
        Me.mnuShowSignatureLog.Name = "mnuShowSignatureLog"
        resources.ApplyResources(Me.mnuQueryWFHistory, "mnuQueryWFHistory")
        Me.mnuQueryWFHistory.Id = 360
        Me.mnuQueryWFHistory.Name = "mnuQueryWFHistory"
        resources.ApplyResources(Me.tbtnSignReqAuditLog, "tbtnSignReqAuditLog")
        Me.tbtnSignReqAuditLog.Id = 561
        Me.tbtnSignReqAuditLog.Name = "tbtnSignReqAuditLog"
        resources.ApplyResources(Me.mnuArchiveLog, "mnuArchiveLog")
        Me.mnuArchiveLog.Id = 600
        Me.mnuArchiveLog.Name = "mnuArchiveLog"
        resources.ApplyResources(Me.mnuAIServiceLog, "mnuAIServiceLog")
        Me.mnuAIServiceLog.Id = 631
        Me.mnuAIServiceLog.Name = "mnuAIServiceLog"
        resources.ApplyResources(Me.mnuSecurityReport, "mnuSecurityReport")
        Me.mnuSecurityReport.Id = 538
        Me.mnuSecurityReport.Name = "mnuSecurityReport"
        resources.ApplyResources(Me.tbtnManageUsers, "tbtnManageUsers")
        Me.tbtnManageUsers.Id = 456
        Me.tbtnManageUsers.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnManageUsers.ImageOptions.ImageIndex"), Integer)
        Me.tbtnManageUsers.Name = "tbtnManageUsers"
        resources.ApplyResources(Me.tbtnManageWF, "tbtnManageWF")
        Me.tbtnManageWF.Id = 458
        Me.tbtnManageWF.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnManageWF.ImageOptions.ImageIndex"), Integer)
        Me.tbtnManageWF.Name = "tbtnManageWF"
        resources.ApplyResources(Me.popCustomizeFlag, "popCustomizeFlag")
        Me.popCustomizeFlag.Id = 213
        Me.popCustomizeFlag.ImageOptions.ImageIndex = CType(resources.GetObject("popCustomizeFlag.ImageOptions.ImageIndex"), Integer)
        Me.popCustomizeFlag.Name = "popCustomizeFlag"
        Me.popCustomizeFlag.Tag = "Customize Flags"
        resources.ApplyResources(Me.tbtnEditProfIndx, "tbtnEditProfIndx")
        Me.tbtnEditProfIndx.Id = 457
        Me.tbtnEditProfIndx.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnEditProfIndx.ImageOptions.ImageIndex"), Integer)
        Me.tbtnEditProfIndx.Name = "tbtnEditProfIndx"
        resources.ApplyResources(Me.mnuArchiveDelete, "mnuArchiveDelete")
        Me.mnuArchiveDelete.Id = 575
        Me.mnuArchiveDelete.ImageOptions.ImageIndex = CType(resources.GetObject("mnuArchiveDelete.ImageOptions.ImageIndex"), Integer)
        Me.mnuArchiveDelete.Name = "mnuArchiveDelete"
        Me.mnuRecordMgt.Border = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        resources.ApplyResources(Me.mnuRecordMgt, "mnuRecordMgt")
        Me.mnuRecordMgt.Id = 305
        Me.mnuRecordMgt.ImageOptions.ImageIndex = CType(resources.GetObject("mnuRecordMgt.ImageOptions.ImageIndex"), Integer)
        Me.mnuRecordMgt.Name = "mnuRecordMgt"
        resources.ApplyResources(Me.mnuFolderTemplates1, "mnuFolderTemplates1")
        Me.mnuFolderTemplates1.Id = 341
        Me.mnuFolderTemplates1.ImageOptions.ImageIndex = CType(resources.GetObject("mnuFolderTemplates1.ImageOptions.ImageIndex"), Integer)
        CType(Me.mnuFolderTemplates1, DevExpress.XtraBars.BarLinkContainerItem).LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popupFolderTemplate), New DevExpress.XtraBars.LinkPersistInfo(Me.popupFileTemplate), New DevExpress.XtraBars.LinkPersistInfo(Me.popupProfileTemplate), New DevExpress.XtraBars.LinkPersistInfo(Me.popupSecurityTemplate), New DevExpress.XtraBars.LinkPersistInfo(Me.popupAuditTemplate), New DevExpress.XtraBars.LinkPersistInfo(Me.popupEmailTemplate)})
        Me.mnuFolderTemplates1.Name = "mnuFolderTemplates1"
        resources.ApplyResources(Me.popupFolderTemplate, "popupFolderTemplate")
        Me.popupFolderTemplate.Id = 335
        Me.popupFolderTemplate.ImageOptions.Image = CType(resources.GetObject("popupFolderTemplate.ImageOptions.Image"), System.Drawing.Image)
        Me.popupFolderTemplate.Name = "popupFolderTemplate"
        Me.popupFolderTemplate.Tag = "F"
        resources.ApplyResources(Me.popupFileTemplate, "popupFileTemplate")
        Me.popupFileTemplate.Id = 336
        Me.popupFileTemplate.ImageOptions.Image = CType(resources.GetObject("popupFileTemplate.ImageOptions.Image"), System.Drawing.Image)
        Me.popupFileTemplate.Name = "popupFileTemplate"
        Me.popupFileTemplate.Tag = "FL"
        Me.popupFileTemplate.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        resources.ApplyResources(Me.popupProfileTemplate, "popupProfileTemplate")
        Me.popupProfileTemplate.Id = 337
        Me.popupProfileTemplate.ImageOptions.Image = CType(resources.GetObject("popupProfileTemplate.ImageOptions.Image"), System.Drawing.Image)
        Me.popupProfileTemplate.Name = "popupProfileTemplate"
        Me.popupProfileTemplate.Tag = "P"
        resources.ApplyResources(Me.popupSecurityTemplate, "popupSecurityTemplate")
        Me.popupSecurityTemplate.Id = 338
        Me.popupSecurityTemplate.ImageOptions.Image = CType(resources.GetObject("popupSecurityTemplate.ImageOptions.Image"), System.Drawing.Image)
        Me.popupSecurityTemplate.Name = "popupSecurityTemplate"
        Me.popupSecurityTemplate.Tag = "S"
        resources.ApplyResources(Me.popupAuditTemplate, "popupAuditTemplate")
        Me.popupAuditTemplate.Id = 339
        Me.popupAuditTemplate.ImageOptions.Image = CType(resources.GetObject("popupAuditTemplate.ImageOptions.Image"), System.Drawing.Image)
        Me.popupAuditTemplate.Name = "popupAuditTemplate"
        Me.popupAuditTemplate.Tag = "A"
        resources.ApplyResources(Me.popupEmailTemplate, "popupEmailTemplate")
        Me.popupEmailTemplate.Id = 461
        Me.popupEmailTemplate.ImageOptions.ImageIndex = CType(resources.GetObject("popupEmailTemplate.ImageOptions.ImageIndex"), Integer)
        Me.popupEmailTemplate.Name = "popupEmailTemplate"
        resources.ApplyResources(Me.TbtnEmailConfig, "TbtnEmailConfig")
        Me.TbtnEmailConfig.Id = 502
        Me.TbtnEmailConfig.ImageOptions.ImageIndex = CType(resources.GetObject("TbtnEmailConfig.ImageOptions.ImageIndex"), Integer)
        Me.TbtnEmailConfig.Name = "TbtnEmailConfig"
        resources.ApplyResources(Me.btbnEmailSender, "btbnEmailSender")
        Me.btbnEmailSender.Id = 560
        Me.btbnEmailSender.ImageOptions.Image = My.Resources.Resources.autoemaiSetup_02
        Me.btbnEmailSender.Name = "btbnEmailSender"
        resources.ApplyResources(Me.tbtnDefaultSiteURL, "tbtnDefaultSiteURL")
        Me.tbtnDefaultSiteURL.Id = 523
        Me.tbtnDefaultSiteURL.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnDefaultSiteURL.ImageOptions.ImageIndex"), Integer)
        Me.tbtnDefaultSiteURL.Name = "tbtnDefaultSiteURL"
        resources.ApplyResources(Me.barHelp, "barHelp")
        Me.barHelp.Id = 4
        CType(Me.barHelp, DevExpress.XtraBars.BarLinkContainerItem).LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuHelp), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuSupportOnline), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuMelranexonWeb, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuActivateMelranex, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuGiveFeedback), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuReportBug), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuAbout, True)})
        Me.barHelp.Name = "barHelp"
        resources.ApplyResources(Me.mnuHelp, "mnuHelp")
        Me.mnuHelp.Id = 123
        Me.mnuHelp.ImageOptions.ImageIndex = CType(resources.GetObject("mnuHelp.ImageOptions.ImageIndex"), Integer)
        Me.mnuHelp.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F1)
        Me.mnuHelp.Name = "mnuHelp"
        resources.ApplyResources(Me.mnuSupportOnline, "mnuSupportOnline")
        Me.mnuSupportOnline.Id = 191
        Me.mnuSupportOnline.Name = "mnuSupportOnline"
        resources.ApplyResources(Me.mnuMelranexonWeb, "mnuMelranexonWeb")
        Me.mnuMelranexonWeb.Id = 124
        Me.mnuMelranexonWeb.ImageOptions.ImageIndex = CType(resources.GetObject("mnuMelranexonWeb.ImageOptions.ImageIndex"), Integer)
        Me.mnuMelranexonWeb.Name = "mnuMelranexonWeb"
        resources.ApplyResources(Me.mnuActivateMelranex, "mnuActivateMelranex")
        Me.mnuActivateMelranex.Id = 125
        Me.mnuActivateMelranex.Name = "mnuActivateMelranex"
        Me.mnuActivateMelranex.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        resources.ApplyResources(Me.mnuGiveFeedback, "mnuGiveFeedback")
        Me.mnuGiveFeedback.Id = 126
        Me.mnuGiveFeedback.Name = "mnuGiveFeedback"
        Me.mnuGiveFeedback.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        resources.ApplyResources(Me.mnuReportBug, "mnuReportBug")
        Me.mnuReportBug.Id = 127
        Me.mnuReportBug.Name = "mnuReportBug"
        Me.mnuReportBug.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        resources.ApplyResources(Me.mnuAbout, "mnuAbout")
        Me.mnuAbout.Id = 128
        Me.mnuAbout.Name = "mnuAbout"
        Me.StatusBar.BarName = "StatusBar"
        Me.StatusBar.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.StatusBar.DockCol = 0
        Me.StatusBar.DockRow = 0
        Me.StatusBar.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.StatusBar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.barStaticCoName), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticLeftPane), New DevExpress.XtraBars.LinkPersistInfo(Me.barStaticTotal), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItemPath), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticblnk), New DevExpress.XtraBars.LinkPersistInfo(Me.BarstaticUser)})
        Me.StatusBar.OptionsBar.AllowQuickCustomization = False
        Me.StatusBar.OptionsBar.AllowRename = True
        Me.StatusBar.OptionsBar.DrawDragBorder = False
        Me.StatusBar.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.StatusBar, "StatusBar")
        Me.barStaticCoName.AutoSize = DevExpress.XtraBars.BarStaticItemSize.None
        Me.barStaticCoName.Id = 193
        Me.barStaticCoName.Name = "barStaticCoName"
        resources.ApplyResources(Me.barStaticCoName, "barStaticCoName")
        Me.barStaticCoName.Width = 300
        resources.ApplyResources(Me.BarStaticLeftPane, "BarStaticLeftPane")
        Me.BarStaticLeftPane.Id = 162
        Me.BarStaticLeftPane.Name = "BarStaticLeftPane"
        Me.BarStaticLeftPane.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        resources.ApplyResources(Me.barStaticTotal, "barStaticTotal")
        Me.barStaticTotal.Id = 194
        Me.barStaticTotal.Name = "barStaticTotal"
        Me.barStaticTotal.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        resources.ApplyResources(Me.BarStaticItemPath, "BarStaticItemPath")
        Me.BarStaticItemPath.Id = 377
        Me.BarStaticItemPath.Name = "BarStaticItemPath"
        Me.BarStaticItemPath.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.BarStaticblnk.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.BarStaticblnk.Id = 164
        Me.BarStaticblnk.Name = "BarStaticblnk"
        resources.ApplyResources(Me.BarStaticblnk, "BarStaticblnk")
        Me.BarStaticblnk.Width = 80
        Me.BarstaticUser.AutoSize = DevExpress.XtraBars.BarStaticItemSize.None
        resources.ApplyResources(Me.BarstaticUser, "BarstaticUser")
        Me.BarstaticUser.Id = 165
        Me.BarstaticUser.Name = "BarstaticUser"
        Me.BarstaticUser.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.BarstaticUser.Width = 140
        Me.tbMain.BarAppearance.Disabled.Options.UseFont = True
        Me.tbMain.BarAppearance.Hovered.Options.UseFont = True
        Me.tbMain.BarAppearance.Normal.Options.UseFont = True
        Me.tbMain.BarAppearance.Pressed.Options.UseFont = True
        Me.tbMain.BarItemVertIndent = 0
        Me.tbMain.BarName = "ToolBar"
        Me.tbMain.DockCol = 0
        Me.tbMain.DockRow = 1
        Me.tbMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tbMain.FloatLocation = New System.Drawing.Point(205, 197)
        Me.tbMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnExplorer, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnNewTask, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnEditTask, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnDeleteTask, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnPriority, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnMarkDone, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnFileTask, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnNew, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnTemplates), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnImport, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnScan, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnProfileSearchs, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnAdvSearch), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnFillingArea, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tbtnStaticList, False), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.tbtnConflictCheck, False), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnPDFOptions, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnEmailWith, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnRefresh, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(CType((DevExpress.XtraBars.BarLinkUserDefines.PaintStyle Or DevExpress.XtraBars.BarLinkUserDefines.KeyTip), DevExpress.XtraBars.BarLinkUserDefines), Me.tbtnCopy, "", False, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu, "", ""), New DevExpress.XtraBars.LinkPersistInfo(CType((DevExpress.XtraBars.BarLinkUserDefines.PaintStyle Or DevExpress.XtraBars.BarLinkUserDefines.KeyTip), DevExpress.XtraBars.BarLinkUserDefines), Me.tbtnCut, "", False, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu, "", ""), New DevExpress.XtraBars.LinkPersistInfo(CType((DevExpress.XtraBars.BarLinkUserDefines.PaintStyle Or DevExpress.XtraBars.BarLinkUserDefines.KeyTip), DevExpress.XtraBars.BarLinkUserDefines), Me.tbtnPaste, "", False, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu, "", ""), New DevExpress.XtraBars.LinkPersistInfo(CType((DevExpress.XtraBars.BarLinkUserDefines.PaintStyle Or DevExpress.XtraBars.BarLinkUserDefines.KeyTip), DevExpress.XtraBars.BarLinkUserDefines), Me.tbtnDelete, "", False, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu, "", ""), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnthumbnails, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnRecycleBin, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnTask, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubReport, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnLogout, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuWFCounts), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuNoteCounts, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem1)})
        Me.tbMain.OptionsBar.AllowQuickCustomization = False
        Me.tbMain.OptionsBar.DrawDragBorder = False
        Me.tbMain.OptionsBar.MultiLine = True
        Me.tbMain.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.tbMain, "tbMain")
        resources.ApplyResources(Me.tbtnExplorer, "tbtnExplorer")
        Me.tbtnExplorer.Id = 31
        Me.tbtnExplorer.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnExplorer.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnExplorer.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.Home)
        Me.tbtnExplorer.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnExplorer.Name = "tbtnExplorer"
        Me.tbtnExplorer.Tag = "TaskSearch"
        resources.ApplyResources(Me.tbtnNewTask, "tbtnNewTask")
        Me.tbtnNewTask.Id = 13
        Me.tbtnNewTask.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnNewTask.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnNewTask.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnNewTask.Name = "tbtnNewTask"
        Me.tbtnNewTask.Tag = "Task"
        Me.tbtnNewTask.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        resources.ApplyResources(Me.tbtnEditTask, "tbtnEditTask")
        Me.tbtnEditTask.Id = 32
        Me.tbtnEditTask.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnEditTask.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnEditTask.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnEditTask.Name = "tbtnEditTask"
        Me.tbtnEditTask.Tag = "Task"
        Me.tbtnEditTask.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        resources.ApplyResources(Me.tbtnDeleteTask, "tbtnDeleteTask")
        Me.tbtnDeleteTask.Id = 15
        Me.tbtnDeleteTask.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnDeleteTask.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnDeleteTask.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnDeleteTask.Name = "tbtnDeleteTask"
        Me.tbtnDeleteTask.Tag = "Task"
        Me.tbtnDeleteTask.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        resources.ApplyResources(Me.tbtnPriority, "tbtnPriority")
        Me.tbtnPriority.Id = 16
        Me.tbtnPriority.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnPriority.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnPriority.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnPriority.Name = "tbtnPriority"
        Me.tbtnPriority.Tag = "Task"
        Me.tbtnPriority.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        resources.ApplyResources(Me.tbtnMarkDone, "tbtnMarkDone")
        Me.tbtnMarkDone.Id = 17
        Me.tbtnMarkDone.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnMarkDone.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnMarkDone.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnMarkDone.Name = "tbtnMarkDone"
        Me.tbtnMarkDone.Tag = "Task"
        Me.tbtnMarkDone.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        resources.ApplyResources(Me.tbtnFileTask, "tbtnFileTask")
        Me.tbtnFileTask.Id = 18
        Me.tbtnFileTask.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnFileTask.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnFileTask.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnFileTask.Name = "tbtnFileTask"
        Me.tbtnFileTask.Tag = "Task"
        Me.tbtnFileTask.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.tbtnNew.ActAsDropDown = True
        Me.tbtnNew.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        resources.ApplyResources(Me.tbtnNew, "tbtnNew")
        Me.tbtnNew.DropDownControl = Me.popupNewCabinet
        Me.tbtnNew.Id = 19
        Me.tbtnNew.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnNew.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnNew.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnNew.Name = "tbtnNew"
        Me.tbtnNew.Tag = "Explorer"
        Me.popupNewCabinet.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popupNewCabFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.popupNewFile), New DevExpress.XtraBars.LinkPersistInfo(Me.popNewFoldersCSV), New DevExpress.XtraBars.LinkPersistInfo(Me.popupNewRtf, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popupNewExcel), New DevExpress.XtraBars.LinkPersistInfo(Me.popNewPDF), New DevExpress.XtraBars.LinkPersistInfo(Me.popupeForms), New DevExpress.XtraBars.LinkPersistInfo(Me.popupRetentionBlankGrid)})
        Me.popupNewCabinet.Manager = Me.barMain
        Me.popupNewCabinet.Name = "popupNewCabinet"
        resources.ApplyResources(Me.popNewFoldersCSV, "popNewFoldersCSV")
        Me.popNewFoldersCSV.Id = 415
        Me.popNewFoldersCSV.Name = "popNewFoldersCSV"
        resources.ApplyResources(Me.popupeForms, "popupeForms")
        Me.popupeForms.Id = 487
        CType(Me.popupeForms, DevExpress.XtraBars.BarLinkContainerItem).LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem28)})
        Me.popupeForms.Name = "popupeForms"
        resources.ApplyResources(Me.BarButtonItem28, "BarButtonItem28")
        Me.BarButtonItem28.Id = 488
        Me.BarButtonItem28.Name = "BarButtonItem28"
        Me.tbtnTemplates.ActAsDropDown = True
        Me.tbtnTemplates.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        resources.ApplyResources(Me.tbtnTemplates, "tbtnTemplates")
        Me.tbtnTemplates.DropDownControl = Me.popupFileTemplates
        Me.tbtnTemplates.Id = 641
        Me.tbtnTemplates.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnTemplates.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnTemplates.Name = "tbtnTemplates"
        Me.popupFileTemplates.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnSubNewTemplate), New DevExpress.XtraBars.LinkPersistInfo(Me.btnSubManageTemplates, True)})
        Me.popupFileTemplates.Manager = Me.barMain
        Me.popupFileTemplates.Name = "popupFileTemplates"
        resources.ApplyResources(Me.btnSubNewTemplate, "btnSubNewTemplate")
        Me.btnSubNewTemplate.Id = 640
        Me.btnSubNewTemplate.ImageOptions.ImageIndex = CType(resources.GetObject("btnSubNewTemplate.ImageOptions.ImageIndex"), Integer)
        Me.btnSubNewTemplate.Name = "btnSubNewTemplate"
        resources.ApplyResources(Me.btnSubManageTemplates, "btnSubManageTemplates")
        Me.btnSubManageTemplates.Id = 639
        Me.btnSubManageTemplates.ImageOptions.ImageIndex = CType(resources.GetObject("btnSubManageTemplates.ImageOptions.ImageIndex"), Integer)
        Me.btnSubManageTemplates.Name = "btnSubManageTemplates"
        resources.ApplyResources(Me.tbtnImport, "tbtnImport")
        Me.tbtnImport.Id = 21
        Me.tbtnImport.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnImport.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnImport.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnImport.Name = "tbtnImport"
        Me.tbtnImport.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tbtnImport.Tag = "Explorer"
        resources.ApplyResources(Me.tbtnScan, "tbtnScan")
        Me.tbtnScan.Id = 22
        Me.tbtnScan.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnScan.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnScan.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnScan.Name = "tbtnScan"
        Me.tbtnScan.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tbtnScan.Tag = "Explorer"
        resources.ApplyResources(Me.tbtnProfileSearchs, "tbtnProfileSearchs")
        Me.tbtnProfileSearchs.Id = 572
        Me.tbtnProfileSearchs.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnProfileSearchs.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnProfileSearchs.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S))
        Me.tbtnProfileSearchs.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnProfileSearchs.Name = "tbtnProfileSearchs"
        Me.tbtnProfileSearchs.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        resources.ApplyResources(Me.tbtnAdvSearch, "tbtnAdvSearch")
        Me.tbtnAdvSearch.Id = 573
        Me.tbtnAdvSearch.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnAdvSearch.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnAdvSearch.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnAdvSearch.Name = "tbtnAdvSearch"
        Me.tbtnAdvSearch.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.tbtnPDFOptions.ActAsDropDown = True
        Me.tbtnPDFOptions.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        resources.ApplyResources(Me.tbtnPDFOptions, "tbtnPDFOptions")
        Me.tbtnPDFOptions.CausesValidation = True
    End Sub

End Class
