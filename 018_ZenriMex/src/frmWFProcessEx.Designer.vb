<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWFProcessEx
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWFProcessEx))
        Dim OptionsSpelling1 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Me.pnlMain = New DevExpress.XtraEditors.PanelControl()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.pnlDropDown = New System.Windows.Forms.Panel()
        Me.btnDrodownSubmit = New DevExpress.XtraEditors.SimpleButton()
        Me.cmbAction = New DevExpress.XtraEditors.LookUpEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.pnl4 = New System.Windows.Forms.Panel()
        Me.lnkAllComments = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.lblPrevComments = New DevExpress.XtraEditors.LabelControl()
        Me.txtUserComments = New DevExpress.XtraEditors.MemoEdit()
        Me.pnl3 = New System.Windows.Forms.Panel()
        Me.dvAttachRefDoc = New dvAttachment.dvAttachment()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.pnlDocument = New System.Windows.Forms.Panel()
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.imgMenu = New DevExpress.Utils.ImageCollection(Me.components)
        Me.miView = New DevExpress.XtraBars.BarButtonItem()
        Me.miOpenwith = New DevExpress.XtraBars.BarButtonItem()
        Me.miCheckIN = New DevExpress.XtraBars.BarButtonItem()
        Me.miCheckOut = New DevExpress.XtraBars.BarButtonItem()
        Me.miUndoCheckOut = New DevExpress.XtraBars.BarButtonItem()
        Me.miProperty = New DevExpress.XtraBars.BarButtonItem()
        Me.popupOpenLoc = New DevExpress.XtraBars.BarButtonItem()
        Me.miSignDoc = New DevExpress.XtraBars.BarButtonItem()
        Me.miFromDV = New DevExpress.XtraBars.BarButtonItem()
        Me.miFromLC = New DevExpress.XtraBars.BarButtonItem()
        Me.miRefresh = New DevExpress.XtraBars.BarButtonItem()
        Me.miEditInMelranex = New DevExpress.XtraBars.BarButtonItem()
        Me.miDelegate = New DevExpress.XtraBars.BarButtonItem()
        Me.miTakeOwnership = New DevExpress.XtraBars.BarButtonItem()
        Me.miPriority = New DevExpress.XtraBars.BarButtonItem()
        Me.miCancelWF = New DevExpress.XtraBars.BarButtonItem()
        Me.miDocList = New DevExpress.XtraBars.BarButtonItem()
        Me.miHistory = New DevExpress.XtraBars.BarButtonItem()
        Me.miInfo = New DevExpress.XtraBars.BarButtonItem()
        Me.dvAttachDocs = New dvAttachment.dvAttachment()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.pnl1 = New System.Windows.Forms.Panel()
        Me.lblDueDt = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.dtDueDt = New DevExpress.XtraEditors.DateEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.dvAttachParticipants = New dvAttachment.dvAttachment()
        Me.popupWFoptions = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.XtraScrollableControl1 = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.grpProfile = New DevExpress.XtraEditors.GroupControl()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSaveProfile = New DevExpress.XtraEditors.SimpleButton()
        Me.ProfProp = New ProfileProperty.ProfileProperty()
        Me.pnlDcomentProfiles = New DevExpress.XtraEditors.PanelControl()
        Me.cmdEditProfile = New DevExpress.XtraEditors.SimpleButton()
        Me.popupDoc = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.SpellChecker1 = New DevExpress.XtraSpellChecker.SpellChecker(Me.components)
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.pnlDropDown.SuspendLayout()
        CType(Me.cmbAction.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl4.SuspendLayout()
        CType(Me.txtUserComments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl3.SuspendLayout()
        Me.pnlDocument.SuspendLayout()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl1.SuspendLayout()
        CType(Me.dtDueDt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDueDt.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupWFoptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraScrollableControl1.SuspendLayout()
        CType(Me.grpProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProfile.SuspendLayout()
        CType(Me.pnlDcomentProfiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDcomentProfiles.SuspendLayout()
        CType(Me.popupDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.pnlBottom)
        Me.pnlMain.Controls.Add(Me.pnl4)
        Me.pnlMain.Controls.Add(Me.pnl3)
        Me.pnlMain.Controls.Add(Me.pnlDocument)
        Me.pnlMain.Controls.Add(Me.pnl1)
        resources.ApplyResources(Me.pnlMain, "pnlMain")
        Me.pnlMain.Name = "pnlMain"
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.pnlDropDown)
        resources.ApplyResources(Me.pnlBottom, "pnlBottom")
        Me.pnlBottom.Name = "pnlBottom"
        '
        'pnlDropDown
        '
        Me.pnlDropDown.Controls.Add(Me.btnDrodownSubmit)
        Me.pnlDropDown.Controls.Add(Me.cmbAction)
        Me.pnlDropDown.Controls.Add(Me.LabelControl4)
        resources.ApplyResources(Me.pnlDropDown, "pnlDropDown")
        Me.pnlDropDown.Name = "pnlDropDown"
        '
        'btnDrodownSubmit
        '
        resources.ApplyResources(Me.btnDrodownSubmit, "btnDrodownSubmit")
        Me.btnDrodownSubmit.Name = "btnDrodownSubmit"
        '
        'cmbAction
        '
        resources.ApplyResources(Me.cmbAction, "cmbAction")
        Me.cmbAction.Name = "cmbAction"
        Me.cmbAction.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbAction.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbAction.Properties.NullText = resources.GetString("cmbAction.Properties.NullText")
        '
        'LabelControl4
        '
        resources.ApplyResources(Me.LabelControl4, "LabelControl4")
        Me.LabelControl4.Name = "LabelControl4"
        '
        'pnl4
        '
        Me.pnl4.Controls.Add(Me.lnkAllComments)
        Me.pnl4.Controls.Add(Me.lblPrevComments)
        Me.pnl4.Controls.Add(Me.txtUserComments)
        resources.ApplyResources(Me.pnl4, "pnl4")
        Me.pnl4.Name = "pnl4"
        '
        'lnkAllComments
        '
        Me.lnkAllComments.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lnkAllComments, "lnkAllComments")
        Me.lnkAllComments.Name = "lnkAllComments"
        '
        'lblPrevComments
        '
        Me.lblPrevComments.Appearance.Font = CType(resources.GetObject("lblPrevComments.Appearance.Font"), System.Drawing.Font)
        Me.lblPrevComments.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.lblPrevComments.Appearance.Options.UseFont = True
        Me.lblPrevComments.Appearance.Options.UseForeColor = True
        Me.lblPrevComments.AutoEllipsis = True
        resources.ApplyResources(Me.lblPrevComments, "lblPrevComments")
        Me.lblPrevComments.Name = "lblPrevComments"
        '
        'txtUserComments
        '
        resources.ApplyResources(Me.txtUserComments, "txtUserComments")
        Me.txtUserComments.Name = "txtUserComments"
        Me.txtUserComments.Properties.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.txtUserComments.Properties.Appearance.Options.UseForeColor = True
        Me.txtUserComments.Properties.ReadOnly = True
        Me.txtUserComments.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtUserComments, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtUserComments, OptionsSpelling1)
        '
        'pnl3
        '
        Me.pnl3.Controls.Add(Me.dvAttachRefDoc)
        Me.pnl3.Controls.Add(Me.LabelControl9)
        resources.ApplyResources(Me.pnl3, "pnl3")
        Me.pnl3.Name = "pnl3"
        '
        'dvAttachRefDoc
        '
        resources.ApplyResources(Me.dvAttachRefDoc, "dvAttachRefDoc")
        Me.dvAttachRefDoc.AllowDelete = False
        Me.dvAttachRefDoc.BackColor = System.Drawing.Color.Transparent
        Me.dvAttachRefDoc.ConnectionString = ""
        Me.dvAttachRefDoc.ControlUseAt = dvAttachment.dvAttachment.UseAt.WorkflowUse
        Me.dvAttachRefDoc.InnerBorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.dvAttachRefDoc.InstanceID = 0
        Me.dvAttachRefDoc.IsAllowExternalUser = False
        Me.dvAttachRefDoc.IsAllowReadOnlyUser = False
        Me.dvAttachRefDoc.IsTriggeredByUser = False
        Me.dvAttachRefDoc.Name = "dvAttachRefDoc"
        Me.dvAttachRefDoc.ShowDynamicIndexUser = True
        Me.dvAttachRefDoc.ShowItemBorder = False
        Me.dvAttachRefDoc.ShowItemList = True
        Me.dvAttachRefDoc.ShowLinkButton = False
        Me.dvAttachRefDoc.ShowOnlyInitiator = False
        Me.dvAttachRefDoc.ShowSelectAll = False
        Me.dvAttachRefDoc.ShowWorkflowUser = True
        Me.dvAttachRefDoc.UserControlMode = dvAttachment.dvAttachment.BrowseMode.None
        Me.dvAttachRefDoc.UserID = Nothing
        Me.dvAttachRefDoc.WorkflowID = ""
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Font = CType(resources.GetObject("LabelControl9.Appearance.Font"), System.Drawing.Font)
        Me.LabelControl9.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.LabelControl9.Appearance.Options.UseFont = True
        Me.LabelControl9.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.LabelControl9, "LabelControl9")
        Me.LabelControl9.Name = "LabelControl9"
        '
        'pnlDocument
        '
        Me.pnlDocument.Controls.Add(Me.PictureEdit1)
        Me.pnlDocument.Controls.Add(Me.dvAttachDocs)
        Me.pnlDocument.Controls.Add(Me.LabelControl10)
        resources.ApplyResources(Me.pnlDocument, "pnlDocument")
        Me.pnlDocument.Name = "pnlDocument"
        '
        'PictureEdit1
        '
        Me.PictureEdit1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.PictureEdit1, "PictureEdit1")
        Me.PictureEdit1.MenuManager = Me.BarManager1
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit1.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit1.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.PictureEdit1.Properties.ShowMenu = False
        Me.PictureEdit1.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Stretch
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.imgMenu
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.miView, Me.miOpenwith, Me.miCheckIN, Me.miCheckOut, Me.miUndoCheckOut, Me.miProperty, Me.popupOpenLoc, Me.miSignDoc, Me.miFromDV, Me.miFromLC, Me.miRefresh, Me.miEditInMelranex, Me.miDelegate, Me.miTakeOwnership, Me.miPriority, Me.miCancelWF, Me.miDocList, Me.miHistory, Me.miInfo})
        Me.BarManager1.MaxItemId = 19
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        resources.ApplyResources(Me.barDockControlTop, "barDockControlTop")
        Me.barDockControlTop.Manager = Me.BarManager1
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        resources.ApplyResources(Me.barDockControlBottom, "barDockControlBottom")
        Me.barDockControlBottom.Manager = Me.BarManager1
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        resources.ApplyResources(Me.barDockControlLeft, "barDockControlLeft")
        Me.barDockControlLeft.Manager = Me.BarManager1
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        resources.ApplyResources(Me.barDockControlRight, "barDockControlRight")
        Me.barDockControlRight.Manager = Me.BarManager1
        '
        'imgMenu
        '
        Me.imgMenu.ImageStream = CType(resources.GetObject("imgMenu.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgMenu.Images.SetKeyName(1, "Copy.png")
        Me.imgMenu.Images.SetKeyName(2, "Cut_16b.png")
        Me.imgMenu.Images.SetKeyName(3, "Delete.png")
        Me.imgMenu.Images.SetKeyName(4, "properties.png")
        Me.imgMenu.Images.SetKeyName(5, "paste.png")
        Me.imgMenu.Images.SetKeyName(6, "CheckIn.png")
        Me.imgMenu.Images.SetKeyName(7, "checkOut.png")
        Me.imgMenu.Images.SetKeyName(8, "Undo_Check_Out2.png")
        Me.imgMenu.Images.SetKeyName(9, "refresh_16.png")
        Me.imgMenu.Images.SetKeyName(10, "sign-16.png")
        Me.imgMenu.InsertGalleryImage("suggestion_16x16.png", "images/support/suggestion_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/support/suggestion_16x16.png"), 11)
        Me.imgMenu.Images.SetKeyName(11, "suggestion_16x16.png")
        Me.imgMenu.Images.SetKeyName(12, "delegation.png")
        Me.imgMenu.Images.SetKeyName(13, "normal-priority.png")
        Me.imgMenu.Images.SetKeyName(14, "priority.png")
        Me.imgMenu.Images.SetKeyName(15, "take-ownership.png")
        Me.imgMenu.Images.SetKeyName(16, "workflow-cancel_1.png")
        Me.imgMenu.Images.SetKeyName(17, "workflow-history-3.png")
        Me.imgMenu.Images.SetKeyName(18, "workflow-list-3.png")
        Me.imgMenu.Images.SetKeyName(19, "info-16x10.png")
        '
        'miView
        '
        resources.ApplyResources(Me.miView, "miView")
        Me.miView.Id = 0
        Me.miView.Name = "miView"
        '
        'miOpenwith
        '
        resources.ApplyResources(Me.miOpenwith, "miOpenwith")
        Me.miOpenwith.Id = 1
        Me.miOpenwith.Name = "miOpenwith"
        '
        'miCheckIN
        '
        resources.ApplyResources(Me.miCheckIN, "miCheckIN")
        Me.miCheckIN.Id = 2
        Me.miCheckIN.ImageOptions.ImageIndex = CType(resources.GetObject("miCheckIN.ImageOptions.ImageIndex"), Integer)
        Me.miCheckIN.Name = "miCheckIN"
        '
        'miCheckOut
        '
        resources.ApplyResources(Me.miCheckOut, "miCheckOut")
        Me.miCheckOut.Id = 3
        Me.miCheckOut.ImageOptions.ImageIndex = CType(resources.GetObject("miCheckOut.ImageOptions.ImageIndex"), Integer)
        Me.miCheckOut.Name = "miCheckOut"
        '
        'miUndoCheckOut
        '
        resources.ApplyResources(Me.miUndoCheckOut, "miUndoCheckOut")
        Me.miUndoCheckOut.Id = 4
        Me.miUndoCheckOut.ImageOptions.ImageIndex = CType(resources.GetObject("miUndoCheckOut.ImageOptions.ImageIndex"), Integer)
        Me.miUndoCheckOut.Name = "miUndoCheckOut"
        '
        'miProperty
        '
        resources.ApplyResources(Me.miProperty, "miProperty")
        Me.miProperty.Id = 5
        Me.miProperty.ImageOptions.ImageIndex = CType(resources.GetObject("miProperty.ImageOptions.ImageIndex"), Integer)
        Me.miProperty.Name = "miProperty"
        '
        'popupOpenLoc
        '
        resources.ApplyResources(Me.popupOpenLoc, "popupOpenLoc")
        Me.popupOpenLoc.Id = 6
        Me.popupOpenLoc.Name = "popupOpenLoc"
        '
        'miSignDoc
        '
        resources.ApplyResources(Me.miSignDoc, "miSignDoc")
        Me.miSignDoc.Id = 7
        Me.miSignDoc.ImageOptions.ImageIndex = CType(resources.GetObject("miSignDoc.ImageOptions.ImageIndex"), Integer)
        Me.miSignDoc.Name = "miSignDoc"
        '
        'miFromDV
        '
        resources.ApplyResources(Me.miFromDV, "miFromDV")
        Me.miFromDV.Id = 8
        Me.miFromDV.Name = "miFromDV"
        '
        'miFromLC
        '
        resources.ApplyResources(Me.miFromLC, "miFromLC")
        Me.miFromLC.Id = 9
        Me.miFromLC.Name = "miFromLC"
        '
        'miRefresh
        '
        resources.ApplyResources(Me.miRefresh, "miRefresh")
        Me.miRefresh.Id = 10
        Me.miRefresh.Name = "miRefresh"
        '
        'miEditInMelranex
        '
        resources.ApplyResources(Me.miEditInMelranex, "miEditInMelranex")
        Me.miEditInMelranex.Id = 11
        Me.miEditInMelranex.Name = "miEditInMelranex"
        '
        'miDelegate
        '
        resources.ApplyResources(Me.miDelegate, "miDelegate")
        Me.miDelegate.Id = 12
        Me.miDelegate.ImageOptions.ImageIndex = CType(resources.GetObject("miDelegate.ImageOptions.ImageIndex"), Integer)
        Me.miDelegate.Name = "miDelegate"
        '
        'miTakeOwnership
        '
        resources.ApplyResources(Me.miTakeOwnership, "miTakeOwnership")
        Me.miTakeOwnership.Id = 13
        Me.miTakeOwnership.ImageOptions.ImageIndex = CType(resources.GetObject("miTakeOwnership.ImageOptions.ImageIndex"), Integer)
        Me.miTakeOwnership.Name = "miTakeOwnership"
        '
        'miPriority
        '
        resources.ApplyResources(Me.miPriority, "miPriority")
        Me.miPriority.Id = 14
        Me.miPriority.ImageOptions.ImageIndex = CType(resources.GetObject("miPriority.ImageOptions.ImageIndex"), Integer)
        Me.miPriority.Name = "miPriority"
        '
        'miCancelWF
        '
        resources.ApplyResources(Me.miCancelWF, "miCancelWF")
        Me.miCancelWF.Id = 15
        Me.miCancelWF.ImageOptions.ImageIndex = CType(resources.GetObject("miCancelWF.ImageOptions.ImageIndex"), Integer)
        Me.miCancelWF.Name = "miCancelWF"
        '
        'miDocList
        '
        resources.ApplyResources(Me.miDocList, "miDocList")
        Me.miDocList.Id = 16
        Me.miDocList.ImageOptions.ImageIndex = CType(resources.GetObject("miDocList.ImageOptions.ImageIndex"), Integer)
        Me.miDocList.Name = "miDocList"
        '
        'miHistory
        '
        resources.ApplyResources(Me.miHistory, "miHistory")
        Me.miHistory.Id = 17
        Me.miHistory.ImageOptions.ImageIndex = CType(resources.GetObject("miHistory.ImageOptions.ImageIndex"), Integer)
        Me.miHistory.Name = "miHistory"
        '
        'miInfo
        '
        resources.ApplyResources(Me.miInfo, "miInfo")
        Me.miInfo.Id = 18
        Me.miInfo.ImageOptions.ImageIndex = CType(resources.GetObject("miInfo.ImageOptions.ImageIndex"), Integer)
        Me.miInfo.Name = "miInfo"
        Me.miInfo.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'dvAttachDocs
        '
        resources.ApplyResources(Me.dvAttachDocs, "dvAttachDocs")
        Me.dvAttachDocs.AllowDelete = False
        Me.dvAttachDocs.BackColor = System.Drawing.Color.Transparent
        Me.dvAttachDocs.ConnectionString = ""
        Me.dvAttachDocs.ControlUseAt = dvAttachment.dvAttachment.UseAt.WorkflowUse
        Me.dvAttachDocs.InnerBorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.dvAttachDocs.InstanceID = 0
        Me.dvAttachDocs.IsAllowExternalUser = False
        Me.dvAttachDocs.IsAllowReadOnlyUser = False
        Me.dvAttachDocs.IsTriggeredByUser = False
        Me.dvAttachDocs.Name = "dvAttachDocs"
        Me.dvAttachDocs.ShowDynamicIndexUser = True
        Me.dvAttachDocs.ShowItemBorder = False
        Me.dvAttachDocs.ShowItemList = True
        Me.dvAttachDocs.ShowLinkButton = False
        Me.dvAttachDocs.ShowOnlyInitiator = False
        Me.dvAttachDocs.ShowSelectAll = False
        Me.dvAttachDocs.ShowWorkflowUser = True
        Me.dvAttachDocs.UserControlMode = dvAttachment.dvAttachment.BrowseMode.None
        Me.dvAttachDocs.UserID = Nothing
        Me.dvAttachDocs.WorkflowID = ""
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.Font = CType(resources.GetObject("LabelControl10.Appearance.Font"), System.Drawing.Font)
        Me.LabelControl10.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.LabelControl10.Appearance.Options.UseFont = True
        Me.LabelControl10.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.LabelControl10, "LabelControl10")
        Me.LabelControl10.Name = "LabelControl10"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.lblDueDt)
        Me.pnl1.Controls.Add(Me.LabelControl2)
        Me.pnl1.Controls.Add(Me.dtDueDt)
        Me.pnl1.Controls.Add(Me.LabelControl3)
        Me.pnl1.Controls.Add(Me.dvAttachParticipants)
        resources.ApplyResources(Me.pnl1, "pnl1")
        Me.pnl1.Name = "pnl1"
        '
        'lblDueDt
        '
        Me.lblDueDt.Appearance.Font = CType(resources.GetObject("lblDueDt.Appearance.Font"), System.Drawing.Font)
        Me.lblDueDt.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblDueDt, "lblDueDt")
        Me.lblDueDt.Name = "lblDueDt"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = CType(resources.GetObject("LabelControl2.Appearance.Font"), System.Drawing.Font)
        Me.LabelControl2.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.LabelControl2, "LabelControl2")
        Me.LabelControl2.Name = "LabelControl2"
        '
        'dtDueDt
        '
        resources.ApplyResources(Me.dtDueDt, "dtDueDt")
        Me.dtDueDt.Name = "dtDueDt"
        Me.dtDueDt.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.dtDueDt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("dtDueDt.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtDueDt.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("dtDueDt.Properties.CalendarTimeProperties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtDueDt.TabStop = False
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = CType(resources.GetObject("LabelControl3.Appearance.Font"), System.Drawing.Font)
        Me.LabelControl3.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.LabelControl3, "LabelControl3")
        Me.LabelControl3.Name = "LabelControl3"
        '
        'dvAttachParticipants
        '
        resources.ApplyResources(Me.dvAttachParticipants, "dvAttachParticipants")
        Me.dvAttachParticipants.AllowDelete = False
        Me.dvAttachParticipants.BackColor = System.Drawing.Color.Transparent
        Me.dvAttachParticipants.ConnectionString = ""
        Me.dvAttachParticipants.ControlUseAt = dvAttachment.dvAttachment.UseAt.WorkflowUse
        Me.dvAttachParticipants.InnerBorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.dvAttachParticipants.InstanceID = 0
        Me.dvAttachParticipants.IsAllowExternalUser = False
        Me.dvAttachParticipants.IsAllowReadOnlyUser = False
        Me.dvAttachParticipants.IsTriggeredByUser = False
        Me.dvAttachParticipants.Name = "dvAttachParticipants"
        Me.dvAttachParticipants.ShowDynamicIndexUser = False
        Me.dvAttachParticipants.ShowItemBorder = False
        Me.dvAttachParticipants.ShowItemList = True
        Me.dvAttachParticipants.ShowLinkButton = False
        Me.dvAttachParticipants.ShowOnlyInitiator = False
        Me.dvAttachParticipants.ShowSelectAll = False
        Me.dvAttachParticipants.ShowWorkflowUser = True
        Me.dvAttachParticipants.UserControlMode = dvAttachment.dvAttachment.BrowseMode.None
        Me.dvAttachParticipants.UserID = Nothing
        Me.dvAttachParticipants.WorkflowID = ""
        '
        'popupWFoptions
        '
        Me.popupWFoptions.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.miDelegate), New DevExpress.XtraBars.LinkPersistInfo(Me.miTakeOwnership), New DevExpress.XtraBars.LinkPersistInfo(Me.miPriority), New DevExpress.XtraBars.LinkPersistInfo(Me.miCancelWF), New DevExpress.XtraBars.LinkPersistInfo(Me.miDocList), New DevExpress.XtraBars.LinkPersistInfo(Me.miHistory), New DevExpress.XtraBars.LinkPersistInfo(Me.miInfo)})
        Me.popupWFoptions.Manager = Me.BarManager1
        Me.popupWFoptions.Name = "popupWFoptions"
        '
        'XtraScrollableControl1
        '
        Me.XtraScrollableControl1.Controls.Add(Me.grpProfile)
        Me.XtraScrollableControl1.Controls.Add(Me.pnlMain)
        resources.ApplyResources(Me.XtraScrollableControl1, "XtraScrollableControl1")
        Me.XtraScrollableControl1.Name = "XtraScrollableControl1"
        '
        'grpProfile
        '
        Me.grpProfile.AppearanceCaption.Font = CType(resources.GetObject("grpProfile.AppearanceCaption.Font"), System.Drawing.Font)
        Me.grpProfile.AppearanceCaption.Options.UseFont = True
        Me.grpProfile.AppearanceCaption.Options.UseTextOptions = True
        Me.grpProfile.AppearanceCaption.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        Me.grpProfile.AppearanceCaption.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.grpProfile.Controls.Add(Me.btnCancel)
        Me.grpProfile.Controls.Add(Me.btnSaveProfile)
        Me.grpProfile.Controls.Add(Me.ProfProp)
        Me.grpProfile.Controls.Add(Me.pnlDcomentProfiles)
        resources.ApplyResources(Me.grpProfile, "grpProfile")
        Me.grpProfile.Name = "grpProfile"
        '
        'btnCancel
        '
        Me.btnCancel.ImageOptions.Image = CType(resources.GetObject("btnCancel.ImageOptions.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'btnSaveProfile
        '
        Me.btnSaveProfile.ImageOptions.Image = CType(resources.GetObject("btnSaveProfile.ImageOptions.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.btnSaveProfile, "btnSaveProfile")
        Me.btnSaveProfile.Name = "btnSaveProfile"
        '
        'ProfProp
        '
        Me.ProfProp.AddMinusCol_Not_Tabstop = True
        Me.ProfProp.AllowEdit = False
        Me.ProfProp.AutoFillInheritedProps = False
        Me.ProfProp.blnFoldrProf = True
        Me.ProfProp.ConString = ""
        Me.ProfProp.Default_ProfileID = Nothing
        Me.ProfProp.Desc = Nothing
        resources.ApplyResources(Me.ProfProp, "ProfProp")
        Me.ProfProp.DyanmicProp = False
        Me.ProfProp.DynamicFileName = False
        Me.ProfProp.DynamicFillingMode = ProfileProperty.ProfileProperty.FillingMode.AutoFillMode
        Me.ProfProp.FileName = Nothing
        Me.ProfProp.FilenamePath = Nothing
        Me.ProfProp.FillAllAvailableProfiles = False
        Me.ProfProp.FlagID = CType(0, Short)
        Me.ProfProp.FolderNamePath = Nothing
        Me.ProfProp.FolderPath = Nothing
        Me.ProfProp.GridBorerStyle = False
        Me.ProfProp.IsLinkFile = False
        Me.ProfProp.Mandatory_indexes = CType(resources.GetObject("ProfProp.Mandatory_indexes"), System.Collections.ArrayList)
        Me.ProfProp.Name = "ProfProp"
        Me.ProfProp.Notes = Nothing
        Me.ProfProp.OCR = 0
        Me.ProfProp.parentid = Nothing
        Me.ProfProp.ProfileId = Nothing
        Me.ProfProp.ProfProLostfocus = False
        Me.ProfProp.RightPanelProfile = False
        Me.ProfProp.ScaleFactor = 1.0R
        Me.ProfProp.Sectionid = Nothing
        Me.ProfProp.Show_lkpProfile = False
        Me.ProfProp.Show_profile_link = True
        Me.ProfProp.ShowOnlyMandatoryRows = False
        Me.ProfProp.struseremail = Nothing
        Me.ProfProp.struserfullname = Nothing
        Me.ProfProp.strUserID = Nothing
        Me.ProfProp.strusername = Nothing
        Me.ProfProp.WFID = Nothing
        '
        'pnlDcomentProfiles
        '
        resources.ApplyResources(Me.pnlDcomentProfiles, "pnlDcomentProfiles")
        Me.pnlDcomentProfiles.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlDcomentProfiles.Appearance.Options.UseBackColor = True
        Me.pnlDcomentProfiles.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlDcomentProfiles.Controls.Add(Me.cmdEditProfile)
        Me.pnlDcomentProfiles.Name = "pnlDcomentProfiles"
        '
        'cmdEditProfile
        '
        Me.cmdEditProfile.AllowFocus = False
        Me.cmdEditProfile.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditProfile.Appearance.BackColor2 = CType(resources.GetObject("cmdEditProfile.Appearance.BackColor2"), System.Drawing.Color)
        Me.cmdEditProfile.Appearance.Font = CType(resources.GetObject("cmdEditProfile.Appearance.Font"), System.Drawing.Font)
        Me.cmdEditProfile.Appearance.Options.UseBackColor = True
        Me.cmdEditProfile.Appearance.Options.UseFont = True
        Me.cmdEditProfile.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmdEditProfile.ImageOptions.Image = CType(resources.GetObject("cmdEditProfile.ImageOptions.Image"), System.Drawing.Image)
        Me.cmdEditProfile.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        resources.ApplyResources(Me.cmdEditProfile, "cmdEditProfile")
        Me.cmdEditProfile.Name = "cmdEditProfile"
        '
        'popupDoc
        '
        Me.popupDoc.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.miView), New DevExpress.XtraBars.LinkPersistInfo(Me.miOpenwith), New DevExpress.XtraBars.LinkPersistInfo(Me.popupOpenLoc), New DevExpress.XtraBars.LinkPersistInfo(Me.miSignDoc, True), New DevExpress.XtraBars.LinkPersistInfo(Me.miEditInMelranex, True), New DevExpress.XtraBars.LinkPersistInfo(Me.miCheckIN, True), New DevExpress.XtraBars.LinkPersistInfo(Me.miCheckOut), New DevExpress.XtraBars.LinkPersistInfo(Me.miUndoCheckOut), New DevExpress.XtraBars.LinkPersistInfo(Me.miRefresh, True), New DevExpress.XtraBars.LinkPersistInfo(Me.miProperty, True)})
        Me.popupDoc.Manager = Me.BarManager1
        Me.popupDoc.Name = "popupDoc"
        '
        'SpellChecker1
        '
        Me.SpellChecker1.ParentContainer = Me
        '
        'frmWFProcessEx
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.XtraScrollableControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWFProcessEx"
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlDropDown.ResumeLayout(False)
        Me.pnlDropDown.PerformLayout()
        CType(Me.cmbAction.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl4.ResumeLayout(False)
        Me.pnl4.PerformLayout()
        CType(Me.txtUserComments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl3.ResumeLayout(False)
        Me.pnl3.PerformLayout()
        Me.pnlDocument.ResumeLayout(False)
        Me.pnlDocument.PerformLayout()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl1.ResumeLayout(False)
        Me.pnl1.PerformLayout()
        CType(Me.dtDueDt.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDueDt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupWFoptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraScrollableControl1.ResumeLayout(False)
        CType(Me.grpProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProfile.ResumeLayout(False)
        CType(Me.pnlDcomentProfiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDcomentProfiles.ResumeLayout(False)
        CType(Me.popupDoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents dvAttachParticipants As dvAttachment.dvAttachment
    Friend WithEvents dtDueDt As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPrevComments As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtUserComments As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents dvAttachDocs As dvAttachment.dvAttachment
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents dvAttachRefDoc As dvAttachment.dvAttachment
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lnkAllComments As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents pnl4 As System.Windows.Forms.Panel
    Friend WithEvents pnl3 As System.Windows.Forms.Panel
    Friend WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlDocument As System.Windows.Forms.Panel
    Friend WithEvents XtraScrollableControl1 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents grpProfile As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSaveProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ProfProp As ProfileProperty.ProfileProperty
    Friend WithEvents pnlDcomentProfiles As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdEditProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlDropDown As System.Windows.Forms.Panel
    Friend WithEvents cmbAction As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDueDt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnDrodownSubmit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents imgMenu As DevExpress.Utils.ImageCollection
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents miView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miOpenwith As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miCheckIN As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miCheckOut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miUndoCheckOut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miProperty As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupOpenLoc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miSignDoc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miFromDV As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miFromLC As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miEditInMelranex As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupDoc As DevExpress.XtraBars.PopupMenu
    Friend WithEvents miDelegate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miTakeOwnership As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miPriority As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miCancelWF As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miDocList As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miHistory As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popupWFoptions As DevExpress.XtraBars.PopupMenu
    Friend WithEvents miInfo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents SpellChecker1 As DevExpress.XtraSpellChecker.SpellChecker
End Class
