<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSaveOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSaveOptions))
        Me.picInfo = New DevExpress.XtraEditors.PictureEdit
        Me.lblMessage = New DevExpress.XtraEditors.LabelControl
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.lblMessage1 = New DevExpress.XtraEditors.LabelControl
        Me.lblVersionNote = New DevExpress.XtraEditors.LabelControl
        Me.txtVersionNote = New DevExpress.XtraEditors.TextEdit
        Me.chkDelete = New DevExpress.XtraEditors.CheckEdit
        Me.chkNewDocument = New DevExpress.XtraEditors.CheckEdit
        Me.chkNewVersion = New DevExpress.XtraEditors.CheckEdit
        Me.chkOverwrite = New DevExpress.XtraEditors.CheckEdit
        CType(Me.picInfo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVersionNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDelete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNewDocument.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNewVersion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverwrite.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picInfo
        '
        Me.picInfo.EditValue = resources.GetObject("picInfo.EditValue")
        Me.picInfo.Location = New System.Drawing.Point(18, 18)
        Me.picInfo.Name = "picInfo"
        Me.picInfo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picInfo.Properties.Appearance.Options.UseBackColor = True
        Me.picInfo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picInfo.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.picInfo.Size = New System.Drawing.Size(40, 40)
        Me.picInfo.TabIndex = 0
        '
        'lblMessage
        '
        Me.lblMessage.Appearance.Options.UseTextOptions = True
        Me.lblMessage.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblMessage.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblMessage.Location = New System.Drawing.Point(70, 12)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(420, 32)
        Me.lblMessage.TabIndex = 1
        Me.lblMessage.Text = "This file is already checked-in or the checkout was undone from within the Docsva" & _
            "ult interface. "
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(343, 189)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(434, 189)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'lblMessage1
        '
        Me.lblMessage1.Appearance.Options.UseTextOptions = True
        Me.lblMessage1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblMessage1.Location = New System.Drawing.Point(70, 50)
        Me.lblMessage1.Name = "lblMessage1"
        Me.lblMessage1.Size = New System.Drawing.Size(129, 13)
        Me.lblMessage1.TabIndex = 5
        Me.lblMessage1.Text = "What would you like to do?"
        '
        'lblVersionNote
        '
        Me.lblVersionNote.Location = New System.Drawing.Point(249, 79)
        Me.lblVersionNote.Name = "lblVersionNote"
        Me.lblVersionNote.Size = New System.Drawing.Size(65, 13)
        Me.lblVersionNote.TabIndex = 6
        Me.lblVersionNote.Text = "Version Note:"
        '
        'txtVersionNote
        '
        Me.txtVersionNote.Location = New System.Drawing.Point(320, 71)
        Me.txtVersionNote.Name = "txtVersionNote"
        Me.txtVersionNote.Properties.NullValuePrompt = "Enter version note..."
        Me.txtVersionNote.Size = New System.Drawing.Size(189, 28)
        Me.txtVersionNote.TabIndex = 7
        '
        'chkDelete
        '
        Me.chkDelete.Location = New System.Drawing.Point(70, 159)
        Me.chkDelete.Name = "chkDelete"
        Me.chkDelete.Properties.Caption = "Delete It"
        Me.chkDelete.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.chkDelete.Properties.RadioGroupIndex = 1
        Me.chkDelete.Size = New System.Drawing.Size(154, 22)
        Me.chkDelete.TabIndex = 11
        Me.chkDelete.TabStop = False
        '
        'chkNewDocument
        '
        Me.chkNewDocument.Location = New System.Drawing.Point(70, 131)
        Me.chkNewDocument.Name = "chkNewDocument"
        Me.chkNewDocument.Properties.Caption = "Save as a New Document"
        Me.chkNewDocument.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.chkNewDocument.Properties.RadioGroupIndex = 1
        Me.chkNewDocument.Size = New System.Drawing.Size(154, 22)
        Me.chkNewDocument.TabIndex = 10
        Me.chkNewDocument.TabStop = False
        '
        'chkNewVersion
        '
        Me.chkNewVersion.EditValue = True
        Me.chkNewVersion.Location = New System.Drawing.Point(70, 74)
        Me.chkNewVersion.Name = "chkNewVersion"
        Me.chkNewVersion.Properties.Caption = "Save as a New Version"
        Me.chkNewVersion.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.chkNewVersion.Properties.RadioGroupIndex = 1
        Me.chkNewVersion.Size = New System.Drawing.Size(154, 22)
        Me.chkNewVersion.TabIndex = 8
        '
        'chkOverwrite
        '
        Me.chkOverwrite.Location = New System.Drawing.Point(70, 103)
        Me.chkOverwrite.Name = "chkOverwrite"
        Me.chkOverwrite.Properties.Caption = "Overwrite Current Version"
        Me.chkOverwrite.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.chkOverwrite.Properties.RadioGroupIndex = 1
        Me.chkOverwrite.Size = New System.Drawing.Size(154, 22)
        Me.chkOverwrite.TabIndex = 12
        Me.chkOverwrite.TabStop = False
        '
        'frmSaveOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(530, 229)
        Me.Controls.Add(Me.chkOverwrite)
        Me.Controls.Add(Me.lblMessage1)
        Me.Controls.Add(Me.picInfo)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblVersionNote)
        Me.Controls.Add(Me.txtVersionNote)
        Me.Controls.Add(Me.chkNewVersion)
        Me.Controls.Add(Me.chkNewDocument)
        Me.Controls.Add(Me.chkDelete)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSaveOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Save Checked-In Document"
        Me.TopMost = True
        CType(Me.picInfo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVersionNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDelete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNewDocument.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNewVersion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverwrite.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picInfo As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents lblMessage As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkNewVersion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNewDocument As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDelete As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblMessage1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblVersionNote As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtVersionNote As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkOverwrite As DevExpress.XtraEditors.CheckEdit
End Class
