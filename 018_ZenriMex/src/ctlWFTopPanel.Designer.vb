<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlWFTopPanel
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlWFTopPanel))
    Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
    Me.lkupWF = New DevExpress.XtraEditors.LookUpEdit()
    Me.rdShowOption = New DevExpress.XtraEditors.RadioGroup()
    CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.PanelControl1.SuspendLayout()
    CType(Me.lkupWF.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.rdShowOption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'PanelControl1
    '
    Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.PanelControl1.Controls.Add(Me.lkupWF)
    Me.PanelControl1.Controls.Add(Me.rdShowOption)
    resources.ApplyResources(Me.PanelControl1, "PanelControl1")
    Me.PanelControl1.Name = "PanelControl1"
    '
    'lkupWF
    '
    resources.ApplyResources(Me.lkupWF, "lkupWF")
    Me.lkupWF.Name = "lkupWF"
    Me.lkupWF.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkupWF.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
    Me.lkupWF.Properties.MaxLength = 50
    Me.lkupWF.Properties.NullText = resources.GetString("lkupWF.Properties.NullText")
    Me.lkupWF.Properties.ShowFooter = False
    Me.lkupWF.Properties.ShowHeader = False
    Me.lkupWF.Properties.ValidateOnEnterKey = True
    '
    'rdShowOption
    '
    resources.ApplyResources(Me.rdShowOption, "rdShowOption")
    Me.rdShowOption.Name = "rdShowOption"
    Me.rdShowOption.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.rdShowOption.Properties.Appearance.Options.UseBackColor = True
    Me.rdShowOption.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
    Me.rdShowOption.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdShowOption.Properties.Items"), resources.GetString("rdShowOption.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdShowOption.Properties.Items2"), resources.GetString("rdShowOption.Properties.Items3"))})
    '
    'ctlWFTopPanel
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.Controls.Add(Me.PanelControl1)
    Me.Name = "ctlWFTopPanel"
    CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.PanelControl1.ResumeLayout(False)
    CType(Me.lkupWF.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.rdShowOption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
  Friend WithEvents rdShowOption As DevExpress.XtraEditors.RadioGroup
  Friend WithEvents lkupWF As DevExpress.XtraEditors.LookUpEdit

End Class
