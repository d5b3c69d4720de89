<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmUser
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUser))
        Me.pnlMain = New DevExpress.XtraEditors.PanelControl()
        Me.grpOwner = New DevExpress.XtraEditors.GroupControl()
        Me.lblOverUser = New DevExpress.XtraEditors.LabelControl()
        Me.LkpOveruser = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblNote = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.chkOverride = New DevExpress.XtraEditors.CheckEdit()
        Me.lblNoteDesc = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.btnManageTwoFA = New DevExpress.XtraEditors.SimpleButton()
        Me.lblTwoFA = New DevExpress.XtraEditors.LabelControl()
        Me.Label4 = New DevExpress.XtraEditors.LabelControl()
        Me.lblUserText = New DevExpress.XtraEditors.LabelControl()
        Me.lblAuthText = New DevExpress.XtraEditors.LabelControl()
        Me.lblConPwd = New DevExpress.XtraEditors.LabelControl()
        Me.txtConPwd = New DevExpress.XtraEditors.TextEdit()
        Me.lblPwd = New DevExpress.XtraEditors.LabelControl()
        Me.txtPwd = New DevExpress.XtraEditors.TextEdit()
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit()
        Me.chkActive = New DevExpress.XtraEditors.CheckEdit()
        Me.txtFullName = New DevExpress.XtraEditors.TextEdit()
        Me.lblEmail = New DevExpress.XtraEditors.LabelControl()
        Me.cmdChangePwd = New DevExpress.XtraEditors.SimpleButton()
        Me.Label2 = New DevExpress.XtraEditors.LabelControl()
        Me.txtEmail = New DevExpress.XtraEditors.TextEdit()
        Me.CmbAuth = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.lblUser = New DevExpress.XtraEditors.LabelControl()
        Me.Label3 = New DevExpress.XtraEditors.LabelControl()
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
        CType(Me.grpOwner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOwner.SuspendLayout()
        CType(Me.LkpOveruser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverride.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNoteDesc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lblNoteDesc.SuspendLayout()
        CType(Me.txtConPwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.pnlMain.Controls.Add(Me.grpOwner)
        Me.pnlMain.Controls.Add(Me.lblNoteDesc)
        Me.pnlMain.Controls.Add(Me.grpRights)
        Me.pnlMain.Controls.Add(Me.grpGroup)
        resources.ApplyResources(Me.pnlMain, "pnlMain")
        Me.pnlMain.Name = "pnlMain"
        '
        'grpOwner
        '
        Me.grpOwner.AllowHtmlText = True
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
        Me.lblOverUser.Appearance.Options.UseTextOptions = True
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
        Me.lblNote.AllowHtmlString = True
        resources.ApplyResources(Me.lblNote, "lblNote")
        Me.lblNote.Name = "lblNote"
        '
        'LabelControl1
        '
        Me.LabelControl1.AllowHtmlString = True
        Me.LabelControl1.Appearance.Options.UseTextOptions = True
        Me.LabelControl1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.lblNoteDesc.AllowHtmlText = True
        Me.lblNoteDesc.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblNoteDesc.Appearance.Options.UseBackColor = True
        Me.lblNoteDesc.Controls.Add(Me.LabelControl14)
        Me.lblNoteDesc.Controls.Add(Me.btnManageTwoFA)
        Me.lblNoteDesc.Controls.Add(Me.lblTwoFA)
        Me.lblNoteDesc.Controls.Add(Me.Label4)
        Me.lblNoteDesc.Controls.Add(Me.lblUserText)
        Me.lblNoteDesc.Controls.Add(Me.lblAuthText)
        Me.lblNoteDesc.Controls.Add(Me.lblConPwd)
        Me.lblNoteDesc.Controls.Add(Me.txtConPwd)
        Me.lblNoteDesc.Controls.Add(Me.lblPwd)
        Me.lblNoteDesc.Controls.Add(Me.txtPwd)
        Me.lblNoteDesc.Controls.Add(Me.txtDesc)
        Me.lblNoteDesc.Controls.Add(Me.chkActive)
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
        'LabelControl14
        '
        Me.LabelControl14.Appearance.BackColor = System.Drawing.Color.White
        Me.LabelControl14.Appearance.Image = CType(resources.GetObject("LabelControl14.Appearance.Image"), System.Drawing.Image)
        Me.LabelControl14.Appearance.Options.UseBackColor = True
        Me.LabelControl14.Appearance.Options.UseImage = True
        resources.ApplyResources(Me.LabelControl14, "LabelControl14")
        Me.LabelControl14.Name = "LabelControl14"
        '
        'btnManageTwoFA
        '
        resources.ApplyResources(Me.btnManageTwoFA, "btnManageTwoFA")
        Me.btnManageTwoFA.Name = "btnManageTwoFA"
        '
        'lblTwoFA
        '
        resources.ApplyResources(Me.lblTwoFA, "lblTwoFA")
        Me.lblTwoFA.Name = "lblTwoFA"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'lblUserText
        '
        resources.ApplyResources(Me.lblUserText, "lblUserText")
        Me.lblUserText.Name = "lblUserText"
        '
        'lblAuthText
        '
        resources.ApplyResources(Me.lblAuthText, "lblAuthText")
        Me.lblAuthText.Name = "lblAuthText"
        '
        'lblConPwd
        '
        Me.lblConPwd.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lblConPwd.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.lblConPwd, "lblConPwd")
        Me.lblConPwd.Name = "lblConPwd"
        '
        'txtConPwd
        '
        resources.ApplyResources(Me.txtConPwd, "txtConPwd")
        Me.txtConPwd.Name = "txtConPwd"
        Me.txtConPwd.Properties.MaxLength = 50
        Me.txtConPwd.Properties.PasswordChar = "*"c
        '
        'lblPwd
        '
        Me.lblPwd.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lblPwd.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.lblPwd, "lblPwd")
        Me.lblPwd.Name = "lblPwd"
        '
        'txtPwd
        '
        resources.ApplyResources(Me.txtPwd, "txtPwd")
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.Properties.MaxLength = 50
        Me.txtPwd.Properties.PasswordChar = "*"c
        '
        'txtDesc
        '
        resources.ApplyResources(Me.txtDesc, "txtDesc")
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Properties.MaxLength = 50
        '
        'chkActive
        '
        resources.ApplyResources(Me.chkActive, "chkActive")
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Properties.Caption = resources.GetString("chkActive.Properties.Caption")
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
        Me.Label2.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Label2.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.Label2, "Label2")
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
        Me.CmbAuth.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'Label1
        '
        Me.Label1.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Label1.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lblUser
        '
        Me.lblUser.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lblUser.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.lblUser, "lblUser")
        Me.lblUser.Name = "lblUser"
        '
        'Label3
        '
        Me.Label3.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Label3.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'cmbUser
        '
        resources.ApplyResources(Me.cmbUser, "cmbUser")
        Me.cmbUser.Name = "cmbUser"
        Me.cmbUser.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbUser.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        '
        'txtUser
        '
        resources.ApplyResources(Me.txtUser, "txtUser")
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Properties.MaxLength = 50
        '
        'grpRights
        '
        Me.grpRights.AllowHtmlText = True
        Me.grpRights.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpRights.Appearance.Options.UseBackColor = True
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
        Me.clbxAppRight.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clbxAppRight.Items"), Object), resources.GetString("clbxAppRight.Items1")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clbxAppRight.Items2"), Object), resources.GetString("clbxAppRight.Items3")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clbxAppRight.Items4"), Object), resources.GetString("clbxAppRight.Items5")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clbxAppRight.Items6"), Object), resources.GetString("clbxAppRight.Items7")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clbxAppRight.Items8"), Object), resources.GetString("clbxAppRight.Items9")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clbxAppRight.Items10"), Object), resources.GetString("clbxAppRight.Items11")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clbxAppRight.Items12"), Object), resources.GetString("clbxAppRight.Items13")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(CType(resources.GetString("clbxAppRight.Items14"), Object), resources.GetString("clbxAppRight.Items15"))})
        Me.clbxAppRight.Name = "clbxAppRight"
        '
        'grpGroup
        '
        Me.grpGroup.AllowHtmlText = True
        Me.grpGroup.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpGroup.Appearance.Options.UseBackColor = True
        Me.grpGroup.Controls.Add(Me.clbxGroup)
        resources.ApplyResources(Me.grpGroup, "grpGroup")
        Me.grpGroup.Name = "grpGroup"
        '
        'clbxGroup
        '
        Me.clbxGroup.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.clbxGroup.CheckOnClick = True
        Me.clbxGroup.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.clbxGroup, "clbxGroup")
        Me.clbxGroup.ItemHeight = 17
        Me.clbxGroup.Name = "clbxGroup"
        '
        'cmdCancel
        '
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
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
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
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblEmail As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtEmail As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmbUser As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents CmbAuth As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtFullName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Label2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents grpRights As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pnlMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblNoteDesc As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents clbxGroup As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents cmdChangePwd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtUser As DevExpress.XtraEditors.TextEdit
    Friend WithEvents grpOwner As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkActive As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkOverride As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblNote As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LkpOveruser As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblConPwd As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtConPwd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblPwd As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPwd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblOverUser As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblAuthText As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblUserText As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnReset As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents clbxAppRight As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents btnManageTwoFA As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblTwoFA As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblUser As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
End Class
