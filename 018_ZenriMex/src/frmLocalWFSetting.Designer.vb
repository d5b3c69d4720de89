<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLocalWFSetting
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

    Friend WithEvents lblName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblPath As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnPath As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents lblDesc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkIncludeSub As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkKeepDate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDeleteSource As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblName = New DevExpress.XtraEditors.LabelControl()
        Me.txtName = New DevExpress.XtraEditors.TextEdit()
        Me.lblPath = New DevExpress.XtraEditors.LabelControl()
        Me.btnPath = New DevExpress.XtraEditors.ButtonEdit()
        Me.lblDesc = New DevExpress.XtraEditors.LabelControl()
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit()
        Me.chkIncludeSub = New DevExpress.XtraEditors.CheckEdit()
        Me.chkKeepDate = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDeleteSource = New DevExpress.XtraEditors.CheckEdit()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeSub.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkKeepDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDeleteSource.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(12, 15)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(90, 13)
        Me.lblName.Text = "Name:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(110, 12)
        Me.txtName.Name = "txtName"
        Me.txtName.Properties.MaxLength = 255
        Me.txtName.Size = New System.Drawing.Size(300, 20)
        Me.txtName.TabIndex = 0
        '
        'lblPath
        '
        Me.lblPath.Location = New System.Drawing.Point(12, 41)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(90, 13)
        Me.lblPath.Text = "Folder:"
        '
        'btnPath
        '
        Me.btnPath.Location = New System.Drawing.Point(110, 38)
        Me.btnPath.Name = "btnPath"
        Me.btnPath.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.btnPath.Properties.MaxLength = 1000
        Me.btnPath.Size = New System.Drawing.Size(300, 20)
        Me.btnPath.TabIndex = 1
        '
        'lblDesc
        '
        Me.lblDesc.Location = New System.Drawing.Point(12, 67)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(90, 13)
        Me.lblDesc.Text = "Description:"
        '
        'txtDesc
        '
        Me.txtDesc.Location = New System.Drawing.Point(110, 64)
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Properties.MaxLength = 2000
        Me.txtDesc.Size = New System.Drawing.Size(300, 20)
        Me.txtDesc.TabIndex = 2
        '
        'chkIncludeSub
        '
        Me.chkIncludeSub.EditValue = True
        Me.chkIncludeSub.Location = New System.Drawing.Point(108, 92)
        Me.chkIncludeSub.Name = "chkIncludeSub"
        Me.chkIncludeSub.Properties.Caption = "Include subfolders"
        Me.chkIncludeSub.Size = New System.Drawing.Size(300, 19)
        Me.chkIncludeSub.TabIndex = 3
        '
        'chkKeepDate
        '
        Me.chkKeepDate.Location = New System.Drawing.Point(108, 117)
        Me.chkKeepDate.Name = "chkKeepDate"
        Me.chkKeepDate.Properties.Caption = "Keep the documents' original dates"
        Me.chkKeepDate.Size = New System.Drawing.Size(300, 19)
        Me.chkKeepDate.TabIndex = 4
        '
        'chkDeleteSource
        '
        Me.chkDeleteSource.Location = New System.Drawing.Point(108, 142)
        Me.chkDeleteSource.Name = "chkDeleteSource"
        Me.chkDeleteSource.Properties.Caption = "Delete the documents from the folder once filed"
        Me.chkDeleteSource.Size = New System.Drawing.Size(300, 19)
        Me.chkDeleteSource.TabIndex = 5
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(254, 174)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(335, 174)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        '
        'frmLocalWFSetting
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(422, 210)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkDeleteSource)
        Me.Controls.Add(Me.chkKeepDate)
        Me.Controls.Add(Me.chkIncludeSub)
        Me.Controls.Add(Me.txtDesc)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.btnPath)
        Me.Controls.Add(Me.lblPath)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLocalWFSetting"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Local Watch Folder"
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeSub.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkKeepDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDeleteSource.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
