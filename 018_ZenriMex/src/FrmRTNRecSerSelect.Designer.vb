<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRTNRecSerSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmRTNRecSerSelect))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.trvRecordSeries = New DevExpress.XtraTreeList.TreeList()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.trvRecordSeries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.trvRecordSeries)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'trvRecordSeries
        '
        Me.trvRecordSeries.Appearance.HeaderPanel.Options.UseTextOptions = True
        Me.trvRecordSeries.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.trvRecordSeries.Appearance.HeaderPanel.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        resources.ApplyResources(Me.trvRecordSeries, "trvRecordSeries")
        Me.trvRecordSeries.Name = "trvRecordSeries"
        Me.trvRecordSeries.OptionsBehavior.AllowIncrementalSearch = True
        Me.trvRecordSeries.OptionsBehavior.AutoNodeHeight = False
        Me.trvRecordSeries.OptionsBehavior.Editable = False
        Me.trvRecordSeries.OptionsDragAndDrop.DragNodesMode = DevExpress.XtraTreeList.DragNodesMode.[Single]
        Me.trvRecordSeries.OptionsMenu.EnableColumnMenu = False
        Me.trvRecordSeries.OptionsMenu.EnableFooterMenu = False
        Me.trvRecordSeries.OptionsSelection.InvertSelection = True
        Me.trvRecordSeries.OptionsView.AutoWidth = False
        Me.trvRecordSeries.OptionsView.ShowIndicator = False
        '
        'FrmRTNRecSerSelect
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmRTNRecSerSelect"
        Me.ShowInTaskbar = False
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.trvRecordSeries, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents trvRecordSeries As DevExpress.XtraTreeList.TreeList
End Class
