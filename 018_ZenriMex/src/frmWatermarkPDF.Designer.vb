Imports DevExpress.XtraEditors
Imports DevExpress.Pdf
Imports DVCommon.ModMain

Partial Class frmWatermarkPDF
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
        Me.lblWatermarktxt = New DevExpress.XtraEditors.LabelControl()
        Me.txtWatermark = New DevExpress.XtraEditors.TextEdit()
        Me.btnSaveAs = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEmailPDF = New DevExpress.XtraEditors.SimpleButton()
        Me.SuspendLayout()
        '
        'lblWatermarktxt
        '
        Me.lblWatermarktxt.Location = New System.Drawing.Point(12, 12)
        Me.lblWatermarktxt.Name = "lblWatermarktxt"
        Me.lblWatermarktxt.Size = New System.Drawing.Size(80, 13)
        Me.lblWatermarktxt.TabIndex = 3
        Me.lblWatermarktxt.Text = "Watermark text:"
        '
        'txtWatermark
        '
        Me.txtWatermark.EditValue = ""
        Me.txtWatermark.Location = New System.Drawing.Point(12, 31)
        Me.txtWatermark.Name = "txtWatermark"
        Me.txtWatermark.Size = New System.Drawing.Size(290, 20)
        Me.txtWatermark.TabIndex = 0
        '
        'btnSaveAs
        '
        Me.btnSaveAs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAs.Location = New System.Drawing.Point(244, 89)
        Me.btnSaveAs.Name = "btnSaveAs"
        Me.btnSaveAs.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveAs.TabIndex = 2
        Me.btnSaveAs.Text = "Save As"
        '
        'btnEmailPDF
        '
        Me.btnEmailPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEmailPDF.Location = New System.Drawing.Point(163, 89)
        Me.btnEmailPDF.Name = "btnEmailPDF"
        Me.btnEmailPDF.Size = New System.Drawing.Size(75, 23)
        Me.btnEmailPDF.TabIndex = 1
        Me.btnEmailPDF.Text = "Email PDF"
        '
        'frmWatermarkPDF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(331, 124)
        Me.Controls.Add(Me.btnEmailPDF)
        Me.Controls.Add(Me.btnSaveAs)
        Me.Controls.Add(Me.txtWatermark)
        Me.Controls.Add(Me.lblWatermarktxt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWatermarkPDF"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Watermark PDF"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblWatermarktxt As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtWatermark As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnSaveAs As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEmailPDF As DevExpress.XtraEditors.SimpleButton
End Class
