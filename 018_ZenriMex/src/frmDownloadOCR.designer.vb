Imports DevExpress.XtraEditors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDownloadOCR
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDownloadOCR))
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.pnlmain = New DevExpress.XtraEditors.PanelControl()
        Me.pnlfirewall = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.btncancel = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.pnlmain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlmain.SuspendLayout()
        CType(Me.pnlfirewall, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlfirewall.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'pnlmain
        '
        Me.pnlmain.Controls.Add(Me.pnlfirewall)
        Me.pnlmain.Controls.Add(Me.LabelControl2)
        Me.pnlmain.Controls.Add(Me.LabelControl1)
        resources.ApplyResources(Me.pnlmain, "pnlmain")
        Me.pnlmain.Name = "pnlmain"
        '
        'pnlfirewall
        '
        Me.pnlfirewall.Appearance.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.pnlfirewall.Appearance.Options.UseBackColor = True
        Me.pnlfirewall.Controls.Add(Me.LabelControl3)
        Me.pnlfirewall.Controls.Add(Me.LabelControl4)
        resources.ApplyResources(Me.pnlfirewall, "pnlfirewall")
        Me.pnlfirewall.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.pnlfirewall.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlfirewall.Name = "pnlfirewall"
        '
        'LabelControl3
        '
        resources.ApplyResources(Me.LabelControl3, "LabelControl3")
        Me.LabelControl3.Name = "LabelControl3"
        '
        'LabelControl4
        '
        resources.ApplyResources(Me.LabelControl4, "LabelControl4")
        Me.LabelControl4.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
        Me.LabelControl4.Name = "LabelControl4"
        '
        'LabelControl2
        '
        resources.ApplyResources(Me.LabelControl2, "LabelControl2")
        Me.LabelControl2.Name = "LabelControl2"
        '
        'btncancel
        '
        resources.ApplyResources(Me.btncancel, "btncancel")
        Me.btncancel.Name = "btncancel"
        '
        'frmDownloadOCR
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.pnlmain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDownloadOCR"
        CType(Me.pnlmain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlmain.ResumeLayout(False)
        Me.pnlmain.PerformLayout()
        CType(Me.pnlfirewall, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlfirewall.ResumeLayout(False)
        Me.pnlfirewall.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelControl1 As LabelControl
    Friend WithEvents pnlmain As PanelControl
    Friend WithEvents LabelControl2 As LabelControl
    Friend WithEvents LabelControl4 As LabelControl
    Friend WithEvents LabelControl3 As LabelControl
    Friend WithEvents pnlfirewall As PanelControl
    Friend WithEvents btncancel As SimpleButton
End Class
