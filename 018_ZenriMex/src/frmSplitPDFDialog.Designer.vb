<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplitPDFDialog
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
        Me.lblSplitAt = New DevExpress.XtraEditors.LabelControl()
        Me.spnPageNo = New DevExpress.XtraEditors.SpinEdit()
        Me.lblNote = New DevExpress.XtraEditors.LabelControl()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.rdgSplitOptions = New DevExpress.XtraEditors.RadioGroup()
        Me.spnAtEveryNpage = New DevExpress.XtraEditors.SpinEdit()
        Me.lblPages = New DevExpress.XtraEditors.LabelControl()
        CType(Me.spnPageNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdgSplitOptions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnAtEveryNpage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSplitAt
        '
        Me.lblSplitAt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSplitAt.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblSplitAt.Appearance.Options.UseFont = True
        Me.lblSplitAt.Location = New System.Drawing.Point(11, 8)
        Me.lblSplitAt.Name = "lblSplitAt"
        Me.lblSplitAt.Size = New System.Drawing.Size(28, 13)
        Me.lblSplitAt.TabIndex = 5
        Me.lblSplitAt.Text = "Split:"
        '
        'spnPageNo
        '
        Me.spnPageNo.EditValue = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnPageNo.Location = New System.Drawing.Point(114, 34)
        Me.spnPageNo.Name = "spnPageNo"
        Me.spnPageNo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.spnPageNo.Properties.MaskSettings.Set("mask", "d")
        Me.spnPageNo.Properties.MaxValue = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnPageNo.Properties.MinValue = New Decimal(New Integer() {2, 0, 0, 0})
        Me.spnPageNo.Size = New System.Drawing.Size(52, 28)
        Me.spnPageNo.TabIndex = 1
        '
        'lblNote
        '
        Me.lblNote.Appearance.FontStyleDelta = System.Drawing.FontStyle.Italic
        Me.lblNote.Appearance.Options.UseFont = True
        Me.lblNote.Location = New System.Drawing.Point(170, 39)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(79, 13)
        Me.lblNote.TabIndex = 6
        Me.lblNote.Text = "Specify Page No"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(205, 112)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(124, 112)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'rdgSplitOptions
        '
        Me.rdgSplitOptions.Location = New System.Drawing.Point(32, 25)
        Me.rdgSplitOptions.Name = "rdgSplitOptions"
        Me.rdgSplitOptions.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdgSplitOptions.Properties.Appearance.Options.UseBackColor = True
        Me.rdgSplitOptions.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdgSplitOptions.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "At page:", True, Nothing, ""), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "At every:")})
        Me.rdgSplitOptions.Size = New System.Drawing.Size(77, 74)
        Me.rdgSplitOptions.TabIndex = 0
        '
        'spnAtEveryNpage
        '
        Me.spnAtEveryNpage.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnAtEveryNpage.Location = New System.Drawing.Point(114, 66)
        Me.spnAtEveryNpage.Name = "spnAtEveryNpage"
        Me.spnAtEveryNpage.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.spnAtEveryNpage.Properties.MaskSettings.Set("mask", "d")
        Me.spnAtEveryNpage.Properties.MaxValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnAtEveryNpage.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnAtEveryNpage.Size = New System.Drawing.Size(52, 28)
        Me.spnAtEveryNpage.TabIndex = 2
        '
        'lblPages
        '
        Me.lblPages.Appearance.FontStyleDelta = System.Drawing.FontStyle.Italic
        Me.lblPages.Appearance.Options.UseFont = True
        Me.lblPages.Location = New System.Drawing.Point(170, 71)
        Me.lblPages.Name = "lblPages"
        Me.lblPages.Size = New System.Drawing.Size(30, 13)
        Me.lblPages.TabIndex = 7
        Me.lblPages.Text = "Pages"
        '
        'frmSplitPDFDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(292, 147)
        Me.Controls.Add(Me.lblPages)
        Me.Controls.Add(Me.spnAtEveryNpage)
        Me.Controls.Add(Me.rdgSplitOptions)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.spnPageNo)
        Me.Controls.Add(Me.lblSplitAt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSplitPDFDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Split Pages"
        Me.TopMost = True
        CType(Me.spnPageNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdgSplitOptions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnAtEveryNpage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSplitAt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents spnPageNo As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lblNote As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents rdgSplitOptions As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents spnAtEveryNpage As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lblPages As DevExpress.XtraEditors.LabelControl
End Class
