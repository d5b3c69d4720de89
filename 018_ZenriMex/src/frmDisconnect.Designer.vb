<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDisconnect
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

    Friend WithEvents btnRetry As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkServer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblMsg As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSerName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblServerName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpFrmDiss As DevExpress.XtraEditors.GroupControl
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDisconnect))
        Me.btnRetry = New DevExpress.XtraEditors.SimpleButton()
        Me.chkServer = New DevExpress.XtraEditors.CheckEdit()
        Me.lblMsg = New DevExpress.XtraEditors.LabelControl()
        Me.txtSerName = New DevExpress.XtraEditors.TextEdit()
        Me.lblServerName = New DevExpress.XtraEditors.LabelControl()
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.grpFrmDiss = New DevExpress.XtraEditors.GroupControl()
        CType(Me.chkServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSerName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFrmDiss, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFrmDiss.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnRetry
        '
        resources.ApplyResources(Me.btnRetry, "btnRetry")
        Me.btnRetry.Name = "btnRetry"
        '
        'chkServer
        '
        resources.ApplyResources(Me.chkServer, "chkServer")
        Me.chkServer.Name = "chkServer"
        Me.chkServer.Properties.Caption = resources.GetString("chkServer.Properties.Caption")
        '
        'lblMsg
        '
        Me.lblMsg.Appearance.Options.UseTextOptions = True
        Me.lblMsg.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.lblMsg, "lblMsg")
        Me.lblMsg.Name = "lblMsg"
        '
        'txtSerName
        '
        resources.ApplyResources(Me.txtSerName, "txtSerName")
        Me.txtSerName.Name = "txtSerName"
        '
        'lblServerName
        '
        resources.ApplyResources(Me.lblServerName, "lblServerName")
        Me.lblServerName.Name = "lblServerName"
        '
        'btnOk
        '
        resources.ApplyResources(Me.btnOk, "btnOk")
        Me.btnOk.Name = "btnOk"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'grpFrmDiss
        '
        Me.grpFrmDiss.Controls.Add(Me.lblMsg)
        Me.grpFrmDiss.Controls.Add(Me.btnRetry)
        Me.grpFrmDiss.Controls.Add(Me.btnCancel)
        resources.ApplyResources(Me.grpFrmDiss, "grpFrmDiss")
        Me.grpFrmDiss.Name = "grpFrmDiss"
        '
        'frmDisconnect
        '
        Me.AcceptButton = Me.btnRetry
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.chkServer)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblServerName)
        Me.Controls.Add(Me.txtSerName)
        Me.Controls.Add(Me.grpFrmDiss)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDisconnect"
        Me.ShowInTaskbar = False
        CType(Me.chkServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSerName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFrmDiss, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFrmDiss.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
