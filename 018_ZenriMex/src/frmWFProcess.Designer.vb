Partial Class frmWFProcess
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWFProcess))
        Dim OptionsSpelling1 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling2 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlMain = New DevExpress.XtraEditors.PanelControl()
        Me.dtDueDt = New DevExpress.XtraEditors.DateEdit()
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
        Me.cmbUser = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.chkDelegate = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlNextAction = New DevExpress.XtraEditors.GroupControl()
        Me.btnAttach = New DevExpress.XtraEditors.DropDownButton()
        Me.popupBrowse = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.imglst = New DevExpress.Utils.ImageCollection(Me.components)
        Me.lblNextStepParticipant = New DevExpress.XtraEditors.LabelControl()
        Me.dvAttachNextParticipants = New dvAttachment.dvAttachment()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.pnlRadio = New System.Windows.Forms.Panel()
        Me.rdAction = New DevExpress.XtraEditors.RadioGroup()
        Me.ToolTipController2 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.pnlDropDown = New System.Windows.Forms.Panel()
        Me.cmbAction = New DevExpress.XtraEditors.LookUpEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.pnlCheckBox = New System.Windows.Forms.Panel()
        Me.chkAction = New DevExpress.XtraEditors.CheckEdit()
        Me.dvNextActionDocs = New dvAttachment.dvAttachment()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtComments = New DevExpress.XtraEditors.MemoEdit()
        Me.lbDocuments = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.gdNotes = New DevExpress.XtraGrid.GridControl()
        Me.gvNotes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.dvAttachDocs = New dvAttachment.dvAttachment()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.dvAttachRefDoc = New dvAttachment.dvAttachment()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.txtStepInstructions = New DevExpress.XtraEditors.MemoEdit()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.dvAttachParticipants = New dvAttachment.dvAttachment()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.popupDoc = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.ImgUser = New DevExpress.Utils.ImageCollection(Me.components)
        Me.chkTakeOwnership = New DevExpress.XtraEditors.CheckEdit()
        Me.ToolTipController3 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.SpellChecker1 = New DevExpress.XtraSpellChecker.SpellChecker(Me.components)
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.dtDueDt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDueDt.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDelegate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlNextAction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNextAction.SuspendLayout()
        CType(Me.popupBrowse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imglst, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRadio.SuspendLayout()
        CType(Me.rdAction.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDropDown.SuspendLayout()
        CType(Me.cmbAction.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCheckBox.SuspendLayout()
        CType(Me.chkAction.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtComments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStepInstructions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTakeOwnership.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.Name = "btnSave"
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.dtDueDt)
        Me.pnlMain.Controls.Add(Me.cmbUser)
        Me.pnlMain.Controls.Add(Me.chkDelegate)
        Me.pnlMain.Controls.Add(Me.pnlNextAction)
        Me.pnlMain.Controls.Add(Me.lbDocuments)
        Me.pnlMain.Controls.Add(Me.gdNotes)
        Me.pnlMain.Controls.Add(Me.dvAttachDocs)
        Me.pnlMain.Controls.Add(Me.LabelControl10)
        Me.pnlMain.Controls.Add(Me.LabelControl8)
        Me.pnlMain.Controls.Add(Me.dvAttachRefDoc)
        Me.pnlMain.Controls.Add(Me.LabelControl9)
        Me.pnlMain.Controls.Add(Me.LabelControl3)
        Me.pnlMain.Controls.Add(Me.txtStepInstructions)
        Me.pnlMain.Controls.Add(Me.LabelControl5)
        Me.pnlMain.Controls.Add(Me.dvAttachParticipants)
        Me.pnlMain.Controls.Add(Me.LabelControl2)
        resources.ApplyResources(Me.pnlMain, "pnlMain")
        Me.pnlMain.Name = "pnlMain"
        '
        'dtDueDt
        '
        resources.ApplyResources(Me.dtDueDt, "dtDueDt")
        Me.dtDueDt.MenuManager = Me.BarManager1
        Me.dtDueDt.Name = "dtDueDt"
        Me.dtDueDt.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.dtDueDt.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("dtDueDt.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtDueDt.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("dtDueDt.Properties.CalendarTimeProperties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtDueDt.TabStop = False
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.imgMenu
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.miView, Me.miOpenwith, Me.miCheckIN, Me.miCheckOut, Me.miUndoCheckOut, Me.miProperty, Me.popupOpenLoc, Me.miSignDoc, Me.miFromDV, Me.miFromLC, Me.miRefresh, Me.miEditInMelranex})
        Me.BarManager1.MaxItemId = 12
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
        Me.imgMenu.InsertGalleryImage("suggestion_16x16.png", "images/support/suggestion_16x16.png", DevExpress.Images.ImageResourceCache.[Default].GetImage("images/support/suggestion_16x16.png"), 11)
        Me.imgMenu.Images.SetKeyName(11, "suggestion_16x16.png")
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
        'cmbUser
        '
        resources.ApplyResources(Me.cmbUser, "cmbUser")
        Me.cmbUser.Name = "cmbUser"
        Me.cmbUser.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbUser.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        '
        'chkDelegate
        '
        resources.ApplyResources(Me.chkDelegate, "chkDelegate")
        Me.chkDelegate.MenuManager = Me.BarManager1
        Me.chkDelegate.Name = "chkDelegate"
        Me.chkDelegate.Properties.Caption = resources.GetString("chkDelegate.Properties.Caption")
        '
        'pnlNextAction
        '
        Me.pnlNextAction.Controls.Add(Me.btnAttach)
        Me.pnlNextAction.Controls.Add(Me.lblNextStepParticipant)
        Me.pnlNextAction.Controls.Add(Me.dvAttachNextParticipants)
        Me.pnlNextAction.Controls.Add(Me.LabelControl7)
        Me.pnlNextAction.Controls.Add(Me.pnlRadio)
        Me.pnlNextAction.Controls.Add(Me.pnlDropDown)
        Me.pnlNextAction.Controls.Add(Me.pnlCheckBox)
        Me.pnlNextAction.Controls.Add(Me.dvNextActionDocs)
        Me.pnlNextAction.Controls.Add(Me.LabelControl1)
        Me.pnlNextAction.Controls.Add(Me.txtComments)
        resources.ApplyResources(Me.pnlNextAction, "pnlNextAction")
        Me.pnlNextAction.Name = "pnlNextAction"
        '
        'btnAttach
        '
        Me.btnAttach.DropDownControl = Me.popupBrowse
        resources.ApplyResources(Me.btnAttach, "btnAttach")
        Me.btnAttach.ImageOptions.ImageIndex = CType(resources.GetObject("btnAttach.ImageOptions.ImageIndex"), Integer)
        Me.btnAttach.ImageOptions.ImageList = Me.imglst
        Me.btnAttach.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnAttach.MenuManager = Me.BarManager1
        Me.btnAttach.Name = "btnAttach"
        '
        'popupBrowse
        '
        Me.popupBrowse.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.miFromDV), New DevExpress.XtraBars.LinkPersistInfo(Me.miFromLC, True)})
        Me.popupBrowse.Manager = Me.BarManager1
        Me.popupBrowse.Name = "popupBrowse"
        '
        'imglst
        '
        Me.imglst.ImageStream = CType(resources.GetObject("imglst.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        '
        'lblNextStepParticipant
        '
        Me.lblNextStepParticipant.Appearance.Font = CType(resources.GetObject("lblNextStepParticipant.Appearance.Font"), System.Drawing.Font)
        Me.lblNextStepParticipant.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblNextStepParticipant, "lblNextStepParticipant")
        Me.lblNextStepParticipant.Name = "lblNextStepParticipant"
        '
        'dvAttachNextParticipants
        '
        resources.ApplyResources(Me.dvAttachNextParticipants, "dvAttachNextParticipants")
        Me.dvAttachNextParticipants.AllowDelete = False
        Me.dvAttachNextParticipants.BackColor = System.Drawing.Color.Transparent
        Me.dvAttachNextParticipants.ConnectionString = ""
        Me.dvAttachNextParticipants.ControlUseAt = dvAttachment.dvAttachment.UseAt.WorkflowProcess
        Me.dvAttachNextParticipants.InnerBorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.dvAttachNextParticipants.InstanceID = 0
        Me.dvAttachNextParticipants.IsAllowExternalUser = False
        Me.dvAttachNextParticipants.IsAllowReadOnlyUser = False
        Me.dvAttachNextParticipants.IsTriggeredByUser = False
        Me.dvAttachNextParticipants.Name = "dvAttachNextParticipants"
        Me.dvAttachNextParticipants.ShowDynamicIndexUser = True
        Me.dvAttachNextParticipants.ShowItemBorder = False
        Me.dvAttachNextParticipants.ShowItemList = True
        Me.dvAttachNextParticipants.ShowLinkButton = True
        Me.dvAttachNextParticipants.ShowOnlyInitiator = False
        Me.dvAttachNextParticipants.ShowSelectAll = False
        Me.dvAttachNextParticipants.ShowWorkflowUser = True
        Me.dvAttachNextParticipants.UserControlMode = dvAttachment.dvAttachment.BrowseMode.Workflow
        Me.dvAttachNextParticipants.UserID = Nothing
        Me.dvAttachNextParticipants.WorkflowID = ""
        '
        'LabelControl7
        '
        resources.ApplyResources(Me.LabelControl7, "LabelControl7")
        Me.LabelControl7.Name = "LabelControl7"
        '
        'pnlRadio
        '
        Me.pnlRadio.Controls.Add(Me.rdAction)
        resources.ApplyResources(Me.pnlRadio, "pnlRadio")
        Me.pnlRadio.Name = "pnlRadio"
        '
        'rdAction
        '
        resources.ApplyResources(Me.rdAction, "rdAction")
        Me.rdAction.Name = "rdAction"
        Me.rdAction.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdAction.Properties.Appearance.Options.UseBackColor = True
        Me.rdAction.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdAction.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdAction.Properties.Items"), resources.GetString("rdAction.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdAction.Properties.Items2"), resources.GetString("rdAction.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdAction.Properties.Items4"), resources.GetString("rdAction.Properties.Items5"))})
        Me.rdAction.ToolTipController = Me.ToolTipController2
        '
        'pnlDropDown
        '
        Me.pnlDropDown.Controls.Add(Me.cmbAction)
        Me.pnlDropDown.Controls.Add(Me.LabelControl4)
        resources.ApplyResources(Me.pnlDropDown, "pnlDropDown")
        Me.pnlDropDown.Name = "pnlDropDown"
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
        'pnlCheckBox
        '
        Me.pnlCheckBox.Controls.Add(Me.chkAction)
        resources.ApplyResources(Me.pnlCheckBox, "pnlCheckBox")
        Me.pnlCheckBox.Name = "pnlCheckBox"
        '
        'chkAction
        '
        resources.ApplyResources(Me.chkAction, "chkAction")
        Me.chkAction.Name = "chkAction"
        Me.chkAction.Properties.Caption = resources.GetString("chkAction.Properties.Caption")
        '
        'dvNextActionDocs
        '
        resources.ApplyResources(Me.dvNextActionDocs, "dvNextActionDocs")
        Me.dvNextActionDocs.AllowDelete = False
        Me.dvNextActionDocs.BackColor = System.Drawing.Color.Transparent
        Me.dvNextActionDocs.ConnectionString = ""
        Me.dvNextActionDocs.ControlUseAt = dvAttachment.dvAttachment.UseAt.WorkflowProcess
        Me.dvNextActionDocs.InnerBorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.dvNextActionDocs.InstanceID = 0
        Me.dvNextActionDocs.IsAllowExternalUser = False
        Me.dvNextActionDocs.IsAllowReadOnlyUser = False
        Me.dvNextActionDocs.IsTriggeredByUser = False
        Me.dvNextActionDocs.Name = "dvNextActionDocs"
        Me.dvNextActionDocs.ShowDynamicIndexUser = True
        Me.dvNextActionDocs.ShowItemBorder = False
        Me.dvNextActionDocs.ShowItemList = True
        Me.dvNextActionDocs.ShowLinkButton = False
        Me.dvNextActionDocs.ShowOnlyInitiator = False
        Me.dvNextActionDocs.ShowSelectAll = False
        Me.dvNextActionDocs.ShowWorkflowUser = True
        Me.dvNextActionDocs.UserControlMode = dvAttachment.dvAttachment.BrowseMode.None
        Me.dvNextActionDocs.UserID = Nothing
        Me.dvNextActionDocs.WorkflowID = ""
        '
        'LabelControl1
        '
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'txtComments
        '
        resources.ApplyResources(Me.txtComments, "txtComments")
        Me.txtComments.MenuManager = Me.BarManager1
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtComments, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtComments, OptionsSpelling1)
        '
        'lbDocuments
        '
        Me.lbDocuments.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbDocuments.Appearance.Options.UseBackColor = True
        Me.lbDocuments.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lbDocuments, "lbDocuments")
        Me.lbDocuments.Name = "lbDocuments"
        '
        'gdNotes
        '
        Me.gdNotes.EmbeddedNavigator.Margin = CType(resources.GetObject("gdNotes.EmbeddedNavigator.Margin"), System.Windows.Forms.Padding)
        resources.ApplyResources(Me.gdNotes, "gdNotes")
        Me.gdNotes.MainView = Me.gvNotes
        Me.gdNotes.Name = "gdNotes"
        Me.gdNotes.ToolTipController = Me.ToolTipController1
        Me.gdNotes.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvNotes})
        '
        'gvNotes
        '
        Me.gvNotes.Appearance.Preview.Options.UseTextOptions = True
        Me.gvNotes.Appearance.Preview.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.gvNotes.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
        Me.gvNotes.GridControl = Me.gdNotes
        Me.gvNotes.Name = "gvNotes"
        Me.gvNotes.OptionsBehavior.Editable = False
        Me.gvNotes.OptionsHint.ShowCellHints = False
        Me.gvNotes.OptionsNavigation.UseTabKey = False
        Me.gvNotes.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvNotes.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvNotes.OptionsView.ShowColumnHeaders = False
        Me.gvNotes.OptionsView.ShowGroupPanel = False
        Me.gvNotes.OptionsView.ShowIndicator = False
        Me.gvNotes.OptionsView.ShowPreview = True
        Me.gvNotes.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvNotes.PreviewLineCount = 1
        '
        'dvAttachDocs
        '
        resources.ApplyResources(Me.dvAttachDocs, "dvAttachDocs")
        Me.dvAttachDocs.AllowDelete = False
        Me.dvAttachDocs.BackColor = System.Drawing.Color.Transparent
        Me.dvAttachDocs.ConnectionString = ""
        Me.dvAttachDocs.ControlUseAt = dvAttachment.dvAttachment.UseAt.WorkflowProcess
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
        Me.dvAttachDocs.UserControlMode = dvAttachment.dvAttachment.BrowseMode.Normal
        Me.dvAttachDocs.UserID = Nothing
        Me.dvAttachDocs.WorkflowID = ""
        '
        'LabelControl10
        '
        resources.ApplyResources(Me.LabelControl10, "LabelControl10")
        Me.LabelControl10.Name = "LabelControl10"
        '
        'LabelControl8
        '
        resources.ApplyResources(Me.LabelControl8, "LabelControl8")
        Me.LabelControl8.Name = "LabelControl8"
        '
        'dvAttachRefDoc
        '
        resources.ApplyResources(Me.dvAttachRefDoc, "dvAttachRefDoc")
        Me.dvAttachRefDoc.AllowDelete = False
        Me.dvAttachRefDoc.BackColor = System.Drawing.Color.Transparent
        Me.dvAttachRefDoc.ConnectionString = ""
        Me.dvAttachRefDoc.ControlUseAt = dvAttachment.dvAttachment.UseAt.WorkflowProcess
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
        Me.dvAttachRefDoc.UserControlMode = dvAttachment.dvAttachment.BrowseMode.Normal
        Me.dvAttachRefDoc.UserID = Nothing
        Me.dvAttachRefDoc.WorkflowID = ""
        '
        'LabelControl9
        '
        resources.ApplyResources(Me.LabelControl9, "LabelControl9")
        Me.LabelControl9.Name = "LabelControl9"
        '
        'LabelControl3
        '
        resources.ApplyResources(Me.LabelControl3, "LabelControl3")
        Me.LabelControl3.Name = "LabelControl3"
        '
        'txtStepInstructions
        '
        resources.ApplyResources(Me.txtStepInstructions, "txtStepInstructions")
        Me.txtStepInstructions.Name = "txtStepInstructions"
        Me.txtStepInstructions.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtStepInstructions.Properties.ReadOnly = True
        Me.txtStepInstructions.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtStepInstructions, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtStepInstructions, OptionsSpelling2)
        '
        'LabelControl5
        '
        resources.ApplyResources(Me.LabelControl5, "LabelControl5")
        Me.LabelControl5.Name = "LabelControl5"
        '
        'dvAttachParticipants
        '
        resources.ApplyResources(Me.dvAttachParticipants, "dvAttachParticipants")
        Me.dvAttachParticipants.AllowDelete = False
        Me.dvAttachParticipants.BackColor = System.Drawing.Color.Transparent
        Me.dvAttachParticipants.ConnectionString = ""
        Me.dvAttachParticipants.ControlUseAt = dvAttachment.dvAttachment.UseAt.WorkflowProcess
        Me.dvAttachParticipants.InnerBorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.dvAttachParticipants.InstanceID = 0
        Me.dvAttachParticipants.IsAllowExternalUser = False
        Me.dvAttachParticipants.IsAllowReadOnlyUser = False
        Me.dvAttachParticipants.IsTriggeredByUser = False
        Me.dvAttachParticipants.Name = "dvAttachParticipants"
        Me.dvAttachParticipants.ShowDynamicIndexUser = True
        Me.dvAttachParticipants.ShowItemBorder = False
        Me.dvAttachParticipants.ShowItemList = True
        Me.dvAttachParticipants.ShowLinkButton = False
        Me.dvAttachParticipants.ShowOnlyInitiator = False
        Me.dvAttachParticipants.ShowSelectAll = False
        Me.dvAttachParticipants.ShowWorkflowUser = True
        Me.dvAttachParticipants.UserControlMode = dvAttachment.dvAttachment.BrowseMode.Normal
        Me.dvAttachParticipants.UserID = Nothing
        Me.dvAttachParticipants.WorkflowID = ""
        '
        'LabelControl2
        '
        resources.ApplyResources(Me.LabelControl2, "LabelControl2")
        Me.LabelControl2.Name = "LabelControl2"
        '
        'popupDoc
        '
        Me.popupDoc.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.miView), New DevExpress.XtraBars.LinkPersistInfo(Me.miOpenwith), New DevExpress.XtraBars.LinkPersistInfo(Me.popupOpenLoc), New DevExpress.XtraBars.LinkPersistInfo(Me.miSignDoc, True), New DevExpress.XtraBars.LinkPersistInfo(Me.miEditInMelranex, True), New DevExpress.XtraBars.LinkPersistInfo(Me.miCheckIN, True), New DevExpress.XtraBars.LinkPersistInfo(Me.miCheckOut), New DevExpress.XtraBars.LinkPersistInfo(Me.miUndoCheckOut), New DevExpress.XtraBars.LinkPersistInfo(Me.miRefresh, True), New DevExpress.XtraBars.LinkPersistInfo(Me.miProperty, True)})
        Me.popupDoc.Manager = Me.BarManager1
        Me.popupDoc.Name = "popupDoc"
        '
        'ImgUser
        '
        Me.ImgUser.ImageStream = CType(resources.GetObject("ImgUser.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImgUser.Images.SetKeyName(0, "user.png")
        Me.ImgUser.Images.SetKeyName(1, "group_1.png")
        '
        'chkTakeOwnership
        '
        resources.ApplyResources(Me.chkTakeOwnership, "chkTakeOwnership")
        Me.chkTakeOwnership.MenuManager = Me.BarManager1
        Me.chkTakeOwnership.Name = "chkTakeOwnership"
        Me.chkTakeOwnership.Properties.Caption = resources.GetString("chkTakeOwnership.Properties.Caption")
        '
        'ToolTipController3
        '
        Me.ToolTipController3.Appearance.BorderColor = System.Drawing.Color.Yellow
        Me.ToolTipController3.Appearance.Options.UseBorderColor = True
        Me.ToolTipController3.AutoPopDelay = 600000
        Me.ToolTipController3.CloseOnClick = DevExpress.Utils.DefaultBoolean.[True]
        Me.ToolTipController3.ImageList = Me.imgMenu
        Me.ToolTipController3.Rounded = True
        Me.ToolTipController3.ToolTipStyle = DevExpress.Utils.ToolTipStyle.WindowsXP
        '
        'SpellChecker1
        '
        Me.SpellChecker1.ParentContainer = Me
        '
        'frmWFProcess
        '
        Me.AcceptButton = Me.btnSave
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.chkTakeOwnership)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWFProcess"
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        CType(Me.dtDueDt.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDueDt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDelegate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlNextAction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNextAction.ResumeLayout(False)
        Me.pnlNextAction.PerformLayout()
        CType(Me.popupBrowse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imglst, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRadio.ResumeLayout(False)
        CType(Me.rdAction.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDropDown.ResumeLayout(False)
        Me.pnlDropDown.PerformLayout()
        CType(Me.cmbAction.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCheckBox.ResumeLayout(False)
        CType(Me.chkAction.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtComments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStepInstructions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupDoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTakeOwnership.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
