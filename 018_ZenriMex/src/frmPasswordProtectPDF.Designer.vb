<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPasswordProtectPDF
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
        Me.txtPassword = New DevExpress.XtraEditors.TextEdit()
        Me.chkPrinting = New DevExpress.XtraEditors.CheckEdit()
        Me.chkEditing = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWatermark = New DevExpress.XtraEditors.CheckEdit()
        Me.txtWatermark = New DevExpress.XtraEditors.TextEdit()
        Me.btnSaveAs = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEmailPDF = New DevExpress.XtraEditors.SimpleButton()
        Me.chkPsswd = New DevExpress.XtraEditors.CheckEdit()
        Me.chkRestrict = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrinting.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEditing.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWatermark.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWatermark.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPsswd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRestrict.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(34, 31)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(273, 28)
        Me.txtPassword.TabIndex = 1
        '
        'chkPrinting
        '
        Me.chkPrinting.Location = New System.Drawing.Point(34, 94)
        Me.chkPrinting.Name = "chkPrinting"
        Me.chkPrinting.Properties.Caption = "Prinitng"
        Me.chkPrinting.Size = New System.Drawing.Size(73, 22)
        Me.chkPrinting.TabIndex = 3
        '
        'chkEditing
        '
        Me.chkEditing.Location = New System.Drawing.Point(125, 94)
        Me.chkEditing.Name = "chkEditing"
        Me.chkEditing.Properties.Caption = "Editing"
        Me.chkEditing.Size = New System.Drawing.Size(75, 22)
        Me.chkEditing.TabIndex = 4
        '
        'chkWatermark
        '
        Me.chkWatermark.Location = New System.Drawing.Point(12, 126)
        Me.chkWatermark.Name = "chkWatermark"
        Me.chkWatermark.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkWatermark.Properties.Appearance.Options.UseFont = True
        Me.chkWatermark.Properties.Caption = "Watermark:"
        Me.chkWatermark.Size = New System.Drawing.Size(109, 22)
        Me.chkWatermark.TabIndex = 5
        '
        'txtWatermark
        '
        Me.txtWatermark.Location = New System.Drawing.Point(34, 154)
        Me.txtWatermark.Name = "txtWatermark"
        Me.txtWatermark.Size = New System.Drawing.Size(273, 28)
        Me.txtWatermark.TabIndex = 6
        '
        'btnSaveAs
        '
        Me.btnSaveAs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAs.Location = New System.Drawing.Point(232, 196)
        Me.btnSaveAs.Name = "btnSaveAs"
        Me.btnSaveAs.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveAs.TabIndex = 8
        Me.btnSaveAs.Text = "Save As"
        '
        'btnEmailPDF
        '
        Me.btnEmailPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEmailPDF.Location = New System.Drawing.Point(151, 196)
        Me.btnEmailPDF.Name = "btnEmailPDF"
        Me.btnEmailPDF.Size = New System.Drawing.Size(75, 23)
        Me.btnEmailPDF.TabIndex = 7
        Me.btnEmailPDF.Text = "Email PDF"
        '
        'chkPsswd
        '
        Me.chkPsswd.Location = New System.Drawing.Point(12, 3)
        Me.chkPsswd.Name = "chkPsswd"
        Me.chkPsswd.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkPsswd.Properties.Appearance.Options.UseFont = True
        Me.chkPsswd.Properties.Caption = "Password To Open:"
        Me.chkPsswd.Size = New System.Drawing.Size(133, 22)
        Me.chkPsswd.TabIndex = 0
        '
        'chkRestrict
        '
        Me.chkRestrict.Location = New System.Drawing.Point(12, 68)
        Me.chkRestrict.Name = "chkRestrict"
        Me.chkRestrict.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkRestrict.Properties.Appearance.Options.UseFont = True
        Me.chkRestrict.Properties.Caption = "Restrict:"
        Me.chkRestrict.Size = New System.Drawing.Size(75, 22)
        Me.chkRestrict.TabIndex = 2
        '
        'frmPasswordProtectPDF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(319, 231)
        Me.Controls.Add(Me.chkRestrict)
        Me.Controls.Add(Me.chkPsswd)
        Me.Controls.Add(Me.btnEmailPDF)
        Me.Controls.Add(Me.btnSaveAs)
        Me.Controls.Add(Me.txtWatermark)
        Me.Controls.Add(Me.chkWatermark)
        Me.Controls.Add(Me.chkEditing)
        Me.Controls.Add(Me.chkPrinting)
        Me.Controls.Add(Me.txtPassword)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPasswordProtectPDF"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Password Protect PDF"
        Me.TopMost = True
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrinting.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEditing.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWatermark.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWatermark.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPsswd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRestrict.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkPrinting As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkEditing As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWatermark As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtWatermark As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnSaveAs As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEmailPDF As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkPsswd As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRestrict As DevExpress.XtraEditors.CheckEdit
End Class
