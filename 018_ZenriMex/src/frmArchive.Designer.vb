<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArchive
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArchive))
        Me.ctlArc = New dvArchieveDeletePolicy.ctlArchive()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'ctlArc
        '
        Me.ctlArc.ConnectionString = ""
        Me.ctlArc.ControlUseAt = dvArchieveDeletePolicy.mainModule.UseAt.Client
        resources.ApplyResources(Me.ctlArc, "ctlArc")
        Me.ctlArc.Name = "ctlArc"
        Me.ctlArc.UserID = Nothing
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        '
        'frmArchive
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.ctlArc)
        Me.Controls.Add(Me.cmdCancel)
        Me.Name = "frmArchive"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctlArc As dvArchieveDeletePolicy.ctlArchive
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
End Class
