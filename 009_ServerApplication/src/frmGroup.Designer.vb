<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGroup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGroup))
        Me.grpUser = New DevExpress.XtraEditors.GroupControl()
        Me.clbxUser = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.GrpGroupDetail = New DevExpress.XtraEditors.GroupControl()
        Me.chkReadOnly = New DevExpress.XtraEditors.CheckEdit()
        Me.lblDescr = New System.Windows.Forms.Label()
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit()
        Me.txtName = New DevExpress.XtraEditors.TextEdit()
        Me.lblname = New System.Windows.Forms.Label()
        Me.grpSecurity = New DevExpress.XtraEditors.GroupControl()
        Me.lblExportMsg = New DevExpress.XtraEditors.LabelControl()
        Me.DefaultToolTipController1 = New DevExpress.Utils.DefaultToolTipController(Me.components)
        Me.grpRights = New DevExpress.XtraEditors.GroupControl()
        Me.SimpleButton2 = New DevExpress.XtraEditors.SimpleButton()
        Me.lnkAllUser = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.clbxAppRight = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.clbxOherRight = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.clboxRight = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.cmdNote = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.grpUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUser.SuspendLayout()
        CType(Me.clbxUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpGroupDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpGroupDetail.SuspendLayout()
        CType(Me.chkReadOnly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSecurity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSecurity.SuspendLayout()
        CType(Me.grpRights, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRights.SuspendLayout()
        CType(Me.lnkAllUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbxAppRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbxOherRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clboxRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpUser
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.grpUser, CType(resources.GetObject("grpUser.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.grpUser.AppearanceCaption.Font = CType(resources.GetObject("grpUser.AppearanceCaption.Font"), System.Drawing.Font)
        Me.grpUser.AppearanceCaption.Options.UseFont = True
        Me.grpUser.Controls.Add(Me.clbxUser)
        resources.ApplyResources(Me.grpUser, "grpUser")
        Me.grpUser.Name = "grpUser"
        '
        'clbxUser
        '
        Me.clbxUser.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.clbxUser.CheckOnClick = True
        resources.ApplyResources(Me.clbxUser, "clbxUser")
        Me.clbxUser.ItemHeight = 20
        Me.clbxUser.Name = "clbxUser"
        '
        'GrpGroupDetail
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.GrpGroupDetail, CType(resources.GetObject("GrpGroupDetail.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.GrpGroupDetail.AppearanceCaption.Font = CType(resources.GetObject("GrpGroupDetail.AppearanceCaption.Font"), System.Drawing.Font)
        Me.GrpGroupDetail.AppearanceCaption.Options.UseFont = True
        Me.GrpGroupDetail.Controls.Add(Me.chkReadOnly)
        Me.GrpGroupDetail.Controls.Add(Me.lblDescr)
        Me.GrpGroupDetail.Controls.Add(Me.txtDesc)
        Me.GrpGroupDetail.Controls.Add(Me.txtName)
        Me.GrpGroupDetail.Controls.Add(Me.lblname)
        resources.ApplyResources(Me.GrpGroupDetail, "GrpGroupDetail")
        Me.GrpGroupDetail.Name = "GrpGroupDetail"
        '
        'chkReadOnly
        '
        resources.ApplyResources(Me.chkReadOnly, "chkReadOnly")
        Me.chkReadOnly.Name = "chkReadOnly"
        Me.chkReadOnly.Properties.Caption = resources.GetString("chkReadOnly.Properties.Caption")
        '
        'lblDescr
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.lblDescr, CType(resources.GetObject("lblDescr.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.lblDescr, "lblDescr")
        Me.lblDescr.Name = "lblDescr"
        '
        'txtDesc
        '
        resources.ApplyResources(Me.txtDesc, "txtDesc")
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Properties.MaxLength = 200
        '
        'txtName
        '
        resources.ApplyResources(Me.txtName, "txtName")
        Me.txtName.Name = "txtName"
        Me.txtName.Properties.MaxLength = 100
        '
        'lblname
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.lblname, CType(resources.GetObject("lblname.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me.lblname, "lblname")
        Me.lblname.Name = "lblname"
        '
        'grpSecurity
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.grpSecurity, CType(resources.GetObject("grpSecurity.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.grpSecurity.AppearanceCaption.Font = CType(resources.GetObject("grpSecurity.AppearanceCaption.Font"), System.Drawing.Font)
        Me.grpSecurity.AppearanceCaption.Options.UseFont = True
        Me.grpSecurity.Controls.Add(Me.lblExportMsg)
        Me.grpSecurity.Controls.Add(Me.clbxOherRight)
        Me.grpSecurity.Controls.Add(Me.clboxRight)
        Me.grpSecurity.Controls.Add(Me.cmdNote)
        resources.ApplyResources(Me.grpSecurity, "grpSecurity")
        Me.grpSecurity.Name = "grpSecurity"
        '
        'lblExportMsg
        '
        Me.lblExportMsg.Appearance.BackColor = CType(resources.GetObject("lblExportMsg.Appearance.BackColor"), System.Drawing.Color)
        Me.lblExportMsg.Appearance.Image = CType(resources.GetObject("lblExportMsg.Appearance.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.lblExportMsg, "lblExportMsg")
        Me.lblExportMsg.Name = "lblExportMsg"
        Me.lblExportMsg.ToolTipController = Me.DefaultToolTipController1.DefaultController
        '
        'DefaultToolTipController1
        '
        Me.DefaultToolTipController1.DefaultController.AutoPopDelay = 30000
        Me.DefaultToolTipController1.DefaultController.IconSize = DevExpress.Utils.ToolTipIconSize.Large
        Me.DefaultToolTipController1.DefaultController.InitialDelay = 1
        Me.DefaultToolTipController1.DefaultController.Rounded = True
        '
        'grpRights
        '
        Me.DefaultToolTipController1.SetAllowHtmlText(Me.grpRights, CType(resources.GetObject("grpRights.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        Me.grpRights.AppearanceCaption.Font = CType(resources.GetObject("grpRights.AppearanceCaption.Font"), System.Drawing.Font)
        Me.grpRights.AppearanceCaption.Options.UseFont = True
        Me.grpRights.Controls.Add(Me.SimpleButton2)
        Me.grpRights.Controls.Add(Me.lnkAllUser)
        Me.grpRights.Controls.Add(Me.SimpleButton1)
        Me.grpRights.Controls.Add(Me.clbxAppRight)
        resources.ApplyResources(Me.grpRights, "grpRights")
        Me.grpRights.Name = "grpRights"
        '
        'SimpleButton2
        '
        Me.SimpleButton2.AllowFocus = False
        Me.SimpleButton2.Appearance.Font = CType(resources.GetObject("SimpleButton2.Appearance.Font"), System.Drawing.Font)
        Me.SimpleButton2.Appearance.ForeColor = CType(resources.GetObject("SimpleButton2.Appearance.ForeColor"), System.Drawing.Color)
        Me.SimpleButton2.Appearance.Options.UseFont = True
        Me.SimpleButton2.Appearance.Options.UseForeColor = True
        Me.SimpleButton2.Appearance.Options.UseTextOptions = True
        Me.SimpleButton2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.SimpleButton2.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.SimpleButton2.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.SimpleButton2.Image = CType(resources.GetObject("SimpleButton2.Image"), System.Drawing.Image)
        Me.SimpleButton2.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        resources.ApplyResources(Me.SimpleButton2, "SimpleButton2")
        Me.SimpleButton2.Name = "SimpleButton2"
        Me.SimpleButton2.ToolTipController = Me.DefaultToolTipController1.DefaultController
        '
        'lnkAllUser
        '
        resources.ApplyResources(Me.lnkAllUser, "lnkAllUser")
        Me.lnkAllUser.Name = "lnkAllUser"
        Me.lnkAllUser.Properties.Appearance.BackColor = CType(resources.GetObject("lnkAllUser.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.lnkAllUser.Properties.Appearance.ForeColor = CType(resources.GetObject("lnkAllUser.Properties.Appearance.ForeColor"), System.Drawing.Color)
        Me.lnkAllUser.Properties.Appearance.Options.UseBackColor = True
        Me.lnkAllUser.Properties.Appearance.Options.UseForeColor = True
        Me.lnkAllUser.Properties.Appearance.Options.UseTextOptions = True
        Me.lnkAllUser.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lnkAllUser.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'SimpleButton1
        '
        Me.SimpleButton1.AllowFocus = False
        Me.SimpleButton1.Appearance.Font = CType(resources.GetObject("SimpleButton1.Appearance.Font"), System.Drawing.Font)
        Me.SimpleButton1.Appearance.ForeColor = CType(resources.GetObject("SimpleButton1.Appearance.ForeColor"), System.Drawing.Color)
        Me.SimpleButton1.Appearance.Options.UseFont = True
        Me.SimpleButton1.Appearance.Options.UseForeColor = True
        Me.SimpleButton1.Appearance.Options.UseTextOptions = True
        Me.SimpleButton1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.SimpleButton1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.SimpleButton1.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.SimpleButton1.Image = CType(resources.GetObject("SimpleButton1.Image"), System.Drawing.Image)
        Me.SimpleButton1.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        resources.ApplyResources(Me.SimpleButton1, "SimpleButton1")
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.ToolTipController = Me.DefaultToolTipController1.DefaultController
        '
        'clbxAppRight
        '
        Me.clbxAppRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.clbxAppRight.CheckOnClick = True
        resources.ApplyResources(Me.clbxAppRight, "clbxAppRight")
        Me.clbxAppRight.ItemHeight = 17
        Me.clbxAppRight.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() { _
            New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clbxAppRight.Items"), Object), resources.GetString("clbxAppRight.Items1")), _
            New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clbxAppRight.Items2"), Object), resources.GetString("clbxAppRight.Items3")), _
            New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clbxAppRight.Items4"), Object), resources.GetString("clbxAppRight.Items5")), _
            New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clbxAppRight.Items6"), Object), resources.GetString("clbxAppRight.Items7")), _
            New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clbxAppRight.Items8"), Object), resources.GetString("clbxAppRight.Items9")), _
            New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clbxAppRight.Items10"), Object), resources.GetString("clbxAppRight.Items11")), _
            New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clbxAppRight.Items12"), Object), resources.GetString("clbxAppRight.Items13")), _
            New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clbxAppRight.Items14"), Object), resources.GetString("clbxAppRight.Items15"))})
        Me.clbxAppRight.MultiColumn = True
        Me.clbxAppRight.Name = "clbxAppRight"
        '
        'clbxOherRight
        '
        Me.clbxOherRight.CheckOnClick = True
        resources.ApplyResources(Me.clbxOherRight, "clbxOherRight")
        Me.clbxOherRight.ItemHeight = 20
        Me.clbxOherRight.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() { _
            New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clbxOherRight.Items"), Object)), _
            New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clbxOherRight.Items1"), Object)), _
            New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clbxOherRight.Items2"), Object))})
        Me.clbxOherRight.MultiColumn = True
        Me.clbxOherRight.Name = "clbxOherRight"
        '
        'clboxRight
        '
        Me.clboxRight.CheckOnClick = True
        resources.ApplyResources(Me.clboxRight, "clboxRight")
        Me.clboxRight.ItemHeight = 20
        Me.clboxRight.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() { _
            New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clboxRight.Items"), Object)), _
            New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clboxRight.Items1"), Object)), _
            New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clboxRight.Items2"), Object)), _
            New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clboxRight.Items3"), Object)), _
            New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clboxRight.Items4"), Object)), _
            New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clboxRight.Items5"), Object)), _
            New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clboxRight.Items6"), Object)), _
            New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clboxRight.Items7"), Object)), _
            New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clboxRight.Items8"), Object))})
        Me.clboxRight.MultiColumn = True
        Me.clboxRight.Name = "clboxRight"
        '
        'cmdNote
        '
        Me.cmdNote.AllowFocus = False
        Me.cmdNote.Appearance.Font = CType(resources.GetObject("cmdNote.Appearance.Font"), System.Drawing.Font)
        Me.cmdNote.Appearance.ForeColor = CType(resources.GetObject("cmdNote.Appearance.ForeColor"), System.Drawing.Color)
        Me.cmdNote.Appearance.Options.UseFont = True
        Me.cmdNote.Appearance.Options.UseForeColor = True
        Me.cmdNote.Appearance.Options.UseTextOptions = True
        Me.cmdNote.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmdNote.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cmdNote.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmdNote.Image = CType(resources.GetObject("cmdNote.Image"), System.Drawing.Image)
        Me.cmdNote.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        resources.ApplyResources(Me.cmdNote, "cmdNote")
        Me.cmdNote.Name = "cmdNote"
        Me.cmdNote.ToolTipController = Me.DefaultToolTipController1.DefaultController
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
        'frmGroup
        '
        Me.AcceptButton = Me.cmdSave
        Me.DefaultToolTipController1.SetAllowHtmlText(Me, CType(resources.GetObject("$this.AllowHtmlText"), DevExpress.Utils.DefaultBoolean))
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.grpRights)
        Me.Controls.Add(Me.grpUser)
        Me.Controls.Add(Me.GrpGroupDetail)
        Me.Controls.Add(Me.grpSecurity)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGroup"
        Me.ShowInTaskbar = False
        CType(Me.grpUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpUser.ResumeLayout(False)
        CType(Me.clbxUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpGroupDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpGroupDetail.ResumeLayout(False)
        CType(Me.chkReadOnly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSecurity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSecurity.ResumeLayout(False)
        CType(Me.grpRights, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRights.ResumeLayout(False)
        CType(Me.lnkAllUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbxAppRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbxOherRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clboxRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpUser As DevExpress.XtraEditors.GroupControl
    Friend WithEvents clbxUser As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents GrpGroupDetail As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblDescr As System.Windows.Forms.Label
    Friend WithEvents txtDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblname As System.Windows.Forms.Label
    Friend WithEvents grpSecurity As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpRights As DevExpress.XtraEditors.GroupControl
    Friend WithEvents clbxAppRight As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents clbxOherRight As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents clboxRight As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents DefaultToolTipController1 As DevExpress.Utils.DefaultToolTipController
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblExportMsg As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lnkAllUser As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents SimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkReadOnly As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdNote As DevExpress.XtraEditors.SimpleButton
End Class
