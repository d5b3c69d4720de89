<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmADUser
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmADUser))
        Me.AdUserControl1 = New DVUser.ADUserControl()
        Me.BtnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'AdUserControl1
        '
        Me.AdUserControl1.blnTrail = False
        Me.AdUserControl1.ConnectionString = ""
        Me.AdUserControl1.ControlUseAt = DVUser.DVUserModule.UseAt.Client
        Me.AdUserControl1.enabledOnlyReadOnlyPropertyforAD = False
        Me.AdUserControl1.ExternalUser = 0
        resources.ApplyResources(Me.AdUserControl1, "AdUserControl1")
        Me.AdUserControl1.Name = "AdUserControl1"
        Me.AdUserControl1.NamedUser = 0
        Me.AdUserControl1.ReadonllyUser = 0
        Me.AdUserControl1.RKeyCount = 0
        '
        'BtnSave
        '
        resources.ApplyResources(Me.BtnSave, "BtnSave")
        Me.BtnSave.Name = "BtnSave"
        '
        'BtnClose
        '
        Me.BtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.BtnClose, "BtnClose")
        Me.BtnClose.Name = "BtnClose"
        '
        'FrmADUser
        '
        Me.AcceptButton = Me.BtnSave
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.BtnClose
        Me.Controls.Add(Me.AdUserControl1)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.BtnSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmADUser"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AdUserControl1 As DVUser.ADUserControl
    Friend WithEvents BtnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnClose As DevExpress.XtraEditors.SimpleButton
End Class
