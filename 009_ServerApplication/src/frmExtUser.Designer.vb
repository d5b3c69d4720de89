<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExtUser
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExtUser))
    Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
    Me.cmdSave = New DevExpress.XtraEditors.SimpleButton
    Me.pnlMain = New DevExpress.XtraEditors.PanelControl
    Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl
    Me.btnRemove = New DevExpress.XtraEditors.PictureEdit
    Me.btnAdd = New DevExpress.XtraEditors.PictureEdit
    Me.gdList = New DevExpress.XtraGrid.GridControl
    Me.gvList = New DevExpress.XtraGrid.Views.Grid.GridView
    Me.gvprofile1 = New DevExpress.XtraGrid.Views.Grid.GridView
    Me.grpOwner = New DevExpress.XtraEditors.GroupControl
    Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
    Me.lblOverUser = New DevExpress.XtraEditors.LabelControl
    Me.LkpOveruser = New DevExpress.XtraEditors.LookUpEdit
    Me.lblNoteDesc = New DevExpress.XtraEditors.GroupControl
    Me.lblConPwd = New System.Windows.Forms.Label
    Me.txtConPwd = New DevExpress.XtraEditors.TextEdit
    Me.lblPwd = New System.Windows.Forms.Label
    Me.txtPwd = New DevExpress.XtraEditors.TextEdit
    Me.txtDesc = New DevExpress.XtraEditors.TextEdit
    Me.txtFullName = New DevExpress.XtraEditors.TextEdit
    Me.lblEmail = New System.Windows.Forms.Label
    Me.cmdChangePwd = New DevExpress.XtraEditors.SimpleButton
    Me.Label2 = New System.Windows.Forms.Label
    Me.txtEmail = New DevExpress.XtraEditors.TextEdit
    Me.lblUser = New System.Windows.Forms.Label
    Me.Label3 = New System.Windows.Forms.Label
    Me.txtUser = New DevExpress.XtraEditors.TextEdit
    CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnlMain.SuspendLayout()
    CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupControl1.SuspendLayout()
    CType(Me.btnRemove.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.btnAdd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.gdList, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.gvList, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.gvprofile1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpOwner, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.grpOwner.SuspendLayout()
    CType(Me.LkpOveruser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lblNoteDesc, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.lblNoteDesc.SuspendLayout()
    CType(Me.txtConPwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtPwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtFullName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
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
    'pnlMain
    '
    Me.pnlMain.Controls.Add(Me.GroupControl1)
    Me.pnlMain.Controls.Add(Me.grpOwner)
    Me.pnlMain.Controls.Add(Me.lblNoteDesc)
    resources.ApplyResources(Me.pnlMain, "pnlMain")
    Me.pnlMain.Name = "pnlMain"
    '
    'GroupControl1
    '
    Me.GroupControl1.AppearanceCaption.Font = CType(resources.GetObject("GroupControl1.AppearanceCaption.Font"), System.Drawing.Font)
    Me.GroupControl1.AppearanceCaption.Options.UseFont = True
    Me.GroupControl1.Controls.Add(Me.btnRemove)
    Me.GroupControl1.Controls.Add(Me.btnAdd)
    Me.GroupControl1.Controls.Add(Me.gdList)
    resources.ApplyResources(Me.GroupControl1, "GroupControl1")
    Me.GroupControl1.Name = "GroupControl1"
    '
    'btnRemove
    '
    resources.ApplyResources(Me.btnRemove, "btnRemove")
    Me.btnRemove.Name = "btnRemove"
    Me.btnRemove.Properties.AllowFocused = False
    Me.btnRemove.Properties.Appearance.BackColor = CType(resources.GetObject("btnRemove.Properties.Appearance.BackColor"), System.Drawing.Color)
    Me.btnRemove.Properties.Appearance.Options.UseBackColor = True
    Me.btnRemove.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.btnRemove.Properties.ShowMenu = False
    '
    'btnAdd
    '
    resources.ApplyResources(Me.btnAdd, "btnAdd")
    Me.btnAdd.Name = "btnAdd"
    Me.btnAdd.Properties.AllowFocused = False
    Me.btnAdd.Properties.Appearance.BackColor = CType(resources.GetObject("btnAdd.Properties.Appearance.BackColor"), System.Drawing.Color)
    Me.btnAdd.Properties.Appearance.Options.UseBackColor = True
    Me.btnAdd.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.btnAdd.Properties.ShowMenu = False
    '
    'gdList
    '
    resources.ApplyResources(Me.gdList, "gdList")
    Me.gdList.MainView = Me.gvList
    Me.gdList.Name = "gdList"
    Me.gdList.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvList, Me.gvprofile1})
    '
    'gvList
    '
    Me.gvList.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
    Me.gvList.GridControl = Me.gdList
    Me.gvList.Name = "gvList"
    Me.gvList.OptionsBehavior.Editable = False
    Me.gvList.OptionsCustomization.AllowColumnMoving = False
    Me.gvList.OptionsCustomization.AllowFilter = False
    Me.gvList.OptionsCustomization.AllowSort = False
    Me.gvList.OptionsMenu.EnableColumnMenu = False
    Me.gvList.OptionsMenu.EnableFooterMenu = False
    Me.gvList.OptionsMenu.EnableGroupPanelMenu = False
    Me.gvList.OptionsNavigation.EnterMoveNextColumn = True
    Me.gvList.OptionsSelection.EnableAppearanceFocusedRow = False
    Me.gvList.OptionsSelection.UseIndicatorForSelection = False
    Me.gvList.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
    Me.gvList.OptionsView.ShowGroupPanel = False
    Me.gvList.OptionsView.ShowIndicator = False
    '
    'gvprofile1
    '
    Me.gvprofile1.GridControl = Me.gdList
    Me.gvprofile1.Name = "gvprofile1"
    Me.gvprofile1.OptionsCustomization.AllowColumnMoving = False
    Me.gvprofile1.OptionsCustomization.AllowFilter = False
    Me.gvprofile1.OptionsCustomization.AllowSort = False
    Me.gvprofile1.OptionsMenu.EnableColumnMenu = False
    Me.gvprofile1.OptionsMenu.EnableFooterMenu = False
    Me.gvprofile1.OptionsMenu.EnableGroupPanelMenu = False
    Me.gvprofile1.OptionsNavigation.EnterMoveNextColumn = True
    Me.gvprofile1.OptionsSelection.EnableAppearanceFocusedRow = False
    Me.gvprofile1.OptionsSelection.MultiSelect = True
    Me.gvprofile1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
    Me.gvprofile1.OptionsView.ShowGroupPanel = False
    Me.gvprofile1.OptionsView.ShowIndicator = False
    '
    'grpOwner
    '
    Me.grpOwner.AppearanceCaption.Font = CType(resources.GetObject("grpOwner.AppearanceCaption.Font"), System.Drawing.Font)
    Me.grpOwner.AppearanceCaption.Options.UseFont = True
    Me.grpOwner.Controls.Add(Me.LabelControl2)
    Me.grpOwner.Controls.Add(Me.lblOverUser)
    Me.grpOwner.Controls.Add(Me.LkpOveruser)
    resources.ApplyResources(Me.grpOwner, "grpOwner")
    Me.grpOwner.Name = "grpOwner"
    '
    'LabelControl2
    '
    resources.ApplyResources(Me.LabelControl2, "LabelControl2")
    Me.LabelControl2.Name = "LabelControl2"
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
    Me.lblNoteDesc.Controls.Add(Me.txtDesc)
    Me.lblNoteDesc.Controls.Add(Me.txtFullName)
    Me.lblNoteDesc.Controls.Add(Me.lblEmail)
    Me.lblNoteDesc.Controls.Add(Me.cmdChangePwd)
    Me.lblNoteDesc.Controls.Add(Me.Label2)
    Me.lblNoteDesc.Controls.Add(Me.txtEmail)
    Me.lblNoteDesc.Controls.Add(Me.lblUser)
    Me.lblNoteDesc.Controls.Add(Me.Label3)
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
    'txtUser
    '
    resources.ApplyResources(Me.txtUser, "txtUser")
    Me.txtUser.Name = "txtUser"
    Me.txtUser.Properties.MaxLength = 50
    '
    'frmExtUser
    '
    Me.AcceptButton = Me.cmdSave
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.cmdCancel
    Me.Controls.Add(Me.cmdSave)
    Me.Controls.Add(Me.pnlMain)
    Me.Controls.Add(Me.cmdCancel)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmExtUser"
    Me.ShowInTaskbar = False
    CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnlMain.ResumeLayout(False)
    CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupControl1.ResumeLayout(False)
    CType(Me.btnRemove.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.btnAdd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.gdList, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.gvList, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.gvprofile1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grpOwner, System.ComponentModel.ISupportInitialize).EndInit()
    Me.grpOwner.ResumeLayout(False)
    CType(Me.LkpOveruser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lblNoteDesc, System.ComponentModel.ISupportInitialize).EndInit()
    Me.lblNoteDesc.ResumeLayout(False)
    Me.lblNoteDesc.PerformLayout()
    CType(Me.txtConPwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtPwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtFullName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
  Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
  Friend WithEvents pnlMain As DevExpress.XtraEditors.PanelControl
  Friend WithEvents grpOwner As DevExpress.XtraEditors.GroupControl
  Friend WithEvents lblOverUser As DevExpress.XtraEditors.LabelControl
  Friend WithEvents LkpOveruser As DevExpress.XtraEditors.LookUpEdit
  Friend WithEvents lblNoteDesc As DevExpress.XtraEditors.GroupControl
  Friend WithEvents lblConPwd As System.Windows.Forms.Label
  Friend WithEvents txtConPwd As DevExpress.XtraEditors.TextEdit
  Friend WithEvents lblPwd As System.Windows.Forms.Label
  Friend WithEvents txtPwd As DevExpress.XtraEditors.TextEdit
  Friend WithEvents txtDesc As DevExpress.XtraEditors.TextEdit
  Friend WithEvents txtFullName As DevExpress.XtraEditors.TextEdit
  Friend WithEvents lblEmail As System.Windows.Forms.Label
  Friend WithEvents cmdChangePwd As DevExpress.XtraEditors.SimpleButton
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents txtEmail As DevExpress.XtraEditors.TextEdit
  Friend WithEvents lblUser As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents txtUser As DevExpress.XtraEditors.TextEdit
  Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
  Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
  Friend WithEvents gdList As DevExpress.XtraGrid.GridControl
  Friend WithEvents gvList As DevExpress.XtraGrid.Views.Grid.GridView
  Friend WithEvents gvprofile1 As DevExpress.XtraGrid.Views.Grid.GridView
  Friend WithEvents btnRemove As DevExpress.XtraEditors.PictureEdit
  Friend WithEvents btnAdd As DevExpress.XtraEditors.PictureEdit
End Class
