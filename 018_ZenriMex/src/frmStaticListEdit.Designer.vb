<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStaticListEdit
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
        Me.CtrlStaticListEdit1 = New StaticListEditControl.ctrlStaticListEdit()
        Me.SuspendLayout()
        '
        'CtrlStaticListEdit1
        '
        Me.CtrlStaticListEdit1.AppIcon = Nothing
        Me.CtrlStaticListEdit1.ConString = Nothing
        Me.CtrlStaticListEdit1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtrlStaticListEdit1.Location = New System.Drawing.Point(0, 0)
        Me.CtrlStaticListEdit1.Name = "CtrlStaticListEdit1"
        Me.CtrlStaticListEdit1.Padding = New System.Windows.Forms.Padding(2)
        Me.CtrlStaticListEdit1.ShowbtnSelect = False
        Me.CtrlStaticListEdit1.Size = New System.Drawing.Size(747, 545)
        Me.CtrlStaticListEdit1.StaticIndexMode = StaticListEditControl.ctrlStaticListEdit.IndexMode.IndexValue
        Me.CtrlStaticListEdit1.strIndex = Nothing
        Me.CtrlStaticListEdit1.StrUserID = Nothing
        Me.CtrlStaticListEdit1.TabIndex = 0
        '
        'frmStaticListEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(747, 545)
        Me.Controls.Add(Me.CtrlStaticListEdit1)
        Me.MinimizeBox = False
        Me.Name = "frmStaticListEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Static List Values"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CtrlStaticListEdit1 As StaticListEditControl.ctrlStaticListEdit
End Class
