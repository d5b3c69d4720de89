<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmExternalUser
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmExternalUser))
        Me.DvExternalUserControl1 = New DVUser.DVExternalUserControl()
        Me.BtnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.BtnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'DvExternalUserControl1
        '
        Me.DvExternalUserControl1.ConnectionString = ""
        Me.DvExternalUserControl1.ControlUseAt = DVUser.DVUserModule.UseAt.General_Settings
        Me.DvExternalUserControl1.ExtUserID = Nothing
        resources.ApplyResources(Me.DvExternalUserControl1, "DvExternalUserControl1")
        Me.DvExternalUserControl1.Name = "DvExternalUserControl1"
        Me.DvExternalUserControl1.OpenMode = 0
        Me.DvExternalUserControl1.ScaleFactor = 1!
        Me.DvExternalUserControl1.UserID = "0"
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
        'FrmExternalUser
        '
        Me.AcceptButton = Me.BtnSave
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.BtnClose
        Me.Controls.Add(Me.DvExternalUserControl1)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.BtnSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("FrmExternalUser.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmExternalUser"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DvExternalUserControl1 As DVUser.DVExternalUserControl
    Friend WithEvents BtnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BtnClose As DevExpress.XtraEditors.SimpleButton
End Class
