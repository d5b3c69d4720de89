<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIndexRelations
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIndexRelations))
        Me.objIndexRelations = New IndexRelations.IndexRelations()
        Me.SuspendLayout()
        '
        'objIndexRelations
        '
        Me.objIndexRelations.CalledFrom = CType(0, IndexRelations.IndexRelations.UsedAt)
        resources.ApplyResources(Me.objIndexRelations, "objIndexRelations")
        Me.objIndexRelations.dtProp = Nothing
        Me.objIndexRelations.Name = "objIndexRelations"
        Me.objIndexRelations.ObjDB = Nothing
        Me.objIndexRelations.Profileid = ""
        '
        'frmIndexRelations
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.objIndexRelations)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIndexRelations"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents objIndexRelations As IndexRelations.IndexRelations
End Class
