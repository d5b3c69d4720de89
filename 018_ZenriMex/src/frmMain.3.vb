Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Nodes.Operations
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTab
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.ViewInfo
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.Spreadsheet
Imports System.Text
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Data
Imports System.Data.SqlClient
Imports DevExpress.Utils.Frames
Imports DevExpress.XtraReports.Parameters

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm


    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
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
        '
        'tbtnPDFOptions
        '
        Me.tbtnPDFOptions.DropDownControl = Me.poppdfoption
        Me.tbtnPDFOptions.Id = 280
        Me.tbtnPDFOptions.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnPDFOptions.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnPDFOptions.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnPDFOptions.Name = "tbtnPDFOptions"
        Me.tbtnPDFOptions.Tag = "Explorer"
        '
        'poppdfoption
        '
        Me.poppdfoption.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnsubPDFView, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.popmnuPswdProtectPDF, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popmnuWatermarkPDF), New DevExpress.XtraBars.LinkPersistInfo(Me.popSubmnuCnvrtTo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popReorderGrid, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popmnuApndPdf), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnsubScanaddpages, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.popMergeFile), New DevExpress.XtraBars.LinkPersistInfo(Me.popmnuOptimizeSize, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popmnuSplitPdf, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popSeparateAllPages), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnsubAdvanceEdit, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnImageBasedEditing, True)})
        Me.poppdfoption.Manager = Me.barMain
        Me.poppdfoption.Name = "poppdfoption"
        '
        'tbtnsubPDFView
        '
        resources.ApplyResources(Me.tbtnsubPDFView, "tbtnsubPDFView")
        Me.tbtnsubPDFView.Id = 263
        Me.tbtnsubPDFView.Name = "tbtnsubPDFView"
        '
        'popmnuPswdProtectPDF
        '
        resources.ApplyResources(Me.popmnuPswdProtectPDF, "popmnuPswdProtectPDF")
        Me.popmnuPswdProtectPDF.Id = 618
        Me.popmnuPswdProtectPDF.Name = "popmnuPswdProtectPDF"
        '
        'popmnuWatermarkPDF
        '
        resources.ApplyResources(Me.popmnuWatermarkPDF, "popmnuWatermarkPDF")
        Me.popmnuWatermarkPDF.Id = 619
        Me.popmnuWatermarkPDF.Name = "popmnuWatermarkPDF"
        '
        'popSubmnuCnvrtTo
        '
        resources.ApplyResources(Me.popSubmnuCnvrtTo, "popSubmnuCnvrtTo")
        Me.popSubmnuCnvrtTo.Id = 625
        Me.popSubmnuCnvrtTo.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.submnuCnvrtWord), New DevExpress.XtraBars.LinkPersistInfo(Me.submnuCnvrtExcel), New DevExpress.XtraBars.LinkPersistInfo(Me.submnuCnvrtPptx)})
        Me.popSubmnuCnvrtTo.Name = "popSubmnuCnvrtTo"
        '
        'submnuCnvrtWord
        '
        resources.ApplyResources(Me.submnuCnvrtWord, "submnuCnvrtWord")
        Me.submnuCnvrtWord.Id = 626
        Me.submnuCnvrtWord.ImageOptions.ImageIndex = CType(resources.GetObject("submnuCnvrtWord.ImageOptions.ImageIndex"), Integer)
        Me.submnuCnvrtWord.Name = "submnuCnvrtWord"
        '
        'submnuCnvrtExcel
        '
        resources.ApplyResources(Me.submnuCnvrtExcel, "submnuCnvrtExcel")
        Me.submnuCnvrtExcel.Id = 627
        Me.submnuCnvrtExcel.ImageOptions.ImageIndex = CType(resources.GetObject("submnuCnvrtExcel.ImageOptions.ImageIndex"), Integer)
        Me.submnuCnvrtExcel.Name = "submnuCnvrtExcel"
        '
        'submnuCnvrtPptx
        '
        resources.ApplyResources(Me.submnuCnvrtPptx, "submnuCnvrtPptx")
        Me.submnuCnvrtPptx.Id = 628
        Me.submnuCnvrtPptx.ImageOptions.ImageIndex = CType(resources.GetObject("submnuCnvrtPptx.ImageOptions.ImageIndex"), Integer)
        Me.submnuCnvrtPptx.Name = "submnuCnvrtPptx"
        '
        'popReorderGrid
        '
        resources.ApplyResources(Me.popReorderGrid, "popReorderGrid")
        Me.popReorderGrid.Id = 214
        Me.popReorderGrid.ImageOptions.ImageIndex = CType(resources.GetObject("popReorderGrid.ImageOptions.ImageIndex"), Integer)
        Me.popReorderGrid.Name = "popReorderGrid"
        '
        'popmnuApndPdf
        '
        resources.ApplyResources(Me.popmnuApndPdf, "popmnuApndPdf")
        Me.popmnuApndPdf.Id = 211
        Me.popmnuApndPdf.ImageOptions.Image = CType(resources.GetObject("popmnuApndPdf.ImageOptions.Image"), System.Drawing.Image)
        Me.popmnuApndPdf.Name = "popmnuApndPdf"
        '
        'tbtnsubScanaddpages
        '
        resources.ApplyResources(Me.tbtnsubScanaddpages, "tbtnsubScanaddpages")
        Me.tbtnsubScanaddpages.Id = 264
        Me.tbtnsubScanaddpages.ImageOptions.Image = CType(resources.GetObject("tbtnsubScanaddpages.ImageOptions.Image"), System.Drawing.Image)
        Me.tbtnsubScanaddpages.Name = "tbtnsubScanaddpages"
        '
        'popMergeFile
        '
        resources.ApplyResources(Me.popMergeFile, "popMergeFile")
        Me.popMergeFile.Id = 314
        Me.popMergeFile.Name = "popMergeFile"
        '
        'popmnuOptimizeSize
        '
        resources.ApplyResources(Me.popmnuOptimizeSize, "popmnuOptimizeSize")
        Me.popmnuOptimizeSize.Id = 629
        Me.popmnuOptimizeSize.Name = "popmnuOptimizeSize"
        '
        'popmnuSplitPdf
        '
        resources.ApplyResources(Me.popmnuSplitPdf, "popmnuSplitPdf")
        Me.popmnuSplitPdf.Id = 210
        Me.popmnuSplitPdf.ImageOptions.Image = CType(resources.GetObject("popmnuSplitPdf.ImageOptions.Image"), System.Drawing.Image)
        Me.popmnuSplitPdf.Name = "popmnuSplitPdf"
        '
        'popSeparateAllPages
        '
        resources.ApplyResources(Me.popSeparateAllPages, "popSeparateAllPages")
        Me.popSeparateAllPages.Id = 298
        Me.popSeparateAllPages.Name = "popSeparateAllPages"
        '
        'tbtnsubAdvanceEdit
        '
        resources.ApplyResources(Me.tbtnsubAdvanceEdit, "tbtnsubAdvanceEdit")
        Me.tbtnsubAdvanceEdit.Id = 268
        Me.tbtnsubAdvanceEdit.ImageOptions.Image = CType(resources.GetObject("tbtnsubAdvanceEdit.ImageOptions.Image"), System.Drawing.Image)
        Me.tbtnsubAdvanceEdit.Name = "tbtnsubAdvanceEdit"
        '
        'tbtnImageBasedEditing
        '
        resources.ApplyResources(Me.tbtnImageBasedEditing, "tbtnImageBasedEditing")
        Me.tbtnImageBasedEditing.Id = 361
        Me.tbtnImageBasedEditing.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnImageBasedEditing.ImageOptions.ImageIndex"), Integer)
        Me.tbtnImageBasedEditing.Name = "tbtnImageBasedEditing"
        '
        'tbtnEmailWith
        '
        Me.tbtnEmailWith.ActAsDropDown = True
        Me.tbtnEmailWith.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        resources.ApplyResources(Me.tbtnEmailWith, "tbtnEmailWith")
        Me.tbtnEmailWith.CausesValidation = True
        Me.tbtnEmailWith.DropDownControl = Me.popupEmail
        Me.tbtnEmailWith.Id = 301
        Me.tbtnEmailWith.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnEmailWith.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnEmailWith.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnEmailWith.Name = "tbtnEmailWith"
        Me.tbtnEmailWith.Tag = "Explorer"
        '
        'popupEmail
        '
        Me.popupEmail.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popTbDefaultEmailApp), New DevExpress.XtraBars.LinkPersistInfo(Me.popMSOutlookTb), New DevExpress.XtraBars.LinkPersistInfo(Me.popupTbDefaultEmail), New DevExpress.XtraBars.LinkPersistInfo(Me.popupTbQuickEmail), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubEmailTempl)})
        Me.popupEmail.Manager = Me.barMain
        Me.popupEmail.Name = "popupEmail"
        '
        'popTbDefaultEmailApp
        '
        resources.ApplyResources(Me.popTbDefaultEmailApp, "popTbDefaultEmailApp")
        Me.popTbDefaultEmailApp.Id = 608
        Me.popTbDefaultEmailApp.Name = "popTbDefaultEmailApp"
        '
        'popMSOutlookTb
        '
        resources.ApplyResources(Me.popMSOutlookTb, "popMSOutlookTb")
        Me.popMSOutlookTb.Id = 605
        Me.popMSOutlookTb.Name = "popMSOutlookTb"
        Me.popMSOutlookTb.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'popupTbDefaultEmail
        '
        resources.ApplyResources(Me.popupTbDefaultEmail, "popupTbDefaultEmail")
        Me.popupTbDefaultEmail.Id = 302
        Me.popupTbDefaultEmail.Name = "popupTbDefaultEmail"
        Me.popupTbDefaultEmail.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'popupTbQuickEmail
        '
        resources.ApplyResources(Me.popupTbQuickEmail, "popupTbQuickEmail")
        Me.popupTbQuickEmail.Id = 303
        Me.popupTbQuickEmail.Name = "popupTbQuickEmail"
        '
        'BarSubEmailTempl
        '
        resources.ApplyResources(Me.BarSubEmailTempl, "BarSubEmailTempl")
        Me.BarSubEmailTempl.Id = 462
        Me.BarSubEmailTempl.Name = "BarSubEmailTempl"
        '
        'tbtnCopy
        '
        resources.ApplyResources(Me.tbtnCopy, "tbtnCopy")
        Me.tbtnCopy.Id = 24
        Me.tbtnCopy.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnCopy.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnCopy.Name = "tbtnCopy"
        Me.tbtnCopy.Tag = "ExplorerSearch"
        '
        'tbtnCut
        '
        resources.ApplyResources(Me.tbtnCut, "tbtnCut")
        Me.tbtnCut.Id = 23
        Me.tbtnCut.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnCut.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnCut.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnCut.Name = "tbtnCut"
        Me.tbtnCut.Tag = "ExplorerSearch"
        '
        'tbtnPaste
        '
        resources.ApplyResources(Me.tbtnPaste, "tbtnPaste")
        Me.tbtnPaste.Id = 25
        Me.tbtnPaste.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnPaste.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnPaste.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnPaste.Name = "tbtnPaste"
        Me.tbtnPaste.Tag = "ExplorerSearch"
        '
        'tbtnDelete
        '
        resources.ApplyResources(Me.tbtnDelete, "tbtnDelete")
        Me.tbtnDelete.Id = 26
        Me.tbtnDelete.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnDelete.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnDelete.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnDelete.Name = "tbtnDelete"
        Me.tbtnDelete.Tag = "ExplorerSearch"
        '
        'tbtnthumbnails
        '
        resources.ApplyResources(Me.tbtnthumbnails, "tbtnthumbnails")
        Me.tbtnthumbnails.Id = 190
        Me.tbtnthumbnails.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnthumbnails.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnthumbnails.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnthumbnails.Name = "tbtnthumbnails"
        Me.tbtnthumbnails.Tag = "ExplorerSearch"
        Me.tbtnthumbnails.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnRecycleBin
        '
        resources.ApplyResources(Me.tbtnRecycleBin, "tbtnRecycleBin")
        Me.tbtnRecycleBin.CloseSubMenuOnClickMode = DevExpress.Utils.DefaultBoolean.[False]
        Me.tbtnRecycleBin.Id = 27
        Me.tbtnRecycleBin.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnRecycleBin.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnRecycleBin.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnRecycleBin.Name = "tbtnRecycleBin"
        Me.tbtnRecycleBin.Tag = "ExplorerSearchWORKFLOWSHAREDSPACE"
        '
        'tbtnTask
        '
        resources.ApplyResources(Me.tbtnTask, "tbtnTask")
        Me.tbtnTask.Id = 30
        Me.tbtnTask.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnTask.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnTask.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnTask.Name = "tbtnTask"
        Me.tbtnTask.Tag = "ExplorerSearchWORKFLOW"
        '
        'BarSubReport
        '
        Me.BarSubReport.ActAsDropDown = True
        Me.BarSubReport.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        resources.ApplyResources(Me.BarSubReport, "BarSubReport")
        Me.BarSubReport.DropDownControl = Me.popupReport
        Me.BarSubReport.Id = 437
        Me.BarSubReport.ImageOptions.LargeImageIndex = CType(resources.GetObject("BarSubReport.ImageOptions.LargeImageIndex"), Integer)
        Me.BarSubReport.Name = "BarSubReport"
        Me.BarSubReport.Tag = "Explorer"
        '
        'popupReport
        '
        Me.popupReport.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarHeaderAdmin), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubFileCounts), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubFileLists), New DevExpress.XtraBars.LinkPersistInfo(Me.BarHeaderCustom), New DevExpress.XtraBars.LinkPersistInfo(Me.popAddEditReport)})
        Me.popupReport.Manager = Me.barMain
        Me.popupReport.Name = "popupReport"
        '
        'BarHeaderAdmin
        '
        resources.ApplyResources(Me.BarHeaderAdmin, "BarHeaderAdmin")
        Me.BarHeaderAdmin.Id = 419
        Me.BarHeaderAdmin.Name = "BarHeaderAdmin"
        '
        'BarSubFileCounts
        '
        resources.ApplyResources(Me.BarSubFileCounts, "BarSubFileCounts")
        Me.BarSubFileCounts.Id = 425
        Me.BarSubFileCounts.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popFilesbycabinetbyDate), New DevExpress.XtraBars.LinkPersistInfo(Me.popFilesaddedbyUser), New DevExpress.XtraBars.LinkPersistInfo(Me.popFilesByProfile), New DevExpress.XtraBars.LinkPersistInfo(Me.popfilesbyExtension), New DevExpress.XtraBars.LinkPersistInfo(Me.popFilesbycabinet), New DevExpress.XtraBars.LinkPersistInfo(Me.popFilesbyuser), New DevExpress.XtraBars.LinkPersistInfo(Me.popFilescheckoutuser), New DevExpress.XtraBars.LinkPersistInfo(Me.popOCRSum)})
        Me.BarSubFileCounts.Name = "BarSubFileCounts"
        '
        'popFilesbycabinetbyDate
        '
        resources.ApplyResources(Me.popFilesbycabinetbyDate, "popFilesbycabinetbyDate")
        Me.popFilesbycabinetbyDate.Id = 581
        Me.popFilesbycabinetbyDate.Name = "popFilesbycabinetbyDate"
        '
        'popFilesaddedbyUser
        '
        resources.ApplyResources(Me.popFilesaddedbyUser, "popFilesaddedbyUser")
        Me.popFilesaddedbyUser.Id = 585
        Me.popFilesaddedbyUser.Name = "popFilesaddedbyUser"
        '
        'popFilesByProfile
        '
        resources.ApplyResources(Me.popFilesByProfile, "popFilesByProfile")
        Me.popFilesByProfile.Id = 584
        Me.popFilesByProfile.Name = "popFilesByProfile"
        '
        'popfilesbyExtension
        '
        resources.ApplyResources(Me.popfilesbyExtension, "popfilesbyExtension")
        Me.popfilesbyExtension.Id = 420
        Me.popfilesbyExtension.Name = "popfilesbyExtension"
        '
        'popFilesbycabinet
        '
        resources.ApplyResources(Me.popFilesbycabinet, "popFilesbycabinet")
        Me.popFilesbycabinet.Id = 421
        Me.popFilesbycabinet.Name = "popFilesbycabinet"
        '
        'popFilesbyuser
        '
        resources.ApplyResources(Me.popFilesbyuser, "popFilesbyuser")
        Me.popFilesbyuser.Id = 422
        Me.popFilesbyuser.Name = "popFilesbyuser"
        '
        'popFilescheckoutuser
        '
        resources.ApplyResources(Me.popFilescheckoutuser, "popFilescheckoutuser")
        Me.popFilescheckoutuser.Id = 423
        Me.popFilescheckoutuser.Name = "popFilescheckoutuser"
        '
        'popOCRSum
        '
        resources.ApplyResources(Me.popOCRSum, "popOCRSum")
        Me.popOCRSum.Id = 424
        Me.popOCRSum.Name = "popOCRSum"
        '
        'BarSubFileLists
        '
        resources.ApplyResources(Me.BarSubFileLists, "BarSubFileLists")
        Me.BarSubFileLists.Id = 426
        Me.BarSubFileLists.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popChekoutFilesUser_List), New DevExpress.XtraBars.LinkPersistInfo(Me.popAssignedProf_List), New DevExpress.XtraBars.LinkPersistInfo(Me.popOwner_List), New DevExpress.XtraBars.LinkPersistInfo(Me.popVersion_list), New DevExpress.XtraBars.LinkPersistInfo(Me.popUserListbyGroup_List)})
        Me.BarSubFileLists.Name = "BarSubFileLists"
        '
        'popChekoutFilesUser_List
        '
        resources.ApplyResources(Me.popChekoutFilesUser_List, "popChekoutFilesUser_List")
        Me.popChekoutFilesUser_List.Id = 427
        Me.popChekoutFilesUser_List.Name = "popChekoutFilesUser_List"
        '
        'popAssignedProf_List
        '
        resources.ApplyResources(Me.popAssignedProf_List, "popAssignedProf_List")
        Me.popAssignedProf_List.Id = 428
        Me.popAssignedProf_List.Name = "popAssignedProf_List"
        '
        'popOwner_List
        '
        resources.ApplyResources(Me.popOwner_List, "popOwner_List")
        Me.popOwner_List.Id = 429
        Me.popOwner_List.Name = "popOwner_List"
        '
        'popVersion_list
        '
        resources.ApplyResources(Me.popVersion_list, "popVersion_list")
        Me.popVersion_list.Id = 430
        Me.popVersion_list.Name = "popVersion_list"
        '
        'popUserListbyGroup_List
        '
        resources.ApplyResources(Me.popUserListbyGroup_List, "popUserListbyGroup_List")
        Me.popUserListbyGroup_List.Id = 500
        Me.popUserListbyGroup_List.Name = "popUserListbyGroup_List"
        '
        'BarHeaderCustom
        '
        resources.ApplyResources(Me.BarHeaderCustom, "BarHeaderCustom")
        Me.BarHeaderCustom.Id = 431
        Me.BarHeaderCustom.Name = "BarHeaderCustom"
        '
        'popAddEditReport
        '
        resources.ApplyResources(Me.popAddEditReport, "popAddEditReport")
        Me.popAddEditReport.Id = 432
        Me.popAddEditReport.Name = "popAddEditReport"
        '
        'tbtnLogout
        '
        resources.ApplyResources(Me.tbtnLogout, "tbtnLogout")
        Me.tbtnLogout.Id = 161
        Me.tbtnLogout.ImageOptions.LargeImageIndex = CType(resources.GetObject("tbtnLogout.ImageOptions.LargeImageIndex"), Integer)
        Me.tbtnLogout.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnLogout.Name = "tbtnLogout"
        Me.tbtnLogout.Tag = "ExplorerSearchTaskWORKFLOW"
        '
        'mnuWFCounts
        '
        Me.mnuWFCounts.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.mnuWFCounts.Id = 365
        Me.mnuWFCounts.Name = "mnuWFCounts"
        '
        'mnuNoteCounts
        '
        Me.mnuNoteCounts.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.mnuNoteCounts.Id = 292
        Me.mnuNoteCounts.Name = "mnuNoteCounts"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.BarStaticItem1.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        resources.ApplyResources(Me.BarStaticItem1, "BarStaticItem1")
        Me.BarStaticItem1.Id = 286
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.Width = 32
        '
        'barGridLayout
        '
        Me.barGridLayout.BarItemHorzIndent = 5
        Me.barGridLayout.BarName = "Custom 5"
        Me.barGridLayout.DockCol = 0
        Me.barGridLayout.DockRow = 0
        Me.barGridLayout.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.barGridLayout.FloatSize = New System.Drawing.Size(644, 28)
        Me.barGridLayout.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnExtFilter), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnShowFindPanel), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnNewFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnBack), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnForward), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.tbtnUpfolder, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(Me.tbsubSaveSearch), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.tbtnSearchMain, "", True, True, True, 231), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnSearchOptions), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnSearchAdv), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnSearchIn), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.tbtnSortBy, "", False, True, True, 123), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtncarouselmode), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnMultiColmode), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnMultiRowmode), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnsingleCardmode, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnsingleColmode), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnsingleRowdmode, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.tbZoomtbview, "", True, True, True, 100), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnShowHidePreview), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnExportTo)})
        Me.barGridLayout.OptionsBar.AllowQuickCustomization = False
        Me.barGridLayout.OptionsBar.DrawDragBorder = False
        Me.barGridLayout.OptionsBar.DrawSizeGrip = True
        Me.barGridLayout.OptionsBar.Hidden = True
        Me.barGridLayout.OptionsBar.UseWholeRow = True
        Me.barGridLayout.StandaloneBarDockControl = Me.stdocbarmain
        resources.ApplyResources(Me.barGridLayout, "barGridLayout")
        '
        'tbtnExtFilter
        '
        Me.tbtnExtFilter.ActAsDropDown = True
        Me.tbtnExtFilter.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.CheckDropDown
        resources.ApplyResources(Me.tbtnExtFilter, "tbtnExtFilter")
        Me.tbtnExtFilter.DropDownControl = Me.popupExtFilter
        Me.tbtnExtFilter.Id = 596
        Me.tbtnExtFilter.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnExtFilter.ImageOptions.ImageIndex"), Integer)
        Me.tbtnExtFilter.Name = "tbtnExtFilter"
        Me.tbtnExtFilter.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.tbtnExtFilter.Tag = "1"
        '
        'popupExtFilter
        '
        Me.popupExtFilter.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuFilterWord), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuFilterExcel), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuFilterPDF), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuFilterEmail), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuFilterText), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuFilterImg), New DevExpress.XtraBars.LinkPersistInfo(Me.mnuFilterOther)})
        Me.popupExtFilter.Manager = Me.barMain
        Me.popupExtFilter.Name = "popupExtFilter"
        '
        'mnuFilterWord
        '
        resources.ApplyResources(Me.mnuFilterWord, "mnuFilterWord")
        Me.mnuFilterWord.Id = 587
        Me.mnuFilterWord.ImageOptions.Image = CType(resources.GetObject("mnuFilterWord.ImageOptions.Image"), System.Drawing.Image)
        Me.mnuFilterWord.Name = "mnuFilterWord"
        Me.mnuFilterWord.Tag = CType(1S, Short)
        '
        'mnuFilterExcel
        '
        resources.ApplyResources(Me.mnuFilterExcel, "mnuFilterExcel")
        Me.mnuFilterExcel.Id = 588
        Me.mnuFilterExcel.ImageOptions.Image = CType(resources.GetObject("mnuFilterExcel.ImageOptions.Image"), System.Drawing.Image)
        Me.mnuFilterExcel.Name = "mnuFilterExcel"
        Me.mnuFilterExcel.Tag = CType(2S, Short)
        '
        'mnuFilterPDF
        '
        resources.ApplyResources(Me.mnuFilterPDF, "mnuFilterPDF")
        Me.mnuFilterPDF.Id = 589
        Me.mnuFilterPDF.ImageOptions.Image = CType(resources.GetObject("mnuFilterPDF.ImageOptions.Image"), System.Drawing.Image)
        Me.mnuFilterPDF.Name = "mnuFilterPDF"
        Me.mnuFilterPDF.Tag = CType(3S, Short)
        '
        'mnuFilterEmail
        '
        resources.ApplyResources(Me.mnuFilterEmail, "mnuFilterEmail")
        Me.mnuFilterEmail.Id = 590
        Me.mnuFilterEmail.ImageOptions.Image = CType(resources.GetObject("mnuFilterEmail.ImageOptions.Image"), System.Drawing.Image)
        Me.mnuFilterEmail.Name = "mnuFilterEmail"
        Me.mnuFilterEmail.Tag = CType(4S, Short)
        '
        'mnuFilterText
        '
        resources.ApplyResources(Me.mnuFilterText, "mnuFilterText")
        Me.mnuFilterText.Id = 591
        Me.mnuFilterText.ImageOptions.Image = CType(resources.GetObject("mnuFilterText.ImageOptions.Image"), System.Drawing.Image)
        Me.mnuFilterText.Name = "mnuFilterText"
        Me.mnuFilterText.Tag = CType(5S, Short)
        '
        'mnuFilterImg
        '
        resources.ApplyResources(Me.mnuFilterImg, "mnuFilterImg")
        Me.mnuFilterImg.Id = 592
        Me.mnuFilterImg.ImageOptions.Image = CType(resources.GetObject("mnuFilterImg.ImageOptions.Image"), System.Drawing.Image)
        Me.mnuFilterImg.Name = "mnuFilterImg"
        Me.mnuFilterImg.Tag = CType(6S, Short)
        '
        'mnuFilterOther
        '
        resources.ApplyResources(Me.mnuFilterOther, "mnuFilterOther")
        Me.mnuFilterOther.Id = 593
        Me.mnuFilterOther.ImageOptions.Image = CType(resources.GetObject("mnuFilterOther.ImageOptions.Image"), System.Drawing.Image)
        Me.mnuFilterOther.Name = "mnuFilterOther"
        Me.mnuFilterOther.Tag = CType(7S, Short)
        '
        'tbtnShowFindPanel
        '
        resources.ApplyResources(Me.tbtnShowFindPanel, "tbtnShowFindPanel")
        Me.tbtnShowFindPanel.Id = 630
        Me.tbtnShowFindPanel.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnShowFindPanel.ImageOptions.ImageIndex"), Integer)
        Me.tbtnShowFindPanel.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys))
        Me.tbtnShowFindPanel.Name = "tbtnShowFindPanel"
        '
        'tbtnNewFolder
        '
        resources.ApplyResources(Me.tbtnNewFolder, "tbtnNewFolder")
        Me.tbtnNewFolder.Id = 574
        Me.tbtnNewFolder.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnNewFolder.ImageOptions.ImageIndex"), Integer)
        Me.tbtnNewFolder.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys))
        Me.tbtnNewFolder.Name = "tbtnNewFolder"
        '
        'tbtnBack
        '
        Me.tbtnBack.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        resources.ApplyResources(Me.tbtnBack, "tbtnBack")
        Me.tbtnBack.Id = 329
        Me.tbtnBack.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnBack.ImageOptions.ImageIndex"), Integer)
        Me.tbtnBack.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.[Alt] Or System.Windows.Forms.Keys.Left)
        Me.tbtnBack.Name = "tbtnBack"
        '
        'tbtnForward
        '
        resources.ApplyResources(Me.tbtnForward, "tbtnForward")
        Me.tbtnForward.Enabled = False
        Me.tbtnForward.Id = 330
        Me.tbtnForward.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnForward.ImageOptions.ImageIndex"), Integer)
        Me.tbtnForward.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.[Alt] Or System.Windows.Forms.Keys.Right)
        Me.tbtnForward.Name = "tbtnForward"
        '
        'tbtnUpfolder
        '
        resources.ApplyResources(Me.tbtnUpfolder, "tbtnUpfolder")
        Me.tbtnUpfolder.Id = 254
        Me.tbtnUpfolder.ImageOptions.Image = CType(resources.GetObject("tbtnUpfolder.ImageOptions.Image"), System.Drawing.Image)
        Me.tbtnUpfolder.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnUpfolder.ImageOptions.ImageIndex"), Integer)
        Me.tbtnUpfolder.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.[Alt] Or System.Windows.Forms.Keys.Up)
        Me.tbtnUpfolder.Name = "tbtnUpfolder"
        '
        'tbsubSaveSearch
        '
        resources.ApplyResources(Me.tbsubSaveSearch, "tbsubSaveSearch")
        Me.tbsubSaveSearch.Id = 313
        Me.tbsubSaveSearch.ImageOptions.ImageIndex = CType(resources.GetObject("tbsubSaveSearch.ImageOptions.ImageIndex"), Integer)
        Me.tbsubSaveSearch.Name = "tbsubSaveSearch"
        Me.tbsubSaveSearch.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'tbtnSearchMain
        '
        Me.tbtnSearchMain.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        resources.ApplyResources(Me.tbtnSearchMain, "tbtnSearchMain")
        Me.tbtnSearchMain.Edit = Me.repmruSearch
        Me.tbtnSearchMain.EditorShowMode = DevExpress.Utils.EditorShowMode.MouseDown
        Me.tbtnSearchMain.Id = 308
        Me.tbtnSearchMain.Name = "tbtnSearchMain"
        '
        'repmruSearch
        '
        Me.repmruSearch.AllowRemoveMRUItems = False
        Me.repmruSearch.Appearance.Font = CType(resources.GetObject("repmruSearch.Appearance.Font"), System.Drawing.Font)
        Me.repmruSearch.Appearance.ForeColor = System.Drawing.Color.Black
        Me.repmruSearch.Appearance.Options.UseFont = True
        Me.repmruSearch.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.repmruSearch, "repmruSearch")
        resources.ApplyResources(EditorButtonImageOptions1, "EditorButtonImageOptions1")
        SerializableAppearanceObject1.Options.UseImage = True
        SerializableAppearanceObject2.Options.UseImage = True
        SerializableAppearanceObject3.Options.UseImage = True
        SerializableAppearanceObject4.Options.UseImage = True
        resources.ApplyResources(EditorButtonImageOptions2, "EditorButtonImageOptions2")
        Me.repmruSearch.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("repmruSearch.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("repmruSearch.Buttons1"), CType(resources.GetObject("repmruSearch.Buttons2"), Integer), CType(resources.GetObject("repmruSearch.Buttons3"), Boolean), CType(resources.GetObject("repmruSearch.Buttons4"), Boolean), CType(resources.GetObject("repmruSearch.Buttons5"), Boolean), EditorButtonImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, resources.GetString("repmruSearch.Buttons6"), resources.GetObject("repmruSearch.Buttons7"), CType(resources.GetObject("repmruSearch.Buttons8"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("repmruSearch.Buttons9"), DevExpress.Utils.ToolTipAnchor)), New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("repmruSearch.Buttons10"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("repmruSearch.Buttons11"), CType(resources.GetObject("repmruSearch.Buttons12"), Integer), CType(resources.GetObject("repmruSearch.Buttons13"), Boolean), CType(resources.GetObject("repmruSearch.Buttons14"), Boolean), CType(resources.GetObject("repmruSearch.Buttons15"), Boolean), EditorButtonImageOptions2, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject5, SerializableAppearanceObject6, SerializableAppearanceObject7, SerializableAppearanceObject8, resources.GetString("repmruSearch.Buttons16"), resources.GetObject("repmruSearch.Buttons17"), CType(resources.GetObject("repmruSearch.Buttons18"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("repmruSearch.Buttons19"), DevExpress.Utils.ToolTipAnchor))})
        Me.repmruSearch.Name = "repmruSearch"
        '
        'tbtnSearchOptions
        '
        Me.tbtnSearchOptions.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        resources.ApplyResources(Me.tbtnSearchOptions, "tbtnSearchOptions")
        Me.tbtnSearchOptions.Id = 309
        Me.tbtnSearchOptions.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnSearchOptions.ImageOptions.ImageIndex"), Integer)
        Me.tbtnSearchOptions.Name = "tbtnSearchOptions"
        '
        'tbtnSearchAdv
        '
        Me.tbtnSearchAdv.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        resources.ApplyResources(Me.tbtnSearchAdv, "tbtnSearchAdv")
        Me.tbtnSearchAdv.Id = 310
        Me.tbtnSearchAdv.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnSearchAdv.ImageOptions.ImageIndex"), Integer)
        Me.tbtnSearchAdv.Name = "tbtnSearchAdv"
        '
        'tbtnSearchIn
        '
        resources.ApplyResources(Me.tbtnSearchIn, "tbtnSearchIn")
        Me.tbtnSearchIn.Edit = Me.reptbtnSearchIn
        Me.tbtnSearchIn.EditValue = "Melranex"
        Me.tbtnSearchIn.Id = 311
        Me.tbtnSearchIn.Name = "tbtnSearchIn"
        Me.tbtnSearchIn.Tag = "DV"
        Me.tbtnSearchIn.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'reptbtnSearchIn
        '
        resources.ApplyResources(Me.reptbtnSearchIn, "reptbtnSearchIn")
        Me.reptbtnSearchIn.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.reptbtnSearchIn.Name = "reptbtnSearchIn"
        Me.reptbtnSearchIn.Tag = "DV"
        Me.reptbtnSearchIn.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'tbtnSortBy
        '
        Me.tbtnSortBy.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tbtnSortBy.Border = DevExpress.XtraEditors.Controls.BorderStyles.[Default]
        resources.ApplyResources(Me.tbtnSortBy, "tbtnSortBy")
        Me.tbtnSortBy.Edit = Me.rpilkpsortby
        Me.tbtnSortBy.EditValue = "MODIFIED DATE DESC"
        Me.tbtnSortBy.Id = 260
        Me.tbtnSortBy.ItemAppearance.Normal.Options.UseBorderColor = True
        Me.tbtnSortBy.Name = "tbtnSortBy"
        Me.tbtnSortBy.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'rpilkpsortby
        '
        resources.ApplyResources(Me.rpilkpsortby, "rpilkpsortby")
        Me.rpilkpsortby.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("rpilkpsortby.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.rpilkpsortby.Name = "rpilkpsortby"
        '
        'tbtncarouselmode
        '
        Me.tbtncarouselmode.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        resources.ApplyResources(Me.tbtncarouselmode, "tbtncarouselmode")
        Me.tbtncarouselmode.Id = 225
        Me.tbtncarouselmode.ImageOptions.Image = CType(resources.GetObject("tbtncarouselmode.ImageOptions.Image"), System.Drawing.Image)
        Me.tbtncarouselmode.Name = "tbtncarouselmode"
        '
        'tbtnMultiColmode
        '
        Me.tbtnMultiColmode.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        resources.ApplyResources(Me.tbtnMultiColmode, "tbtnMultiColmode")
        Me.tbtnMultiColmode.Id = 224
        Me.tbtnMultiColmode.ImageOptions.Image = CType(resources.GetObject("tbtnMultiColmode.ImageOptions.Image"), System.Drawing.Image)
        Me.tbtnMultiColmode.Name = "tbtnMultiColmode"
        Me.tbtnMultiColmode.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnMultiRowmode
        '
        Me.tbtnMultiRowmode.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        resources.ApplyResources(Me.tbtnMultiRowmode, "tbtnMultiRowmode")
        Me.tbtnMultiRowmode.Id = 226
        Me.tbtnMultiRowmode.ImageOptions.Image = CType(resources.GetObject("tbtnMultiRowmode.ImageOptions.Image"), System.Drawing.Image)
        Me.tbtnMultiRowmode.Name = "tbtnMultiRowmode"
        '
        'tbtnsingleCardmode
        '
        Me.tbtnsingleCardmode.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        resources.ApplyResources(Me.tbtnsingleCardmode, "tbtnsingleCardmode")
        Me.tbtnsingleCardmode.Id = 227
        Me.tbtnsingleCardmode.ImageOptions.Image = CType(resources.GetObject("tbtnsingleCardmode.ImageOptions.Image"), System.Drawing.Image)
        Me.tbtnsingleCardmode.Name = "tbtnsingleCardmode"
        Me.tbtnsingleCardmode.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnsingleColmode
        '
        Me.tbtnsingleColmode.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        resources.ApplyResources(Me.tbtnsingleColmode, "tbtnsingleColmode")
        Me.tbtnsingleColmode.Id = 228
        Me.tbtnsingleColmode.ImageOptions.Image = CType(resources.GetObject("tbtnsingleColmode.ImageOptions.Image"), System.Drawing.Image)
        Me.tbtnsingleColmode.Name = "tbtnsingleColmode"
        Me.tbtnsingleColmode.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbtnsingleRowdmode
        '
        resources.ApplyResources(Me.tbtnsingleRowdmode, "tbtnsingleRowdmode")
        Me.tbtnsingleRowdmode.Id = 231
        Me.tbtnsingleRowdmode.ImageOptions.Image = CType(resources.GetObject("tbtnsingleRowdmode.ImageOptions.Image"), System.Drawing.Image)
        Me.tbtnsingleRowdmode.Name = "tbtnsingleRowdmode"
        Me.tbtnsingleRowdmode.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tbZoomtbview
        '
        Me.tbZoomtbview.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        resources.ApplyResources(Me.tbZoomtbview, "tbZoomtbview")
        Me.tbZoomtbview.Edit = Me.RepositoryItemZoomTrackBar1
        Me.tbZoomtbview.Id = 223
        Me.tbZoomtbview.Name = "tbZoomtbview"
        '
        'RepositoryItemZoomTrackBar1
        '
        Me.RepositoryItemZoomTrackBar1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemZoomTrackBar1.Maximum = 100
        Me.RepositoryItemZoomTrackBar1.Middle = 75
        Me.RepositoryItemZoomTrackBar1.Minimum = 50
        Me.RepositoryItemZoomTrackBar1.Name = "RepositoryItemZoomTrackBar1"
        '
        'tbtnShowHidePreview
        '
        Me.tbtnShowHidePreview.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        resources.ApplyResources(Me.tbtnShowHidePreview, "tbtnShowHidePreview")
        Me.tbtnShowHidePreview.Id = 552
        Me.tbtnShowHidePreview.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnShowHidePreview.ImageOptions.ImageIndex"), Integer)
        Me.tbtnShowHidePreview.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.[Alt] Or System.Windows.Forms.Keys.P)
        Me.tbtnShowHidePreview.Name = "tbtnShowHidePreview"
        Me.tbtnShowHidePreview.ShowItemShortcut = DevExpress.Utils.DefaultBoolean.[False]
        '
        'tbtnExportTo
        '
        Me.tbtnExportTo.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tbtnExportTo.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tbtnExportTo.DropDownControl = Me.popupExportTo
        resources.ApplyResources(Me.tbtnExportTo, "tbtnExportTo")
        Me.tbtnExportTo.Id = 322
        Me.tbtnExportTo.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnExportTo.ImageOptions.ImageIndex"), Integer)
        Me.tbtnExportTo.Name = "tbtnExportTo"
        '
        'popupExportTo
        '
        Me.popupExportTo.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.btnCSV), New DevExpress.XtraBars.LinkPersistInfo(Me.btnPDF), New DevExpress.XtraBars.LinkPersistInfo(Me.btnXls), New DevExpress.XtraBars.LinkPersistInfo(Me.btnXlsx), New DevExpress.XtraBars.LinkPersistInfo(Me.btnXml), New DevExpress.XtraBars.LinkPersistInfo(Me.btnShowReport)})
        Me.popupExportTo.Manager = Me.barMain
        Me.popupExportTo.Name = "popupExportTo"
        '
        'btnCSV
        '
        resources.ApplyResources(Me.btnCSV, "btnCSV")
        Me.btnCSV.Id = 323
        Me.btnCSV.ImageOptions.ImageIndex = CType(resources.GetObject("btnCSV.ImageOptions.ImageIndex"), Integer)
        Me.btnCSV.Name = "btnCSV"
        '
        'btnPDF
        '
        resources.ApplyResources(Me.btnPDF, "btnPDF")
        Me.btnPDF.Id = 324
        Me.btnPDF.ImageOptions.ImageIndex = CType(resources.GetObject("btnPDF.ImageOptions.ImageIndex"), Integer)
        Me.btnPDF.Name = "btnPDF"
        '
        'btnXls
        '
        resources.ApplyResources(Me.btnXls, "btnXls")
        Me.btnXls.Id = 325
        Me.btnXls.ImageOptions.ImageIndex = CType(resources.GetObject("btnXls.ImageOptions.ImageIndex"), Integer)
        Me.btnXls.Name = "btnXls"
        Me.btnXls.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'btnXlsx
        '
        resources.ApplyResources(Me.btnXlsx, "btnXlsx")
        Me.btnXlsx.Id = 326
        Me.btnXlsx.ImageOptions.ImageIndex = CType(resources.GetObject("btnXlsx.ImageOptions.ImageIndex"), Integer)
        Me.btnXlsx.Name = "btnXlsx"
        '
        'btnXml
        '
        resources.ApplyResources(Me.btnXml, "btnXml")
        Me.btnXml.Id = 327
        Me.btnXml.ImageOptions.ImageIndex = CType(resources.GetObject("btnXml.ImageOptions.ImageIndex"), Integer)
        Me.btnXml.Name = "btnXml"
        '
        'btnShowReport
        '
        resources.ApplyResources(Me.btnShowReport, "btnShowReport")
        Me.btnShowReport.Id = 328
        Me.btnShowReport.ImageOptions.ImageIndex = CType(resources.GetObject("btnShowReport.ImageOptions.ImageIndex"), Integer)
        Me.btnShowReport.Name = "btnShowReport"
        '
        'stdocbarmain
        '
        Me.stdocbarmain.CausesValidation = False
        resources.ApplyResources(Me.stdocbarmain, "stdocbarmain")
        Me.stdocbarmain.Manager = Me.barMain
        Me.stdocbarmain.Name = "stdocbarmain"
        '
        'Bar1
        '
        Me.Bar1.BarItemVertIndent = 4
        Me.Bar1.BarName = "ToolbarWF"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbWFDelegateTask), New DevExpress.XtraBars.LinkPersistInfo(Me.tbWFTakeOwnerShip), New DevExpress.XtraBars.LinkPersistInfo(Me.tbWFPriority), New DevExpress.XtraBars.LinkPersistInfo(Me.tbWFCancel), New DevExpress.XtraBars.LinkPersistInfo(Me.tbWFDocList), New DevExpress.XtraBars.LinkPersistInfo(Me.tbWFHistory), New DevExpress.XtraBars.LinkPersistInfo(Me.tbWFNotes)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawBorder = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.StandaloneBarDockControl = Me.standaloneWF
        resources.ApplyResources(Me.Bar1, "Bar1")
        '
        'tbWFDelegateTask
        '
        resources.ApplyResources(Me.tbWFDelegateTask, "tbWFDelegateTask")
        Me.tbWFDelegateTask.Id = 386
        Me.tbWFDelegateTask.ImageOptions.ImageIndex = CType(resources.GetObject("tbWFDelegateTask.ImageOptions.ImageIndex"), Integer)
        Me.tbWFDelegateTask.Name = "tbWFDelegateTask"
        '
        'tbWFTakeOwnerShip
        '
        resources.ApplyResources(Me.tbWFTakeOwnerShip, "tbWFTakeOwnerShip")
        Me.tbWFTakeOwnerShip.Id = 387
        Me.tbWFTakeOwnerShip.ImageOptions.ImageIndex = CType(resources.GetObject("tbWFTakeOwnerShip.ImageOptions.ImageIndex"), Integer)
        Me.tbWFTakeOwnerShip.Name = "tbWFTakeOwnerShip"
        '
        'tbWFPriority
        '
        resources.ApplyResources(Me.tbWFPriority, "tbWFPriority")
        Me.tbWFPriority.Id = 527
        Me.tbWFPriority.ImageOptions.ImageIndex = CType(resources.GetObject("tbWFPriority.ImageOptions.ImageIndex"), Integer)
        Me.tbWFPriority.Name = "tbWFPriority"
        '
        'tbWFCancel
        '
        resources.ApplyResources(Me.tbWFCancel, "tbWFCancel")
        Me.tbWFCancel.Id = 388
        Me.tbWFCancel.ImageOptions.ImageIndex = CType(resources.GetObject("tbWFCancel.ImageOptions.ImageIndex"), Integer)
        Me.tbWFCancel.Name = "tbWFCancel"
        '
        'tbWFDocList
        '
        resources.ApplyResources(Me.tbWFDocList, "tbWFDocList")
        Me.tbWFDocList.Id = 389

    End Sub


End Class
