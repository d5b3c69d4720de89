<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViewOptions))
        Me.picIcon = New DevExpress.XtraEditors.PictureEdit()
        Me.lblMessage = New DevExpress.XtraEditors.LabelControl()
        Me.rgAction = New DevExpress.XtraEditors.RadioGroup()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.lblMessage1 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.picIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgAction.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picIcon
        '
        Me.picIcon.EditValue = resources.GetObject("picIcon.EditValue")
        Me.picIcon.Location = New System.Drawing.Point(18, 18)
        Me.picIcon.Name = "picIcon"
        Me.picIcon.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picIcon.Properties.Appearance.Options.UseBackColor = True
        Me.picIcon.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picIcon.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.picIcon.Size = New System.Drawing.Size(40, 40)
        Me.picIcon.TabIndex = 0
        '
        'lblMessage
        '
        Me.lblMessage.Appearance.Options.UseTextOptions = True
        Me.lblMessage.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lblMessage.Location = New System.Drawing.Point(75, 19)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(241, 13)
        Me.lblMessage.TabIndex = 1
        Me.lblMessage.Text = "This file is currently being edited by <UserName>."
        '
        'rgAction
        '
        Me.rgAction.EditValue = 0
        Me.rgAction.Location = New System.Drawing.Point(75, 65)
        Me.rgAction.Name = "rgAction"
        Me.rgAction.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgAction.Properties.Appearance.Options.UseBackColor = True
        Me.rgAction.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgAction.Properties.Columns = 1
        Me.rgAction.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Open current version in Melranex"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Open with latest edits in current checked out document")})
        Me.rgAction.Size = New System.Drawing.Size(345, 72)
        Me.rgAction.TabIndex = 2
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(266, 148)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(356, 148)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'lblMessage1
        '
        Me.lblMessage1.Appearance.Options.UseTextOptions = True
        Me.lblMessage1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lblMessage1.Location = New System.Drawing.Point(75, 42)
        Me.lblMessage1.Name = "lblMessage1"
        Me.lblMessage1.Size = New System.Drawing.Size(129, 13)
        Me.lblMessage1.TabIndex = 5
        Me.lblMessage1.Text = "What would you like to do?"
        '
        'frmViewOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(451, 189)
        Me.Controls.Add(Me.lblMessage1)
        Me.Controls.Add(Me.picIcon)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.rgAction)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmViewOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Open Checked-Out Document"
        CType(Me.picIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgAction.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picIcon As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents lblMessage As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rgAction As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblMessage1 As DevExpress.XtraEditors.LabelControl
End Class
