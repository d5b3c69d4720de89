Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        popPasteGrid.Id = 81
        popPasteGrid.ImageOptions.ImageIndex = CType(resources.GetObject("popPasteGrid.ImageOptions.ImageIndex"), Integer)
        popPasteGrid.Name = "popPasteGrid"
        resources.ApplyResources(popDeleteGrid, "popDeleteGrid")
        popDeleteGrid.Id = 82
        popDeleteGrid.ImageOptions.ImageIndex = CType(resources.GetObject("popDeleteGrid.ImageOptions.ImageIndex"), Integer)
        popDeleteGrid.Name = "popDeleteGrid"
        resources.ApplyResources(popRenameGrid, "popRenameGrid")
        popRenameGrid.Id = 83
        popRenameGrid.Name = "popRenameGrid"
        resources.ApplyResources(popAudittrailGrid, "popAudittrailGrid")
        popAudittrailGrid.Id = 84
        popAudittrailGrid.ImageOptions.ImageIndex = CType(resources.GetObject("popAudittrailGrid.ImageOptions.ImageIndex"), Integer)
        popAudittrailGrid.Name = "popAudittrailGrid"
        resources.ApplyResources(popVersionGrid, "popVersionGrid")
        popVersionGrid.Id = 85
        popVersionGrid.ImageOptions.ImageIndex = CType(resources.GetObject("popVersionGrid.ImageOptions.ImageIndex"), Integer)
        popVersionGrid.Name = "popVersionGrid"
        resources.ApplyResources(popPropertiesGrid, "popPropertiesGrid")
        popPropertiesGrid.Id = 86
        popPropertiesGrid.ImageOptions.ImageIndex = CType(resources.GetObject("popPropertiesGrid.ImageOptions.ImageIndex"), Integer)
        popPropertiesGrid.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Enter), System.Windows.Forms.Keys))
        popPropertiesGrid.Name = "popPropertiesGrid"
        popPropertiesGrid.ShowItemShortcut = DevExpress.Utils.DefaultBoolean.[True]
        resources.ApplyResources(mnuBackupRestore, "mnuBackupRestore")
        mnuBackupRestore.Id = 96
        mnuBackupRestore.ImageOptions.ImageIndex = CType(resources.GetObject("mnuBackupRestore.ImageOptions.ImageIndex"), Integer)
        mnuBackupRestore.Name = "mnuBackupRestore"
        resources.ApplyResources(mnuFolder, "mnuFolder")
        mnuFolder.Id = 99
        mnuFolder.Name = "mnuFolder"
        resources.ApplyResources(mnuEmail, "mnuEmail")
        mnuEmail.Id = 100
        mnuEmail.Name = "mnuEmail"
        mnuStatusBar.BindableChecked = True
        resources.ApplyResources(mnuStatusBar, "mnuStatusBar")
        mnuStatusBar.Checked = True
        mnuStatusBar.Id = 111
        mnuStatusBar.Name = "mnuStatusBar"
        mnuToolBar.BindableChecked = True
        resources.ApplyResources(mnuToolBar, "mnuToolBar")
        mnuToolBar.Checked = True
        mnuToolBar.Id = 112
        mnuToolBar.Name = "mnuToolBar"
        resources.ApplyResources(mnuSubSkins, "mnuSubSkins")
        mnuSubSkins.Id = 117
        mnuSubSkins.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(chkCaramel), New DevExpress.XtraBars.LinkPersistInfo(chkMoneyTwins), New DevExpress.XtraBars.LinkPersistInfo(chkLilian), New DevExpress.XtraBars.LinkPersistInfo(chkAsphalt), New DevExpress.XtraBars.LinkPersistInfo(chkiMaginary), New DevExpress.XtraBars.LinkPersistInfo(chkCoffee), New DevExpress.XtraBars.LinkPersistInfo(chkLiquidSky), New DevExpress.XtraBars.LinkPersistInfo(chkLondonLiqSky), New DevExpress.XtraBars.LinkPersistInfo(chkGlassOceans), New DevExpress.XtraBars.LinkPersistInfo(chkStardust)})
        mnuSubSkins.Name = "mnuSubSkins"
        mnuSubSkins.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        chkCaramel.BindableChecked = True
        resources.ApplyResources(chkCaramel, "chkCaramel")
        chkCaramel.Checked = True
        chkCaramel.Id = 133
        chkCaramel.Name = "chkCaramel"
        chkCaramel.Tag = "0"
        resources.ApplyResources(chkMoneyTwins, "chkMoneyTwins")
        chkMoneyTwins.Id = 139
        chkMoneyTwins.Name = "chkMoneyTwins"
        chkMoneyTwins.Tag = "1"
        resources.ApplyResources(chkLilian, "chkLilian")
        chkLilian.Id = 141
        chkLilian.Name = "chkLilian"
        chkLilian.Tag = "2"
        resources.ApplyResources(chkAsphalt, "chkAsphalt")
        chkAsphalt.Id = 134
        chkAsphalt.Name = "chkAsphalt"
        chkAsphalt.Tag = "3"
        resources.ApplyResources(chkiMaginary, "chkiMaginary")
        chkiMaginary.Id = 140
        chkiMaginary.Name = "chkiMaginary"
        chkiMaginary.Tag = "4"
        resources.ApplyResources(chkCoffee, "chkCoffee")
        chkCoffee.Id = 136
        chkCoffee.Name = "chkCoffee"
        chkCoffee.Tag = "5"
        resources.ApplyResources(chkLiquidSky, "chkLiquidSky")
        chkLiquidSky.Id = 135
        chkLiquidSky.Name = "chkLiquidSky"
        chkLiquidSky.Tag = "6"
        resources.ApplyResources(chkLondonLiqSky, "chkLondonLiqSky")
        chkLondonLiqSky.Id = 143
        chkLondonLiqSky.Name = "chkLondonLiqSky"
        chkLondonLiqSky.Tag = "7"
        resources.ApplyResources(chkGlassOceans, "chkGlassOceans")
        chkGlassOceans.Id = 138
        chkGlassOceans.Name = "chkGlassOceans"
        chkGlassOceans.Tag = "8"
        resources.ApplyResources(chkStardust, "chkStardust")
        chkStardust.Id = 137
        chkStardust.Name = "chkStardust"
        chkStardust.Tag = "9"
        resources.ApplyResources(popSendtoFolder, "popSendtoFolder")
        popSendtoFolder.Id = 130
        popSendtoFolder.Name = "popSendtoFolder"
        resources.ApplyResources(popCreateLinkGrid, "popCreateLinkGrid")
        popCreateLinkGrid.Id = 132
        popCreateLinkGrid.ImageOptions.ImageIndex = CType(resources.GetObject("popCreateLinkGrid.ImageOptions.ImageIndex"), Integer)
        popCreateLinkGrid.Name = "popCreateLinkGrid"
        resources.ApplyResources(mnuChangePassword, "mnuChangePassword")
        mnuChangePassword.Id = 150
        mnuChangePassword.Name = "mnuChangePassword"
        resources.ApplyResources(popOpenConnect, "popOpenConnect")
        popOpenConnect.Id = 151
        popOpenConnect.Name = "popOpenConnect"
        resources.ApplyResources(popLogOut, "popLogOut")
        popLogOut.Id = 152
        popLogOut.Name = "popLogOut"
        resources.ApplyResources(popHelp, "popHelp")
        popHelp.Id = 153
        popHelp.ImageOptions.ImageIndex = CType(resources.GetObject("popHelp.ImageOptions.ImageIndex"), Integer)
        popHelp.Name = "popHelp"
        resources.ApplyResources(popAbout, "popAbout")
        popAbout.Id = 154
        popAbout.Name = "popAbout"
        resources.ApplyResources(popOption, "popOption")
        popOption.Id = 155
        popOption.Name = "popOption"
        resources.ApplyResources(popExit, "popExit")
        popExit.Id = 156
        popExit.Name = "popExit"
        resources.ApplyResources(popServerName, "popServerName")
        popServerName.Id = 163
        popServerName.Name = "popServerName"
        resources.ApplyResources(miTaskOut, "miTaskOut")
        miTaskOut.Id = 167
        miTaskOut.ImageOptions.ImageIndex = CType(resources.GetObject("miTaskOut.ImageOptions.ImageIndex"), Integer)
        miTaskOut.Name = "miTaskOut"
        resources.ApplyResources(miPersonal, "miPersonal")
        miPersonal.Id = 168
        miPersonal.ImageOptions.ImageIndex = CType(resources.GetObject("miPersonal.ImageOptions.ImageIndex"), Integer)
        miPersonal.Name = "miPersonal"
        resources.ApplyResources(popupSaveSearchDelete, "popupSaveSearchDelete")
        popupSaveSearchDelete.Id = 170
        popupSaveSearchDelete.ImageOptions.ImageIndex = CType(resources.GetObject("popupSaveSearchDelete.ImageOptions.ImageIndex"), Integer)
        popupSaveSearchDelete.Name = "popupSaveSearchDelete"
        resources.ApplyResources(miOpen, "miOpen")
        miOpen.Id = 175
        miOpen.Name = "miOpen"
        resources.ApplyResources(miCheckIn, "miCheckIn")
        miCheckIn.Id = 176
        miCheckIn.ImageOptions.ImageIndex = CType(resources.GetObject("miCheckIn.ImageOptions.ImageIndex"), Integer)
        miCheckIn.Name = "miCheckIn"
        resources.ApplyResources(miCheckOut, "miCheckOut")
        miCheckOut.Id = 177
        miCheckOut.ImageOptions.ImageIndex = CType(resources.GetObject("miCheckOut.ImageOptions.ImageIndex"), Integer)
        miCheckOut.Name = "miCheckOut"
        resources.ApplyResources(miRequestCheckIn, "miRequestCheckIn")
        miRequestCheckIn.Id = 178
        miRequestCheckIn.Name = "miRequestCheckIn"
        resources.ApplyResources(tbtnSearch, "tbtnSearch")
        tbtnSearch.Id = 182
        tbtnSearch.ImageOptions.Image = CType(resources.GetObject("tbtnSearch.ImageOptions.Image"), System.Drawing.Image)
        tbtnSearch.MinSize = New System.Drawing.Size(60, 0)
        tbtnSearch.Name = "tbtnSearch"
        tbtnSearch.Tag = "ExplorerSearch"
        tbtnSearch.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        resources.ApplyResources(popPrev_File, "popPrev_File")
        popPrev_File.Id = 184
        popPrev_File.Name = "popPrev_File"
        resources.ApplyResources(popScanDocsGridBlank, "popScanDocsGridBlank")
        popScanDocsGridBlank.Id = 185
        popScanDocsGridBlank.ImageOptions.ImageIndex = CType(resources.GetObject("popScanDocsGridBlank.ImageOptions.ImageIndex"), Integer)
        popScanDocsGridBlank.Name = "popScanDocsGridBlank"
        resources.ApplyResources(tbtnDetail, "tbtnDetail")
        tbtnDetail.Id = 188
        tbtnDetail.ImageOptions.Image = CType(resources.GetObject("tbtnDetail.ImageOptions.Image"), System.Drawing.Image)
        tbtnDetail.Name = "tbtnDetail"
        resources.ApplyResources(popTabClose, "popTabClose")
        popTabClose.Id = 195
        popTabClose.Name = "popTabClose"
        resources.ApplyResources(popTabCloseAll, "popTabCloseAll")
        popTabCloseAll.Id = 196
        popTabCloseAll.Name = "popTabCloseAll"
        resources.ApplyResources(popTabRefresh, "popTabRefresh")
        popTabRefresh.Id = 197
        popTabRefresh.Name = "popTabRefresh"
        resources.ApplyResources(popTabNewTab, "popTabNewTab")
        popTabNewTab.Id = 199
        popTabNewTab.Name = "popTabNewTab"
        resources.ApplyResources(popEditpdfgrid, "popEditpdfgrid")
        popEditpdfgrid.Id = 200
        popEditpdfgrid.Name = "popEditpdfgrid"
        resources.ApplyResources(BarEditItem1, "BarEditItem1")
        BarEditItem1.Edit = RepositoryItemTextEdit1
        BarEditItem1.Id = 201
        BarEditItem1.Name = "BarEditItem1"
        resources.ApplyResources(RepositoryItemTextEdit1, "RepositoryItemTextEdit1")
        RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        popFlagSetting.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(popFlagSetting, "popFlagSetting")
        popFlagSetting.Id = 202
        popFlagSetting.Name = "popFlagSetting"
        resources.ApplyResources(BarButtonItem1, "BarButtonItem1")
        BarButtonItem1.Id = 203
        BarButtonItem1.Name = "BarButtonItem1"
        resources.ApplyResources(BarButtonItem2, "BarButtonItem2")
        BarButtonItem2.Id = 204
        BarButtonItem2.Name = "BarButtonItem2"
        resources.ApplyResources(BarButtonItem3, "BarButtonItem3")
        BarButtonItem3.Id = 206
        BarButtonItem3.Name = "BarButtonItem3"
        resources.ApplyResources(poppdf, "poppdf")
        poppdf.Id = 209
        poppdf.ImageOptions.ImageIndex = CType(resources.GetObject("poppdf.ImageOptions.ImageIndex"), Integer)
        poppdf.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(popmnuPswdProtectPDF, True), New DevExpress.XtraBars.LinkPersistInfo(popmnuWatermarkPDF), New DevExpress.XtraBars.LinkPersistInfo(popSubmnuCnvrtTo, True), New DevExpress.XtraBars.LinkPersistInfo(popReorderGrid, True), New DevExpress.XtraBars.LinkPersistInfo(popmnuApndPdf), New DevExpress.XtraBars.LinkPersistInfo(popScantofilegrid), New DevExpress.XtraBars.LinkPersistInfo(popMergeFile), New DevExpress.XtraBars.LinkPersistInfo(popmnuOptimizeSize, True), New DevExpress.XtraBars.LinkPersistInfo(popmnuSplitPdf, True), New DevExpress.XtraBars.LinkPersistInfo(popSeparateAllPages), New DevExpress.XtraBars.LinkPersistInfo(miPDFAssembly, True), New DevExpress.XtraBars.LinkPersistInfo(tbtnImageBasedEditing, True)})
        poppdf.Name = "poppdf"
        resources.ApplyResources(popScantofilegrid, "popScantofilegrid")
        popScantofilegrid.Id = 215
        popScantofilegrid.ImageOptions.Image = CType(resources.GetObject("popScantofilegrid.ImageOptions.Image"), System.Drawing.Image)
        popScantofilegrid.Name = "popScantofilegrid"
        resources.ApplyResources(miPDFAssembly, "miPDFAssembly")
        miPDFAssembly.Id = 240
        miPDFAssembly.Name = "miPDFAssembly"
        miPDFAssembly.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        resources.ApplyResources(mnuFolderTemplates, "mnuFolderTemplates")
        mnuFolderTemplates.Id = 216
        mnuFolderTemplates.Name = "mnuFolderTemplates"
        resources.ApplyResources(popupNewFolder1, "popupNewFolder1")
        popupNewFolder1.Id = 217
        popupNewFolder1.Name = "popupNewFolder1"
        resources.ApplyResources(popupNewFolderTemplate, "popupNewFolderTemplate")
        popupNewFolderTemplate.Id = 218
        popupNewFolderTemplate.Name = "popupNewFolderTemplate"
        resources.ApplyResources(mnuPropertyTemplate, "mnuPropertyTemplate")
        mnuPropertyTemplate.Id = 219
        mnuPropertyTemplate.Name = "mnuPropertyTemplate"
        resources.ApplyResources(BarEditItem2, "BarEditItem2")
        BarEditItem2.Edit = zoomtbbar
        BarEditItem2.Id = 220
        BarEditItem2.Name = "BarEditItem2"
        zoomtbbar.LabelAppearance.Options.UseTextOptions = True
        zoomtbbar.LabelAppearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        zoomtbbar.Name = "zoomtbbar"
        resources.ApplyResources(tbtlv, "tbtlv")
        tbtlv.Edit = RepositoryItemTrackBar2
        tbtlv.EditValue = "0"
        tbtlv.Id = 221
        tbtlv.Name = "tbtlv"
        RepositoryItemTrackBar2.LabelAppearance.Options.UseTextOptions = True
        RepositoryItemTrackBar2.LabelAppearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        RepositoryItemTrackBar2.Name = "RepositoryItemTrackBar2"
        BarButtonItem4.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        resources.ApplyResources(BarButtonItem4, "BarButtonItem4")
        BarButtonItem4.Id = 222
        BarButtonItem4.Name = "BarButtonItem4"
        BarButtonItem10.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        resources.ApplyResources(BarButtonItem10, "BarButtonItem10")
        BarButtonItem10.Id = 229
        BarButtonItem10.Name = "BarButtonItem10"
        resources.ApplyResources(BarButtonItem11, "BarButtonItem11")
        BarButtonItem11.Id = 230
        BarButtonItem11.Name = "BarButtonItem11"
        resources.ApplyResources(popRelation, "popRelation")
        popRelation.Id = 234
        popRelation.ImageOptions.ImageIndex = CType(resources.GetObject("popRelation.ImageOptions.ImageIndex"), Integer)
        popRelation.Name = "popRelation"
        resources.ApplyResources(mnuAddStaticWF, "mnuAddStaticWF")
        mnuAddStaticWF.Id = 236
        mnuAddStaticWF.Name = "mnuAddStaticWF"
        resources.ApplyResources(mnuViewStaticWF, "mnuViewStaticWF")
        mnuViewStaticWF.Id = 237
        mnuViewStaticWF.Name = "mnuViewStaticWF"
        resources.ApplyResources(BarButtonItem5, "BarButtonItem5")
        BarButtonItem5.Id = 238
        BarButtonItem5.Name = "BarButtonItem5"
        resources.ApplyResources(BarButtonItem6, "BarButtonItem6")
        BarButtonItem6.Id = 239
        BarButtonItem6.Name = "BarButtonItem6"
        tbtnTheme.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(tbtnTheme, "tbtnTheme")
        tbtnTheme.Id = 241
        tbtnTheme.Name = "tbtnTheme"
        resources.ApplyResources(popbtmview, "popbtmview")
        popbtmview.Id = 242
        popbtmview.Name = "popbtmview"
        resources.ApplyResources(popbtmCheckout, "popbtmCheckout")
        popbtmCheckout.Id = 243
        popbtmCheckout.ImageOptions.ImageIndex = CType(resources.GetObject("popbtmCheckout.ImageOptions.ImageIndex"), Integer)
        popbtmCheckout.Name = "popbtmCheckout"
        resources.ApplyResources(popbtmOpenLoc, "popbtmOpenLoc")
        popbtmOpenLoc.Id = 244
        popbtmOpenLoc.Name = "popbtmOpenLoc"
        resources.ApplyResources(popbtmRmvRel, "popbtmRmvRel")
        popbtmRmvRel.Id = 245
        popbtmRmvRel.Name = "popbtmRmvRel"
        resources.ApplyResources(popbtmMkCrnt, "popbtmMkCrnt")
        popbtmMkCrnt.Id = 246
        popbtmMkCrnt.ImageOptions.ImageIndex = CType(resources.GetObject("popbtmMkCrnt.ImageOptions.ImageIndex"), Integer)
        popbtmMkCrnt.Name = "popbtmMkCrnt"
        resources.ApplyResources(popbtmDel, "popbtmDel")
        popbtmDel.Id = 247
        popbtmDel.ImageOptions.ImageIndex = CType(resources.GetObject("popbtmDel.ImageOptions.ImageIndex"), Integer)
        popbtmDel.Name = "popbtmDel"
        resources.ApplyResources(popbtmCopyVer, "popbtmCopyVer")
        popbtmCopyVer.Id = 248
        popbtmCopyVer.ImageOptions.ImageIndex = CType(resources.GetObject("popbtmCopyVer.ImageOptions.ImageIndex"), Integer)
        popbtmCopyVer.Name = "popbtmCopyVer"
        resources.ApplyResources(popbtmDelShrt, "popbtmDelShrt")
        popbtmDelShrt.Id = 249
        popbtmDelShrt.Name = "popbtmDelShrt"
        resources.ApplyResources(popbtmEditVerNt, "popbtmEditVerNt")
        popbtmEditVerNt.Id = 250
        popbtmEditVerNt.ImageOptions.ImageIndex = CType(resources.GetObject("popbtmEditVerNt.ImageOptions.ImageIndex"), Integer)
        popbtmEditVerNt.Name = "popbtmEditVerNt"
        resources.ApplyResources(popbtmCheckIn, "popbtmCheckIn")
        popbtmCheckIn.Id = 251
        popbtmCheckIn.ImageOptions.ImageIndex = CType(resources.GetObject("popbtmCheckIn.ImageOptions.ImageIndex"), Integer)
        popbtmCheckIn.Name = "popbtmCheckIn"
        resources.ApplyResources(popbtmUndoCheckout, "popbtmUndoCheckout")
        popbtmUndoCheckout.Id = 252
        popbtmUndoCheckout.ImageOptions.ImageIndex = CType(resources.GetObject("popbtmUndoCheckout.ImageOptions.ImageIndex"), Integer)
        popbtmUndoCheckout.Name = "popbtmUndoCheckout"
        resources.ApplyResources(popbtmProperties, "popbtmProperties")
        popbtmProperties.Id = 253
        popbtmProperties.ImageOptions.ImageIndex = CType(resources.GetObject("popbtmProperties.ImageOptions.ImageIndex"), Integer)
        popbtmProperties.Name = "popbtmProperties"
        resources.ApplyResources(tbtnsubSpiltExtPages, "tbtnsubSpiltExtPages")
        tbtnsubSpiltExtPages.Id = 265
        tbtnsubSpiltExtPages.Name = "tbtnsubSpiltExtPages"
        resources.ApplyResources(tbtnsubAppendFile, "tbtnsubAppendFile")
        tbtnsubAppendFile.Id = 266
        tbtnsubAppendFile.Name = "tbtnsubAppendFile"
        resources.ApplyResources(tbtnsubReorderPages, "tbtnsubReorderPages")
        tbtnsubReorderPages.Id = 267
        tbtnsubReorderPages.Name = "tbtnsubReorderPages"
        resources.ApplyResources(BarLinkContainerItem1, "BarLinkContainerItem1")
        BarLinkContainerItem1.Id = 270
        BarLinkContainerItem1.ImageOptions.Image = CType(resources.GetObject("BarLinkContainerItem1.ImageOptions.Image"), System.Drawing.Image)
        BarLinkContainerItem1.Name = "BarLinkContainerItem1"
        resources.ApplyResources(mnuCustomizeFlag, "mnuCustomizeFlag")
        mnuCustomizeFlag.Id = 275
        mnuCustomizeFlag.Name = "mnuCustomizeFlag"
        resources.ApplyResources(popgridOpenFileLoc, "popgridOpenFileLoc")
        popgridOpenFileLoc.Id = 279
        popgridOpenFileLoc.Name = "popgridOpenFileLoc"
        resources.ApplyResources(popnew_WFTree, "popnew_WFTree")
        popnew_WFTree.Id = 281
        popnew_WFTree.ImageOptions.ImageIndex = CType(resources.GetObject("popnew_WFTree.ImageOptions.ImageIndex"), Integer)
        popnew_WFTree.Name = "popnew_WFTree"
        resources.ApplyResources(poprefresh_wftree, "poprefresh_wftree")
        poprefresh_wftree.Id = 282
        poprefresh_wftree.ImageOptions.ImageIndex = CType(resources.GetObject("poprefresh_wftree.ImageOptions.ImageIndex"), Integer)
        poprefresh_wftree.Name = "poprefresh_wftree"
        resources.ApplyResources(popupSaveSearchrefine, "popupSaveSearchrefine")
        popupSaveSearchrefine.Id = 283
        popupSaveSearchrefine.ImageOptions.ImageIndex = CType(resources.GetObject("popupSaveSearchrefine.ImageOptions.ImageIndex"), Integer)
        popupSaveSearchrefine.Name = "popupSaveSearchrefine"
        resources.ApplyResources(popViewAlerts, "popViewAlerts")
        popViewAlerts.Id = 287
        popViewAlerts.Name = "popViewAlerts"
        resources.ApplyResources(popupsavesearchEdit, "popupsavesearchEdit")
        popupsavesearchEdit.Id = 288
        popupsavesearchEdit.ImageOptions.ImageIndex = CType(resources.GetObject("popupsavesearchEdit.ImageOptions.ImageIndex"), Integer)
        popupsavesearchEdit.Name = "popupsavesearchEdit"
        resources.ApplyResources(popRelationGrid, "popRelationGrid")
        popRelationGrid.Id = 289
        popRelationGrid.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(popSetNewRelation), New DevExpress.XtraBars.LinkPersistInfo(popRemoveAllRelationGrid)})
        popRelationGrid.Name = "popRelationGrid"
        resources.ApplyResources(popSetNewRelation, "popSetNewRelation")
        popSetNewRelation.Id = 290
        popSetNewRelation.Name = "popSetNewRelation"
        resources.ApplyResources(popRemoveAllRelationGrid, "popRemoveAllRelationGrid")
        popRemoveAllRelationGrid.Id = 291
        popRemoveAllRelationGrid.Name = "popRemoveAllRelationGrid"
        resources.ApplyResources(popmnuCnvrtTiff, "popmnuCnvrtTiff")
        popmnuCnvrtTiff.Id = 295
        popmnuCnvrtTiff.ImageOptions.ImageIndex = CType(resources.GetObject("popmnuCnvrtTiff.ImageOptions.ImageIndex"), Integer)
        popmnuCnvrtTiff.Name = "popmnuCnvrtTiff"
        resources.ApplyResources(popmnutifftopdf_allfiles, "popmnutifftopdf_allfiles")
        popmnutifftopdf_allfiles.Id = 297
        popmnutifftopdf_allfiles.Name = "popmnutifftopdf_allfiles"
        resources.ApplyResources(BarButtonItem7, "BarButtonItem7")
        BarButtonItem7.Id = 299
        BarButtonItem7.Name = "BarButtonItem7"
        resources.ApplyResources(mnuNewRecord, "mnuNewRecord")
        mnuNewRecord.Id = 300
        mnuNewRecord.Name = "mnuNewRecord"
        resources.ApplyResources(BarButtonItem8, "BarButtonItem8")
        BarButtonItem8.Id = 304
        BarButtonItem8.Name = "BarButtonItem8"
        resources.ApplyResources(popViewRecordGrid, "popViewRecordGrid")
        popViewRecordGrid.Id = 306
        popViewRecordGrid.ImageOptions.ImageIndex = CType(resources.GetObject("popViewRecordGrid.ImageOptions.ImageIndex"), Integer)
        popViewRecordGrid.Name = "popViewRecordGrid"
        resources.ApplyResources(popAssignRetentionGrid, "popAssignRetentionGrid")
        popAssignRetentionGrid.Id = 307
        popAssignRetentionGrid.ImageOptions.ImageIndex = CType(resources.GetObject("popAssignRetentionGrid.ImageOptions.ImageIndex"), Integer)
        popAssignRetentionGrid.Name = "popAssignRetentionGrid"
        resources.ApplyResources(BarButtonItem9, "BarButtonItem9")
        BarButtonItem9.Id = 315
        BarButtonItem9.Name = "BarButtonItem9"
        resources.ApplyResources(BarButtonItem12, "BarButtonItem12")
        BarButtonItem12.Id = 316
        BarButtonItem12.Name = "BarButtonItem12"
        resources.ApplyResources(popShare, "popShare")
        popShare.Id = 317
        popShare.ImageOptions.ImageIndex = CType(resources.GetObject("popShare.ImageOptions.ImageIndex"), Integer)
        popShare.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(popCreateLink), New DevExpress.XtraBars.LinkPersistInfo(popCopyShare, True), New DevExpress.XtraBars.LinkPersistInfo(popEditShare), New DevExpress.XtraBars.LinkPersistInfo(popDeleteShare)})
        popShare.Name = "popShare"
        resources.ApplyResources(popCreateLink, "popCreateLink")
        popCreateLink.Id = 318
        popCreateLink.Name = "popCreateLink"
        resources.ApplyResources(popCopyShare, "popCopyShare")
        popCopyShare.Id = 319
        popCopyShare.Name = "popCopyShare"
        resources.ApplyResources(popEditShare, "popEditShare")
        popEditShare.Id = 320
        popEditShare.Name = "popEditShare"
        resources.ApplyResources(popDeleteShare, "popDeleteShare")
        popDeleteShare.Id = 321
        popDeleteShare.Name = "popDeleteShare"
        resources.ApplyResources(popAddToFav, "popAddToFav")
        popAddToFav.Id = 331
        popAddToFav.Name = "popAddToFav"
        resources.ApplyResources(popRemoveFav, "popRemoveFav")
        popRemoveFav.Id = 332
        popRemoveFav.Name = "popRemoveFav"
        BarButtonItem13.ActAsDropDown = True
        BarButtonItem13.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(BarButtonItem13, "BarButtonItem13")
        BarButtonItem13.DropDownControl = popupTemplates
        BarButtonItem13.Id = 340
        BarButtonItem13.ImageOptions.Image = CType(resources.GetObject("BarButtonItem13.ImageOptions.Image"), System.Drawing.Image)
        BarButtonItem13.MinSize = New System.Drawing.Size(60, 0)
        BarButtonItem13.Name = "BarButtonItem13"
        BarButtonItem13.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        popupTemplates.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(popupFolderTemplate), New DevExpress.XtraBars.LinkPersistInfo(popupFileTemplate), New DevExpress.XtraBars.LinkPersistInfo(popupProfileTemplate), New DevExpress.XtraBars.LinkPersistInfo(popupSecurityTemplate), New DevExpress.XtraBars.LinkPersistInfo(popupAuditTemplate)})
        popupTemplates.Manager = barMain
        popupTemplates.Name = "popupTemplates"
        resources.ApplyResources(popAddToFav_Tree, "popAddToFav_Tree")
        popAddToFav_Tree.Id = 342
        popAddToFav_Tree.Name = "popAddToFav_Tree"
        resources.ApplyResources(poptreeAddtoFav, "poptreeAddtoFav")
        poptreeAddtoFav.Id = 343
        poptreeAddtoFav.Name = "poptreeAddtoFav"
        resources.ApplyResources(popWorkflow, "popWorkflow")
        popWorkflow.Id = 345
        popWorkflow.ImageOptions.ImageIndex = CType(resources.GetObject("popWorkflow.ImageOptions.ImageIndex"), Integer)
        popWorkflow.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(popCurrentStepWF, True), New DevExpress.XtraBars.LinkPersistInfo(popCancelWF, True), New DevExpress.XtraBars.LinkPersistInfo(popDelegateWF, True), New DevExpress.XtraBars.LinkPersistInfo(popWFDocListGrid), New DevExpress.XtraBars.LinkPersistInfo(popWFHistoryGrid, True), New DevExpress.XtraBars.LinkPersistInfo(popWFActionReportGrid)})
        popWorkflow.Name = "popWorkflow"
        resources.ApplyResources(popCurrentStepWF, "popCurrentStepWF")
        popCurrentStepWF.Id = 348
        popCurrentStepWF.Name = "popCurrentStepWF"
        resources.ApplyResources(popCancelWF, "popCancelWF")
        popCancelWF.Id = 346
        popCancelWF.Name = "popCancelWF"
        resources.ApplyResources(popDelegateWF, "popDelegateWF")
        popDelegateWF.Id = 347
        popDelegateWF.Name = "popDelegateWF"
        resources.ApplyResources(popWFDocListGrid, "popWFDocListGrid")
        popWFDocListGrid.Id = 379
        popWFDocListGrid.Name = "popWFDocListGrid"
        resources.ApplyResources(popWFHistoryGrid, "popWFHistoryGrid")
        popWFHistoryGrid.Id = 353
        popWFHistoryGrid.Name = "popWFHistoryGrid"
        popWFHistoryGrid.Tag = "WFH"
        resources.ApplyResources(popWFActionReportGrid, "popWFActionReportGrid")
        popWFActionReportGrid.Id = 558
        popWFActionReportGrid.Name = "popWFActionReportGrid"
        resources.ApplyResources(popupWFOpen, "popupWFOpen")
        popupWFOpen.Id = 349
        popupWFOpen.Name = "popupWFOpen"
        resources.ApplyResources(popupWFNextAction, "popupWFNextAction")
        popupWFNextAction.Id = 350
        popupWFNextAction.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(BarButtonItem14)})
        popupWFNextAction.Name = "popupWFNextAction"
        resources.ApplyResources(BarButtonItem14, "BarButtonItem14")
        BarButtonItem14.Id = 352
        BarButtonItem14.Name = "BarButtonItem14"
        resources.ApplyResources(popupWFHistory, "popupWFHistory")
        popupWFHistory.Id = 351
        popupWFHistory.ImageOptions.ImageIndex = CType(resources.GetObject("popupWFHistory.ImageOptions.ImageIndex"), Integer)
        popupWFHistory.Name = "popupWFHistory"
        resources.ApplyResources(popupWFcancel, "popupWFcancel")
        popupWFcancel.Id = 354
        popupWFcancel.ImageOptions.ImageIndex = CType(resources.GetObject("popupWFcancel.ImageOptions.ImageIndex"), Integer)
        popupWFcancel.Name = "popupWFcancel"
        resources.ApplyResources(popWFOpenlocaion, "popWFOpenlocaion")
        popWFOpenlocaion.Id = 355
        popWFOpenlocaion.Name = "popWFOpenlocaion"
        resources.ApplyResources(BarButtonItem15, "BarButtonItem15")
        BarButtonItem15.Id = 356
        BarButtonItem15.Name = "BarButtonItem15"
        resources.ApplyResources(mnusubEdit, "mnusubEdit")
        mnusubEdit.Id = 357
        mnusubEdit.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.KeyTip, popCutGrid, "", False, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.Standard, "", ""), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.KeyTip, popCopyGrid, "", False, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.Standard, "", ""), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.KeyTip, popPasteGrid, "", False, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.Standard, "", ""), New DevExpress.XtraBars.LinkPersistInfo(popmnuChangeProfile), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.KeyTip, popDeleteGrid, "", False, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.Standard, "", ""), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.KeyTip, popRenameGrid, "", False, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.Standard, "", ""), New DevExpress.XtraBars.LinkPersistInfo(tbtnEditDesc)})
        mnusubEdit.Name = "mnusubEdit"
        resources.ApplyResources(popmnuChangeProfile, "popmnuChangeProfile")
        popmnuChangeProfile.Id = 632
        popmnuChangeProfile.Name = "popmnuChangeProfile"
        resources.ApplyResources(tbtnEditDesc, "tbtnEditDesc")
        tbtnEditDesc.Id = 637
        tbtnEditDesc.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(System.Windows.Forms.Keys.F7, System.Windows.Forms.Keys))
        tbtnEditDesc.Name = "tbtnEditDesc"
        resources.ApplyResources(BarButtonItem16, "BarButtonItem16")
        BarButtonItem16.Id = 358
        BarButtonItem16.Name = "BarButtonItem16"
        resources.ApplyResources(BarSubItem2, "BarSubItem2")
        BarSubItem2.Id = 359
        BarSubItem2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(popCutTree), New DevExpress.XtraBars.LinkPersistInfo(popCopyTree), New DevExpress.XtraBars.LinkPersistInfo(popPasteTree), New DevExpress.XtraBars.LinkPersistInfo(popmnuChangeProfile), New DevExpress.XtraBars.LinkPersistInfo(popDeleteTree), New DevExpress.XtraBars.LinkPersistInfo(popRenameTree, True)})
        BarSubItem2.Name = "BarSubItem2"
        resources.ApplyResources(tbtnesign, "tbtnesign")
        tbtnesign.Id = 362
        tbtnesign.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnesign.ImageOptions.ImageIndex"), Integer)
        tbtnesign.Name = "tbtnesign"
        resources.ApplyResources(BarButtonItem17, "BarButtonItem17")
        BarButtonItem17.Id = 363
        BarButtonItem17.Name = "BarButtonItem17"
        resources.ApplyResources(popSignatureLogGrid, "popSignatureLogGrid")
        popSignatureLogGrid.Id = 367
        popSignatureLogGrid.Name = "popSignatureLogGrid"
        popSignatureLogGrid.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        resources.ApplyResources(popDigitalSignGrid, "popDigitalSignGrid")
        popDigitalSignGrid.Id = 368
        popDigitalSignGrid.Name = "popDigitalSignGrid"
        resources.ApplyResources(popRouteDocument, "popRouteDocument")
        popRouteDocument.Id = 369
        popRouteDocument.ImageOptions.ImageIndex = CType(resources.GetObject("popRouteDocument.ImageOptions.ImageIndex"), Integer)
        popRouteDocument.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(mnuTaskOut), New DevExpress.XtraBars.LinkPersistInfo(mnuPersonal)})
        popRouteDocument.Name = "popRouteDocument"
        resources.ApplyResources(mnuTaskOut, "mnuTaskOut")
        mnuTaskOut.Id = 370
        mnuTaskOut.Name = "mnuTaskOut"
        resources.ApplyResources(mnuPersonal, "mnuPersonal")
        mnuPersonal.Id = 371
        mnuPersonal.Name = "mnuPersonal"
        resources.ApplyResources(popupWFTakeOwnership, "popupWFTakeOwnership")
        popupWFTakeOwnership.Id = 375
        popupWFTakeOwnership.ImageOptions.ImageIndex = CType(resources.GetObject("popupWFTakeOwnership.ImageOptions.ImageIndex"), Integer)
        popupWFTakeOwnership.Name = "popupWFTakeOwnership"
        resources.ApplyResources(BarStaticPath, "BarStaticPath")
        BarStaticPath.Id = 376
        BarStaticPath.Name = "BarStaticPath"
        resources.ApplyResources(popupWFDocsList, "popupWFDocsList")
        popupWFDocsList.Id = 378
        popupWFDocsList.ImageOptions.ImageIndex = CType(resources.GetObject("popupWFDocsList.ImageOptions.ImageIndex"), Integer)
        popupWFDocsList.Name = "popupWFDocsList"
        resources.ApplyResources(popBtmSharedLink, "popBtmSharedLink")
        popBtmSharedLink.Id = 381
        popBtmSharedLink.ImageOptions.ImageIndex = CType(resources.GetObject("popBtmSharedLink.ImageOptions.ImageIndex"), Integer)
        popBtmSharedLink.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(popbtmCreateLink), New DevExpress.XtraBars.LinkPersistInfo(popbtmCopyLink, True), New DevExpress.XtraBars.LinkPersistInfo(popbtmEditLink), New DevExpress.XtraBars.LinkPersistInfo(popbtmDelLink)})
        popBtmSharedLink.Name = "popBtmSharedLink"
        resources.ApplyResources(popbtmCreateLink, "popbtmCreateLink")
        popbtmCreateLink.Id = 382
        popbtmCreateLink.Name = "popbtmCreateLink"
        resources.ApplyResources(popbtmCopyLink, "popbtmCopyLink")
        popbtmCopyLink.Id = 383
        popbtmCopyLink.Name = "popbtmCopyLink"
        resources.ApplyResources(popbtmEditLink, "popbtmEditLink")
        popbtmEditLink.Id = 384
        popbtmEditLink.Name = "popbtmEditLink"
        resources.ApplyResources(popbtmDelLink, "popbtmDelLink")
        popbtmDelLink.Id = 385
        popbtmDelLink.Name = "popbtmDelLink"
        resources.ApplyResources(popRequestCheckIn, "popRequestCheckIn")
        popRequestCheckIn.Id = 391
        popRequestCheckIn.Name = "popRequestCheckIn"
        resources.ApplyResources(BarButtonItem18, "BarButtonItem18")
        BarButtonItem18.Id = 393
        BarButtonItem18.Name = "BarButtonItem18"
        resources.ApplyResources(BarButtonItem19, "BarButtonItem19")
        BarButtonItem19.Id = 394
        BarButtonItem19.Name = "BarButtonItem19"
        resources.ApplyResources(barIncompleteForms, "barIncompleteForms")
        barIncompleteForms.Id = 396
        barIncompleteForms.Name = "barIncompleteForms"
        tbtnEForm.ActAsDropDown = True
        tbtnEForm.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(tbtnEForm, "tbtnEForm")
        tbtnEForm.DropDownControl = PopupEForm
        tbtnEForm.Id = 397
        tbtnEForm.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnEForm.ImageOptions.LargeImageIndex"), Integer)
        tbtnEForm.Name = "tbtnEForm"
        tbtnEForm.Tag = "Explorer"
        PopupEForm.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(barCreateEditeForms)})
        PopupEForm.Manager = barMain
        PopupEForm.Name = "PopupEForm"
        resources.ApplyResources(barCreateEditeForms, "barCreateEditeForms")
        barCreateEditeForms.Id = 439
        barCreateEditeForms.ImageOptions.Image = CType(resources.GetObject("barCreateEditeForms.ImageOptions.Image"), System.Drawing.Image)
        barCreateEditeForms.Name = "barCreateEditeForms"
        resources.ApplyResources(BarHeaderItem1, "BarHeaderItem1")
        BarHeaderItem1.Id = 398
        BarHeaderItem1.Name = "BarHeaderItem1"
        resources.ApplyResources(BarButtonItem20, "BarButtonItem20")
        BarButtonItem20.Id = 399
        BarButtonItem20.Name = "BarButtonItem20"
        resources.ApplyResources(BarHeaderItem2, "BarHeaderItem2")
        BarHeaderItem2.Id = 400
        BarHeaderItem2.Name = "BarHeaderItem2"
        resources.ApplyResources(Reports, "Reports")
        Reports.Id = 401
        Reports.ImageOptions.ImageIndex = CType(resources.GetObject("Reports.ImageOptions.ImageIndex"), Integer)
    End Sub
End Class
