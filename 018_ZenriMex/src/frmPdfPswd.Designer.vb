<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPdfPswd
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPdfPswd))
        Me.lblpswd = New DevExpress.XtraEditors.LabelControl
        Me.btnok = New DevExpress.XtraEditors.SimpleButton
        Me.btncancel = New DevExpress.XtraEditors.SimpleButton
        Me.Label1 = New DevExpress.XtraEditors.LabelControl
        Me.Textbox1 = New DevExpress.XtraEditors.TextEdit
        Me.pnlpassword = New DevExpress.XtraEditors.PanelControl
        CType(Me.Textbox1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlpassword, System.ComponentModel.ISupportInitialize).BeginInit()
        pnlpassword.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblpswd
        '
        Me.lblpswd.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblpswd.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lblpswd, "lblpswd")
        Me.lblpswd.Name = "lblpswd"
        '
        'btnok
        '
        resources.ApplyResources(Me.btnok, "btnok")
        Me.btnok.Name = "btnok"
        '
        'btncancel
        '
        Me.btncancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btncancel, "btncancel")
        Me.btncancel.Name = "btncancel"
        '
        'Label1
        '
        Me.Label1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Textbox1
        '
        resources.ApplyResources(Me.Textbox1, "Textbox1")
        Me.Textbox1.Name = "Textbox1"
        Me.Textbox1.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'pnlpassword
        '
        Me.pnlpassword.Controls.Add(Me.Textbox1)
        Me.pnlpassword.Controls.Add(Me.Label1)
        Me.pnlpassword.Controls.Add(Me.lblpswd)
        resources.ApplyResources(Me.pnlpassword, "pnlpassword")
        Me.pnlpassword.Name = "pnlpassword"
        '
        'frmPdfPswd
        '
        Me.AcceptButton = Me.btnok
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btncancel
        Me.Controls.Add(Me.pnlpassword)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("frmPdfPswd.IconOptions.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPdfPswd"
        Me.ShowInTaskbar = False
        Me.TopMost = True
        CType(Me.Textbox1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlpassword, System.ComponentModel.ISupportInitialize).EndInit()
        pnlpassword.ResumeLayout(False)
        pnlpassword.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblpswd As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnok As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btncancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Textbox1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents pnlpassword As DevExpress.XtraEditors.PanelControl
End Class
