<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearchResultConfm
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

    Friend WithEvents lblMessage As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnShowAll As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnShowFirst As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnRefine As DevExpress.XtraEditors.SimpleButton

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMessage = New DevExpress.XtraEditors.LabelControl()
        Me.btnShowAll = New DevExpress.XtraEditors.SimpleButton()
        Me.btnShowFirst = New DevExpress.XtraEditors.SimpleButton()
        Me.btnRefine = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblMessage.Location = New System.Drawing.Point(12, 12)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(390, 40)
        '
        'btnShowAll
        '
        Me.btnShowAll.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnShowAll.Location = New System.Drawing.Point(12, 64)
        Me.btnShowAll.Name = "btnShowAll"
        Me.btnShowAll.Size = New System.Drawing.Size(126, 24)
        Me.btnShowAll.TabIndex = 0
        Me.btnShowAll.Text = "Show all"
        '
        'btnShowFirst
        '
        Me.btnShowFirst.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnShowFirst.Location = New System.Drawing.Point(144, 64)
        Me.btnShowFirst.Name = "btnShowFirst"
        Me.btnShowFirst.Size = New System.Drawing.Size(126, 24)
        Me.btnShowFirst.TabIndex = 1
        Me.btnShowFirst.Text = "Show the first ones"
        '
        'btnRefine
        '
        Me.btnRefine.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.btnRefine.Location = New System.Drawing.Point(276, 64)
        Me.btnRefine.Name = "btnRefine"
        Me.btnRefine.Size = New System.Drawing.Size(126, 24)
        Me.btnRefine.TabIndex = 2
        Me.btnRefine.Text = "Refine the search"
        '
        'frmSearchResultConfm
        '
        Me.AcceptButton = Me.btnShowAll
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnShowFirst
        Me.ClientSize = New System.Drawing.Size(414, 100)
        Me.Controls.Add(Me.btnRefine)
        Me.Controls.Add(Me.btnShowFirst)
        Me.Controls.Add(Me.btnShowAll)
        Me.Controls.Add(Me.lblMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearchResultConfm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Search Results"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
