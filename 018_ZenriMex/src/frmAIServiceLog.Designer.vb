<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAIServiceLog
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
        Me.AiServiceLog1 = New AIServiceLog.AIServiceLog()
        Me.SuspendLayout()
        '
        'AiServiceLog1
        '
        Me.AiServiceLog1.ConnectionString = ""
        Me.AiServiceLog1.ControlUseAt = AIServiceLog.mainModule.UseAt.Client
        Me.AiServiceLog1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AiServiceLog1.Location = New System.Drawing.Point(0, 0)
        Me.AiServiceLog1.Name = "AiServiceLog1"
        Me.AiServiceLog1.Size = New System.Drawing.Size(936, 645)
        Me.AiServiceLog1.TabIndex = 0
        '
        'frmAIServiceLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(936, 645)
        Me.Controls.Add(Me.AiServiceLog1)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(819, 591)
        Me.Name = "frmAIServiceLog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AI Services Log"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AiServiceLog1 As AIServiceLog.AIServiceLog
End Class
