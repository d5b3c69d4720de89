<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUser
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents txtEmail As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmbUser As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CmbAuth As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtFullName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpOwner As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkActive As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblEmaildesc As System.Windows.Forms.Label
    Friend WithEvents chkOverride As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents LkpOveruser As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblConPwd As System.Windows.Forms.Label
    Friend WithEvents txtConPwd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblPwd As System.Windows.Forms.Label
    Friend WithEvents txtPwd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblOverUser As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnReset As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkReadOnly As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents grpUserOption As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkAllowWeb As DevExpress.XtraEditors.CheckEdit

#Region " Windows Form Designer generated code "

    Friend WithEvents grpRights As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblNoteDesc As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents clbxAppRight As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents clbxGroup As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents cmdChangePwd As DevExpress.XtraEditors.SimpleButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents txtUser As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblUser As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUser))
        Me.pnlMain = New DevExpress.XtraEditors.PanelControl()
        Me.grpUserOption = New DevExpress.XtraEditors.GroupControl()
        Me.chkAllowWeb = New DevExpress.XtraEditors.CheckEdit()
        Me.chkReadOnly = New DevExpress.XtraEditors.CheckEdit()
        Me.chkActive = New DevExpress.XtraEditors.CheckEdit()
        Me.grpOwner = New DevExpress.XtraEditors.GroupControl()
        Me.lblOverUser = New DevExpress.XtraEditors.LabelControl()
        Me.LkpOveruser = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.chkOverride = New DevExpress.XtraEditors.CheckEdit()
        Me.lblNoteDesc = New DevExpress.XtraEditors.GroupControl()
        Me.lblConPwd = New System.Windows.Forms.Label()
        Me.txtConPwd = New DevExpress.XtraEditors.TextEdit()
        Me.lblPwd = New System.Windows.Forms.Label()
        Me.txtPwd = New DevExpress.XtraEditors.TextEdit()
        Me.lblEmaildesc = New System.Windows.Forms.Label()
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit()
        Me.txtFullName = New DevExpress.XtraEditors.TextEdit()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.cmdChangePwd = New DevExpress.XtraEditors.SimpleButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtEmail = New DevExpress.XtraEditors.TextEdit()
        Me.CmbAuth = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbUser = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtUser = New DevExpress.XtraEditors.TextEdit()
        Me.grpRights = New DevExpress.XtraEditors.GroupControl()
        Me.clbxAppRight = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.grpGroup = New DevExpress.XtraEditors.GroupControl()
        Me.clbxGroup = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnReset = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.grpUserOption, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUserOption.SuspendLayout()
        CType(Me.chkAllowWeb.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReadOnly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOwner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOwner.SuspendLayout()
        CType(Me.LkpOveruser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverride.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNoteDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNoteDesc.SuspendLayout()
        CType(Me.txtConPwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFullName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbAuth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRights, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRights.SuspendLayout()
        CType(Me.clbxAppRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpGroup.SuspendLayout()
        CType(Me.clbxGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.grpUserOption)
        Me.pnlMain.Controls.Add(Me.grpOwner)
        Me.pnlMain.Controls.Add(Me.lblNoteDesc)
        Me.pnlMain.Controls.Add(Me.grpRights)
        Me.pnlMain.Controls.Add(Me.grpGroup)
        resources.ApplyResources(Me.pnlMain, "pnlMain")
        Me.pnlMain.Name = "pnlMain"
        '
        'grpUserOption
        '
        Me.grpUserOption.AppearanceCaption.Font = CType(resources.GetObject("grpUserOption.AppearanceCaption.Font"), System.Drawing.Font)
        Me.grpUserOption.AppearanceCaption.Options.UseFont = True
        Me.grpUserOption.Controls.Add(Me.chkAllowWeb)
        Me.grpUserOption.Controls.Add(Me.chkReadOnly)
        Me.grpUserOption.Controls.Add(Me.chkActive)
        resources.ApplyResources(Me.grpUserOption, "grpUserOption")
        Me.grpUserOption.Name = "grpUserOption"
        '
        'chkAllowWeb
        '
        resources.ApplyResources(Me.chkAllowWeb, "chkAllowWeb")
        Me.chkAllowWeb.Name = "chkAllowWeb"
        Me.chkAllowWeb.Properties.Caption = resources.GetString("chkAllowWeb.Properties.Caption")
        '
        'chkReadOnly
        '
        resources.ApplyResources(Me.chkReadOnly, "chkReadOnly")
        Me.chkReadOnly.Name = "chkReadOnly"
        Me.chkReadOnly.Properties.Caption = resources.GetString("chkReadOnly.Properties.Caption")
        '
        'chkActive
        '
        resources.ApplyResources(Me.chkActive, "chkActive")
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Properties.Caption = resources.GetString("chkActive.Properties.Caption")
        '
        'grpOwner
        '
        Me.grpOwner.AppearanceCaption.Font = CType(resources.GetObject("grpOwner.AppearanceCaption.Font"), System.Drawing.Font)
        Me.grpOwner.AppearanceCaption.Options.UseFont = True
        Me.grpOwner.Controls.Add(Me.lblOverUser)
        Me.grpOwner.Controls.Add(Me.LkpOveruser)
        Me.grpOwner.Controls.Add(Me.lblNote)
        Me.grpOwner.Controls.Add(Me.LabelControl1)
        Me.grpOwner.Controls.Add(Me.chkOverride)
        resources.ApplyResources(Me.grpOwner, "grpOwner")
        Me.grpOwner.Name = "grpOwner"
        '
        'lblOverUser
        '
        Me.lblOverUser.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.lblOverUser, "lblOverUser")
        Me.lblOverUser.Name = "lblOverUser"
        '
        'LkpOveruser
        '
        resources.ApplyResources(Me.LkpOveruser, "LkpOveruser")
        Me.LkpOveruser.Name = "LkpOveruser"
        Me.LkpOveruser.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("LkpOveruser.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.LkpOveruser.Properties.NullText = resources.GetString("LkpOveruser.Properties.NullText")
        '
        'lblNote
        '
        resources.ApplyResources(Me.lblNote, "lblNote")
        Me.lblNote.Name = "lblNote"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = CType(resources.GetObject("LabelControl1.Appearance.Font"), System.Drawing.Font)
        Me.LabelControl1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'chkOverride
        '
        resources.ApplyResources(Me.chkOverride, "chkOverride")
        Me.chkOverride.Name = "chkOverride"
        Me.chkOverride.Properties.Caption = resources.GetString("chkOverride.Properties.Caption")
        '
        'lblNoteDesc
        '
        Me.lblNoteDesc.Appearance.BackColor = CType(resources.GetObject("lblNoteDesc.Appearance.BackColor"), System.Drawing.Color)
        Me.lblNoteDesc.Appearance.Options.UseBackColor = True
        Me.lblNoteDesc.AppearanceCaption.Font = CType(resources.GetObject("lblNoteDesc.AppearanceCaption.Font"), System.Drawing.Font)
        Me.lblNoteDesc.AppearanceCaption.Options.UseFont = True
        Me.lblNoteDesc.Controls.Add(Me.lblConPwd)
        Me.lblNoteDesc.Controls.Add(Me.txtConPwd)
        Me.lblNoteDesc.Controls.Add(Me.lblPwd)
        Me.lblNoteDesc.Controls.Add(Me.txtPwd)
        Me.lblNoteDesc.Controls.Add(Me.lblEmaildesc)
        Me.lblNoteDesc.Controls.Add(Me.txtDesc)
        Me.lblNoteDesc.Controls.Add(Me.txtFullName)
        Me.lblNoteDesc.Controls.Add(Me.lblEmail)
        Me.lblNoteDesc.Controls.Add(Me.cmdChangePwd)
        Me.lblNoteDesc.Controls.Add(Me.Label2)
        Me.lblNoteDesc.Controls.Add(Me.txtEmail)
        Me.lblNoteDesc.Controls.Add(Me.CmbAuth)
        Me.lblNoteDesc.Controls.Add(Me.Label1)
        Me.lblNoteDesc.Controls.Add(Me.lblUser)
        Me.lblNoteDesc.Controls.Add(Me.Label3)
        Me.lblNoteDesc.Controls.Add(Me.cmbUser)
        Me.lblNoteDesc.Controls.Add(Me.txtUser)
        resources.ApplyResources(Me.lblNoteDesc, "lblNoteDesc")
        Me.lblNoteDesc.Name = "lblNoteDesc"
        '
        'lblConPwd
        '
        resources.ApplyResources(Me.lblConPwd, "lblConPwd")
        Me.lblConPwd.ForeColor = System.Drawing.Color.Black
        Me.lblConPwd.Name = "lblConPwd"
        '
        'txtConPwd
        '
        resources.ApplyResources(Me.txtConPwd, "txtConPwd")
        Me.txtConPwd.Name = "txtConPwd"
        Me.txtConPwd.Properties.MaxLength = 50
        Me.txtConPwd.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'lblPwd
        '
        resources.ApplyResources(Me.lblPwd, "lblPwd")
        Me.lblPwd.ForeColor = System.Drawing.Color.Black
        Me.lblPwd.Name = "lblPwd"
        '
        'txtPwd
        '
        resources.ApplyResources(Me.txtPwd, "txtPwd")
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.Properties.MaxLength = 50
        Me.txtPwd.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'lblEmaildesc
        '
        resources.ApplyResources(Me.lblEmaildesc, "lblEmaildesc")
        Me.lblEmaildesc.ForeColor = System.Drawing.Color.Black
        Me.lblEmaildesc.Name = "lblEmaildesc"
        '
        'txtDesc
        '
        resources.ApplyResources(Me.txtDesc, "txtDesc")
        Me.txtDesc.Name = "txtDesc"
        '
        'txtFullName
        '
        resources.ApplyResources(Me.txtFullName, "txtFullName")
        Me.txtFullName.Name = "txtFullName"
        Me.txtFullName.Properties.MaxLength = 100
        '
        'lblEmail
        '
        resources.ApplyResources(Me.lblEmail, "lblEmail")
        Me.lblEmail.Name = "lblEmail"
        '
        'cmdChangePwd
        '
        resources.ApplyResources(Me.cmdChangePwd, "cmdChangePwd")
        Me.cmdChangePwd.Name = "cmdChangePwd"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Name = "Label2"
        '
        'txtEmail
        '
        resources.ApplyResources(Me.txtEmail, "txtEmail")
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Properties.MaxLength = 50
        '
        'CmbAuth
        '
        resources.ApplyResources(Me.CmbAuth, "CmbAuth")
        Me.CmbAuth.Name = "CmbAuth"
        Me.CmbAuth.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("CmbAuth.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.CmbAuth.Properties.Items.AddRange(New Object() {resources.GetString("CmbAuth.Properties.Items"), resources.GetString("CmbAuth.Properties.Items1")})
        Me.CmbAuth.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Name = "Label1"
        '
        'lblUser
        '
        resources.ApplyResources(Me.lblUser, "lblUser")
        Me.lblUser.ForeColor = System.Drawing.Color.Black
        Me.lblUser.Name = "lblUser"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Name = "Label3"
        '
        'cmbUser
        '
        resources.ApplyResources(Me.cmbUser, "cmbUser")
        Me.cmbUser.Name = "cmbUser"
        Me.cmbUser.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbUser.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbUser.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'txtUser
        '
        resources.ApplyResources(Me.txtUser, "txtUser")
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Properties.MaxLength = 50
        '
        'grpRights
        '
        Me.grpRights.Appearance.BackColor = CType(resources.GetObject("grpRights.Appearance.BackColor"), System.Drawing.Color)
        Me.grpRights.Appearance.Options.UseBackColor = True
        Me.grpRights.AppearanceCaption.Font = CType(resources.GetObject("grpRights.AppearanceCaption.Font"), System.Drawing.Font)
        Me.grpRights.AppearanceCaption.Options.UseFont = True
        Me.grpRights.Controls.Add(Me.clbxAppRight)
        resources.ApplyResources(Me.grpRights, "grpRights")
        Me.grpRights.Name = "grpRights"
        '
        'clbxAppRight
        '
        Me.clbxAppRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.clbxAppRight.CheckOnClick = True
        resources.ApplyResources(Me.clbxAppRight, "clbxAppRight")
        Me.clbxAppRight.ItemHeight = 17
        Me.clbxAppRight.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetString("clbxAppRight.Items"), resources.GetString("clbxAppRight.Items1")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetString("clbxAppRight.Items2"), resources.GetString("clbxAppRight.Items3")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetString("clbxAppRight.Items4"), resources.GetString("clbxAppRight.Items5")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetString("clbxAppRight.Items6"), resources.GetString("clbxAppRight.Items7")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetString("clbxAppRight.Items8"), resources.GetString("clbxAppRight.Items9")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetString("clbxAppRight.Items10"), resources.GetString("clbxAppRight.Items11")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetString("clbxAppRight.Items12"), resources.GetString("clbxAppRight.Items13")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetString("clbxAppRight.Items14"), resources.GetString("clbxAppRight.Items15"))})
        Me.clbxAppRight.Name = "clbxAppRight"
        '
        'grpGroup
        '
        Me.grpGroup.Appearance.BackColor = CType(resources.GetObject("grpGroup.Appearance.BackColor"), System.Drawing.Color)
        Me.grpGroup.Appearance.Options.UseBackColor = True
        Me.grpGroup.AppearanceCaption.Font = CType(resources.GetObject("grpGroup.AppearanceCaption.Font"), System.Drawing.Font)
        Me.grpGroup.AppearanceCaption.Options.UseFont = True
        Me.grpGroup.Controls.Add(Me.clbxGroup)
        resources.ApplyResources(Me.grpGroup, "grpGroup")
        Me.grpGroup.Name = "grpGroup"
        '
        'clbxGroup
        '
        Me.clbxGroup.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.clbxGroup.CheckOnClick = True
        resources.ApplyResources(Me.clbxGroup, "clbxGroup")
        Me.clbxGroup.ItemHeight = 17
        Me.clbxGroup.Name = "clbxGroup"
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
        'btnReset
        '
        resources.ApplyResources(Me.btnReset, "btnReset")
        Me.btnReset.Name = "btnReset"
        '
        'frmUser
        '
        Me.AcceptButton = Me.cmdSave
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.pnlMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUser"
        Me.ShowInTaskbar = False
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.grpUserOption, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpUserOption.ResumeLayout(False)
        CType(Me.chkAllowWeb.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReadOnly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOwner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOwner.ResumeLayout(False)
        Me.grpOwner.PerformLayout()
        CType(Me.LkpOveruser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverride.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNoteDesc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lblNoteDesc.ResumeLayout(False)
        Me.lblNoteDesc.PerformLayout()
        CType(Me.txtConPwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFullName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbAuth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRights, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRights.ResumeLayout(False)
        CType(Me.clbxAppRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpGroup.ResumeLayout(False)
        CType(Me.clbxGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
