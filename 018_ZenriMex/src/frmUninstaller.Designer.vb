<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmUninstaller
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUninstaller))
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton()
        Me.rgUnistall = New DevExpress.XtraEditors.RadioGroup()
        Me.tmrFalsh = New System.Windows.Forms.Timer(Me.components)
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.ceRemoveData = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.ceRemoveData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgUnistall.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOk
        '
        resources.ApplyResources(Me.btnOk, "btnOk")
        Me.btnOk.Name = "btnOk"
        '
        'rgUnistall
        '
        resources.ApplyResources(Me.rgUnistall, "rgUnistall")
        Me.rgUnistall.Name = "rgUnistall"
        Me.rgUnistall.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgUnistall.Properties.Appearance.Options.UseBackColor = true
        Me.rgUnistall.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgUnistall.Properties.Columns = 1
        Me.rgUnistall.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rgUnistall.Properties.Items"), resources.GetString("rgUnistall.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rgUnistall.Properties.Items2"), resources.GetString("rgUnistall.Properties.Items3"))})
        '
        'tmrFalsh
        '
        Me.tmrFalsh.Interval = 1000
        '
        'LabelControl1
        '
        Me.LabelControl1.AllowHtmlString = true
        Me.LabelControl1.Appearance.Options.UseTextOptions = true
        Me.LabelControl1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LabelControl1.Name = "LabelControl1"
        '
        'ceRemoveData
        '
        resources.ApplyResources(Me.ceRemoveData, "ceRemoveData")
        Me.ceRemoveData.Name = "ceRemoveData"
        Me.ceRemoveData.Properties.Caption = resources.GetString("ceRemoveData.Properties.Caption")
        Me.ceRemoveData.Enabled = False
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.ceRemoveData)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Controls.Add(Me.rgUnistall)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'frmUninstaller
        '
        Me.AcceptButton = Me.btnOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.ShowIcon = false
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmUninstaller"
        Me.ShowInTaskbar = false
        Me.TopMost = true
        CType(Me.ceRemoveData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgUnistall.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents rgUnistall As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents tmrFalsh As System.Windows.Forms.Timer
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents ceRemoveData As DevExpress.XtraEditors.CheckEdit
End Class
