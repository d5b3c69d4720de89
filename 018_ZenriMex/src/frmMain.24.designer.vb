Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        'Part:5
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.tbWFDocList.ImageOptions.ImageIndex = CType(resources.GetObject("tbWFDocList.ImageOptions.ImageIndex"), Integer)
        Me.tbWFDocList.Name = "tbWFDocList"
        resources.ApplyResources(Me.tbWFHistory, "tbWFHistory")
        Me.tbWFHistory.Id = 390
        Me.tbWFHistory.ImageOptions.ImageIndex = CType(resources.GetObject("tbWFHistory.ImageOptions.ImageIndex"), Integer)
        Me.tbWFHistory.Name = "tbWFHistory"
        resources.ApplyResources(Me.tbWFNotes, "tbWFNotes")
        Me.tbWFNotes.Id = 569
        Me.tbWFNotes.ImageOptions.ImageIndex = CType(resources.GetObject("tbWFNotes.ImageOptions.ImageIndex"), Integer)
        Me.tbWFNotes.Name = "tbWFNotes"
        Me.standaloneWF.CausesValidation = False
        resources.ApplyResources(Me.standaloneWF, "standaloneWF")
        Me.standaloneWF.IsVertical = True
        Me.standaloneWF.Manager = Me.barMain
        Me.standaloneWF.Name = "standaloneWF"
        Me.Bar3.BarName = "Custom 8"
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem29)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.AutoPopupMode = DevExpress.XtraBars.BarAutoPopupMode.None
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.MultiLine = True
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.StandaloneBarDockControl = Me.StandaloneBarDockControlReports
        resources.ApplyResources(Me.Bar3, "Bar3")
        Me.BarButtonItem29.ActAsDropDown = True
        Me.BarButtonItem29.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        resources.ApplyResources(Me.BarButtonItem29, "BarButtonItem29")
        Me.BarButtonItem29.DropDownControl = Me.popupWFReport
        Me.BarButtonItem29.Id = 436
        Me.BarButtonItem29.ImageOptions.ImageIndex = CType(resources.GetObject("BarButtonItem29.ImageOptions.ImageIndex"), Integer)
        Me.BarButtonItem29.Name = "BarButtonItem29"
        Me.BarButtonItem29.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.popupWFReport.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarHeaderItem5), New DevExpress.XtraBars.LinkPersistInfo(Me.miWFUserTP), New DevExpress.XtraBars.LinkPersistInfo(Me.miWFUserDP), New DevExpress.XtraBars.LinkPersistInfo(Me.miWFUserWSPie), New DevExpress.XtraBars.LinkPersistInfo(Me.BarHeaderItem6), New DevExpress.XtraBars.LinkPersistInfo(Me.miWFManagerTP), New DevExpress.XtraBars.LinkPersistInfo(Me.miWFMangerDP), New DevExpress.XtraBars.LinkPersistInfo(Me.miWFManagerWP)})
        Me.popupWFReport.Manager = Me.barMain
        Me.popupWFReport.Name = "popupWFReport"
        resources.ApplyResources(Me.BarHeaderItem5, "BarHeaderItem5")
        Me.BarHeaderItem5.Id = 406
        Me.BarHeaderItem5.Name = "BarHeaderItem5"
        resources.ApplyResources(Me.miWFUserTP, "miWFUserTP")
        Me.miWFUserTP.Id = 407
        Me.miWFUserTP.ImageOptions.Image = CType(resources.GetObject("miWFUserTP.ImageOptions.Image"), System.Drawing.Image)
        Me.miWFUserTP.Name = "miWFUserTP"
        resources.ApplyResources(Me.miWFUserDP, "miWFUserDP")
        Me.miWFUserDP.Id = 408
        Me.miWFUserDP.ImageOptions.Image = CType(resources.GetObject("miWFUserDP.ImageOptions.Image"), System.Drawing.Image)
        Me.miWFUserDP.Name = "miWFUserDP"
        resources.ApplyResources(Me.miWFUserWSPie, "miWFUserWSPie")
        Me.miWFUserWSPie.Id = 409
        Me.miWFUserWSPie.ImageOptions.Image = CType(resources.GetObject("miWFUserWSPie.ImageOptions.Image"), System.Drawing.Image)
        Me.miWFUserWSPie.Name = "miWFUserWSPie"
        resources.ApplyResources(Me.BarHeaderItem6, "BarHeaderItem6")
        Me.BarHeaderItem6.Id = 410
        Me.BarHeaderItem6.Name = "BarHeaderItem6"
        resources.ApplyResources(Me.miWFManagerTP, "miWFManagerTP")
        Me.miWFManagerTP.Id = 411
        Me.miWFManagerTP.ImageOptions.Image = CType(resources.GetObject("miWFManagerTP.ImageOptions.Image"), System.Drawing.Image)
        Me.miWFManagerTP.Name = "miWFManagerTP"
        resources.ApplyResources(Me.miWFMangerDP, "miWFMangerDP")
        Me.miWFMangerDP.Id = 417
        Me.miWFMangerDP.ImageOptions.Image = CType(resources.GetObject("miWFMangerDP.ImageOptions.Image"), System.Drawing.Image)
        Me.miWFMangerDP.Name = "miWFMangerDP"
        resources.ApplyResources(Me.miWFManagerWP, "miWFManagerWP")
        Me.miWFManagerWP.Id = 433
        Me.miWFManagerWP.ImageOptions.Image = CType(resources.GetObject("miWFManagerWP.ImageOptions.Image"), System.Drawing.Image)
        Me.miWFManagerWP.Name = "miWFManagerWP"
        Me.StandaloneBarDockControlReports.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.StandaloneBarDockControlReports.Appearance.BorderColor = System.Drawing.Color.Transparent
        Me.StandaloneBarDockControlReports.Appearance.Options.UseBackColor = True
        Me.StandaloneBarDockControlReports.Appearance.Options.UseBorderColor = True
        Me.StandaloneBarDockControlReports.CausesValidation = False
        resources.ApplyResources(Me.StandaloneBarDockControlReports, "StandaloneBarDockControlReports")
        Me.StandaloneBarDockControlReports.Manager = Me.barMain
        Me.StandaloneBarDockControlReports.Name = "StandaloneBarDockControlReports"
        Me.Bar2.BarName = "tlbCalendar"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar2.FloatLocation = New System.Drawing.Point(267, 325)
        Me.Bar2.FloatSize = New System.Drawing.Size(286, 26)
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.btnPersonalTasks, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSubBtnCalendarView, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.barSubFilter, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.DrawSizeGrip = True
        Me.Bar2.OptionsBar.Hidden = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.StandaloneBarDockControl = Me.stdCalendar
        resources.ApplyResources(Me.Bar2, "Bar2")
        resources.ApplyResources(Me.btnPersonalTasks, "btnPersonalTasks")
        Me.btnPersonalTasks.Id = 440
        Me.btnPersonalTasks.ImageOptions.ImageIndex = CType(resources.GetObject("btnPersonalTasks.ImageOptions.ImageIndex"), Integer)
        Me.btnPersonalTasks.Name = "btnPersonalTasks"
        resources.ApplyResources(Me.barSubBtnCalendarView, "barSubBtnCalendarView")
        Me.barSubBtnCalendarView.Id = 441
        Me.barSubBtnCalendarView.ImageOptions.ImageIndex = CType(resources.GetObject("barSubBtnCalendarView.ImageOptions.ImageIndex"), Integer)
        Me.barSubBtnCalendarView.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.barSubBtnDayView), New DevExpress.XtraBars.LinkPersistInfo(Me.barSubBtnWeekView), New DevExpress.XtraBars.LinkPersistInfo(Me.barSubBtnMonthView), New DevExpress.XtraBars.LinkPersistInfo(Me.barSubBtnTimelineView), New DevExpress.XtraBars.LinkPersistInfo(Me.barSubBtnGantt)})
        Me.barSubBtnCalendarView.Name = "barSubBtnCalendarView"
        resources.ApplyResources(Me.barSubBtnDayView, "barSubBtnDayView")
        Me.barSubBtnDayView.Id = 442
        Me.barSubBtnDayView.Name = "barSubBtnDayView"
        resources.ApplyResources(Me.barSubBtnWeekView, "barSubBtnWeekView")
        Me.barSubBtnWeekView.Id = 444
        Me.barSubBtnWeekView.Name = "barSubBtnWeekView"
        resources.ApplyResources(Me.barSubBtnMonthView, "barSubBtnMonthView")
        Me.barSubBtnMonthView.Id = 445
        Me.barSubBtnMonthView.Name = "barSubBtnMonthView"
        resources.ApplyResources(Me.barSubBtnTimelineView, "barSubBtnTimelineView")
        Me.barSubBtnTimelineView.Id = 446
        Me.barSubBtnTimelineView.Name = "barSubBtnTimelineView"
        resources.ApplyResources(Me.barSubBtnGantt, "barSubBtnGantt")
        Me.barSubBtnGantt.Id = 447
        Me.barSubBtnGantt.Name = "barSubBtnGantt"
        resources.ApplyResources(Me.barSubFilter, "barSubFilter")
        Me.barSubFilter.Id = 448
        Me.barSubFilter.ImageOptions.ImageIndex = CType(resources.GetObject("barSubFilter.ImageOptions.ImageIndex"), Integer)
        Me.barSubFilter.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.barSubBtnAllCal), New DevExpress.XtraBars.LinkPersistInfo(Me.barSubBtnWorkflowCal), New DevExpress.XtraBars.LinkPersistInfo(Me.barSubBtnSubTaskToMeCal), New DevExpress.XtraBars.LinkPersistInfo(Me.barSubBtnPersonalCal)})
        Me.barSubFilter.Name = "barSubFilter"
        resources.ApplyResources(Me.barSubBtnAllCal, "barSubBtnAllCal")
        Me.barSubBtnAllCal.Id = 449
        Me.barSubBtnAllCal.Name = "barSubBtnAllCal"
        resources.ApplyResources(Me.barSubBtnWorkflowCal, "barSubBtnWorkflowCal")
        Me.barSubBtnWorkflowCal.Id = 450
        Me.barSubBtnWorkflowCal.Name = "barSubBtnWorkflowCal"
        resources.ApplyResources(Me.barSubBtnSubTaskToMeCal, "barSubBtnSubTaskToMeCal")
        Me.barSubBtnSubTaskToMeCal.Id = 451
        Me.barSubBtnSubTaskToMeCal.Name = "barSubBtnSubTaskToMeCal"
        resources.ApplyResources(Me.barSubBtnPersonalCal, "barSubBtnPersonalCal")
        Me.barSubBtnPersonalCal.Id = 452
        Me.barSubBtnPersonalCal.Name = "barSubBtnPersonalCal"
        Me.stdCalendar.Appearance.BackColor = System.Drawing.Color.White
        Me.stdCalendar.Appearance.BorderColor = System.Drawing.Color.White
        Me.stdCalendar.Appearance.Options.UseBackColor = True
        Me.stdCalendar.Appearance.Options.UseBorderColor = True
        Me.stdCalendar.CausesValidation = False
        resources.ApplyResources(Me.stdCalendar, "stdCalendar")
        Me.stdCalendar.Manager = Me.barMain
        Me.stdCalendar.Name = "stdCalendar"
        Me.Barsharelink.BarName = "barsharelinks"
        Me.Barsharelink.DockCol = 0
        Me.Barsharelink.DockRow = 0
        Me.Barsharelink.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Barsharelink.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnShareLinkNew), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnNewReqLink), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnResendLink), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnEditLink), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnCopyLink), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnExpireLink), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnReportSharelink), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnShowExpiredlinks), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnDelShareLink), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnShowHideReqActExpLinks), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnSignReqSummary), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.cmbSignRequestDisplay, "", False, True, True, 78), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.tbtnShwoComplLinks_SR, "", False, True, True, 120), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtncancelreq), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnSignCertificate_1), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnSignReqFind)})
        Me.Barsharelink.OptionsBar.AllowQuickCustomization = False
        Me.Barsharelink.OptionsBar.DisableClose = True
        Me.Barsharelink.OptionsBar.DisableCustomization = True
        Me.Barsharelink.OptionsBar.DrawBorder = False
        Me.Barsharelink.OptionsBar.DrawDragBorder = False
        Me.Barsharelink.OptionsBar.UseWholeRow = True
        Me.Barsharelink.StandaloneBarDockControl = Me.stShareLinks
        resources.ApplyResources(Me.Barsharelink, "Barsharelink")
        resources.ApplyResources(Me.tbtnShareLinkNew, "tbtnShareLinkNew")
        Me.tbtnShareLinkNew.Id = 489
        Me.tbtnShareLinkNew.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnShareLinkNew.ImageOptions.ImageIndex"), Integer)
        Me.tbtnShareLinkNew.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnShareNewFile), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnShareNewFolder)})
        Me.tbtnShareLinkNew.Name = "tbtnShareLinkNew"
        Me.tbtnShareLinkNew.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        resources.ApplyResources(Me.tbtnShareNewFile, "tbtnShareNewFile")
        Me.tbtnShareNewFile.Id = 490
        Me.tbtnShareNewFile.Name = "tbtnShareNewFile"
        resources.ApplyResources(Me.tbtnShareNewFolder, "tbtnShareNewFolder")
        Me.tbtnShareNewFolder.Id = 491
        Me.tbtnShareNewFolder.Name = "tbtnShareNewFolder"
        resources.ApplyResources(Me.tbtnNewReqLink, "tbtnNewReqLink")
        Me.tbtnNewReqLink.Id = 492
        Me.tbtnNewReqLink.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnNewReqLink.ImageOptions.ImageIndex"), Integer)
        Me.tbtnNewReqLink.Name = "tbtnNewReqLink"
        Me.tbtnNewReqLink.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        resources.ApplyResources(Me.tbtnResendLink, "tbtnResendLink")
        Me.tbtnResendLink.Id = 474
        Me.tbtnResendLink.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnResendLink.ImageOptions.ImageIndex"), Integer)
        Me.tbtnResendLink.Name = "tbtnResendLink"
        Me.tbtnResendLink.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        resources.ApplyResources(Me.tbtnEditLink, "tbtnEditLink")
        Me.tbtnEditLink.Id = 475
        Me.tbtnEditLink.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnEditLink.ImageOptions.ImageIndex"), Integer)
        Me.tbtnEditLink.Name = "tbtnEditLink"
        Me.tbtnEditLink.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        resources.ApplyResources(Me.tbtnCopyLink, "tbtnCopyLink")
        Me.tbtnCopyLink.Id = 493
        Me.tbtnCopyLink.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnCopyLink.ImageOptions.ImageIndex"), Integer)
        Me.tbtnCopyLink.Name = "tbtnCopyLink"
        Me.tbtnCopyLink.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        resources.ApplyResources(Me.tbtnExpireLink, "tbtnExpireLink")
        Me.tbtnExpireLink.Id = 476
        Me.tbtnExpireLink.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnExpireLink.ImageOptions.ImageIndex"), Integer)
        Me.tbtnExpireLink.Name = "tbtnExpireLink"
        Me.tbtnExpireLink.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        resources.ApplyResources(Me.tbtnReportSharelink, "tbtnReportSharelink")
        Me.tbtnReportSharelink.Id = 477
        Me.tbtnReportSharelink.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnReportSharelink.ImageOptions.ImageIndex"), Integer)
        Me.tbtnReportSharelink.Name = "tbtnReportSharelink"
        Me.tbtnReportSharelink.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.tbtnShowExpiredlinks.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        resources.ApplyResources(Me.tbtnShowExpiredlinks, "tbtnShowExpiredlinks")
        Me.tbtnShowExpiredlinks.Edit = Me.RepositoryItemHyperLinkEdit1
        Me.tbtnShowExpiredlinks.EditValue = ""
        Me.tbtnShowExpiredlinks.Id = 478
        Me.tbtnShowExpiredlinks.Name = "tbtnShowExpiredlinks"
        Me.RepositoryItemHyperLinkEdit1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RepositoryItemHyperLinkEdit1.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.RepositoryItemHyperLinkEdit1, "RepositoryItemHyperLinkEdit1")
        Me.RepositoryItemHyperLinkEdit1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemHyperLinkEdit1.ButtonsStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemHyperLinkEdit1.Name = "RepositoryItemHyperLinkEdit1"
        resources.ApplyResources(Me.tbtnDelShareLink, "tbtnDelShareLink")
        Me.tbtnDelShareLink.Id = 479
        Me.tbtnDelShareLink.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnDelShareLink.ImageOptions.ImageIndex"), Integer)
        Me.tbtnDelShareLink.Name = "tbtnDelShareLink"
        Me.tbtnDelShareLink.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.tbtnShowHideReqActExpLinks.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        resources.ApplyResources(Me.tbtnShowHideReqActExpLinks, "tbtnShowHideReqActExpLinks")
        Me.tbtnShowHideReqActExpLinks.Edit = Me.RepositoryItemHyperLinkEdit2
        Me.tbtnShowHideReqActExpLinks.EditValue = ""
        Me.tbtnShowHideReqActExpLinks.Id = 501
        Me.tbtnShowHideReqActExpLinks.Name = "tbtnShowHideReqActExpLinks"
        Me.RepositoryItemHyperLinkEdit2.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.RepositoryItemHyperLinkEdit2, "RepositoryItemHyperLinkEdit2")
        Me.RepositoryItemHyperLinkEdit2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemHyperLinkEdit2.ButtonsStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemHyperLinkEdit2.Name = "RepositoryItemHyperLinkEdit2"
        resources.ApplyResources(Me.tbtnSignReqSummary, "tbtnSignReqSummary")
        Me.tbtnSignReqSummary.Id = 554
        Me.tbtnSignReqSummary.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnSignReqSummary.ImageOptions.ImageIndex"), Integer)
        Me.tbtnSignReqSummary.Name = "tbtnSignReqSummary"
        Me.tbtnSignReqSummary.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.cmbSignRequestDisplay.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        resources.ApplyResources(Me.cmbSignRequestDisplay, "cmbSignRequestDisplay")
        Me.cmbSignRequestDisplay.Edit = Me.RepositoryItemComboBox2
        Me.cmbSignRequestDisplay.EditValue = "90 Days"
        Me.cmbSignRequestDisplay.Id = 562
        Me.cmbSignRequestDisplay.Name = "cmbSignRequestDisplay"
        Me.cmbSignRequestDisplay.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        resources.ApplyResources(Me.RepositoryItemComboBox2, "RepositoryItemComboBox2")
        Me.RepositoryItemComboBox2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemComboBox2.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemComboBox2.Items.AddRange(New Object() {resources.GetString("RepositoryItemComboBox2.Items"), resources.GetString("RepositoryItemComboBox2.Items1"), resources.GetString("RepositoryItemComboBox2.Items2")})
        Me.RepositoryItemComboBox2.Name = "RepositoryItemComboBox2"
        Me.RepositoryItemComboBox2.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.tbtnShwoComplLinks_SR.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        resources.ApplyResources(Me.tbtnShwoComplLinks_SR, "tbtnShwoComplLinks_SR")
        Me.tbtnShwoComplLinks_SR.Edit = Me.RepositoryItemHyperLinkEdit3
        Me.tbtnShwoComplLinks_SR.EditValue = "Show History"
        Me.tbtnShwoComplLinks_SR.Id = 555
        Me.tbtnShwoComplLinks_SR.Name = "tbtnShwoComplLinks_SR"
        Me.RepositoryItemHyperLinkEdit3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RepositoryItemHyperLinkEdit3.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.RepositoryItemHyperLinkEdit3, "RepositoryItemHyperLinkEdit3")
        Me.RepositoryItemHyperLinkEdit3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemHyperLinkEdit3.Name = "RepositoryItemHyperLinkEdit3"
        resources.ApplyResources(Me.tbtncancelreq, "tbtncancelreq")
        Me.tbtncancelreq.Id = 559
        Me.tbtncancelreq.ImageOptions.ImageIndex = CType(resources.GetObject("tbtncancelreq.ImageOptions.ImageIndex"), Integer)
        Me.tbtncancelreq.Name = "tbtncancelreq"
        Me.tbtncancelreq.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        resources.ApplyResources(Me.tbtnSignCertificate_1, "tbtnSignCertificate_1")
        Me.tbtnSignCertificate_1.Id = 566
        Me.tbtnSignCertificate_1.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnSignCertificate_1.ImageOptions.ImageIndex"), Integer)
        Me.tbtnSignCertificate_1.Name = "tbtnSignCertificate_1"
        Me.tbtnSignCertificate_1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        resources.ApplyResources(Me.tbtnSignReqFind, "tbtnSignReqFind")
        Me.tbtnSignReqFind.Id = 567
        Me.tbtnSignReqFind.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnSignReqFind.ImageOptions.ImageIndex"), Integer)
        Me.tbtnSignReqFind.Name = "tbtnSignReqFind"
        Me.tbtnSignReqFind.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.stShareLinks.CausesValidation = False
        resources.ApplyResources(Me.stShareLinks, "stShareLinks")
        Me.stShareLinks.Manager = Me.barMain
        Me.stShareLinks.Name = "stShareLinks"
        Me.barSharedSpace.BarName = "SharedSpace"
        Me.barSharedSpace.DockCol = 0
        Me.barSharedSpace.DockRow = 0
        Me.barSharedSpace.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.barSharedSpace.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnSSWithMe), New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnSSByMe), New DevExpress.XtraBars.LinkPersistInfo(Me.BarStaticItem4, True), New DevExpress.XtraBars.LinkPersistInfo(Me.btbnSharedNew), New DevExpress.XtraBars.LinkPersistInfo(Me.btbnSharedEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.btbnSharedDelete)})
        Me.barSharedSpace.OptionsBar.AllowQuickCustomization = False
        Me.barSharedSpace.OptionsBar.DrawDragBorder = False
        Me.barSharedSpace.OptionsBar.DrawSizeGrip = True
        Me.barSharedSpace.OptionsBar.Hidden = True
        Me.barSharedSpace.OptionsBar.UseWholeRow = True
        Me.barSharedSpace.StandaloneBarDockControl = Me.StandaloneBarDockControlSharedSpace
        resources.ApplyResources(Me.barSharedSpace, "barSharedSpace")
        Me.BarStaticItem2.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        resources.ApplyResources(Me.BarStaticItem2, "BarStaticItem2")
        Me.BarStaticItem2.Id = 519
        Me.BarStaticItem2.ItemAppearance.Normal.Font = CType(resources.GetObject("BarStaticItem2.ItemAppearance.Normal.Font"), System.Drawing.Font)
        Me.BarStaticItem2.ItemAppearance.Normal.Options.UseFont = True
        Me.BarStaticItem2.Name = "BarStaticItem2"
        Me.tbtnSSWithMe.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnSSWithMe, "tbtnSSWithMe")
        Me.tbtnSSWithMe.Down = True
        Me.tbtnSSWithMe.Id = 516
        Me.tbtnSSWithMe.Name = "tbtnSSWithMe"
        Me.tbtnSSByMe.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.tbtnSSByMe, "tbtnSSByMe")
        Me.tbtnSSByMe.Id = 518
        Me.tbtnSSByMe.Name = "tbtnSSByMe"
        resources.ApplyResources(Me.BarStaticItem4, "BarStaticItem4")
        Me.BarStaticItem4.Id = 522
        Me.BarStaticItem4.Name = "BarStaticItem4"
        resources.ApplyResources(Me.btbnSharedNew, "btbnSharedNew")
        Me.btbnSharedNew.Id = 509
        Me.btbnSharedNew.ImageOptions.ImageIndex = CType(resources.GetObject("btbnSharedNew.ImageOptions.ImageIndex"), Integer)
        Me.btbnSharedNew.Name = "btbnSharedNew"
        Me.btbnSharedNew.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        resources.ApplyResources(Me.btbnSharedEdit, "btbnSharedEdit")
        Me.btbnSharedEdit.Id = 510
        Me.btbnSharedEdit.ImageOptions.ImageIndex = CType(resources.GetObject("btbnSharedEdit.ImageOptions.ImageIndex"), Integer)
        Me.btbnSharedEdit.Name = "btbnSharedEdit"
        Me.btbnSharedEdit.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        resources.ApplyResources(Me.btbnSharedDelete, "btbnSharedDelete")
        Me.btbnSharedDelete.Id = 511
        Me.btbnSharedDelete.ImageOptions.ImageIndex = CType(resources.GetObject("btbnSharedDelete.ImageOptions.ImageIndex"), Integer)
        Me.btbnSharedDelete.Name = "btbnSharedDelete"
        Me.btbnSharedDelete.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.StandaloneBarDockControlSharedSpace.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.StandaloneBarDockControlSharedSpace.Appearance.BorderColor = System.Drawing.Color.Transparent
        Me.StandaloneBarDockControlSharedSpace.Appearance.Options.UseBackColor = True
        Me.StandaloneBarDockControlSharedSpace.Appearance.Options.UseBorderColor = True
        Me.StandaloneBarDockControlSharedSpace.CausesValidation = False
        resources.ApplyResources(Me.StandaloneBarDockControlSharedSpace, "StandaloneBarDockControlSharedSpace")
        Me.StandaloneBarDockControlSharedSpace.Manager = Me.barMain
        Me.StandaloneBarDockControlSharedSpace.Name = "StandaloneBarDockControlSharedSpace"
        Me.toolFavBar.BarName = "Custom 11"
        Me.toolFavBar.DockCol = 0
        Me.toolFavBar.DockRow = 2
        Me.toolFavBar.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.toolFavBar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mnuFavFiles)})
        Me.toolFavBar.OptionsBar.AllowQuickCustomization = False
        Me.toolFavBar.OptionsBar.DrawDragBorder = False
        Me.toolFavBar.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.toolFavBar, "toolFavBar")
        resources.ApplyResources(Me.mnuFavFiles, "mnuFavFiles")
        Me.mnuFavFiles.Id = 549
        Me.mnuFavFiles.Name = "mnuFavFiles"
        Me.mnuFavFiles.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.Bar4.BarName = "DocPreview"
        Me.Bar4.DockCol = 0
        Me.Bar4.DockRow = 0
        Me.Bar4.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar4.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tbtnShowHidePreviewWF, True)})
        Me.Bar4.OptionsBar.AllowQuickCustomization = False
        Me.Bar4.OptionsBar.DrawBorder = False
        Me.Bar4.OptionsBar.DrawDragBorder = False
        Me.Bar4.OptionsBar.MultiLine = True
        Me.Bar4.StandaloneBarDockControl = Me.StandaloneBarDockPreview
        resources.ApplyResources(Me.Bar4, "Bar4")
        Me.tbtnShowHidePreviewWF.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        resources.ApplyResources(Me.tbtnShowHidePreviewWF, "tbtnShowHidePreviewWF")
        Me.tbtnShowHidePreviewWF.Id = 551
        Me.tbtnShowHidePreviewWF.ImageOptions.ImageIndex = CType(resources.GetObject("tbtnShowHidePreviewWF.ImageOptions.ImageIndex"), Integer)
        Me.tbtnShowHidePreviewWF.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys))
        Me.tbtnShowHidePreviewWF.Name = "tbtnShowHidePreviewWF"
        Me.tbtnShowHidePreviewWF.ShowItemShortcut = DevExpress.Utils.DefaultBoolean.False
        Me.StandaloneBarDockPreview.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.StandaloneBarDockPreview.Appearance.BorderColor = System.Drawing.Color.Transparent
        Me.StandaloneBarDockPreview.Appearance.Options.UseBackColor = True
        Me.StandaloneBarDockPreview.Appearance.Options.UseBorderColor = True
        Me.StandaloneBarDockPreview.CausesValidation = False
        resources.ApplyResources(Me.StandaloneBarDockPreview, "StandaloneBarDockPreview")
        Me.StandaloneBarDockPreview.Manager = Me.barMain
        Me.StandaloneBarDockPreview.Name = "StandaloneBarDockPreview"
        Me.Bar5.BarName = "Custom 13"
        Me.Bar5.DockCol = 0
        Me.Bar5.DockRow = 3
        Me.Bar5.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        resources.ApplyResources(Me.Bar5, "Bar5")
        Me.Bar5.Visible = False
        Me.BarAndDockingController1.PropertiesBar.AllowLinkLighting = False
        Me.BarAndDockingController1.PropertiesBar.BarItemVertIndent = 0
        Me.barDockControlTop.CausesValidation = False
        resources.ApplyResources(Me.barDockControlTop, "barDockControlTop")
        Me.barDockControlTop.Manager = Me.barMain
        Me.barDockControlBottom.CausesValidation = False
        resources.ApplyResources(Me.barDockControlBottom, "barDockControlBottom")
        Me.barDockControlBottom.Manager = Me.barMain
        Me.barDockControlLeft.CausesValidation = False
        resources.ApplyResources(Me.barDockControlLeft, "barDockControlLeft")
        Me.barDockControlLeft.Manager = Me.barMain
        Me.barDockControlRight.CausesValidation = False
        resources.ApplyResources(Me.barDockControlRight, "barDockControlRight")
        Me.barDockControlRight.Manager = Me.barMain
        Me.stTasks.CausesValidation = False
        resources.ApplyResources(Me.stTasks, "stTasks")
        Me.stTasks.Manager = Me.barMain
        Me.stTasks.Name = "stTasks"
        resources.ApplyResources(Me.mnuVersion, "mnuVersion")
        Me.mnuVersion.Id = 10
        Me.mnuVersion.Name = "mnuVersion"
        resources.ApplyResources(Me.mnuVersion1, "mnuVersion1")
        Me.mnuVersion1.Id = 11
        Me.mnuVersion1.Name = "mnuVersion1"
        resources.ApplyResources(Me.tbtnSaveSearch, "tbtnSaveSearch")
        Me.tbtnSaveSearch.Id = 28
        Me.tbtnSaveSearch.ImageOptions.Image = CType(resources.GetObject("tbtnSaveSearch.ImageOptions.Image"), System.Drawing.Image)
        Me.tbtnSaveSearch.MinSize = New System.Drawing.Size(60, 0)
        Me.tbtnSaveSearch.Name = "tbtnSaveSearch"
        Me.tbtnSaveSearch.Tag = "Search"
        Me.tbtnSaveSearch.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        resources.ApplyResources(Me.miNewTask, "miNewTask")
        Me.miNewTask.Id = 35
        Me.miNewTask.ImageOptions.ImageIndex = CType(resources.GetObject("miNewTask.ImageOptions.ImageIndex"), Integer)
        Me.miNewTask.Name = "miNewTask"
        resources.ApplyResources(Me.miEditTask, "miEditTask")
        Me.miEditTask.Id = 36
        Me.miEditTask.ImageOptions.ImageIndex = CType(resources.GetObject("miEditTask.ImageOptions.ImageIndex"), Integer)
        Me.miEditTask.Name = "miEditTask"
        resources.ApplyResources(Me.miDeleteTask, "miDeleteTask")
        Me.miDeleteTask.Id = 37
        Me.miDeleteTask.ImageOptions.ImageIndex = CType(resources.GetObject("miDeleteTask.ImageOptions.ImageIndex"), Integer)
        Me.miDeleteTask.Name = "miDeleteTask"
        resources.ApplyResources(Me.miPriority, "miPriority")
        Me.miPriority.Id = 38
        Me.miPriority.ImageOptions.ImageIndex = CType(resources.GetObject("miPriority.ImageOptions.ImageIndex"), Integer)
        Me.miPriority.Name = "miPriority"
        resources.ApplyResources(Me.miMarkDone, "miMarkDone")
        Me.miMarkDone.Id = 39
        Me.miMarkDone.ImageOptions.ImageIndex = CType(resources.GetObject("miMarkDone.ImageOptions.ImageIndex"), Integer)
        Me.miMarkDone.Name = "miMarkDone"
        resources.ApplyResources(Me.miFileTask, "miFileTask")
        Me.miFileTask.Id = 40
        Me.miFileTask.Name = "miFileTask"
        resources.ApplyResources(Me.popNewcabFolGridBlank, "popNewcabFolGridBlank")
        Me.popNewcabFolGridBlank.Id = 42
        Me.popNewcabFolGridBlank.ImageOptions.ImageIndex = CType(resources.GetObject("popNewcabFolGridBlank.ImageOptions.ImageIndex"), Integer)
        Me.popNewcabFolGridBlank.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popupNewCabFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.popupNewFile), New DevExpress.XtraBars.LinkPersistInfo(Me.popFoldersFromCSVGrid), New DevExpress.XtraBars.LinkPersistInfo(Me.popupNewRtf, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popupNewExcel), New DevExpress.XtraBars.LinkPersistInfo(Me.popNewPDF), New DevExpress.XtraBars.LinkPersistInfo(Me.popupRetentionBlankGrid)})
        Me.popNewcabFolGridBlank.Name = "popNewcabFolGridBlank"
        resources.ApplyResources(Me.popFoldersFromCSVGrid, "popFoldersFromCSVGrid")
        Me.popFoldersFromCSVGrid.Id = 416
        Me.popFoldersFromCSVGrid.Name = "popFoldersFromCSVGrid"
        resources.ApplyResources(Me.popImportDocsGridBlank, "popImportDocsGridBlank")
        Me.popImportDocsGridBlank.Id = 44
        Me.popImportDocsGridBlank.ImageOptions.ImageIndex = CType(resources.GetObject("popImportDocsGridBlank.ImageOptions.ImageIndex"), Integer)
        Me.popImportDocsGridBlank.Name = "popImportDocsGridBlank"
        resources.ApplyResources(Me.popArrIconGridBlank, "popArrIconGridBlank")
        Me.popArrIconGridBlank.Id = 47
        Me.popArrIconGridBlank.Name = "popArrIconGridBlank"
        resources.ApplyResources(Me.popPasteGridBlank, "popPasteGridBlank")
        Me.popPasteGridBlank.Id = 50
        Me.popPasteGridBlank.ImageOptions.ImageIndex = CType(resources.GetObject("popPasteGridBlank.ImageOptions.ImageIndex"), Integer)
        Me.popPasteGridBlank.Name = "popPasteGridBlank"
        resources.ApplyResources(Me.popCloseTabGridBlank, "popCloseTabGridBlank")
        Me.popCloseTabGridBlank.Id = 52
        Me.popCloseTabGridBlank.Name = "popCloseTabGridBlank"
        resources.ApplyResources(Me.popOpenNewtabTree, "popOpenNewtabTree")
        Me.popOpenNewtabTree.Id = 53
        Me.popOpenNewtabTree.Name = "popOpenNewtabTree"
        resources.ApplyResources(Me.popNewCabFolTree, "popNewCabFolTree")
        Me.popNewCabFolTree.Id = 54
        Me.popNewCabFolTree.ImageOptions.ImageIndex = CType(resources.GetObject("popNewCabFolTree.ImageOptions.ImageIndex"), Integer)
        Me.popNewCabFolTree.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popupNewCabFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.popupNewFile), New DevExpress.XtraBars.LinkPersistInfo(Me.popupNewFolderCSV), New DevExpress.XtraBars.LinkPersistInfo(Me.popupNewRtf, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popupNewExcel), New DevExpress.XtraBars.LinkPersistInfo(Me.popNewPDF), New DevExpress.XtraBars.LinkPersistInfo(Me.popupRetentionBlankGrid)})
        Me.popNewCabFolTree.Name = "popNewCabFolTree"
        resources.ApplyResources(Me.popupNewFolderCSV, "popupNewFolderCSV")
        Me.popupNewFolderCSV.Id = 392
        Me.popupNewFolderCSV.Name = "popupNewFolderCSV"
        resources.ApplyResources(Me.popBurnCDTree, "popBurnCDTree")
        Me.popBurnCDTree.Id = 55
        Me.popBurnCDTree.Name = "popBurnCDTree"
        resources.ApplyResources(Me.popImportDoscTree, "popImportDoscTree")
        Me.popImportDoscTree.Id = 56
        Me.popImportDoscTree.ImageOptions.ImageIndex = CType(resources.GetObject("popImportDoscTree.ImageOptions.ImageIndex"), Integer)
        Me.popImportDoscTree.Name = "popImportDoscTree"
        resources.ApplyResources(Me.popScanDocsTree, "popScanDocsTree")
        Me.popScanDocsTree.Id = 57
        Me.popScanDocsTree.ImageOptions.ImageIndex = CType(resources.GetObject("popScanDocsTree.ImageOptions.ImageIndex"), Integer)
        Me.popScanDocsTree.Name = "popScanDocsTree"
        resources.ApplyResources(Me.popExporttoTree, "popExporttoTree")
        Me.popExporttoTree.Id = 58
        Me.popExporttoTree.Name = "popExporttoTree"
        resources.ApplyResources(Me.popSearchTree, "popSearchTree")
        Me.popSearchTree.Id = 59
        Me.popSearchTree.ImageOptions.ImageIndex = CType(resources.GetObject("popSearchTree.ImageOptions.ImageIndex"), Integer)
        Me.popSearchTree.Name = "popSearchTree"
        resources.ApplyResources(Me.popCutTree, "popCutTree")
        Me.popCutTree.Id = 60
        Me.popCutTree.ImageOptions.ImageIndex = CType(resources.GetObject("popCutTree.ImageOptions.ImageIndex"), Integer)
        Me.popCutTree.Name = "popCutTree"
        resources.ApplyResources(Me.popCopyTree, "popCopyTree")
        Me.popCopyTree.Id = 61
        Me.popCopyTree.ImageOptions.ImageIndex = CType(resources.GetObject("popCopyTree.ImageOptions.ImageIndex"), Integer)
        Me.popCopyTree.Name = "popCopyTree"
        resources.ApplyResources(Me.popPasteTree, "popPasteTree")
        Me.popPasteTree.Id = 62
        Me.popPasteTree.ImageOptions.ImageIndex = CType(resources.GetObject("popPasteTree.ImageOptions.ImageIndex"), Integer)
        Me.popPasteTree.Name = "popPasteTree"
        resources.ApplyResources(Me.popDeleteTree, "popDeleteTree")
        Me.popDeleteTree.Id = 63
        Me.popDeleteTree.ImageOptions.ImageIndex = CType(resources.GetObject("popDeleteTree.ImageOptions.ImageIndex"), Integer)
        Me.popDeleteTree.Name = "popDeleteTree"
        resources.ApplyResources(Me.popRenameTree, "popRenameTree")
        Me.popRenameTree.Id = 64
        Me.popRenameTree.Name = "popRenameTree"
        resources.ApplyResources(Me.popRefreshTree, "popRefreshTree")
        Me.popRefreshTree.Id = 65
        Me.popRefreshTree.ImageOptions.ImageIndex = CType(resources.GetObject("popRefreshTree.ImageOptions.ImageIndex"), Integer)
        Me.popRefreshTree.Name = "popRefreshTree"
        resources.ApplyResources(Me.popPropertiesTree, "popPropertiesTree")
        Me.popPropertiesTree.Id = 66
        Me.popPropertiesTree.ImageOptions.ImageIndex = CType(resources.GetObject("popPropertiesTree.ImageOptions.ImageIndex"), Integer)
        Me.popPropertiesTree.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Enter), System.Windows.Forms.Keys))
        Me.popPropertiesTree.Name = "popPropertiesTree"
        resources.ApplyResources(Me.popViewGrid, "popViewGrid")
        Me.popViewGrid.Id = 67
        Me.popViewGrid.Name = "popViewGrid"
        resources.ApplyResources(Me.popOpenWithGrid, "popOpenWithGrid")
        Me.popOpenWithGrid.Id = 68
        Me.popOpenWithGrid.Name = "popOpenWithGrid"
        resources.ApplyResources(Me.popOpenNewTabGrid, "popOpenNewTabGrid")
        Me.popOpenNewTabGrid.Id = 69
        Me.popOpenNewTabGrid.Name = "popOpenNewTabGrid"
        resources.ApplyResources(Me.popCheckInGrid, "popCheckInGrid")
        Me.popCheckInGrid.Id = 70
        Me.popCheckInGrid.ImageOptions.ImageIndex = CType(resources.GetObject("popCheckInGrid.ImageOptions.ImageIndex"), Integer)
        Me.popCheckInGrid.Name = "popCheckInGrid"
        resources.ApplyResources(Me.popCheckOutGrid, "popCheckOutGrid")
        Me.popCheckOutGrid.Id = 71
        Me.popCheckOutGrid.ImageOptions.ImageIndex = CType(resources.GetObject("popCheckOutGrid.ImageOptions.ImageIndex"), Integer)
        Me.popCheckOutGrid.Name = "popCheckOutGrid"
        resources.ApplyResources(Me.popUndoCheckOutGrid, "popUndoCheckOutGrid")
        Me.popUndoCheckOutGrid.Id = 72
        Me.popUndoCheckOutGrid.ImageOptions.ImageIndex = CType(resources.GetObject("popUndoCheckOutGrid.ImageOptions.ImageIndex"), Integer)
        Me.popUndoCheckOutGrid.Name = "popUndoCheckOutGrid"
        resources.ApplyResources(Me.popImportDocsGrid, "popImportDocsGrid")
        Me.popImportDocsGrid.Id = 73
        Me.popImportDocsGrid.ImageOptions.ImageIndex = CType(resources.GetObject("popImportDocsGrid.ImageOptions.ImageIndex"), Integer)
        Me.popImportDocsGrid.Name = "popImportDocsGrid"
        resources.ApplyResources(Me.popScanDocsGrid, "popScanDocsGrid")
        Me.popScanDocsGrid.Id = 74
        Me.popScanDocsGrid.ImageOptions.ImageIndex = CType(resources.GetObject("popScanDocsGrid.ImageOptions.ImageIndex"), Integer)
        Me.popScanDocsGrid.Name = "popScanDocsGrid"
        resources.ApplyResources(Me.popBurnCDGrid, "popBurnCDGrid")
        Me.popBurnCDGrid.Id = 75
        Me.popBurnCDGrid.Name = "popBurnCDGrid"
        resources.ApplyResources(Me.popExportToGrid, "popExportToGrid")
        Me.popExportToGrid.Id = 77
        Me.popExportToGrid.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.popEmailasAttchment)})
        Me.popExportToGrid.Name = "popExportToGrid"
        resources.ApplyResources(Me.popEmailasAttchment, "popEmailasAttchment")
        Me.popEmailasAttchment.Id = 88
        Me.popEmailasAttchment.Name = "popEmailasAttchment"
        resources.ApplyResources(Me.popSearchGrid, "popSearchGrid")
        Me.popSearchGrid.Id = 78
        Me.popSearchGrid.ImageOptions.ImageIndex = CType(resources.GetObject("popSearchGrid.ImageOptions.ImageIndex"), Integer)
        Me.popSearchGrid.Name = "popSearchGrid"
        resources.ApplyResources(Me.popCutGrid, "popCutGrid")
        Me.popCutGrid.Id = 79
        Me.popCutGrid.ImageOptions.ImageIndex = CType(resources.GetObject("popCutGrid.ImageOptions.ImageIndex"), Integer)
        Me.popCutGrid.Name = "popCutGrid"
        resources.ApplyResources(Me.popCopyGrid, "popCopyGrid")
        Me.popCopyGrid.Id = 80
        Me.popCopyGrid.ImageOptions.ImageIndex = CType(resources.GetObject("popCopyGrid.ImageOptions.ImageIndex"), Integer)
        Me.popCopyGrid.Name = "popCopyGrid"
        resources.ApplyResources(Me.popPasteGrid, "popPasteGrid")
    End Sub
End Class
