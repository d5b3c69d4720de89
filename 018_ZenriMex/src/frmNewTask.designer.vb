Imports DevExpress.XtraNavBar
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Partial Class frmNewTask
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNewTask))
        Dim OptionsSpelling1 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling2 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Dim OptionsSpelling3 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Me.gbxTaskProperties = New DevExpress.XtraEditors.GroupControl()
        Me.gdIcon = New DevExpress.XtraGrid.GridControl()
        Me.layoutIcon = New DevExpress.XtraGrid.Views.Layout.LayoutView()
        Me.layoutIconCard = New DevExpress.XtraGrid.Views.Layout.LayoutViewCard()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.lblAssignby = New DevExpress.XtraEditors.LabelControl()
        Me.lnkAddDoc = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.pnlTaskAssignee = New DevExpress.XtraEditors.PanelControl()
        Me.rbtnPriority1 = New DevExpress.XtraEditors.LabelControl()
        Me.dtpDueDate1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtTaskTitle1 = New DevExpress.XtraEditors.MemoEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.pnlTaskAssignor = New DevExpress.XtraEditors.PanelControl()
        Me.txtTaskTitle = New DevExpress.XtraEditors.MemoEdit()
        Me.lblPriority = New DevExpress.XtraEditors.LabelControl()
        Me.rbtnPriority = New DevExpress.XtraEditors.RadioGroup()
        Me.dtpDueDate = New DevExpress.XtraEditors.DateEdit()
        Me.lblDueDate = New DevExpress.XtraEditors.LabelControl()
        Me.lblTaskTitle = New DevExpress.XtraEditors.LabelControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.miOpen = New DevExpress.XtraBars.BarButtonItem()
        Me.miCheckOut = New DevExpress.XtraBars.BarButtonItem()
        Me.miCheckIn = New DevExpress.XtraBars.BarButtonItem()
        Me.miRequestCheckIn = New DevExpress.XtraBars.BarButtonItem()
        Me.btnRemove = New DevExpress.XtraBars.BarButtonItem()
        Me.miSignDoc = New DevExpress.XtraBars.BarButtonItem()
        Me.miUndoCheckOut = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.miOpenLocation = New DevExpress.XtraBars.BarButtonItem()
        Me.popupDocuments = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.gbxReminder = New DevExpress.XtraEditors.GroupControl()
        Me.pnlReminder = New DevExpress.XtraEditors.PanelControl()
        Me.dtpReminderTime = New DevExpress.XtraEditors.TimeEdit()
        Me.lblTime = New DevExpress.XtraEditors.LabelControl()
        Me.lblReminderDate = New DevExpress.XtraEditors.LabelControl()
        Me.dtpReminderDate = New DevExpress.XtraEditors.DateEdit()
        Me.cbxReminder = New DevExpress.XtraEditors.CheckEdit()
        Me.gbxTaskRecurrence = New DevExpress.XtraEditors.GroupControl()
        Me.cbxRepeatTask = New DevExpress.XtraEditors.CheckEdit()
        Me.rbtnTaskRecurrence = New DevExpress.XtraEditors.RadioGroup()
        Me.gbxTaskAllocation = New DevExpress.XtraEditors.GroupControl()
        Me.cmdRemoveAllMembers = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdRemoveMember = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdAddMember = New DevExpress.XtraEditors.SimpleButton()
        Me.clbUsers = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.lbTaskMembers = New DevExpress.XtraEditors.ListBoxControl()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.rbtnUsers = New DevExpress.XtraEditors.RadioGroup()
        Me.lblEditMembers = New System.Windows.Forms.LinkLabel()
        Me.lbUsers = New DevExpress.XtraEditors.ListBoxControl()
        Me.cmdAddAllMembers = New DevExpress.XtraEditors.SimpleButton()
        Me.gbxNotesEvents = New DevExpress.XtraEditors.GroupControl()
        Me.pictNotesExpand = New DevExpress.XtraEditors.PictureEdit()
        Me.gdNotes = New DevExpress.XtraGrid.GridControl()
        Me.gvNotes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton()
        Me.chkMarkDonePersonal = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlTask = New DevExpress.XtraEditors.PanelControl()
        Me.pnlReminaderMain = New DevExpress.XtraEditors.PanelControl()
        Me.pnlRecc = New DevExpress.XtraEditors.PanelControl()
        Me.pnlAlloc = New DevExpress.XtraEditors.PanelControl()
        Me.grpNextAction = New DevExpress.XtraEditors.GroupControl()
        Me.chkForwardTo = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMarkDone = New DevExpress.XtraEditors.CheckEdit()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.txtForwardedNote = New DevExpress.XtraEditors.MemoEdit()
        Me.cmbForwardUser = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.pnlNotes = New DevExpress.XtraEditors.PanelControl()
        Me.pnlButton = New DevExpress.XtraEditors.PanelControl()
        Me.btnAddnotes = New DevExpress.XtraEditors.SimpleButton()
        Me.SpellChecker1 = New DevExpress.XtraSpellChecker.SpellChecker(Me.components)
        CType(Me.gbxTaskProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxTaskProperties.SuspendLayout()
        CType(Me.gdIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutIconCard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lnkAddDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTaskAssignee, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTaskAssignee.SuspendLayout()
        CType(Me.txtTaskTitle1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTaskAssignor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTaskAssignor.SuspendLayout()
        CType(Me.txtTaskTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbtnPriority.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDueDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDueDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxReminder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxReminder.SuspendLayout()
        CType(Me.pnlReminder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlReminder.SuspendLayout()
        CType(Me.dtpReminderTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpReminderDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpReminderDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxReminder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxTaskRecurrence, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxTaskRecurrence.SuspendLayout()
        CType(Me.cbxRepeatTask.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbtnTaskRecurrence.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxTaskAllocation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxTaskAllocation.SuspendLayout()
        CType(Me.clbUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbTaskMembers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.rbtnUsers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxNotesEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxNotesEvents.SuspendLayout()
        CType(Me.pictNotesExpand.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMarkDonePersonal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlTask, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTask.SuspendLayout()
        CType(Me.pnlReminaderMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlReminaderMain.SuspendLayout()
        CType(Me.pnlRecc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRecc.SuspendLayout()
        CType(Me.pnlAlloc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAlloc.SuspendLayout()
        CType(Me.grpNextAction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpNextAction.SuspendLayout()
        CType(Me.chkForwardTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMarkDone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.txtForwardedNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbForwardUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNotes.SuspendLayout()
        CType(Me.pnlButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbxTaskProperties
        '
        Me.gbxTaskProperties.AllowHtmlText = True
        Me.gbxTaskProperties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.gbxTaskProperties.Controls.Add(Me.gdIcon)
        Me.gbxTaskProperties.Controls.Add(Me.lblAssignby)
        Me.gbxTaskProperties.Controls.Add(Me.lnkAddDoc)
        Me.gbxTaskProperties.Controls.Add(Me.LabelControl4)
        Me.gbxTaskProperties.Controls.Add(Me.pnlTaskAssignee)
        Me.gbxTaskProperties.Controls.Add(Me.pnlTaskAssignor)
        resources.ApplyResources(Me.gbxTaskProperties, "gbxTaskProperties")
        Me.gbxTaskProperties.Name = "gbxTaskProperties"
        '
        'gdIcon
        '
        Me.gdIcon.EmbeddedNavigator.Margin = CType(resources.GetObject("gdIcon.EmbeddedNavigator.Margin"), System.Windows.Forms.Padding)
        resources.ApplyResources(Me.gdIcon, "gdIcon")
        Me.gdIcon.MainView = Me.layoutIcon
        Me.gdIcon.Name = "gdIcon"
        Me.gdIcon.TabStop = False
        Me.gdIcon.ToolTipController = Me.ToolTipController1
        Me.gdIcon.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.layoutIcon})
        '
        'layoutIcon
        '
        Me.layoutIcon.ActiveFilterEnabled = False
        Me.layoutIcon.Appearance.Card.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.layoutIcon.Appearance.Card.Options.UseBackColor = True
        Me.layoutIcon.Appearance.FieldValue.BackColor = System.Drawing.Color.Transparent
        Me.layoutIcon.Appearance.FieldValue.Options.UseBackColor = True
        Me.layoutIcon.Appearance.ViewBackground.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.layoutIcon.Appearance.ViewBackground.Options.UseBackColor = True
        Me.layoutIcon.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.layoutIcon.CardHorzInterval = 0
        Me.layoutIcon.CardMinSize = New System.Drawing.Size(16, 16)
        Me.layoutIcon.CardVertInterval = 0
        Me.layoutIcon.DetailHeight = 50
        Me.layoutIcon.GridControl = Me.gdIcon
        Me.layoutIcon.Name = "layoutIcon"
        Me.layoutIcon.OptionsBehavior.ScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
        Me.layoutIcon.OptionsCustomization.AllowFilter = False
        Me.layoutIcon.OptionsCustomization.AllowSort = False
        Me.layoutIcon.OptionsHeaderPanel.ShowCustomizeButton = False
        Me.layoutIcon.OptionsHeaderPanel.ShowPanButton = False
        Me.layoutIcon.OptionsMultiRecordMode.MultiRowScrollBarOrientation = DevExpress.XtraGrid.Views.Layout.ScrollBarOrientation.Horizontal
        Me.layoutIcon.OptionsSelection.MultiSelect = True
        Me.layoutIcon.OptionsView.AllowHotTrackFields = False
        Me.layoutIcon.OptionsView.CardArrangeRule = DevExpress.XtraGrid.Views.Layout.LayoutCardArrangeRule.AllowPartialCards
        Me.layoutIcon.OptionsView.ContentAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.layoutIcon.OptionsView.ShowCardCaption = False
        Me.layoutIcon.OptionsView.ShowCardExpandButton = False
        Me.layoutIcon.OptionsView.ShowCardLines = False
        Me.layoutIcon.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.layoutIcon.OptionsView.ShowHeaderPanel = False
        Me.layoutIcon.OptionsView.ViewMode = DevExpress.XtraGrid.Views.Layout.LayoutViewMode.MultiRow
        Me.layoutIcon.PaintStyleName = "Office2003"
        Me.layoutIcon.SynchronizeClones = False
        Me.layoutIcon.TemplateCard = Me.layoutIconCard
        '
        'layoutIconCard
        '
        Me.layoutIconCard.GroupBordersVisible = False
        Me.layoutIconCard.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.layoutIconCard.Name = "layoutViewTemplateCard"
        Me.layoutIconCard.OptionsItemText.TextToControlDistance = 5
        '
        'lblAssignby
        '
        Me.lblAssignby.Appearance.Options.UseTextOptions = True
        Me.lblAssignby.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.lblAssignby, "lblAssignby")
        Me.lblAssignby.Name = "lblAssignby"
        '
        'lnkAddDoc
        '
        resources.ApplyResources(Me.lnkAddDoc, "lnkAddDoc")
        Me.lnkAddDoc.Name = "lnkAddDoc"
        Me.lnkAddDoc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lnkAddDoc.Properties.Appearance.Options.UseBackColor = True
        Me.lnkAddDoc.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Options.UseTextOptions = True
        Me.LabelControl4.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        resources.ApplyResources(Me.LabelControl4, "LabelControl4")
        Me.LabelControl4.Name = "LabelControl4"
        '
        'pnlTaskAssignee
        '
        Me.pnlTaskAssignee.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTaskAssignee.Controls.Add(Me.rbtnPriority1)
        Me.pnlTaskAssignee.Controls.Add(Me.dtpDueDate1)
        Me.pnlTaskAssignee.Controls.Add(Me.txtTaskTitle1)
        Me.pnlTaskAssignee.Controls.Add(Me.LabelControl1)
        Me.pnlTaskAssignee.Controls.Add(Me.LabelControl2)
        Me.pnlTaskAssignee.Controls.Add(Me.LabelControl3)
        resources.ApplyResources(Me.pnlTaskAssignee, "pnlTaskAssignee")
        Me.pnlTaskAssignee.Name = "pnlTaskAssignee"
        '
        'rbtnPriority1
        '
        resources.ApplyResources(Me.rbtnPriority1, "rbtnPriority1")
        Me.rbtnPriority1.Name = "rbtnPriority1"
        '
        'dtpDueDate1
        '
        Me.dtpDueDate1.Appearance.Options.UseTextOptions = True
        Me.dtpDueDate1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        resources.ApplyResources(Me.dtpDueDate1, "dtpDueDate1")
        Me.dtpDueDate1.Name = "dtpDueDate1"
        '
        'txtTaskTitle1
        '
        resources.ApplyResources(Me.txtTaskTitle1, "txtTaskTitle1")
        Me.txtTaskTitle1.Name = "txtTaskTitle1"
        Me.txtTaskTitle1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtTaskTitle1.Properties.ReadOnly = True
        Me.txtTaskTitle1.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtTaskTitle1, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtTaskTitle1, OptionsSpelling1)
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Options.UseTextOptions = True
        Me.LabelControl1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Options.UseTextOptions = True
        Me.LabelControl2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        resources.ApplyResources(Me.LabelControl2, "LabelControl2")
        Me.LabelControl2.Name = "LabelControl2"
        '
        'LabelControl3
        '
        resources.ApplyResources(Me.LabelControl3, "LabelControl3")
        Me.LabelControl3.Name = "LabelControl3"
        '
        'pnlTaskAssignor
        '
        Me.pnlTaskAssignor.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTaskAssignor.Controls.Add(Me.txtTaskTitle)
        Me.pnlTaskAssignor.Controls.Add(Me.lblPriority)
        Me.pnlTaskAssignor.Controls.Add(Me.rbtnPriority)
        Me.pnlTaskAssignor.Controls.Add(Me.dtpDueDate)
        Me.pnlTaskAssignor.Controls.Add(Me.lblDueDate)
        Me.pnlTaskAssignor.Controls.Add(Me.lblTaskTitle)
        resources.ApplyResources(Me.pnlTaskAssignor, "pnlTaskAssignor")
        Me.pnlTaskAssignor.Name = "pnlTaskAssignor"
        '
        'txtTaskTitle
        '
        resources.ApplyResources(Me.txtTaskTitle, "txtTaskTitle")
        Me.txtTaskTitle.Name = "txtTaskTitle"
        Me.txtTaskTitle.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtTaskTitle, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtTaskTitle, OptionsSpelling2)
        '
        'lblPriority
        '
        resources.ApplyResources(Me.lblPriority, "lblPriority")
        Me.lblPriority.Name = "lblPriority"
        '
        'rbtnPriority
        '
        resources.ApplyResources(Me.rbtnPriority, "rbtnPriority")
        Me.rbtnPriority.Name = "rbtnPriority"
        Me.rbtnPriority.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnPriority.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnPriority.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnPriority.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rbtnPriority.Properties.Items"), resources.GetString("rbtnPriority.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rbtnPriority.Properties.Items2"), resources.GetString("rbtnPriority.Properties.Items3"))})
        '
        'dtpDueDate
        '
        Me.dtpDueDate.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.dtpDueDate, "dtpDueDate")
        Me.dtpDueDate.EnterMoveNextControl = True
        Me.dtpDueDate.Name = "dtpDueDate"
        Me.dtpDueDate.Properties.AllowClickInactiveDays = False
        Me.dtpDueDate.Properties.AppearanceFocused.Options.UseTextOptions = True
        Me.dtpDueDate.Properties.AppearanceFocused.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.dtpDueDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("dtpDueDate.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtpDueDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtpDueDate.Properties.DisplayFormat.FormatString = "g"
        Me.dtpDueDate.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.dtpDueDate.Properties.EditFormat.FormatString = "g"
        Me.dtpDueDate.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.dtpDueDate.Properties.HideSelection = False
        Me.dtpDueDate.Properties.Mask.EditMask = resources.GetString("dtpDueDate.Properties.Mask.EditMask")
        Me.dtpDueDate.Properties.Mask.UseMaskAsDisplayFormat = CType(resources.GetObject("dtpDueDate.Properties.Mask.UseMaskAsDisplayFormat"), Boolean)
        '
        'lblDueDate
        '
        Me.lblDueDate.Appearance.Options.UseTextOptions = True
        Me.lblDueDate.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        resources.ApplyResources(Me.lblDueDate, "lblDueDate")
        Me.lblDueDate.Name = "lblDueDate"
        '
        'lblTaskTitle
        '
        resources.ApplyResources(Me.lblTaskTitle, "lblTaskTitle")
        Me.lblTaskTitle.Name = "lblTaskTitle"
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.miOpen, Me.miCheckOut, Me.miCheckIn, Me.miRequestCheckIn, Me.btnRemove, Me.miSignDoc, Me.miUndoCheckOut, Me.BarButtonItem1, Me.miOpenLocation})
        Me.BarManager1.MaxItemId = 9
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
        'miOpen
        '
        resources.ApplyResources(Me.miOpen, "miOpen")
        Me.miOpen.Id = 0
        Me.miOpen.Name = "miOpen"
        '
        'miCheckOut
        '
        resources.ApplyResources(Me.miCheckOut, "miCheckOut")
        Me.miCheckOut.Id = 1
        Me.miCheckOut.Name = "miCheckOut"
        '
        'miCheckIn
        '
        resources.ApplyResources(Me.miCheckIn, "miCheckIn")
        Me.miCheckIn.Id = 2
        Me.miCheckIn.Name = "miCheckIn"
        '
        'miRequestCheckIn
        '
        resources.ApplyResources(Me.miRequestCheckIn, "miRequestCheckIn")
        Me.miRequestCheckIn.Id = 3
        Me.miRequestCheckIn.Name = "miRequestCheckIn"
        '
        'btnRemove
        '
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Me.btnRemove.Id = 4
        Me.btnRemove.Name = "btnRemove"
        '
        'miSignDoc
        '
        resources.ApplyResources(Me.miSignDoc, "miSignDoc")
        Me.miSignDoc.Id = 5
        Me.miSignDoc.ImageOptions.Image = CType(resources.GetObject("miSignDoc.ImageOptions.Image"), System.Drawing.Image)
        Me.miSignDoc.Name = "miSignDoc"
        '
        'miUndoCheckOut
        '
        resources.ApplyResources(Me.miUndoCheckOut, "miUndoCheckOut")
        Me.miUndoCheckOut.Id = 6
        Me.miUndoCheckOut.Name = "miUndoCheckOut"
        '
        'BarButtonItem1
        '
        resources.ApplyResources(Me.BarButtonItem1, "BarButtonItem1")
        Me.BarButtonItem1.Id = 7
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'miOpenLocation
        '
        resources.ApplyResources(Me.miOpenLocation, "miOpenLocation")
        Me.miOpenLocation.Id = 8
        Me.miOpenLocation.Name = "miOpenLocation"
        '
        'popupDocuments
        '
        Me.popupDocuments.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.miOpen), New DevExpress.XtraBars.LinkPersistInfo(Me.miOpenLocation), New DevExpress.XtraBars.LinkPersistInfo(Me.miCheckOut), New DevExpress.XtraBars.LinkPersistInfo(Me.miCheckIn), New DevExpress.XtraBars.LinkPersistInfo(Me.miUndoCheckOut), New DevExpress.XtraBars.LinkPersistInfo(Me.miRequestCheckIn), New DevExpress.XtraBars.LinkPersistInfo(Me.btnRemove), New DevExpress.XtraBars.LinkPersistInfo(Me.miSignDoc, True)})
        Me.popupDocuments.Manager = Me.BarManager1
        Me.popupDocuments.Name = "popupDocuments"
        '
        'gbxReminder
        '
        Me.gbxReminder.AllowHtmlText = True
        Me.gbxReminder.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.gbxReminder.Controls.Add(Me.pnlReminder)
        Me.gbxReminder.Controls.Add(Me.cbxReminder)
        resources.ApplyResources(Me.gbxReminder, "gbxReminder")
        Me.gbxReminder.Name = "gbxReminder"
        Me.gbxReminder.TabStop = True
        '
        'pnlReminder
        '
        Me.pnlReminder.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlReminder.Appearance.Options.UseBackColor = True
        Me.pnlReminder.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlReminder.Controls.Add(Me.dtpReminderTime)
        Me.pnlReminder.Controls.Add(Me.lblTime)
        Me.pnlReminder.Controls.Add(Me.lblReminderDate)
        Me.pnlReminder.Controls.Add(Me.dtpReminderDate)
        resources.ApplyResources(Me.pnlReminder, "pnlReminder")
        Me.pnlReminder.Name = "pnlReminder"
        '
        'dtpReminderTime
        '
        resources.ApplyResources(Me.dtpReminderTime, "dtpReminderTime")
        Me.dtpReminderTime.Name = "dtpReminderTime"
        Me.dtpReminderTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtpReminderTime.Properties.DisplayFormat.FormatString = "hh:mm tt"
        Me.dtpReminderTime.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.dtpReminderTime.Properties.EditFormat.FormatString = "d"
        Me.dtpReminderTime.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.dtpReminderTime.Properties.Mask.EditMask = resources.GetString("dtpReminderTime.Properties.Mask.EditMask")
        '
        'lblTime
        '
        resources.ApplyResources(Me.lblTime, "lblTime")
        Me.lblTime.Name = "lblTime"
        '
        'lblReminderDate
        '
        resources.ApplyResources(Me.lblReminderDate, "lblReminderDate")
        Me.lblReminderDate.Name = "lblReminderDate"
        '
        'dtpReminderDate
        '
        resources.ApplyResources(Me.dtpReminderDate, "dtpReminderDate")
        Me.dtpReminderDate.Name = "dtpReminderDate"
        Me.dtpReminderDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("dtpReminderDate.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtpReminderDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        '
        'cbxReminder
        '
        resources.ApplyResources(Me.cbxReminder, "cbxReminder")
        Me.cbxReminder.Name = "cbxReminder"
        Me.cbxReminder.Properties.Caption = resources.GetString("cbxReminder.Properties.Caption")
        '
        'gbxTaskRecurrence
        '
        Me.gbxTaskRecurrence.AllowHtmlText = True
        Me.gbxTaskRecurrence.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.gbxTaskRecurrence.Controls.Add(Me.cbxRepeatTask)
        Me.gbxTaskRecurrence.Controls.Add(Me.rbtnTaskRecurrence)
        resources.ApplyResources(Me.gbxTaskRecurrence, "gbxTaskRecurrence")
        Me.gbxTaskRecurrence.Name = "gbxTaskRecurrence"
        Me.gbxTaskRecurrence.TabStop = True
        '
        'cbxRepeatTask
        '
        resources.ApplyResources(Me.cbxRepeatTask, "cbxRepeatTask")
        Me.cbxRepeatTask.Name = "cbxRepeatTask"
        Me.cbxRepeatTask.Properties.Caption = resources.GetString("cbxRepeatTask.Properties.Caption")
        '
        'rbtnTaskRecurrence
        '
        resources.ApplyResources(Me.rbtnTaskRecurrence, "rbtnTaskRecurrence")
        Me.rbtnTaskRecurrence.Name = "rbtnTaskRecurrence"
        Me.rbtnTaskRecurrence.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnTaskRecurrence.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnTaskRecurrence.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnTaskRecurrence.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rbtnTaskRecurrence.Properties.Items"), resources.GetString("rbtnTaskRecurrence.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rbtnTaskRecurrence.Properties.Items2"), resources.GetString("rbtnTaskRecurrence.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rbtnTaskRecurrence.Properties.Items4"), resources.GetString("rbtnTaskRecurrence.Properties.Items5")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rbtnTaskRecurrence.Properties.Items6"), resources.GetString("rbtnTaskRecurrence.Properties.Items7"))})
        '
        'gbxTaskAllocation
        '
        Me.gbxTaskAllocation.AllowHtmlText = True
        Me.gbxTaskAllocation.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.gbxTaskAllocation.Controls.Add(Me.cmdRemoveAllMembers)
        Me.gbxTaskAllocation.Controls.Add(Me.cmdRemoveMember)
        Me.gbxTaskAllocation.Controls.Add(Me.cmdAddMember)
        Me.gbxTaskAllocation.Controls.Add(Me.clbUsers)
        Me.gbxTaskAllocation.Controls.Add(Me.lbTaskMembers)
        Me.gbxTaskAllocation.Controls.Add(Me.GroupControl2)
        Me.gbxTaskAllocation.Controls.Add(Me.cmdAddAllMembers)
        resources.ApplyResources(Me.gbxTaskAllocation, "gbxTaskAllocation")
        Me.gbxTaskAllocation.Name = "gbxTaskAllocation"
        Me.gbxTaskAllocation.TabStop = True
        '
        'cmdRemoveAllMembers
        '
        Me.cmdRemoveAllMembers.Appearance.Font = CType(resources.GetObject("cmdRemoveAllMembers.Appearance.Font"), System.Drawing.Font)
        Me.cmdRemoveAllMembers.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.cmdRemoveAllMembers, "cmdRemoveAllMembers")
        Me.cmdRemoveAllMembers.Name = "cmdRemoveAllMembers"
        '
        'cmdRemoveMember
        '
        Me.cmdRemoveMember.Appearance.Font = CType(resources.GetObject("cmdRemoveMember.Appearance.Font"), System.Drawing.Font)
        Me.cmdRemoveMember.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.cmdRemoveMember, "cmdRemoveMember")
        Me.cmdRemoveMember.Name = "cmdRemoveMember"
        '
        'cmdAddMember
        '
        Me.cmdAddMember.Appearance.Font = CType(resources.GetObject("cmdAddMember.Appearance.Font"), System.Drawing.Font)
        Me.cmdAddMember.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.cmdAddMember, "cmdAddMember")
        Me.cmdAddMember.Name = "cmdAddMember"
        '
        'clbUsers
        '
        Me.clbUsers.ItemHeight = 17
        resources.ApplyResources(Me.clbUsers, "clbUsers")
        Me.clbUsers.Name = "clbUsers"
        '
        'lbTaskMembers
        '
        Me.lbTaskMembers.ItemHeight = 16
        resources.ApplyResources(Me.lbTaskMembers, "lbTaskMembers")
        Me.lbTaskMembers.Name = "lbTaskMembers"
        Me.lbTaskMembers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbTaskMembers.SortOrder = System.Windows.Forms.SortOrder.Ascending
        '
        'GroupControl2
        '
        Me.GroupControl2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.GroupControl2.Appearance.Options.UseBackColor = True
        Me.GroupControl2.Controls.Add(Me.rbtnUsers)
        Me.GroupControl2.Controls.Add(Me.lblEditMembers)
        Me.GroupControl2.Controls.Add(Me.lbUsers)
        resources.ApplyResources(Me.GroupControl2, "GroupControl2")
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.ShowCaption = False
        '
        'rbtnUsers
        '
        resources.ApplyResources(Me.rbtnUsers, "rbtnUsers")
        Me.rbtnUsers.Name = "rbtnUsers"
        Me.rbtnUsers.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnUsers.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnUsers.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnUsers.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.rbtnUsers.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rbtnUsers.Properties.Items"), resources.GetString("rbtnUsers.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rbtnUsers.Properties.Items2"), resources.GetString("rbtnUsers.Properties.Items3"))})
        '
        'lblEditMembers
        '
        Me.lblEditMembers.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblEditMembers, "lblEditMembers")
        Me.lblEditMembers.Name = "lblEditMembers"
        Me.lblEditMembers.TabStop = True
        Me.lblEditMembers.Tag = "EDIT"
        '
        'lbUsers
        '
        Me.lbUsers.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lbUsers.ItemHeight = 16
        resources.ApplyResources(Me.lbUsers, "lbUsers")
        Me.lbUsers.Name = "lbUsers"
        Me.lbUsers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbUsers.SortOrder = System.Windows.Forms.SortOrder.Ascending
        '
        'cmdAddAllMembers
        '
        Me.cmdAddAllMembers.Appearance.Font = CType(resources.GetObject("cmdAddAllMembers.Appearance.Font"), System.Drawing.Font)
        Me.cmdAddAllMembers.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.cmdAddAllMembers, "cmdAddAllMembers")
        Me.cmdAddAllMembers.Name = "cmdAddAllMembers"
        '
        'gbxNotesEvents
        '
        Me.gbxNotesEvents.AllowHtmlText = True
        Me.gbxNotesEvents.Controls.Add(Me.pictNotesExpand)
        Me.gbxNotesEvents.Controls.Add(Me.gdNotes)
        resources.ApplyResources(Me.gbxNotesEvents, "gbxNotesEvents")
        Me.gbxNotesEvents.Name = "gbxNotesEvents"
        '
        'pictNotesExpand
        '
        resources.ApplyResources(Me.pictNotesExpand, "pictNotesExpand")
        Me.pictNotesExpand.MenuManager = Me.BarManager1
        Me.pictNotesExpand.Name = "pictNotesExpand"
        Me.pictNotesExpand.Properties.AllowFocused = False
        Me.pictNotesExpand.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pictNotesExpand.Properties.Appearance.Options.UseBackColor = True
        Me.pictNotesExpand.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pictNotesExpand.Properties.ShowMenu = False
        '
        'gdNotes
        '
        resources.ApplyResources(Me.gdNotes, "gdNotes")
        Me.gdNotes.EmbeddedNavigator.Margin = CType(resources.GetObject("gdNotes.EmbeddedNavigator.Margin"), System.Windows.Forms.Padding)
        Me.gdNotes.MainView = Me.gvNotes
        Me.gdNotes.Name = "gdNotes"
        Me.gdNotes.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvNotes})
        '
        'gvNotes
        '
        Me.gvNotes.Appearance.Preview.Options.UseTextOptions = True
        Me.gvNotes.Appearance.Preview.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.gvNotes.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvNotes.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvNotes.GridControl = Me.gdNotes
        Me.gvNotes.Name = "gvNotes"
        Me.gvNotes.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvNotes.OptionsBehavior.Editable = False
        Me.gvNotes.OptionsNavigation.UseTabKey = False
        Me.gvNotes.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvNotes.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvNotes.OptionsView.AutoCalcPreviewLineCount = True
        Me.gvNotes.OptionsView.ShowColumnHeaders = False
        Me.gvNotes.OptionsView.ShowGroupPanel = False
        Me.gvNotes.OptionsView.ShowIndicator = False
        Me.gvNotes.OptionsView.ShowPreviewRowLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvNotes.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        '
        'cmdSave
        '
        resources.ApplyResources(Me.cmdSave, "cmdSave")
        Me.cmdSave.Name = "cmdSave"
        '
        'chkMarkDonePersonal
        '
        resources.ApplyResources(Me.chkMarkDonePersonal, "chkMarkDonePersonal")
        Me.chkMarkDonePersonal.MenuManager = Me.BarManager1
        Me.chkMarkDonePersonal.Name = "chkMarkDonePersonal"
        Me.chkMarkDonePersonal.Properties.Caption = resources.GetString("chkMarkDonePersonal.Properties.Caption")
        '
        'pnlTask
        '
        Me.pnlTask.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlTask.Controls.Add(Me.gbxTaskProperties)
        resources.ApplyResources(Me.pnlTask, "pnlTask")
        Me.pnlTask.Name = "pnlTask"
        '
        'pnlReminaderMain
        '
        Me.pnlReminaderMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlReminaderMain.Controls.Add(Me.gbxReminder)
        resources.ApplyResources(Me.pnlReminaderMain, "pnlReminaderMain")
        Me.pnlReminaderMain.Name = "pnlReminaderMain"
        '
        'pnlRecc
        '
        Me.pnlRecc.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlRecc.Controls.Add(Me.gbxTaskRecurrence)
        Me.pnlRecc.Controls.Add(Me.chkMarkDonePersonal)
        resources.ApplyResources(Me.pnlRecc, "pnlRecc")
        Me.pnlRecc.Name = "pnlRecc"
        '
        'pnlAlloc
        '
        Me.pnlAlloc.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlAlloc.Controls.Add(Me.grpNextAction)
        Me.pnlAlloc.Controls.Add(Me.gbxTaskAllocation)
        resources.ApplyResources(Me.pnlAlloc, "pnlAlloc")
        Me.pnlAlloc.Name = "pnlAlloc"
        '
        'grpNextAction
        '
        Me.grpNextAction.AppearanceCaption.Font = CType(resources.GetObject("grpNextAction.AppearanceCaption.Font"), System.Drawing.Font)
        Me.grpNextAction.AppearanceCaption.Options.UseFont = True
        Me.grpNextAction.Controls.Add(Me.chkForwardTo)
        Me.grpNextAction.Controls.Add(Me.chkMarkDone)
        Me.grpNextAction.Controls.Add(Me.GroupControl1)
        Me.grpNextAction.Controls.Add(Me.cmbForwardUser)
        resources.ApplyResources(Me.grpNextAction, "grpNextAction")
        Me.grpNextAction.Name = "grpNextAction"
        '
        'chkForwardTo
        '
        resources.ApplyResources(Me.chkForwardTo, "chkForwardTo")
        Me.chkForwardTo.MenuManager = Me.BarManager1
        Me.chkForwardTo.Name = "chkForwardTo"
        Me.chkForwardTo.Properties.Caption = resources.GetString("chkForwardTo.Properties.Caption")
        '
        'chkMarkDone
        '
        resources.ApplyResources(Me.chkMarkDone, "chkMarkDone")
        Me.chkMarkDone.MenuManager = Me.BarManager1
        Me.chkMarkDone.Name = "chkMarkDone"
        Me.chkMarkDone.Properties.Caption = resources.GetString("chkMarkDone.Properties.Caption")
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.txtForwardedNote)
        resources.ApplyResources(Me.GroupControl1, "GroupControl1")
        Me.GroupControl1.Name = "GroupControl1"
        '
        'txtForwardedNote
        '
        resources.ApplyResources(Me.txtForwardedNote, "txtForwardedNote")
        Me.txtForwardedNote.Name = "txtForwardedNote"
        Me.txtForwardedNote.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.txtForwardedNote.Properties.Appearance.Options.UseBackColor = True
        Me.txtForwardedNote.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtForwardedNote.Properties.MaxLength = 255
        Me.txtForwardedNote.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.SpellChecker1.SetShowSpellCheckMenu(Me.txtForwardedNote, True)
        Me.SpellChecker1.SetSpellCheckerOptions(Me.txtForwardedNote, OptionsSpelling3)
        '
        'cmbForwardUser
        '
        resources.ApplyResources(Me.cmbForwardUser, "cmbForwardUser")
        Me.cmbForwardUser.Name = "cmbForwardUser"
        Me.cmbForwardUser.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbForwardUser.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbForwardUser.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'pnlNotes
        '
        Me.pnlNotes.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlNotes.Controls.Add(Me.gbxNotesEvents)
        resources.ApplyResources(Me.pnlNotes, "pnlNotes")
        Me.pnlNotes.Name = "pnlNotes"
        '
        'pnlButton
        '
        Me.pnlButton.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlButton.Controls.Add(Me.btnAddnotes)
        Me.pnlButton.Controls.Add(Me.cmdCancel)
        Me.pnlButton.Controls.Add(Me.cmdSave)
        resources.ApplyResources(Me.pnlButton, "pnlButton")
        Me.pnlButton.Name = "pnlButton"
        '
        'btnAddnotes
        '
        Me.btnAddnotes.ImageOptions.Image = CType(resources.GetObject("btnAddnotes.ImageOptions.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.btnAddnotes, "btnAddnotes")
        Me.btnAddnotes.Name = "btnAddnotes"
        '
        'SpellChecker1
        '
        Me.SpellChecker1.ParentContainer = Me
        '
        'frmNewTask
        '
        Me.AcceptButton = Me.cmdSave
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.pnlButton)
        Me.Controls.Add(Me.pnlNotes)
        Me.Controls.Add(Me.pnlAlloc)
        Me.Controls.Add(Me.pnlRecc)
        Me.Controls.Add(Me.pnlReminaderMain)
        Me.Controls.Add(Me.pnlTask)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewTask"
        CType(Me.gbxTaskProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxTaskProperties.ResumeLayout(False)
        Me.gbxTaskProperties.PerformLayout()
        CType(Me.gdIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutIconCard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lnkAddDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTaskAssignee, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTaskAssignee.ResumeLayout(False)
        Me.pnlTaskAssignee.PerformLayout()
        CType(Me.txtTaskTitle1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTaskAssignor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTaskAssignor.ResumeLayout(False)
        Me.pnlTaskAssignor.PerformLayout()
        CType(Me.txtTaskTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbtnPriority.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDueDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDueDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxReminder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxReminder.ResumeLayout(False)
        CType(Me.pnlReminder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlReminder.ResumeLayout(False)
        Me.pnlReminder.PerformLayout()
        CType(Me.dtpReminderTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpReminderDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpReminderDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxReminder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxTaskRecurrence, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxTaskRecurrence.ResumeLayout(False)
        CType(Me.cbxRepeatTask.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbtnTaskRecurrence.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxTaskAllocation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxTaskAllocation.ResumeLayout(False)
        CType(Me.clbUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbTaskMembers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.rbtnUsers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxNotesEvents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxNotesEvents.ResumeLayout(False)
        CType(Me.pictNotesExpand.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMarkDonePersonal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlTask, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTask.ResumeLayout(False)
        CType(Me.pnlReminaderMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlReminaderMain.ResumeLayout(False)
        CType(Me.pnlRecc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRecc.ResumeLayout(False)
        CType(Me.pnlAlloc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAlloc.ResumeLayout(False)
        CType(Me.grpNextAction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpNextAction.ResumeLayout(False)
        CType(Me.chkForwardTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMarkDone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.txtForwardedNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbForwardUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNotes.ResumeLayout(False)
        CType(Me.pnlButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButton.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
