<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmailTemplate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmailTemplate))
        Me.EmailTemplate1 = New EmailTemplates.EmailTemplate()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'EmailTemplate1
        '
        Me.EmailTemplate1.ConString = Nothing
        Me.EmailTemplate1.ControlUseAt = EmailTemplates.EmailTemplate.UseAt.UseAt_User
        resources.ApplyResources(Me.EmailTemplate1, "EmailTemplate1")
        Me.EmailTemplate1.EditNewMode = EmailTemplates.EmailTemplate.Mode.EditNew
        Me.EmailTemplate1.emailTempid = Nothing
        Me.EmailTemplate1.Name = "EmailTemplate1"
        Me.EmailTemplate1.USERID = Nothing
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'frmEmailTemplate
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.EmailTemplate1)
        Me.Controls.Add(Me.btnCancel)
        Me.MinimizeBox = False
        Me.Name = "frmEmailTemplate"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents EmailTemplate1 As EmailTemplates.EmailTemplate
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
End Class
