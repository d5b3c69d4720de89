<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChooseFileTemplate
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
        Me.FileTemplatesCtrl1 = New FileTemplatesCtrl.FileTemplatesCtrl()
        Me.SuspendLayout()
        '
        'FileTemplatesCtrl1
        '
        Me.FileTemplatesCtrl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FileTemplatesCtrl1.AppIcon = Nothing
        Me.FileTemplatesCtrl1.ConString = Nothing
        Me.FileTemplatesCtrl1.Location = New System.Drawing.Point(10, 10)
        Me.FileTemplatesCtrl1.ManageTemplate = False
        Me.FileTemplatesCtrl1.Name = "FileTemplatesCtrl1"
        Me.FileTemplatesCtrl1.Size = New System.Drawing.Size(822, 685)
        Me.FileTemplatesCtrl1.StrUserID = Nothing
        Me.FileTemplatesCtrl1.TabIndex = 0
        '
        'frmChooseFileTemplate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(842, 705)
        Me.Controls.Add(Me.FileTemplatesCtrl1)
        Me.MinimizeBox = False
        Me.Name = "frmChooseFileTemplate"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FileTemplatesCtrl1 As FileTemplatesCtrl.FileTemplatesCtrl
End Class
