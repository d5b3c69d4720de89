<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPurgeAudit
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents dtpPurgeDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents lblPurge As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdPurge As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPurgeAudit))
        Me.dtpPurgeDate = New DevExpress.XtraEditors.DateEdit
        Me.lblPurge = New DevExpress.XtraEditors.LabelControl
        Me.cmdPurge = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        CType(Me.dtpPurgeDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPurgeDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dtpPurgeDate
        '
        resources.ApplyResources(Me.dtpPurgeDate, "dtpPurgeDate")
        Me.dtpPurgeDate.Name = "dtpPurgeDate"
        Me.dtpPurgeDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("dtpPurgeDate.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtpPurgeDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton})
        '
        'lblPurge
        '
        Me.lblPurge.Appearance.Options.UseTextOptions = True
        Me.lblPurge.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblPurge.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        resources.ApplyResources(Me.lblPurge, "lblPurge")
        Me.lblPurge.Name = "lblPurge"
        Me.lblPurge.Tag = ""
        '
        'cmdPurge
        '
        resources.ApplyResources(Me.cmdPurge, "cmdPurge")
        Me.cmdPurge.Name = "cmdPurge"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.cmdPurge)
        Me.PanelControl1.Controls.Add(Me.dtpPurgeDate)
        Me.PanelControl1.Controls.Add(Me.lblPurge)
        Me.PanelControl1.Controls.Add(Me.cmdCancel)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'frmPurgeAudit
        '
        Me.AcceptButton = Me.cmdPurge
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdCancel
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmPurgeAudit"
        Me.ShowInTaskbar = False
        CType(Me.dtpPurgeDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPurgeDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        PanelControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
