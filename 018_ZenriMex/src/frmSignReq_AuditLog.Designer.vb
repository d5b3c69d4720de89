<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSignReq_AuditLog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSignReq_AuditLog))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.lkprecpient = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.lkpsender = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.hypPurge = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.btnshowlog = New DevExpress.XtraEditors.SimpleButton()
        Me.dtFrom = New DevExpress.XtraEditors.DateEdit()
        Me.dtThrough = New DevExpress.XtraEditors.DateEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.gdeventlog = New DevExpress.XtraGrid.GridControl()
        Me.gveventlog = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl()
        Me.DvListExportas1 = New dvListExportAs.dvListExportas()
        Me.btnclose = New DevExpress.XtraEditors.SimpleButton()
        Me.btnprint = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.lkprecpient.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkpsender.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hypPurge.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtThrough.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtThrough.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.gdeventlog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gveventlog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.lkprecpient)
        Me.PanelControl1.Controls.Add(Me.lkpsender)
        Me.PanelControl1.Controls.Add(Me.hypPurge)
        Me.PanelControl1.Controls.Add(Me.btnshowlog)
        Me.PanelControl1.Controls.Add(Me.dtFrom)
        Me.PanelControl1.Controls.Add(Me.dtThrough)
        Me.PanelControl1.Controls.Add(Me.LabelControl4)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'lkprecpient
        '
        resources.ApplyResources(Me.lkprecpient, "lkprecpient")
        Me.lkprecpient.Name = "lkprecpient"
        Me.lkprecpient.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkprecpient.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkprecpient.Properties.NullText = resources.GetString("lkprecpient.Properties.NullText")
        '
        'lkpsender
        '
        resources.ApplyResources(Me.lkpsender, "lkpsender")
        Me.lkpsender.Name = "lkpsender"
        Me.lkpsender.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkpsender.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkpsender.Properties.NullText = resources.GetString("lkpsender.Properties.NullText")
        '
        'hypPurge
        '
        resources.ApplyResources(Me.hypPurge, "hypPurge")
        Me.hypPurge.Name = "hypPurge"
        Me.hypPurge.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hypPurge.Properties.Appearance.Options.UseBackColor = True
        Me.hypPurge.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'btnshowlog
        '
        resources.ApplyResources(Me.btnshowlog, "btnshowlog")
        Me.btnshowlog.Name = "btnshowlog"
        '
        'dtFrom
        '
        resources.ApplyResources(Me.dtFrom, "dtFrom")
        Me.dtFrom.Name = "dtFrom"
        Me.dtFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("dtFrom.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtFrom.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("dtFrom.Properties.CalendarTimeProperties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        '
        'dtThrough
        '
        resources.ApplyResources(Me.dtThrough, "dtThrough")
        Me.dtThrough.Name = "dtThrough"
        Me.dtThrough.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("dtThrough.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtThrough.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("dtThrough.Properties.CalendarTimeProperties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        '
        'LabelControl4
        '
        resources.ApplyResources(Me.LabelControl4, "LabelControl4")
        Me.LabelControl4.Name = "LabelControl4"
        '
        'LabelControl3
        '
        resources.ApplyResources(Me.LabelControl3, "LabelControl3")
        Me.LabelControl3.Name = "LabelControl3"
        '
        'LabelControl2
        '
        resources.ApplyResources(Me.LabelControl2, "LabelControl2")
        Me.LabelControl2.Name = "LabelControl2"
        '
        'LabelControl1
        '
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.gdeventlog)
        resources.ApplyResources(Me.PanelControl2, "PanelControl2")
        Me.PanelControl2.Name = "PanelControl2"
        '
        'gdeventlog
        '
        resources.ApplyResources(Me.gdeventlog, "gdeventlog")
        Me.gdeventlog.MainView = Me.gveventlog
        Me.gdeventlog.Name = "gdeventlog"
        Me.gdeventlog.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gveventlog})
        '
        'gveventlog
        '
        Me.gveventlog.GridControl = Me.gdeventlog
        Me.gveventlog.Name = "gveventlog"
        Me.gveventlog.OptionsCustomization.AllowColumnMoving = False
        Me.gveventlog.OptionsCustomization.AllowGroup = False
        Me.gveventlog.OptionsCustomization.AllowQuickHideColumns = False
        Me.gveventlog.OptionsView.AllowCellMerge = True
        Me.gveventlog.OptionsView.ShowGroupPanel = False
        Me.gveventlog.OptionsView.ShowIndicator = False
        '
        'PanelControl3
        '
        Me.PanelControl3.Controls.Add(Me.DvListExportas1)
        Me.PanelControl3.Controls.Add(Me.btnclose)
        Me.PanelControl3.Controls.Add(Me.btnprint)
        resources.ApplyResources(Me.PanelControl3, "PanelControl3")
        Me.PanelControl3.Name = "PanelControl3"
        '
        'DvListExportas1
        '
        resources.ApplyResources(Me.DvListExportas1, "DvListExportas1")
        Me.DvListExportas1.ExpandAll = False
        Me.DvListExportas1.ExportFileName = "Melranex"
        Me.DvListExportas1.GrdPrint = Me.gdeventlog
        Me.DvListExportas1.Name = "DvListExportas1"
        '
        'btnclose
        '
        resources.ApplyResources(Me.btnclose, "btnclose")
        Me.btnclose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnclose.Name = "btnclose"
        '
        'btnprint
        '
        resources.ApplyResources(Me.btnprint, "btnprint")
        Me.btnprint.Name = "btnprint"
        '
        'frmSignReq_AuditLog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnclose
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.PanelControl3)
        Me.Controls.Add(Me.PanelControl1)
        Me.Name = "frmSignReq_AuditLog"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.lkprecpient.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkpsender.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hypPurge.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtThrough.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtThrough.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.gdeventlog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gveventlog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents dtFrom As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dtThrough As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gdeventlog As DevExpress.XtraGrid.GridControl
    Friend WithEvents gveventlog As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnclose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnprint As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents DvListExportas1 As dvListExportAs.dvListExportas
    Friend WithEvents btnshowlog As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents hypPurge As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents lkpsender As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents lkprecpient As DevExpress.XtraEditors.GridLookUpEdit
End Class
