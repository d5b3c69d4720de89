Imports ZenriMex
Namespace Global.ZenleRex
Partial Class frmTask
    Inherits DevExpress.XtraEditors.XtraForm

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents gbxContainer As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gbxTaskRecurrence As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gbxReminder As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gbxTaskProperties As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtTaskTitle As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents lblPriority As System.Windows.Forms.Label
    Friend WithEvents rbtnPriority As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents dtpDueDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents lblDueDate As System.Windows.Forms.Label
    Friend WithEvents lblTaskTitle As System.Windows.Forms.Label
    Friend WithEvents rbtnTaskRecurrence As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents gbxTaskAllocation As DevExpress.XtraEditors.GroupControl
    Friend WithEvents clbUsers As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents gbxDocuments As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlMember As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlOwner As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblAssignedTo As System.Windows.Forms.Label
    Friend WithEvents cbxDone As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemoveAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblAssignedBy As System.Windows.Forms.Label
    Friend WithEvents cmdNotes As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents lblOwner As System.Windows.Forms.Label
    Friend WithEvents cbxReminder As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlReminder As DevExpress.XtraEditors.PanelControl
    Friend WithEvents dtpReminderTime As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents lblReminderDate As System.Windows.Forms.Label
    Friend WithEvents dtpReminderDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents cbxRepeatTask As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cbxDocuments As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lbTaskMembers As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lbUsers As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents rbtnUsers As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblEditMembers As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GroupControl4 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdRemoveAllMembers As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemoveMember As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddMember As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddAllMembers As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents popupDocuments As DevExpress.XtraBars.PopupMenu
    Friend WithEvents miOpen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miCheckOut As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miCheckIn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents miRequestCheckIn As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents lbDocuments As DevExpress.XtraEditors.ImageListBoxControl
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmTask))
        Me.gbxContainer = New DevExpress.XtraEditors.GroupControl
        Me.cbxDocuments = New DevExpress.XtraEditors.CheckEdit
        Me.cmdNotes = New DevExpress.XtraEditors.SimpleButton
        Me.cbxDone = New DevExpress.XtraEditors.CheckEdit
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton
        Me.pnlOwner = New DevExpress.XtraEditors.PanelControl
        Me.lblUser = New System.Windows.Forms.Label
        Me.lblAssignedTo = New System.Windows.Forms.Label
        Me.pnlMember = New DevExpress.XtraEditors.PanelControl
        Me.lblOwner = New System.Windows.Forms.Label
        Me.lblAssignedBy = New System.Windows.Forms.Label
        Me.gbxDocuments = New DevExpress.XtraEditors.GroupControl
        Me.cmdRemove = New DevExpress.XtraEditors.SimpleButton
        Me.lbDocuments = New DevExpress.XtraEditors.ImageListBoxControl
        Me.cmdRemoveAll = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton
        Me.gbxTaskAllocation = New DevExpress.XtraEditors.GroupControl
        Me.cmdRemoveAllMembers = New DevExpress.XtraEditors.SimpleButton
        Me.cmdRemoveMember = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAddMember = New DevExpress.XtraEditors.SimpleButton
        Me.GroupControl4 = New DevExpress.XtraEditors.GroupControl
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl
        Me.clbUsers = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.lbTaskMembers = New DevExpress.XtraEditors.ListBoxControl
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
        Me.rbtnUsers = New DevExpress.XtraEditors.RadioGroup
        Me.lblEditMembers = New System.Windows.Forms.LinkLabel
        Me.lbUsers = New DevExpress.XtraEditors.ListBoxControl
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl
        Me.cmdAddAllMembers = New DevExpress.XtraEditors.SimpleButton
        Me.gbxTaskProperties = New DevExpress.XtraEditors.GroupControl
        Me.txtTaskTitle = New DevExpress.XtraEditors.MemoEdit
        Me.lblPriority = New System.Windows.Forms.Label
        Me.rbtnPriority = New DevExpress.XtraEditors.RadioGroup
        Me.dtpDueDate = New DevExpress.XtraEditors.DateEdit
        Me.lblDueDate = New System.Windows.Forms.Label
        Me.lblTaskTitle = New System.Windows.Forms.Label
        Me.gbxTaskRecurrence = New DevExpress.XtraEditors.GroupControl
        Me.cbxRepeatTask = New DevExpress.XtraEditors.CheckEdit
        Me.rbtnTaskRecurrence = New DevExpress.XtraEditors.RadioGroup
        Me.gbxReminder = New DevExpress.XtraEditors.GroupControl
        Me.pnlReminder = New DevExpress.XtraEditors.PanelControl
        Me.dtpReminderTime = New DevExpress.XtraEditors.TimeEdit
        Me.lblTime = New System.Windows.Forms.Label
        Me.lblReminderDate = New System.Windows.Forms.Label
        Me.dtpReminderDate = New DevExpress.XtraEditors.DateEdit
        Me.cbxReminder = New DevExpress.XtraEditors.CheckEdit
        Me.BarManager1 = New DevExpress.XtraBars.BarManager
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.miOpen = New DevExpress.XtraBars.BarButtonItem
        Me.miCheckOut = New DevExpress.XtraBars.BarButtonItem
        Me.miCheckIn = New DevExpress.XtraBars.BarButtonItem
        Me.miRequestCheckIn = New DevExpress.XtraBars.BarButtonItem
        Me.popupDocuments = New DevExpress.XtraBars.PopupMenu
        CType(Me.gbxContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxContainer.SuspendLayout()
        CType(Me.cbxDocuments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlOwner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOwner.SuspendLayout()
        CType(Me.pnlMember, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMember.SuspendLayout()
        CType(Me.gbxDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxDocuments.SuspendLayout()
        CType(Me.lbDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxTaskAllocation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxTaskAllocation.SuspendLayout()
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbTaskMembers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.rbtnUsers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lbUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxTaskProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxTaskProperties.SuspendLayout()
        CType(Me.txtTaskTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbtnPriority.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDueDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxTaskRecurrence, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxTaskRecurrence.SuspendLayout()
        CType(Me.cbxRepeatTask.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbtnTaskRecurrence.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxReminder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxReminder.SuspendLayout()
        CType(Me.pnlReminder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlReminder.SuspendLayout()
        CType(Me.dtpReminderTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpReminderDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxReminder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popupDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbxContainer
        '
        Me.gbxContainer.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.gbxContainer.Controls.Add(Me.cbxDocuments)
        Me.gbxContainer.Controls.Add(Me.cmdNotes)
        Me.gbxContainer.Controls.Add(Me.cbxDone)
        Me.gbxContainer.Controls.Add(Me.cmdCancel)
        Me.gbxContainer.Controls.Add(Me.cmdSave)
        Me.gbxContainer.Controls.Add(Me.pnlOwner)
        Me.gbxContainer.Controls.Add(Me.pnlMember)
        Me.gbxContainer.Controls.Add(Me.gbxDocuments)
        Me.gbxContainer.Controls.Add(Me.gbxTaskAllocation)
        Me.gbxContainer.Controls.Add(Me.gbxTaskProperties)
        Me.gbxContainer.Controls.Add(Me.gbxTaskRecurrence)
        Me.gbxContainer.Controls.Add(Me.gbxReminder)
        Me.gbxContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxContainer.Location = New System.Drawing.Point(0, 0)
        Me.gbxContainer.Name = "gbxContainer"
        Me.gbxContainer.ShowCaption = False
        Me.gbxContainer.Size = New System.Drawing.Size(488, 610)
        Me.gbxContainer.TabIndex = 0
        '
        'cbxDocuments
        '
        Me.cbxDocuments.Location = New System.Drawing.Point(16, 432)
        Me.cbxDocuments.Name = "cbxDocuments"
        Me.cbxDocuments.Properties.Caption = "Associated Documents"
        Me.cbxDocuments.Size = New System.Drawing.Size(136, 19)
        Me.cbxDocuments.TabIndex = 6
        '
        'cmdNotes
        '
        Me.cmdNotes.Location = New System.Drawing.Point(235, 574)
        Me.cmdNotes.Name = "cmdNotes"
        Me.cmdNotes.Size = New System.Drawing.Size(75, 25)
        Me.cmdNotes.TabIndex = 4
        Me.cmdNotes.Text = "&Notes"
        '
        'cbxDone
        '
        Me.cbxDone.Location = New System.Drawing.Point(16, 578)
        Me.cbxDone.Name = "cbxDone"
        Me.cbxDone.Properties.Caption = "Done"
        Me.cbxDone.Size = New System.Drawing.Size(48, 19)
        Me.cbxDone.TabIndex = 5
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(395, 574)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(314, 574)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 25)
        Me.cmdSave.TabIndex = 8
        Me.cmdSave.Text = "&Save"
        '
        'pnlOwner
        '
        Me.pnlOwner.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlOwner.Controls.Add(Me.lblUser)
        Me.pnlOwner.Controls.Add(Me.lblAssignedTo)
        Me.pnlOwner.Location = New System.Drawing.Point(136, 424)
        Me.pnlOwner.Name = "pnlOwner"
        Me.pnlOwner.Size = New System.Drawing.Size(168, 33)
        Me.pnlOwner.TabIndex = 47
        Me.pnlOwner.Text = "PanelControl1"
        '
        'lblUser
        '
        Me.lblUser.Location = New System.Drawing.Point(80, 10)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(80, 16)
        Me.lblUser.TabIndex = 3
        '
        'lblAssignedTo
        '
        Me.lblAssignedTo.Location = New System.Drawing.Point(11, 10)
        Me.lblAssignedTo.Name = "lblAssignedTo"
        Me.lblAssignedTo.Size = New System.Drawing.Size(72, 16)
        Me.lblAssignedTo.TabIndex = 2
        Me.lblAssignedTo.Text = "Assigned To:"
        '
        'pnlMember
        '
        Me.pnlMember.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlMember.Controls.Add(Me.lblOwner)
        Me.pnlMember.Controls.Add(Me.lblAssignedBy)
        Me.pnlMember.Location = New System.Drawing.Point(304, 424)
        Me.pnlMember.Name = "pnlMember"
        Me.pnlMember.Size = New System.Drawing.Size(168, 33)
        Me.pnlMember.TabIndex = 46
        '
        'lblOwner
        '
        Me.lblOwner.Location = New System.Drawing.Point(80, 10)
        Me.lblOwner.Name = "lblOwner"
        Me.lblOwner.Size = New System.Drawing.Size(80, 16)
        Me.lblOwner.TabIndex = 1
        '
        'lblAssignedBy
        '
        Me.lblAssignedBy.Location = New System.Drawing.Point(11, 10)
        Me.lblAssignedBy.Name = "lblAssignedBy"
        Me.lblAssignedBy.Size = New System.Drawing.Size(72, 16)
        Me.lblAssignedBy.TabIndex = 0
        Me.lblAssignedBy.Text = "Assigned By:"
        '
        'gbxDocuments
        '
        Me.gbxDocuments.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.gbxDocuments.Controls.Add(Me.cmdRemove)
        Me.gbxDocuments.Controls.Add(Me.lbDocuments)
        Me.gbxDocuments.Controls.Add(Me.cmdRemoveAll)
        Me.gbxDocuments.Controls.Add(Me.cmdAdd)
        Me.gbxDocuments.Location = New System.Drawing.Point(12, 456)
        Me.gbxDocuments.Name = "gbxDocuments"
        Me.gbxDocuments.Size = New System.Drawing.Size(464, 110)
        Me.gbxDocuments.TabIndex = 7
        Me.gbxDocuments.Text = "Documents"
        '
        'cmdRemove
        '
        Me.cmdRemove.Image = CType(resources.GetObject("cmdRemove.Image"), System.Drawing.Image)
        Me.cmdRemove.Location = New System.Drawing.Point(424, 66)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(32, 25)
        Me.cmdRemove.TabIndex = 2
        Me.cmdRemove.ToolTip = "Remove documents"
        '
        'lbDocuments
        '
        Me.lbDocuments.ItemHeight = 16
        Me.lbDocuments.Location = New System.Drawing.Point(10, 26)
        Me.lbDocuments.Name = "lbDocuments"
        Me.lbDocuments.Size = New System.Drawing.Size(406, 72)
        Me.lbDocuments.TabIndex = 1
        '
        'cmdRemoveAll
        '
        Me.cmdRemoveAll.Location = New System.Drawing.Point(384, 110)
        Me.cmdRemoveAll.Name = "cmdRemoveAll"
        Me.cmdRemoveAll.Size = New System.Drawing.Size(75, 25)
        Me.cmdRemoveAll.TabIndex = 2
        Me.cmdRemoveAll.Text = "Remove All"
        Me.cmdRemoveAll.Visible = False
        '
        'cmdAdd
        '
        Me.cmdAdd.Image = CType(resources.GetObject("cmdAdd.Image"), System.Drawing.Image)
        Me.cmdAdd.Location = New System.Drawing.Point(424, 34)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(32, 25)
        Me.cmdAdd.TabIndex = 0
        Me.cmdAdd.ToolTip = "Add documents"
        '
        'gbxTaskAllocation
        '
        Me.gbxTaskAllocation.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.gbxTaskAllocation.Controls.Add(Me.cmdRemoveAllMembers)
        Me.gbxTaskAllocation.Controls.Add(Me.cmdRemoveMember)
        Me.gbxTaskAllocation.Controls.Add(Me.cmdAddMember)
        Me.gbxTaskAllocation.Controls.Add(Me.GroupControl4)
        Me.gbxTaskAllocation.Controls.Add(Me.GroupControl3)
        Me.gbxTaskAllocation.Controls.Add(Me.clbUsers)
        Me.gbxTaskAllocation.Controls.Add(Me.lbTaskMembers)
        Me.gbxTaskAllocation.Controls.Add(Me.GroupControl1)
        Me.gbxTaskAllocation.Controls.Add(Me.cmdAddAllMembers)
        Me.gbxTaskAllocation.Location = New System.Drawing.Point(12, 256)
        Me.gbxTaskAllocation.Name = "gbxTaskAllocation"
        Me.gbxTaskAllocation.Size = New System.Drawing.Size(464, 166)
        Me.gbxTaskAllocation.TabIndex = 3
        Me.gbxTaskAllocation.Text = "Task Allocation"
        '
        'cmdRemoveAllMembers
        '
        Me.cmdRemoveAllMembers.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemoveAllMembers.Appearance.Options.UseFont = True
        Me.cmdRemoveAllMembers.Location = New System.Drawing.Point(212, 128)
        Me.cmdRemoveAllMembers.Name = "cmdRemoveAllMembers"
        Me.cmdRemoveAllMembers.Size = New System.Drawing.Size(40, 25)
        Me.cmdRemoveAllMembers.TabIndex = 4
        Me.cmdRemoveAllMembers.Text = "<<"
        Me.cmdRemoveAllMembers.Visible = False
        '
        'cmdRemoveMember
        '
        Me.cmdRemoveMember.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemoveMember.Appearance.Options.UseFont = True
        Me.cmdRemoveMember.Location = New System.Drawing.Point(212, 96)
        Me.cmdRemoveMember.Name = "cmdRemoveMember"
        Me.cmdRemoveMember.Size = New System.Drawing.Size(40, 25)
        Me.cmdRemoveMember.TabIndex = 6
        Me.cmdRemoveMember.Text = "<"
        '
        'cmdAddMember
        '
        Me.cmdAddMember.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddMember.Appearance.Options.UseFont = True
        Me.cmdAddMember.Location = New System.Drawing.Point(212, 64)
        Me.cmdAddMember.Name = "cmdAddMember"
        Me.cmdAddMember.Size = New System.Drawing.Size(40, 25)
        Me.cmdAddMember.TabIndex = 2
        Me.cmdAddMember.Text = ">"
        '
        'GroupControl4
        '
        Me.GroupControl4.Location = New System.Drawing.Point(8, 26)
        Me.GroupControl4.Name = "GroupControl4"
        Me.GroupControl4.ShowCaption = False
        Me.GroupControl4.Size = New System.Drawing.Size(1, 132)
        Me.GroupControl4.TabIndex = 13
        Me.GroupControl4.Text = "GroupControl4"
        '
        'GroupControl3
        '
        Me.GroupControl3.Location = New System.Drawing.Point(202, 26)
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.ShowCaption = False
        Me.GroupControl3.Size = New System.Drawing.Size(2, 132)
        Me.GroupControl3.TabIndex = 12
        Me.GroupControl3.Text = "GroupControl3"
        '
        'clbUsers
        '
        Me.clbUsers.ItemHeight = 17
        Me.clbUsers.Location = New System.Drawing.Point(248, -8)
        Me.clbUsers.Name = "clbUsers"
        Me.clbUsers.Size = New System.Drawing.Size(152, 104)
        Me.clbUsers.TabIndex = 8
        Me.clbUsers.Visible = False
        '
        'lbTaskMembers
        '
        Me.lbTaskMembers.ItemHeight = 16
        Me.lbTaskMembers.Location = New System.Drawing.Point(260, 26)
        Me.lbTaskMembers.Name = "lbTaskMembers"
        Me.lbTaskMembers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbTaskMembers.Size = New System.Drawing.Size(196, 132)
        Me.lbTaskMembers.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lbTaskMembers.TabIndex = 5
        '
        'GroupControl1
        '
        Me.GroupControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.GroupControl1.Appearance.Options.UseBackColor = True
        Me.GroupControl1.Controls.Add(Me.rbtnUsers)
        Me.GroupControl1.Controls.Add(Me.lblEditMembers)
        Me.GroupControl1.Controls.Add(Me.lbUsers)
        Me.GroupControl1.Controls.Add(Me.GroupControl2)
        Me.GroupControl1.Location = New System.Drawing.Point(8, 26)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        Me.GroupControl1.Size = New System.Drawing.Size(196, 132)
        Me.GroupControl1.TabIndex = 0
        '
        'rbtnUsers
        '
        Me.rbtnUsers.Location = New System.Drawing.Point(2, 2)
        Me.rbtnUsers.Name = "rbtnUsers"
        Me.rbtnUsers.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnUsers.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnUsers.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnUsers.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Default
        Me.rbtnUsers.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "All"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Favorites")})
        Me.rbtnUsers.Size = New System.Drawing.Size(134, 27)
        Me.rbtnUsers.TabIndex = 0
        '
        'lblEditMembers
        '
        Me.lblEditMembers.BackColor = System.Drawing.Color.Transparent
        Me.lblEditMembers.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblEditMembers.Location = New System.Drawing.Point(130, 2)
        Me.lblEditMembers.Name = "lblEditMembers"
        Me.lblEditMembers.Size = New System.Drawing.Size(64, 27)
        Me.lblEditMembers.TabIndex = 1
        Me.lblEditMembers.TabStop = True
        Me.lblEditMembers.Text = "Edit"
        Me.lblEditMembers.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbUsers
        '
        Me.lbUsers.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lbUsers.ItemHeight = 16
        Me.lbUsers.Location = New System.Drawing.Point(2, 30)
        Me.lbUsers.Name = "lbUsers"
        Me.lbUsers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbUsers.Size = New System.Drawing.Size(192, 100)
        Me.lbUsers.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lbUsers.TabIndex = 2
        '
        'GroupControl2
        '
        Me.GroupControl2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.GroupControl2.Appearance.Options.UseBackColor = True
        Me.GroupControl2.Location = New System.Drawing.Point(-1, 29)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(196, 2)
        Me.GroupControl2.TabIndex = 16
        Me.GroupControl2.Text = "GroupControl2"
        '
        'cmdAddAllMembers
        '
        Me.cmdAddAllMembers.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddAllMembers.Appearance.Options.UseFont = True
        Me.cmdAddAllMembers.Location = New System.Drawing.Point(212, 32)
        Me.cmdAddAllMembers.Name = "cmdAddAllMembers"
        Me.cmdAddAllMembers.Size = New System.Drawing.Size(40, 25)
        Me.cmdAddAllMembers.TabIndex = 1
        Me.cmdAddAllMembers.Text = ">>"
        Me.cmdAddAllMembers.Visible = False
        '
        'gbxTaskProperties
        '
        Me.gbxTaskProperties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.gbxTaskProperties.Controls.Add(Me.txtTaskTitle)
        Me.gbxTaskProperties.Controls.Add(Me.lblPriority)
        Me.gbxTaskProperties.Controls.Add(Me.rbtnPriority)
        Me.gbxTaskProperties.Controls.Add(Me.dtpDueDate)
        Me.gbxTaskProperties.Controls.Add(Me.lblDueDate)
        Me.gbxTaskProperties.Controls.Add(Me.lblTaskTitle)
        Me.gbxTaskProperties.Location = New System.Drawing.Point(12, 12)
        Me.gbxTaskProperties.Name = "gbxTaskProperties"
        Me.gbxTaskProperties.Size = New System.Drawing.Size(464, 102)
        Me.gbxTaskProperties.TabIndex = 0
        Me.gbxTaskProperties.Text = "Task Properties"
        '
        'txtTaskTitle
        '
        Me.txtTaskTitle.EditValue = ""
        Me.txtTaskTitle.Location = New System.Drawing.Point(80, 26)
        Me.txtTaskTitle.Name = "txtTaskTitle"
        Me.txtTaskTitle.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.txtTaskTitle.Size = New System.Drawing.Size(376, 40)
        Me.txtTaskTitle.TabIndex = 0
        '
        'lblPriority
        '
        Me.lblPriority.Location = New System.Drawing.Point(280, 72)
        Me.lblPriority.Name = "lblPriority"
        Me.lblPriority.Size = New System.Drawing.Size(48, 24)
        Me.lblPriority.TabIndex = 43
        Me.lblPriority.Text = "Priority:"
        Me.lblPriority.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rbtnPriority
        '
        Me.rbtnPriority.Location = New System.Drawing.Point(328, 72)
        Me.rbtnPriority.Name = "rbtnPriority"
        Me.rbtnPriority.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnPriority.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnPriority.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnPriority.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "High"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Normal")})
        Me.rbtnPriority.Size = New System.Drawing.Size(120, 24)
        Me.rbtnPriority.TabIndex = 2
        '
        'dtpDueDate
        '
        Me.dtpDueDate.EditValue = New Date(2005, 8, 10, 18, 15, 42, 687)
        Me.dtpDueDate.Location = New System.Drawing.Point(80, 72)
        Me.dtpDueDate.Name = "dtpDueDate"
        Me.dtpDueDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpDueDate.Size = New System.Drawing.Size(88, 20)
        Me.dtpDueDate.TabIndex = 1
        '
        'lblDueDate
        '
        Me.lblDueDate.Location = New System.Drawing.Point(24, 70)
        Me.lblDueDate.Name = "lblDueDate"
        Me.lblDueDate.Size = New System.Drawing.Size(56, 22)
        Me.lblDueDate.TabIndex = 40
        Me.lblDueDate.Text = "Due Date:"
        Me.lblDueDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTaskTitle
        '
        Me.lblTaskTitle.Location = New System.Drawing.Point(48, 26)
        Me.lblTaskTitle.Name = "lblTaskTitle"
        Me.lblTaskTitle.Size = New System.Drawing.Size(32, 16)
        Me.lblTaskTitle.TabIndex = 39
        Me.lblTaskTitle.Text = "Task:"
        '
        'gbxTaskRecurrence
        '
        Me.gbxTaskRecurrence.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.gbxTaskRecurrence.Controls.Add(Me.cbxRepeatTask)
        Me.gbxTaskRecurrence.Controls.Add(Me.rbtnTaskRecurrence)
        Me.gbxTaskRecurrence.Location = New System.Drawing.Point(12, 194)
        Me.gbxTaskRecurrence.Name = "gbxTaskRecurrence"
        Me.gbxTaskRecurrence.Size = New System.Drawing.Size(464, 56)
        Me.gbxTaskRecurrence.TabIndex = 2
        Me.gbxTaskRecurrence.Text = "Task Recurrence Pattern"
        '
        'cbxRepeatTask
        '
        Me.cbxRepeatTask.Location = New System.Drawing.Point(24, 24)
        Me.cbxRepeatTask.Name = "cbxRepeatTask"
        Me.cbxRepeatTask.Properties.Caption = "Repeat Task"
        Me.cbxRepeatTask.Size = New System.Drawing.Size(88, 19)
        Me.cbxRepeatTask.TabIndex = 6
        '
        'rbtnTaskRecurrence
        '
        Me.rbtnTaskRecurrence.Enabled = False
        Me.rbtnTaskRecurrence.Location = New System.Drawing.Point(128, 24)
        Me.rbtnTaskRecurrence.Name = "rbtnTaskRecurrence"
        Me.rbtnTaskRecurrence.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnTaskRecurrence.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnTaskRecurrence.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnTaskRecurrence.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Daily"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Weekly"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Monthly"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Yearly")})
        Me.rbtnTaskRecurrence.Size = New System.Drawing.Size(296, 24)
        Me.rbtnTaskRecurrence.TabIndex = 7
        '
        'gbxReminder
        '
        Me.gbxReminder.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.gbxReminder.Controls.Add(Me.pnlReminder)
        Me.gbxReminder.Controls.Add(Me.cbxReminder)
        Me.gbxReminder.Location = New System.Drawing.Point(12, 122)
        Me.gbxReminder.Name = "gbxReminder"
        Me.gbxReminder.Size = New System.Drawing.Size(464, 62)
        Me.gbxReminder.TabIndex = 1
        Me.gbxReminder.Text = "Reminder"
        '
        'pnlReminder
        '
        Me.pnlReminder.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlReminder.Controls.Add(Me.dtpReminderTime)
        Me.pnlReminder.Controls.Add(Me.lblTime)
        Me.pnlReminder.Controls.Add(Me.lblReminderDate)
        Me.pnlReminder.Controls.Add(Me.dtpReminderDate)
        Me.pnlReminder.Enabled = False
        Me.pnlReminder.Location = New System.Drawing.Point(96, 24)
        Me.pnlReminder.Name = "pnlReminder"
        Me.pnlReminder.Size = New System.Drawing.Size(328, 32)
        Me.pnlReminder.TabIndex = 5
        Me.pnlReminder.Text = "PanelControl1"
        '
        'dtpReminderTime
        '
        Me.dtpReminderTime.EditValue = Nothing
        Me.dtpReminderTime.Location = New System.Drawing.Point(232, 6)
        Me.dtpReminderTime.Name = "dtpReminderTime"
        Me.dtpReminderTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        Me.dtpReminderTime.Properties.DisplayFormat.FormatString = "hh:mm tt"
        Me.dtpReminderTime.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
        Me.dtpReminderTime.Properties.EditFormat.FormatString = "d"
        Me.dtpReminderTime.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.dtpReminderTime.Properties.Mask.EditMask = "t"
        Me.dtpReminderTime.Size = New System.Drawing.Size(72, 20)
        Me.dtpReminderTime.TabIndex = 5
        '
        'lblTime
        '
        Me.lblTime.Location = New System.Drawing.Point(184, 10)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(48, 16)
        Me.lblTime.TabIndex = 6
        Me.lblTime.Text = "At Time:"
        '
        'lblReminderDate
        '
        Me.lblReminderDate.Location = New System.Drawing.Point(37, 9)
        Me.lblReminderDate.Name = "lblReminderDate"
        Me.lblReminderDate.Size = New System.Drawing.Size(32, 16)
        Me.lblReminderDate.TabIndex = 5
        Me.lblReminderDate.Text = "Date:"
        '
        'dtpReminderDate
        '
        Me.dtpReminderDate.EditValue = Nothing
        Me.dtpReminderDate.Location = New System.Drawing.Point(69, 6)
        Me.dtpReminderDate.Name = "dtpReminderDate"
        Me.dtpReminderDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpReminderDate.Size = New System.Drawing.Size(88, 20)
        Me.dtpReminderDate.TabIndex = 4
        '
        'cbxReminder
        '
        Me.cbxReminder.Location = New System.Drawing.Point(24, 30)
        Me.cbxReminder.Name = "cbxReminder"
        Me.cbxReminder.Properties.Caption = "Reminder"
        Me.cbxReminder.Size = New System.Drawing.Size(72, 19)
        Me.cbxReminder.TabIndex = 3
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.miOpen, Me.miCheckOut, Me.miCheckIn, Me.miRequestCheckIn})
        Me.BarManager1.MaxItemId = 4
        '
        'miOpen
        '
        Me.miOpen.Caption = "&Open"
        Me.miOpen.CloseSubMenuOnClick = False
        Me.miOpen.Id = 0
        Me.miOpen.Name = "miOpen"
        '
        'miCheckOut
        '
        Me.miCheckOut.Caption = "Chec&k Out"
        Me.miCheckOut.Id = 1
        Me.miCheckOut.Name = "miCheckOut"
        '
        'miCheckIn
        '
        Me.miCheckIn.Caption = "Check I&n"
        Me.miCheckIn.Id = 2
        Me.miCheckIn.Name = "miCheckIn"
        '
        'miRequestCheckIn
        '
        Me.miRequestCheckIn.Caption = "&Request Check In"
        Me.miRequestCheckIn.Id = 3
        Me.miRequestCheckIn.Name = "miRequestCheckIn"
        '
        'popupDocuments
        '
        Me.popupDocuments.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.miOpen), New DevExpress.XtraBars.LinkPersistInfo(Me.miCheckOut), New DevExpress.XtraBars.LinkPersistInfo(Me.miCheckIn), New DevExpress.XtraBars.LinkPersistInfo(Me.miRequestCheckIn)})
        Me.popupDocuments.Manager = Me.BarManager1
        Me.popupDocuments.Name = "popupDocuments"
        '
        'frmTask
        '
        Me.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(488, 610)
        Me.Controls.Add(Me.gbxContainer)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTask"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.gbxContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxContainer.ResumeLayout(False)
        CType(Me.cbxDocuments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlOwner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOwner.ResumeLayout(False)
        CType(Me.pnlMember, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMember.ResumeLayout(False)
        CType(Me.gbxDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxDocuments.ResumeLayout(False)
        CType(Me.lbDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxTaskAllocation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxTaskAllocation.ResumeLayout(False)
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbTaskMembers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.rbtnUsers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lbUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxTaskProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxTaskProperties.ResumeLayout(False)
        CType(Me.txtTaskTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbtnPriority.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDueDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxTaskRecurrence, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxTaskRecurrence.ResumeLayout(False)
        CType(Me.cbxRepeatTask.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbtnTaskRecurrence.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxReminder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxReminder.ResumeLayout(False)
        CType(Me.pnlReminder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlReminder.ResumeLayout(False)
        CType(Me.dtpReminderTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpReminderDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxReminder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popupDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
