<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RTNRecordSeries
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RTNRecordSeries))
        Me.gdRecordSeries = New DevExpress.XtraGrid.GridControl()
        Me.gvRecordSeries = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.RepositoryItemLookUpEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        CType(Me.gdRecordSeries, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvRecordSeries, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gdRecordSeries
        '
        resources.ApplyResources(Me.gdRecordSeries, "gdRecordSeries")
        Me.gdRecordSeries.MainView = Me.gvRecordSeries
        Me.gdRecordSeries.Name = "gdRecordSeries"
        Me.gdRecordSeries.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemLookUpEdit1})
        Me.gdRecordSeries.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvRecordSeries})
        '
        'gvRecordSeries
        '
        Me.gvRecordSeries.GridControl = Me.gdRecordSeries
        Me.gvRecordSeries.Name = "gvRecordSeries"
        Me.gvRecordSeries.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvRecordSeries.OptionsBehavior.Editable = False
        Me.gvRecordSeries.OptionsMenu.EnableColumnMenu = False
        Me.gvRecordSeries.OptionsMenu.EnableFooterMenu = False
        Me.gvRecordSeries.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvRecordSeries.OptionsView.ShowGroupPanel = False
        Me.gvRecordSeries.OptionsView.ShowIndicator = False
        Me.gvRecordSeries.OptionsView.ShowPreviewRowLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvRecordSeries.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'RepositoryItemLookUpEdit1
        '
        resources.ApplyResources(Me.RepositoryItemLookUpEdit1, "RepositoryItemLookUpEdit1")
        Me.RepositoryItemLookUpEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemLookUpEdit1.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemLookUpEdit1.Name = "RepositoryItemLookUpEdit1"
        '
        'RTNRecordSeries
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.gdRecordSeries)
        Me.Name = "RTNRecordSeries"
        CType(Me.gdRecordSeries, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvRecordSeries, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents gdRecordSeries As DevExpress.XtraGrid.GridControl
    Public WithEvents gvRecordSeries As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents RepositoryItemLookUpEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
End Class
