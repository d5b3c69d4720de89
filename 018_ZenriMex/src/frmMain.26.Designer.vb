Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim EditorButtonImageOptions9 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim EditorButtonImageOptions10 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject5 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject6 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject7 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject8 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim CustomHeaderButtonImageOptions1 As DevExpress.XtraBars.Docking.CustomHeaderButtonImageOptions = New DevExpress.XtraBars.Docking.CustomHeaderButtonImageOptions()
        Dim SerializableAppearanceObject9 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.Reports.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarHeaderItem5), New DevExpress.XtraBars.LinkPersistInfo(Me.miWFUserTP), New DevExpress.XtraBars.LinkPersistInfo(Me.miWFUserDP), New DevExpress.XtraBars.LinkPersistInfo(Me.miWFUserWSPie), New DevExpress.XtraBars.LinkPersistInfo(Me.BarHeaderItem6), New DevExpress.XtraBars.LinkPersistInfo(Me.miWFManagerTP), New DevExpress.XtraBars.LinkPersistInfo(Me.miWFMangerDP), New DevExpress.XtraBars.LinkPersistInfo(Me.miWFManagerWP)})
        Me.Reports.Name = "Reports"
        Me.Reports.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.Reports.ShowMenuCaption = True
        resources.ApplyResources(Me.BarHeaderItem3, "BarHeaderItem3")
        Me.BarHeaderItem3.Id = 402
        Me.BarHeaderItem3.Name = "BarHeaderItem3"
        resources.ApplyResources(Me.BarButtonItem21, "BarButtonItem21")
        Me.BarButtonItem21.Id = 403
        Me.BarButtonItem21.Name = "BarButtonItem21"
        resources.ApplyResources(Me.BarButtonItem22, "BarButtonItem22")
        Me.BarButtonItem22.Id = 404
        Me.BarButtonItem22.Name = "BarButtonItem22"
        resources.ApplyResources(Me.BarHeaderItem4, "BarHeaderItem4")
        Me.BarHeaderItem4.Id = 405
        Me.BarHeaderItem4.Name = "BarHeaderItem4"
        resources.ApplyResources(Me.popupCSVNewFolder, "popupCSVNewFolder")
        Me.popupCSVNewFolder.Id = 413
        Me.popupCSVNewFolder.Name = "popupCSVNewFolder"
        resources.ApplyResources(Me.popupNewFolderFromCSV, "popupNewFolderFromCSV")
        Me.popupNewFolderFromCSV.Id = 414
        Me.popupNewFolderFromCSV.Name = "popupNewFolderFromCSV"
        resources.ApplyResources(Me.mnuEFormQuery, "mnuEFormQuery")
        Me.mnuEFormQuery.Id = 435
        Me.mnuEFormQuery.Name = "mnuEFormQuery"
        resources.ApplyResources(Me.barCreateEforms, "barCreateEforms")
        Me.barCreateEforms.Id = 438
        Me.barCreateEforms.Name = "barCreateEforms"
        resources.ApplyResources(Me.barSubBtnWorkWeekView, "barSubBtnWorkWeekView")
        Me.barSubBtnWorkWeekView.Id = 443
        Me.barSubBtnWorkWeekView.Name = "barSubBtnWorkWeekView"
        resources.ApplyResources(Me.BarButtonItem23, "BarButtonItem23")
        Me.BarButtonItem23.Id = 454
        Me.BarButtonItem23.Name = "BarButtonItem23"
        resources.ApplyResources(Me.BarButtonItem24, "BarButtonItem24")
        Me.BarButtonItem24.Id = 459
        Me.BarButtonItem24.Name = "BarButtonItem24"
        resources.ApplyResources(Me.popmnuImportNewVersion, "popmnuImportNewVersion")
        Me.popmnuImportNewVersion.Id = 460
        Me.popmnuImportNewVersion.ImageOptions.ImageIndex = CType(resources.GetObject("popmnuImportNewVersion.ImageOptions.ImageIndex"), Integer)
        Me.popmnuImportNewVersion.Name = "popmnuImportNewVersion"
        resources.ApplyResources(Me.popEditInMelranex, "popEditInMelranex")
        Me.popEditInMelranex.Id = 464
        Me.popEditInMelranex.ImageOptions.ImageIndex = CType(resources.GetObject("popEditInMelranex.ImageOptions.ImageIndex"), Integer)
        Me.popEditInMelranex.Name = "popEditInMelranex"
        resources.ApplyResources(Me.mnuSharePubliclink, "mnuSharePubliclink")
        Me.mnuSharePubliclink.Id = 473
        Me.mnuSharePubliclink.ImageOptions.ImageIndex = CType(resources.GetObject("mnuSharePubliclink.ImageOptions.ImageIndex"), Integer)
        Me.mnuSharePubliclink.Name = "mnuSharePubliclink"
        Me.mnuSharePubliclink.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        resources.ApplyResources(Me.mnubtmPublicSharelink, "mnubtmPublicSharelink")
        Me.mnubtmPublicSharelink.Id = 480
        Me.mnubtmPublicSharelink.ImageOptions.ImageIndex = CType(resources.GetObject("mnubtmPublicSharelink.ImageOptions.ImageIndex"), Integer)
        Me.mnubtmPublicSharelink.Name = "mnubtmPublicSharelink"
        resources.ApplyResources(Me.BarButtonItem25, "BarButtonItem25")
        Me.BarButtonItem25.Id = 482
        Me.BarButtonItem25.Name = "BarButtonItem25"
        resources.ApplyResources(Me.BarButtonItem26, "BarButtonItem26")
        Me.BarButtonItem26.Id = 483
        Me.BarButtonItem26.Name = "BarButtonItem26"
        resources.ApplyResources(Me.BarButtonItem27, "BarButtonItem27")
        Me.BarButtonItem27.Id = 484
        Me.BarButtonItem27.Name = "BarButtonItem27"
        resources.ApplyResources(Me.popNeweForms, "popNeweForms")
        Me.popNeweForms.Id = 485
        Me.popNeweForms.Name = "popNeweForms"
        resources.ApplyResources(Me.popEforms, "popEforms")
        Me.popEforms.Edit = Me.RepositoryItemTextEdit2
        Me.popEforms.Id = 486
        Me.popEforms.Name = "popEforms"
        resources.ApplyResources(Me.RepositoryItemTextEdit2, "RepositoryItemTextEdit2")
        Me.RepositoryItemTextEdit2.Name = "RepositoryItemTextEdit2"
        resources.ApplyResources(Me.tbtnResendMenuLink, "tbtnResendMenuLink")
        Me.tbtnResendMenuLink.Id = 494
        Me.tbtnResendMenuLink.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnResendMenuLink.ImageOptions.ImageIndex"), Integer)
        Me.tbtnResendMenuLink.Name = "tbtnResendMenuLink"
        resources.ApplyResources(Me.tbtnEditMenuLink, "tbtnEditMenuLink")
        Me.tbtnEditMenuLink.Id = 495
        Me.tbtnEditMenuLink.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnEditMenuLink.ImageOptions.ImageIndex"), Integer)
        Me.tbtnEditMenuLink.Name = "tbtnEditMenuLink"
        resources.ApplyResources(Me.tbtnCopyMenuLink, "tbtnCopyMenuLink")
        Me.tbtnCopyMenuLink.Id = 496
        Me.tbtnCopyMenuLink.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnCopyMenuLink.ImageOptions.ImageIndex"), Integer)
        Me.tbtnCopyMenuLink.Name = "tbtnCopyMenuLink"
        resources.ApplyResources(Me.tbtnExpireLinkMenu, "tbtnExpireLinkMenu")
        Me.tbtnExpireLinkMenu.Id = 497
        Me.tbtnExpireLinkMenu.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnExpireLinkMenu.ImageOptions.ImageIndex"), Integer)
        Me.tbtnExpireLinkMenu.Name = "tbtnExpireLinkMenu"
        resources.ApplyResources(Me.tbtnReportMenu, "tbtnReportMenu")
        Me.tbtnReportMenu.Id = 498
        Me.tbtnReportMenu.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnReportMenu.ImageOptions.ImageIndex"), Integer)
        Me.tbtnReportMenu.Name = "tbtnReportMenu"
        resources.ApplyResources(Me.tbtnDeleteMenuLink, "tbtnDeleteMenuLink")
        Me.tbtnDeleteMenuLink.Id = 499
        Me.tbtnDeleteMenuLink.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnDeleteMenuLink.ImageOptions.ImageIndex"), Integer)
        Me.tbtnDeleteMenuLink.Name = "tbtnDeleteMenuLink"
        resources.ApplyResources(Me.btbnShareDocument, "btbnShareDocument")
        Me.btbnShareDocument.Id = 503
        Me.btbnShareDocument.ImageOptions.ImageIndex = CType(resources.GetObject("btbnShareDocument.ImageOptions.ImageIndex"), Integer)
        Me.btbnShareDocument.Name = "btbnShareDocument"
        Me.btbnShareDocument.Tag = "SHAREDOC"
        resources.ApplyResources(Me.BarButtonItem30, "BarButtonItem30")
        Me.BarButtonItem30.Id = 504
        Me.BarButtonItem30.Name = "BarButtonItem30"
        resources.ApplyResources(Me.BarButtonItem31, "BarButtonItem31")
        Me.BarButtonItem31.Id = 505
        Me.BarButtonItem31.Name = "BarButtonItem31"
        resources.ApplyResources(Me.tbtnSharedSpaceEdit, "tbtnSharedSpaceEdit")
        Me.tbtnSharedSpaceEdit.Id = 506
        Me.tbtnSharedSpaceEdit.Name = "tbtnSharedSpaceEdit"
        resources.ApplyResources(Me.tbtnSharedSpaceDelete, "tbtnSharedSpaceDelete")
        Me.tbtnSharedSpaceDelete.Id = 507
        Me.tbtnSharedSpaceDelete.Name = "tbtnSharedSpaceDelete"
        resources.ApplyResources(Me.tbtnSharedSpaceRequest, "tbtnSharedSpaceRequest")
        Me.tbtnSharedSpaceRequest.Id = 508
        Me.tbtnSharedSpaceRequest.Name = "tbtnSharedSpaceRequest"
        resources.ApplyResources(Me.tbtnSharedWithMe, "tbtnSharedWithMe")
        Me.tbtnSharedWithMe.Id = 514
        Me.tbtnSharedWithMe.Name = "tbtnSharedWithMe"
        resources.ApplyResources(Me.tbtnSharedByMe, "tbtnSharedByMe")
        Me.tbtnSharedByMe.Id = 515
        Me.tbtnSharedByMe.Name = "tbtnSharedByMe"
        Me.BarButtonItem33.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.BarButtonItem33, "BarButtonItem33")
        Me.BarButtonItem33.Down = True
        Me.BarButtonItem33.Id = 517
        Me.BarButtonItem33.Name = "BarButtonItem33"
        resources.ApplyResources(Me.BarStaticItem3, "BarStaticItem3")
        Me.BarStaticItem3.Id = 521
        Me.BarStaticItem3.Name = "BarStaticItem3"
        resources.ApplyResources(Me.popSharedSpaceTree, "popSharedSpaceTree")
        Me.popSharedSpaceTree.Id = 524
        Me.popSharedSpaceTree.ImageOptions.ImageIndex = CType(resources.GetObject("popSharedSpaceTree.ImageOptions.ImageIndex"), Integer)
        Me.popSharedSpaceTree.Name = "popSharedSpaceTree"
        resources.ApplyResources(Me.popCreatePDFVersionGrid, "popCreatePDFVersionGrid")
        Me.popCreatePDFVersionGrid.Id = 525
        Me.popCreatePDFVersionGrid.ImageOptions.ImageIndex = CType(resources.GetObject("popCreatePDFVersionGrid.ImageOptions.ImageIndex"), Integer)
        Me.popCreatePDFVersionGrid.Name = "popCreatePDFVersionGrid"
        resources.ApplyResources(Me.miView, "miView")
        Me.miView.Id = 529
        Me.miView.Name = "miView"
        resources.ApplyResources(Me.miOpenwith, "miOpenwith")
        Me.miOpenwith.Id = 530
        Me.miOpenwith.Name = "miOpenwith"
        resources.ApplyResources(Me.miSignDoc, "miSignDoc")
        Me.miSignDoc.Id = 531
        Me.miSignDoc.ImageOptions.ImageIndex = CType(resources.GetObject("miSignDoc.ImageOptions.ImageIndex"), Integer)
        Me.miSignDoc.Name = "miSignDoc"
        resources.ApplyResources(Me.miEditInMelranex, "miEditInMelranex")
        Me.miEditInMelranex.Id = 532
        Me.miEditInMelranex.Name = "miEditInMelranex"
        resources.ApplyResources(Me.miCheckInWF, "miCheckInWF")
        Me.miCheckInWF.Id = 533
        Me.miCheckInWF.ImageOptions.ImageIndex = CType(resources.GetObject("miCheckInWF.ImageOptions.ImageIndex"), Integer)
        Me.miCheckInWF.Name = "miCheckInWF"
        resources.ApplyResources(Me.miCheckOutWF, "miCheckOutWF")
        Me.miCheckOutWF.Id = 534
        Me.miCheckOutWF.ImageOptions.ImageIndex = CType(resources.GetObject("miCheckOutWF.ImageOptions.ImageIndex"), Integer)
        Me.miCheckOutWF.Name = "miCheckOutWF"
        resources.ApplyResources(Me.miUndoCheckOutWF, "miUndoCheckOutWF")
        Me.miUndoCheckOutWF.Id = 535
        Me.miUndoCheckOutWF.ImageOptions.ImageIndex = CType(resources.GetObject("miUndoCheckOutWF.ImageOptions.ImageIndex"), Integer)
        Me.miUndoCheckOutWF.Name = "miUndoCheckOutWF"
        resources.ApplyResources(Me.miDelegateWF, "miDelegateWF")
        Me.miDelegateWF.Id = 536
        Me.miDelegateWF.ImageOptions.ImageIndex = CType(resources.GetObject("miDelegateWF.ImageOptions.ImageIndex"), Integer)
        Me.miDelegateWF.Name = "miDelegateWF"
        resources.ApplyResources(Me.miPriorityWF, "miPriorityWF")
        Me.miPriorityWF.Id = 537
        Me.miPriorityWF.ImageOptions.ImageIndex = CType(resources.GetObject("miPriorityWF.ImageOptions.ImageIndex"), Integer)
        Me.miPriorityWF.Name = "miPriorityWF"
        resources.ApplyResources(Me.BarButtonItem32, "BarButtonItem32")
        Me.BarButtonItem32.Id = 539
        Me.BarButtonItem32.Name = "BarButtonItem32"
        resources.ApplyResources(Me.btbnRetScheduleTree, "btbnRetScheduleTree")
        Me.btbnRetScheduleTree.Id = 540
        Me.btbnRetScheduleTree.ImageOptions.ImageIndex = CType(resources.GetObject("btbnRetScheduleTree.ImageOptions.ImageIndex"), Integer)
        Me.btbnRetScheduleTree.Name = "btbnRetScheduleTree"
        resources.ApplyResources(Me.popFolderUsageTree, "popFolderUsageTree")
        Me.popFolderUsageTree.Id = 541
        Me.popFolderUsageTree.Name = "popFolderUsageTree"
        resources.ApplyResources(Me.miSendEmailReminderWF, "miSendEmailReminderWF")
        Me.miSendEmailReminderWF.Id = 542
        Me.miSendEmailReminderWF.Name = "miSendEmailReminderWF"
        resources.ApplyResources(Me.popSignRequest, "popSignRequest")
        Me.popSignRequest.Id = 553
        Me.popSignRequest.ImageOptions.ImageIndex = CType(resources.GetObject("popSignRequest.ImageOptions.ImageIndex"), Integer)
        Me.popSignRequest.Name = "popSignRequest"
        Me.tbtnFilter_SR.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tbtnFilter_SR.Edit = Me.RepositoryItemComboBox1
        Me.tbtnFilter_SR.Id = 556
        Me.tbtnFilter_SR.Name = "tbtnFilter_SR"
        resources.ApplyResources(Me.RepositoryItemComboBox1, "RepositoryItemComboBox1")
        Me.RepositoryItemComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemComboBox1.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemComboBox1.Items.AddRange(New Object() {resources.GetString("RepositoryItemComboBox1.Items"), resources.GetString("RepositoryItemComboBox1.Items1"), resources.GetString("RepositoryItemComboBox1.Items2")})
        Me.RepositoryItemComboBox1.Name = "RepositoryItemComboBox1"
        resources.ApplyResources(Me.miWFActionReport, "miWFActionReport")
        Me.miWFActionReport.Id = 557
        Me.miWFActionReport.Name = "miWFActionReport"
        resources.ApplyResources(Me.tbtnCancelReqmenulink, "tbtnCancelReqmenulink")
        Me.tbtnCancelReqmenulink.Id = 563
        Me.tbtnCancelReqmenulink.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnCancelReqmenulink.ImageOptions.ImageIndex"), Integer)
        Me.tbtnCancelReqmenulink.Name = "tbtnCancelReqmenulink"
        resources.ApplyResources(Me.tbtnSignReqSUmmarymenulink, "tbtnSignReqSUmmarymenulink")
        Me.tbtnSignReqSUmmarymenulink.Id = 564
        Me.tbtnSignReqSUmmarymenulink.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnSignReqSUmmarymenulink.ImageOptions.ImageIndex"), Integer)
        Me.tbtnSignReqSUmmarymenulink.Name = "tbtnSignReqSUmmarymenulink"
        resources.ApplyResources(Me.tbtnSignCertificate, "tbtnSignCertificate")
        Me.tbtnSignCertificate.Id = 565
        Me.tbtnSignCertificate.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnSignCertificate.ImageOptions.ImageIndex"), Integer)
        Me.tbtnSignCertificate.Name = "tbtnSignCertificate"
        resources.ApplyResources(Me.tbtnopenmenulink, "tbtnopenmenulink")
        Me.tbtnopenmenulink.Id = 568
        Me.tbtnopenmenulink.Name = "tbtnopenmenulink"
        resources.ApplyResources(Me.popArchiveGrid, "popArchiveGrid")
        Me.popArchiveGrid.Id = 576
        Me.popArchiveGrid.ImageOptions.ImageIndex = CType(resources.GetObject("popArchiveGrid.ImageOptions.ImageIndex"), Integer)
        Me.popArchiveGrid.Name = "popArchiveGrid"
        resources.ApplyResources(Me.popTreeArchive, "popTreeArchive")
        Me.popTreeArchive.Id = 577
        Me.popTreeArchive.ImageOptions.ImageIndex = CType(resources.GetObject("popTreeArchive.ImageOptions.ImageIndex"), Integer)
        Me.popTreeArchive.Name = "popTreeArchive"
        resources.ApplyResources(Me.popTreeUnarchive, "popTreeUnarchive")
        Me.popTreeUnarchive.Id = 578
        Me.popTreeUnarchive.ImageOptions.ImageIndex = CType(resources.GetObject("popTreeUnarchive.ImageOptions.ImageIndex"), Integer)
        Me.popTreeUnarchive.Name = "popTreeUnarchive"
        resources.ApplyResources(Me.popUnachiveGrid, "popUnachiveGrid")
        Me.popUnachiveGrid.Id = 579
        Me.popUnachiveGrid.ImageOptions.ImageIndex = CType(resources.GetObject("popUnachiveGrid.ImageOptions.ImageIndex"), Integer)
        Me.popUnachiveGrid.Name = "popUnachiveGrid"
        resources.ApplyResources(Me.BarButtonItem34, "BarButtonItem34")
        Me.BarButtonItem34.Id = 580
        Me.BarButtonItem34.Name = "BarButtonItem34"
        resources.ApplyResources(Me.BarButtonItem35, "BarButtonItem35")
        Me.BarButtonItem35.Id = 582
        Me.BarButtonItem35.Name = "BarButtonItem35"
        resources.ApplyResources(Me.BarButtonItem36, "BarButtonItem36")
        Me.BarButtonItem36.Id = 583
        Me.BarButtonItem36.Name = "BarButtonItem36"
        resources.ApplyResources(Me.BarSubItem1, "BarSubItem1")
        Me.BarSubItem1.Id = 586
        Me.BarSubItem1.ImageOptions.Image = CType(resources.GetObject("BarSubItem1.ImageOptions.Image"), System.Drawing.Image)
        Me.BarSubItem1.Name = "BarSubItem1"
        Me.BarSubItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        resources.ApplyResources(Me.popbtmCompare, "popbtmCompare")
        Me.popbtmCompare.Id = 597
        Me.popbtmCompare.ImageOptions.ImageIndex = CType(resources.GetObject("popbtmCompare.ImageOptions.ImageIndex"), Integer)
        Me.popbtmCompare.Name = "popbtmCompare"
        resources.ApplyResources(Me.popCompareGrid, "popCompareGrid")
        Me.popCompareGrid.Id = 598
        Me.popCompareGrid.ImageOptions.ImageIndex = CType(resources.GetObject("popCompareGrid.ImageOptions.ImageIndex"), Integer)
        Me.popCompareGrid.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popBrowseCompare)})
        Me.popCompareGrid.Name = "popCompareGrid"
        resources.ApplyResources(Me.popBrowseCompare, "popBrowseCompare")
        Me.popBrowseCompare.Id = 599
        Me.popBrowseCompare.Name = "popBrowseCompare"
        resources.ApplyResources(Me.popEnableDropfolder, "popEnableDropfolder")
        Me.popEnableDropfolder.Id = 601
        Me.popEnableDropfolder.Name = "popEnableDropfolder"
        resources.ApplyResources(Me.popDisableDropfolder, "popDisableDropfolder")
        Me.popDisableDropfolder.Id = 602
        Me.popDisableDropfolder.Name = "popDisableDropfolder"
        resources.ApplyResources(Me.mnuDocReqLink, "mnuDocReqLink")
        Me.mnuDocReqLink.Id = 603
        Me.mnuDocReqLink.ImageOptions.ImageIndex = CType(resources.GetObject("mnuDocReqLink.ImageOptions.ImageIndex"), Integer)
        Me.mnuDocReqLink.Name = "mnuDocReqLink"
        Me.mnuDocReqLink.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        resources.ApplyResources(Me.btnEmailPDFCopy, "btnEmailPDFCopy")
        Me.btnEmailPDFCopy.Id = 606
        Me.btnEmailPDFCopy.Name = "btnEmailPDFCopy"
        resources.ApplyResources(Me.popShareLinks, "popShareLinks")
        Me.popShareLinks.Id = 609
        Me.popShareLinks.ImageOptions.ImageIndex = CType(resources.GetObject("popShareLinks.ImageOptions.ImageIndex"), Integer)
        Me.popShareLinks.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.submnuEmailExternalLink), New DevExpress.XtraBars.LinkPersistInfo(Me.submnuCopyExternalLink), New DevExpress.XtraBars.LinkPersistInfo(Me.submnuEditExternalLink), New DevExpress.XtraBars.LinkPersistInfo(Me.submnuEmailUploadLnk, True), New DevExpress.XtraBars.LinkPersistInfo(Me.submnuCopyUploadLnk), New DevExpress.XtraBars.LinkPersistInfo(Me.submnuEditUploadLnk), New DevExpress.XtraBars.LinkPersistInfo(Me.submnuEmailInternalLnk, True), New DevExpress.XtraBars.LinkPersistInfo(Me.submnuCopyInternalLnk)})
        Me.popShareLinks.Name = "popShareLinks"
        resources.ApplyResources(Me.submnuEmailExternalLink, "submnuEmailExternalLink")
        Me.submnuEmailExternalLink.Id = 610
        Me.submnuEmailExternalLink.Name = "submnuEmailExternalLink"
        resources.ApplyResources(Me.submnuCopyExternalLink, "submnuCopyExternalLink")
        Me.submnuCopyExternalLink.Id = 611
        Me.submnuCopyExternalLink.Name = "submnuCopyExternalLink"
        resources.ApplyResources(Me.submnuEditExternalLink, "submnuEditExternalLink")
        Me.submnuEditExternalLink.Id = 612
        Me.submnuEditExternalLink.Name = "submnuEditExternalLink"
        resources.ApplyResources(Me.submnuEmailUploadLnk, "submnuEmailUploadLnk")
        Me.submnuEmailUploadLnk.Id = 613
        Me.submnuEmailUploadLnk.Name = "submnuEmailUploadLnk"
        resources.ApplyResources(Me.submnuCopyUploadLnk, "submnuCopyUploadLnk")
        Me.submnuCopyUploadLnk.Id = 614
        Me.submnuCopyUploadLnk.Name = "submnuCopyUploadLnk"
        resources.ApplyResources(Me.submnuEditUploadLnk, "submnuEditUploadLnk")
        Me.submnuEditUploadLnk.Id = 615
        Me.submnuEditUploadLnk.Name = "submnuEditUploadLnk"
        resources.ApplyResources(Me.submnuEmailInternalLnk, "submnuEmailInternalLnk")
        Me.submnuEmailInternalLnk.Id = 616
        Me.submnuEmailInternalLnk.Name = "submnuEmailInternalLnk"
        resources.ApplyResources(Me.submnuCopyInternalLnk, "submnuCopyInternalLnk")
        Me.submnuCopyInternalLnk.Id = 617
        Me.submnuCopyInternalLnk.Name = "submnuCopyInternalLnk"
        resources.ApplyResources(Me.popPDFOptPswdProtect, "popPDFOptPswdProtect")
        Me.popPDFOptPswdProtect.Id = 620
        Me.popPDFOptPswdProtect.Name = "popPDFOptPswdProtect"
        resources.ApplyResources(Me.BarButtonItem37, "BarButtonItem37")
        Me.BarButtonItem37.Id = 621
        Me.BarButtonItem37.Name = "BarButtonItem37"
        resources.ApplyResources(Me.popmnuCnvrtToPDF, "popmnuCnvrtToPDF")
        Me.popmnuCnvrtToPDF.Id = 622
        Me.popmnuCnvrtToPDF.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnEmailPDFCopy), New DevExpress.XtraBars.LinkPersistInfo(Me.popCnvrtPDFPswdprotect), New DevExpress.XtraBars.LinkPersistInfo(Me.popCnvrtPDFWatermark), New DevExpress.XtraBars.LinkPersistInfo(Me.popmnuCnvrtTiff, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popCreatePDFVersionGrid)})
        Me.popmnuCnvrtToPDF.Name = "popmnuCnvrtToPDF"
        resources.ApplyResources(Me.popCnvrtPDFPswdprotect, "popCnvrtPDFPswdprotect")
        Me.popCnvrtPDFPswdprotect.Id = 623
        Me.popCnvrtPDFPswdprotect.Name = "popCnvrtPDFPswdprotect"
        resources.ApplyResources(Me.popCnvrtPDFWatermark, "popCnvrtPDFWatermark")
        Me.popCnvrtPDFWatermark.Id = 624
        Me.popCnvrtPDFWatermark.Name = "popCnvrtPDFWatermark"
        resources.ApplyResources(Me.mnuCOISearch, "mnuCOISearch")
        Me.mnuCOISearch.Id = 633
        Me.mnuCOISearch.Name = "mnuCOISearch"
        Me.tbtnTemplates1.ActAsDropDown = True
        Me.tbtnTemplates1.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        resources.ApplyResources(Me.tbtnTemplates1, "tbtnTemplates1")
        Me.tbtnTemplates1.DropDownControl = Me.popupFileTemplates
        Me.tbtnTemplates1.Id = 638
        Me.tbtnTemplates1.Name = "tbtnTemplates1"
        resources.ApplyResources(Me.imgToolbar, "imgToolbar")
        Me.imgToolbar.ImageStream = CType(resources.GetObject("imgToolbar.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgToolbar.Images.SetKeyName(0, "new-24-3.png")
        Me.imgToolbar.Images.SetKeyName(1, "import-24.png")
        Me.imgToolbar.Images.SetKeyName(2, "scanner_24.png")
        Me.imgToolbar.Images.SetKeyName(3, "home-24.png")
        Me.imgToolbar.Images.SetKeyName(4, "cabinet-24.png")
        Me.imgToolbar.Images.SetKeyName(5, "pdf_24.png")
        Me.imgToolbar.Images.SetKeyName(6, "email_attachment.png")
        Me.imgToolbar.Images.SetKeyName(7, "refresh-24.png")
        Me.imgToolbar.Images.SetKeyName(8, "Cut-24.png")
        Me.imgToolbar.Images.SetKeyName(9, "copy-24.png")
        Me.imgToolbar.Images.SetKeyName(10, "paste_24.png")
        Me.imgToolbar.Images.SetKeyName(11, "delete-24.png")
        Me.imgToolbar.Images.SetKeyName(12, "Thumbnail-24.png")
        Me.imgToolbar.Images.SetKeyName(13, "detailview-24.png")
        Me.imgToolbar.Images.SetKeyName(14, "recycle-24.png")
        Me.imgToolbar.Images.SetKeyName(15, "recycle_full-24.png")
        Me.imgToolbar.Images.SetKeyName(16, "Task_RealVista_Angle-24.png")
        Me.imgToolbar.Images.SetKeyName(17, "logout-24.png")
        Me.imgToolbar.Images.SetKeyName(18, "New_Task_24.png")
        Me.imgToolbar.Images.SetKeyName(19, "Edit_Task_24.png")
        Me.imgToolbar.Images.SetKeyName(20, "Delete_task_24.png")
        Me.imgToolbar.Images.SetKeyName(21, "Normal_Task_24.png")
        Me.imgToolbar.Images.SetKeyName(22, "Priority_Task_24.png")
        Me.imgToolbar.Images.SetKeyName(23, "Don_Task_24.png")
        Me.imgToolbar.Images.SetKeyName(24, "Undone_Task_24.png")
        Me.imgToolbar.Images.SetKeyName(25, "File_Task_24a.png")
        Me.imgToolbar.Images.SetKeyName(26, "unFile_Task_24.png")
        Me.imgToolbar.Images.SetKeyName(27, "e-form24X24.png")
        Me.imgToolbar.Images.SetKeyName(28, "workflow-reports2.png")
        Me.imgToolbar.Images.SetKeyName(29, "Adv-search-new-24-2024.png")
        Me.imgToolbar.Images.SetKeyName(30, "Profile-search-24x24-new.png")
        Me.imgToolbar.Images.SetKeyName(31, "static-list-final.png")
        Me.imgToolbar.Images.SetKeyName(32, "Templates_24.png")
        Me.RepositoryItemImageComboBox1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RepositoryItemImageComboBox1.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.RepositoryItemImageComboBox1, "RepositoryItemImageComboBox1")
        Me.RepositoryItemImageComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemImageComboBox1.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemImageComboBox1.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem(resources.GetString("RepositoryItemImageComboBox1.Items"), resources.GetObject("RepositoryItemImageComboBox1.Items1"), CType(resources.GetObject("RepositoryItemImageComboBox1.Items2"), Integer)), New DevExpress.XtraEditors.Controls.ImageComboBoxItem(resources.GetString("RepositoryItemImageComboBox1.Items3"), resources.GetObject("RepositoryItemImageComboBox1.Items4"), CType(resources.GetObject("RepositoryItemImageComboBox1.Items5"), Integer))})
        Me.RepositoryItemImageComboBox1.Name = "RepositoryItemImageComboBox1"
        Me.repbtnSearch.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.repbtnSearch.Appearance.Font = CType(resources.GetObject("repbtnSearch.Appearance.Font"), System.Drawing.Font)
        Me.repbtnSearch.Appearance.ForeColor = System.Drawing.Color.LightGray
        Me.repbtnSearch.Appearance.Options.UseFont = True
        Me.repbtnSearch.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.repbtnSearch, "repbtnSearch")
        resources.ApplyResources(EditorButtonImageOptions9, "EditorButtonImageOptions9")
        EditorButtonImageOptions9.Location = DevExpress.XtraEditors.ImageLocation.TopRight
        resources.ApplyResources(EditorButtonImageOptions10, "EditorButtonImageOptions10")
        Me.repbtnSearch.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("repbtnSearch.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("repbtnSearch.Buttons1"), CType(resources.GetObject("repbtnSearch.Buttons2"), Integer), CType(resources.GetObject("repbtnSearch.Buttons3"), Boolean), CType(resources.GetObject("repbtnSearch.Buttons4"), Boolean), CType(resources.GetObject("repbtnSearch.Buttons5"), Boolean), EditorButtonImageOptions9, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, resources.GetString("repbtnSearch.Buttons6"), resources.GetObject("repbtnSearch.Buttons7"), CType(resources.GetObject("repbtnSearch.Buttons8"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("repbtnSearch.Buttons9"), DevExpress.Utils.ToolTipAnchor)), New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("repbtnSearch.Buttons10"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("repbtnSearch.Buttons11"), CType(resources.GetObject("repbtnSearch.Buttons12"), Integer), CType(resources.GetObject("repbtnSearch.Buttons13"), Boolean), CType(resources.GetObject("repbtnSearch.Buttons14"), Boolean), CType(resources.GetObject("repbtnSearch.Buttons15"), Boolean), EditorButtonImageOptions10, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject5, SerializableAppearanceObject6, SerializableAppearanceObject7, SerializableAppearanceObject8, resources.GetString("repbtnSearch.Buttons16"), resources.GetObject("repbtnSearch.Buttons17"), CType(resources.GetObject("repbtnSearch.Buttons18"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("repbtnSearch.Buttons19"), DevExpress.Utils.ToolTipAnchor))})
        Me.repbtnSearch.Name = "repbtnSearch"
        Me.repbtnSearch.ValidateOnEnterKey = True
        resources.ApplyResources(Me.RepositoryItemCheckedComboBoxEdit_CheckoutFilesUser_List, "RepositoryItemCheckedComboBoxEdit_CheckoutFilesUser_List")
        Me.RepositoryItemCheckedComboBoxEdit_CheckoutFilesUser_List.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemCheckedComboBoxEdit_CheckoutFilesUser_List.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemCheckedComboBoxEdit_CheckoutFilesUser_List.Name = "RepositoryItemCheckedComboBoxEdit_CheckoutFilesUser_List"
        resources.ApplyResources(Me.RepositoryItemLookUpEdit_Prof_list, "RepositoryItemLookUpEdit_Prof_list")
        Me.RepositoryItemLookUpEdit_Prof_list.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemLookUpEdit_Prof_list.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemLookUpEdit_Prof_list.Name = "RepositoryItemLookUpEdit_Prof_list"
        resources.ApplyResources(Me.RepositoryItemCheckedComboBoxEdit_Owner_list, "RepositoryItemCheckedComboBoxEdit_Owner_list")
        Me.RepositoryItemCheckedComboBoxEdit_Owner_list.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemCheckedComboBoxEdit_Owner_list.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemCheckedComboBoxEdit_Owner_list.Name = "RepositoryItemCheckedComboBoxEdit_Owner_list"
        resources.ApplyResources(Me.RepositoryItemSpinEdit1, "RepositoryItemSpinEdit1")
        Me.RepositoryItemSpinEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemSpinEdit1.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemSpinEdit1.IsFloatValue = False
        Me.RepositoryItemSpinEdit1.Mask.EditMask = resources.GetString("RepositoryItemSpinEdit1.Mask.EditMask")
        Me.RepositoryItemSpinEdit1.MaxValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RepositoryItemSpinEdit1.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RepositoryItemSpinEdit1.Name = "RepositoryItemSpinEdit1"
        Me.RepositoryItemPictureEdit1.Name = "RepositoryItemPictureEdit1"
        resources.ApplyResources(Me.RepositoryItemCheckedComboBoxEdit1, "RepositoryItemCheckedComboBoxEdit1")
        Me.RepositoryItemCheckedComboBoxEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemCheckedComboBoxEdit1.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemCheckedComboBoxEdit1.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetObject("RepositoryItemCheckedComboBoxEdit1.Items"), resources.GetString("RepositoryItemCheckedComboBoxEdit1.Items1")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetObject("RepositoryItemCheckedComboBoxEdit1.Items2"), resources.GetString("RepositoryItemCheckedComboBoxEdit1.Items3")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetObject("RepositoryItemCheckedComboBoxEdit1.Items4"), resources.GetString("RepositoryItemCheckedComboBoxEdit1.Items5"), CType(resources.GetObject("RepositoryItemCheckedComboBoxEdit1.Items6"), System.Windows.Forms.CheckState))})
        Me.RepositoryItemCheckedComboBoxEdit1.Name = "RepositoryItemCheckedComboBoxEdit1"
        Me.DockManager1.Controller = Me.BarAndDockingController1
        Me.DockManager1.Form = Me
        Me.DockManager1.MenuManager = Me.barMain
        Me.DockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.DockPanel1})
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl"})
        Me.DockPanel1.Controls.Add(Me.DockPanel1_Container)
        resources.ApplyResources(CustomHeaderButtonImageOptions1, "CustomHeaderButtonImageOptions1")
        Me.DockPanel1.CustomHeaderButtons.AddRange(New DevExpress.XtraBars.Docking2010.IButton() {New DevExpress.XtraBars.Docking.CustomHeaderButton(resources.GetString("DockPanel1.CustomHeaderButtons"), CType(resources.GetObject("DockPanel1.CustomHeaderButtons1"), Boolean), CustomHeaderButtonImageOptions1, CType(resources.GetObject("DockPanel1.CustomHeaderButtons2"), DevExpress.XtraBars.Docking2010.ButtonStyle), resources.GetString("DockPanel1.CustomHeaderButtons3"), CType(resources.GetObject("DockPanel1.CustomHeaderButtons4"), Integer), CType(resources.GetObject("DockPanel1.CustomHeaderButtons5"), Boolean), CType(resources.GetObject("DockPanel1.CustomHeaderButtons6"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("DockPanel1.CustomHeaderButtons7"), Boolean), CType(resources.GetObject("DockPanel1.CustomHeaderButtons8"), Boolean), CType(resources.GetObject("DockPanel1.CustomHeaderButtons9"), Boolean), SerializableAppearanceObject9, resources.GetObject("DockPanel1.CustomHeaderButtons10"), CType(resources.GetObject("DockPanel1.CustomHeaderButtons11"), Integer))})
        Me.DockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DockPanel1.ID = New System.Guid("b1cbeea5-720d-4148-9524-92a1556edfdf")
        Me.DockPanel1.ImageOptions.AllowCustomHeaderButtonsGlyphSkinning = DevExpress.Utils.DefaultBoolean.[False]
        Me.DockPanel1.ImageOptions.Image = CType(resources.GetObject("DockPanel1.ImageOptions.Image"), System.Drawing.Image)
        Me.DockPanel1.ImageOptions.SvgImageSize = New System.Drawing.Size(16, 16)
        resources.ApplyResources(Me.DockPanel1, "DockPanel1")
        Me.DockPanel1.Name = "DockPanel1"
        Me.DockPanel1.Options.AllowDockBottom = False
        Me.DockPanel1.Options.AllowDockFill = False
        Me.DockPanel1.Options.AllowDockRight = False
        Me.DockPanel1.Options.AllowDockTop = False
        Me.DockPanel1.Options.AllowFloating = False
        Me.DockPanel1.Options.FloatOnDblClick = False
        Me.DockPanel1.Options.ShowAutoHideButton = False
        Me.DockPanel1.Options.ShowCloseButton = False
        Me.DockPanel1.Options.ShowMaximizeButton = False
        Me.DockPanel1.Options.ShowMinimizeButton = False
        Me.DockPanel1.OriginalSize = New System.Drawing.Size(200, 200)
        Me.DockPanel1.TabsPosition = DevExpress.XtraBars.Docking.TabsPosition.Right
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.DockPanel1_Container, CType(resources.GetObject("DockPanel1_Container.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.DockPanel1_Container.Controls.Add(Me.DockPanelTree)
        resources.ApplyResources(Me.DockPanel1_Container, "DockPanel1_Container")
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.DockPanelTree, CType(resources.GetObject("DockPanelTree.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.DockPanelTree.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.DockPanelTree.Controls.Add(Me.pnlTreeMain)
        resources.ApplyResources(Me.DockPanelTree, "DockPanelTree")
        Me.DockPanelTree.Name = "DockPanelTree"
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlTreeMain, CType(resources.GetObject("pnlTreeMain.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.pnlTreeMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTreeMain.Controls.Add(Me.pnlTreeSub)
        Me.pnlTreeMain.Controls.Add(Me.pnSplitSearchFolder)
        Me.pnlTreeMain.Controls.Add(Me.pnlTreeTop)
        resources.ApplyResources(Me.pnlTreeMain, "pnlTreeMain")
        Me.pnlTreeMain.Name = "pnlTreeMain"
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnlTreeSub, CType(resources.GetObject("pnlTreeSub.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.pnlTreeSub.Controls.Add(Me.trvExplorer)
        Me.pnlTreeSub.Controls.Add(Me.pnldropzone)
        Me.pnlTreeSub.Controls.Add(Me.trvTask)
        Me.pnlTreeSub.Controls.Add(Me.trvSearch)
        Me.pnlTreeSub.Controls.Add(Me.pnlSpiltSearchBottom)
        Me.pnlTreeSub.Controls.Add(Me.pnlsearchBottom)
        resources.ApplyResources(Me.pnlTreeSub, "pnlTreeSub")
        Me.pnlTreeSub.Name = "pnlTreeSub"
        Me.trvExplorer.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.trvExplorer.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.trvExplorer.Appearance.HeaderPanel.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.trvExplorer.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.Folder, Me.PATH, Me.Notes, Me.SEID, Me.OWNERID, Me.ICONID, Me.WFINSTANCEID, Me.PROFID})
        resources.ApplyResources(Me.trvExplorer, "trvExplorer")
        Me.trvExplorer.Name = "trvExplorer"
        Me.trvExplorer.OptionsBehavior.AutoNodeHeight = False
        Me.trvExplorer.OptionsDragAndDrop.DragNodesMode = DevExpress.XtraTreeList.DragNodesMode.Single
        Me.trvExplorer.OptionsFind.AllowIncrementalSearch = True
        Me.trvExplorer.OptionsMenu.EnableColumnMenu = False
        Me.trvExplorer.OptionsMenu.EnableFooterMenu = False
        Me.trvExplorer.OptionsMenu.ShowExpandCollapseItems = False
        Me.trvExplorer.OptionsSelection.InvertSelection = True
        Me.trvExplorer.OptionsView.AutoWidth = False
        Me.trvExplorer.OptionsView.ShowColumns = False
        Me.trvExplorer.OptionsView.ShowHorzLines = False
        Me.trvExplorer.OptionsView.ShowIndicator = False
        Me.trvExplorer.OptionsView.ShowVertLines = False
        resources.ApplyResources(Me.Folder, "Folder")
        Me.Folder.FieldName = "FOLDER"
        Me.Folder.Name = "Folder"
        Me.Folder.OptionsColumn.AllowEdit = False
        Me.Folder.OptionsColumn.AllowMove = False
        Me.Folder.OptionsColumn.AllowMoveToCustomizationForm = False
        Me.Folder.OptionsColumn.AllowSort = False
        Me.PATH.FieldName = "PATH"
        Me.PATH.Name = "PATH"
        resources.ApplyResources(Me.Notes, "Notes")
        Me.Notes.FieldName = "NOTES"
        Me.Notes.Name = "Notes"
        resources.ApplyResources(Me.SEID, "SEID")
        Me.SEID.FieldName = "SEID"
        Me.SEID.Name = "SEID"
        resources.ApplyResources(Me.OWNERID, "OWNERID")
        Me.OWNERID.FieldName = "OWNERID"
        Me.OWNERID.Name = "OWNERID"
        Me.ICONID.FieldName = "ICONID"
        Me.ICONID.Name = "ICONID"
        resources.ApplyResources(Me.WFINSTANCEID, "WFINSTANCEID")
        Me.WFINSTANCEID.FieldName = "WFINSTANCEID"
        Me.WFINSTANCEID.Name = "WFINSTANCEID"
        resources.ApplyResources(Me.PROFID, "PROFID")
        Me.PROFID.FieldName = "PROFID"
        Me.PROFID.Name = "PROFID"
        Me.pnldropzone.AllowDrop = True
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.pnldropzone, CType(resources.GetObject("pnldropzone.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.pnldropzone.Appearance.BackColor = System.Drawing.Color.LightGray
        Me.pnldropzone.Appearance.Options.UseBackColor = True
        Me.pnldropzone.ContentImage = CType(resources.GetObject("pnldropzone.ContentImage"), System.Drawing.Image)
        resources.ApplyResources(Me.pnldropzone, "pnldropzone")
        Me.pnldropzone.Name = "pnldropzone"
        Me.trvTask.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.trvColTask})
        resources.ApplyResources(Me.trvTask, "trvTask")
        Me.trvTask.Name = "trvTask"
        Me.trvTask.BeginUnboundLoad()
        Me.trvTask.AppendNode(New Object() {"Task In"}, -1)
        Me.trvTask.AppendNode(New Object() {"Task Out"}, -1)
        Me.trvTask.AppendNode(New Object() {"Personal"}, -1)
        Me.trvTask.EndUnboundLoad()
        Me.trvTask.OptionsMenu.EnableColumnMenu = False
        Me.trvTask.OptionsSelection.EnableAppearanceFocusedCell = False
    End Sub

End Class
