<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDBCorruptForm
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
        Me.gcMain = New DevExpress.XtraEditors.GroupControl
        Me.btnRepair = New DevExpress.XtraEditors.SimpleButton
        Me.btnRestore = New DevExpress.XtraEditors.SimpleButton
        Me.lblMsg = New System.Windows.Forms.Label
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'gcMain
        '
        Me.gcMain.Controls.Add(Me.lblMsg)
        Me.gcMain.Location = New System.Drawing.Point(2, 1)
        Me.gcMain.Name = "gcMain"
        Me.gcMain.Size = New System.Drawing.Size(446, 130)
        Me.gcMain.TabIndex = 11
        '
        'btnRepair
        '
        Me.btnRepair.Location = New System.Drawing.Point(2, 140)
        Me.btnRepair.Name = "btnRepair"
        Me.btnRepair.Size = New System.Drawing.Size(97, 24)
        Me.btnRepair.TabIndex = 12
        Me.btnRepair.Text = "Attempt R&epair "
        Me.btnRepair.Visible = False
        '
        'btnRestore
        '
        Me.btnRestore.Location = New System.Drawing.Point(276, 135)
        Me.btnRestore.Name = "btnRestore"
        Me.btnRestore.Size = New System.Drawing.Size(114, 24)
        Me.btnRestore.TabIndex = 2
        Me.btnRestore.Text = "&Restore from backup"
        '
        'lblMsg
        '
        Me.lblMsg.Location = New System.Drawing.Point(5, 23)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(436, 97)
        Me.lblMsg.TabIndex = 4
        Me.lblMsg.Text = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(396, 135)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(52, 24)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        '
        'frmDBCorruptForm
        '
        Me.ClientSize = New System.Drawing.Size(451, 163)
        Me.Controls.Add(Me.btnRepair)
        Me.Controls.Add(Me.gcMain)
        Me.Controls.Add(Me.btnRestore)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDBCorruptForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gcMain As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnRestore As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents btnRepair As DevExpress.XtraEditors.SimpleButton

End Class
