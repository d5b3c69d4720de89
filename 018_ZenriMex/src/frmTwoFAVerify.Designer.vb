<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTwoFAVerify
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTwoFAVerify))
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.picEmail = New DevExpress.XtraEditors.PictureEdit()
        Me.picmobile = New DevExpress.XtraEditors.PictureEdit()
        Me.lblverify = New DevExpress.XtraEditors.LabelControl()
        Me.hypEmail = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.hypApp = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.btnVerify = New DevExpress.XtraEditors.SimpleButton()
        Me.chkRemem = New DevExpress.XtraEditors.CheckEdit()
        Me.txtCode = New DevExpress.XtraEditors.TextEdit()
        Me.lblEmail = New DevExpress.XtraEditors.LabelControl()
        Me.lblapp = New DevExpress.XtraEditors.LabelControl()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.picEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picmobile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hypEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hypApp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRemem.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.picEmail)
        Me.PanelControl2.Controls.Add(Me.picmobile)
        Me.PanelControl2.Controls.Add(Me.lblverify)
        Me.PanelControl2.Controls.Add(Me.hypEmail)
        Me.PanelControl2.Controls.Add(Me.hypApp)
        Me.PanelControl2.Controls.Add(Me.btnVerify)
        Me.PanelControl2.Controls.Add(Me.chkRemem)
        Me.PanelControl2.Controls.Add(Me.txtCode)
        Me.PanelControl2.Controls.Add(Me.lblEmail)
        Me.PanelControl2.Controls.Add(Me.lblapp)
        resources.ApplyResources(Me.PanelControl2, "PanelControl2")
        Me.PanelControl2.Name = "PanelControl2"
        '
        'picEmail
        '
        resources.ApplyResources(Me.picEmail, "picEmail")
        Me.picEmail.Name = "picEmail"
        Me.picEmail.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picEmail.Properties.Appearance.Options.UseBackColor = True
        Me.picEmail.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picEmail.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.picEmail.Properties.ShowMenu = False
        Me.picEmail.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        '
        'picmobile
        '
        resources.ApplyResources(Me.picmobile, "picmobile")
        Me.picmobile.Name = "picmobile"
        Me.picmobile.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picmobile.Properties.Appearance.Options.UseBackColor = True
        Me.picmobile.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picmobile.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.picmobile.Properties.ShowMenu = False
        Me.picmobile.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        '
        'lblverify
        '
        resources.ApplyResources(Me.lblverify, "lblverify")
        Me.lblverify.Name = "lblverify"
        '
        'hypEmail
        '
        resources.ApplyResources(Me.hypEmail, "hypEmail")
        Me.hypEmail.Name = "hypEmail"
        Me.hypEmail.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hypEmail.Properties.Appearance.Options.UseBackColor = True
        Me.hypEmail.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'hypApp
        '
        resources.ApplyResources(Me.hypApp, "hypApp")
        Me.hypApp.Name = "hypApp"
        Me.hypApp.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hypApp.Properties.Appearance.Options.UseBackColor = True
        Me.hypApp.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'btnVerify
        '
        resources.ApplyResources(Me.btnVerify, "btnVerify")
        Me.btnVerify.Name = "btnVerify"
        '
        'chkRemem
        '
        resources.ApplyResources(Me.chkRemem, "chkRemem")
        Me.chkRemem.Name = "chkRemem"
        Me.chkRemem.Properties.Caption = resources.GetString("chkRemem.Properties.Caption")
        '
        'txtCode
        '
        resources.ApplyResources(Me.txtCode, "txtCode")
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Properties.Mask.EditMask = resources.GetString("txtCode.Properties.Mask.EditMask")
        Me.txtCode.Properties.Mask.MaskType = CType(resources.GetObject("txtCode.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.txtCode.Properties.MaxLength = 6
        '
        'lblEmail
        '
        resources.ApplyResources(Me.lblEmail, "lblEmail")
        Me.lblEmail.Name = "lblEmail"
        '
        'lblapp
        '
        resources.ApplyResources(Me.lblapp, "lblapp")
        Me.lblapp.Name = "lblapp"
        '
        'frmTwoFAVerify
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.PanelControl2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTwoFAVerify"
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        CType(Me.picEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picmobile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hypEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hypApp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRemem.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblEmail As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblapp As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnVerify As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkRemem As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtCode As DevExpress.XtraEditors.TextEdit
    Friend WithEvents hypEmail As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents hypApp As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents lblverify As DevExpress.XtraEditors.LabelControl
    Friend WithEvents picmobile As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents picEmail As DevExpress.XtraEditors.PictureEdit
End Class
