<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddins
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddins))
        Me.lblpluginsNote = New DevExpress.XtraEditors.LabelControl()
        Me.chkPlugins = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlAddins = New DevExpress.XtraEditors.PanelControl()
        Me.cmdContinue = New DevExpress.XtraEditors.SimpleButton()
        Me.grpAddins = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.defLookFeeladdins = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        CType(Me.chkPlugins.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlAddins, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAddins.SuspendLayout()
        CType(Me.grpAddins, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAddins.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblpluginsNote
        '
        Me.lblpluginsNote.Appearance.BackColor = System.Drawing.Color.LightYellow
        Me.lblpluginsNote.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lblpluginsNote, "lblpluginsNote")
        Me.lblpluginsNote.Name = "lblpluginsNote"
        '
        'chkPlugins
        '
        resources.ApplyResources(Me.chkPlugins, "chkPlugins")
        Me.chkPlugins.Name = "chkPlugins"
        Me.chkPlugins.Properties.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.chkPlugins.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPlugins.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkPlugins.Properties.AutoHeight = CType(resources.GetObject("chkPlugins.Properties.AutoHeight"), Boolean)
        Me.chkPlugins.Properties.Caption = resources.GetString("chkPlugins.Properties.Caption")
        '
        'pnlAddins
        '
        Me.pnlAddins.Controls.Add(Me.lblpluginsNote)
        resources.ApplyResources(Me.pnlAddins, "pnlAddins")
        Me.pnlAddins.Name = "pnlAddins"
        '
        'cmdContinue
        '
        Me.cmdContinue.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdContinue, "cmdContinue")
        Me.cmdContinue.Name = "cmdContinue"
        '
        'grpAddins
        '
        Me.grpAddins.Controls.Add(Me.LabelControl1)
        Me.grpAddins.Controls.Add(Me.cmdContinue)
        Me.grpAddins.Controls.Add(Me.pnlAddins)
        Me.grpAddins.Controls.Add(Me.chkPlugins)
        resources.ApplyResources(Me.grpAddins, "grpAddins")
        Me.grpAddins.Name = "grpAddins"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl1.Appearance.Font = CType(resources.GetObject("LabelControl1.Appearance.Font"), System.Drawing.Font)
        Me.LabelControl1.Appearance.Options.UseBackColor = True
        Me.LabelControl1.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'defLookFeeladdins
        '
        Me.defLookFeeladdins.LookAndFeel.SkinName = "iMaginary"
        '
        'frmAddins
        '
        Me.AcceptButton = Me.cmdContinue
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.grpAddins)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddins"
        Me.ShowInTaskbar = False
        CType(Me.chkPlugins.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlAddins, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAddins.ResumeLayout(False)
        CType(Me.grpAddins, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAddins.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblpluginsNote As DevExpress.XtraEditors.LabelControl
    Public WithEvents chkPlugins As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlAddins As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdContinue As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpAddins As DevExpress.XtraEditors.GroupControl
    Friend WithEvents defLookFeeladdins As DevExpress.LookAndFeel.DefaultLookAndFeel
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
End Class
