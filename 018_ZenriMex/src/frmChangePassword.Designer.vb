<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangePassword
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

    Friend WithEvents grpPassword As DevExpress.XtraEditors.GroupControl
    Friend WithEvents pbxLogin As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents txtCon As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblConfirm As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtNew As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblNew As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPass As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblOld As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdOk As DevExpress.XtraEditors.SimpleButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangePassword))
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdOk = New DevExpress.XtraEditors.SimpleButton()
        Me.grpPassword = New DevExpress.XtraEditors.GroupControl()
        Me.pbxLogin = New DevExpress.XtraEditors.PictureEdit()
        Me.txtCon = New DevExpress.XtraEditors.TextEdit()
        Me.lblConfirm = New DevExpress.XtraEditors.LabelControl()
        Me.txtNew = New DevExpress.XtraEditors.TextEdit()
        Me.lblNew = New DevExpress.XtraEditors.LabelControl()
        Me.txtPass = New DevExpress.XtraEditors.TextEdit()
        Me.lblOld = New DevExpress.XtraEditors.LabelControl()
        CType(Me.grpPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPassword.SuspendLayout()
        CType(Me.pbxLogin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNew.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPass.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        '
        'cmdOk
        '
        resources.ApplyResources(Me.cmdOk, "cmdOk")
        Me.cmdOk.Name = "cmdOk"
        '
        'grpPassword
        '
        Me.grpPassword.Controls.Add(Me.pbxLogin)
        Me.grpPassword.Controls.Add(Me.txtCon)
        Me.grpPassword.Controls.Add(Me.lblConfirm)
        Me.grpPassword.Controls.Add(Me.txtNew)
        Me.grpPassword.Controls.Add(Me.lblNew)
        Me.grpPassword.Controls.Add(Me.txtPass)
        Me.grpPassword.Controls.Add(Me.lblOld)
        resources.ApplyResources(Me.grpPassword, "grpPassword")
        Me.grpPassword.Name = "grpPassword"
        '
        'pbxLogin
        '
        resources.ApplyResources(Me.pbxLogin, "pbxLogin")
        Me.pbxLogin.Name = "pbxLogin"
        Me.pbxLogin.Properties.Appearance.BackColor = System.Drawing.SystemColors.Window
        Me.pbxLogin.Properties.Appearance.Options.UseBackColor = True
        Me.pbxLogin.Properties.ShowMenu = False
        '
        'txtCon
        '
        resources.ApplyResources(Me.txtCon, "txtCon")
        Me.txtCon.Name = "txtCon"
        Me.txtCon.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'lblConfirm
        '
        resources.ApplyResources(Me.lblConfirm, "lblConfirm")
        Me.lblConfirm.Name = "lblConfirm"
        '
        'txtNew
        '
        resources.ApplyResources(Me.txtNew, "txtNew")
        Me.txtNew.Name = "txtNew"
        Me.txtNew.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'lblNew
        '
        resources.ApplyResources(Me.lblNew, "lblNew")
        Me.lblNew.Name = "lblNew"
        '
        'txtPass
        '
        resources.ApplyResources(Me.txtPass, "txtPass")
        Me.txtPass.Name = "txtPass"
        Me.txtPass.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'lblOld
        '
        resources.ApplyResources(Me.lblOld, "lblOld")
        Me.lblOld.Name = "lblOld"
        '
        'frmChangePassword
        '
        Me.AcceptButton = Me.cmdOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.grpPassword)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChangePassword"
        CType(Me.grpPassword, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPassword.ResumeLayout(False)
        Me.grpPassword.PerformLayout()
        CType(Me.pbxLogin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNew.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPass.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
