<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTemplateSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTemplateSelect))
        Me.lblInfo = New DevExpress.XtraEditors.LabelControl()
        Me.grdGroupTemplate = New DevExpress.XtraGrid.GridControl()
        Me.gvGroupTemplate = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.grdGroupTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvGroupTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblInfo
        '
        resources.ApplyResources(Me.lblInfo, "lblInfo")
        Me.lblInfo.Name = "lblInfo"
        '
        'grdGroupTemplate
        '
        resources.ApplyResources(Me.grdGroupTemplate, "grdGroupTemplate")
        Me.grdGroupTemplate.MainView = Me.gvGroupTemplate
        Me.grdGroupTemplate.Name = "grdGroupTemplate"
        Me.grdGroupTemplate.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvGroupTemplate})
        '
        'gvGroupTemplate
        '
        Me.gvGroupTemplate.GridControl = Me.grdGroupTemplate
        Me.gvGroupTemplate.Name = "gvGroupTemplate"
        Me.gvGroupTemplate.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvGroupTemplate.OptionsBehavior.Editable = False
        Me.gvGroupTemplate.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvGroupTemplate.OptionsView.ShowGroupPanel = False
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'btnOk
        '
        resources.ApplyResources(Me.btnOk, "btnOk")
        Me.btnOk.Name = "btnOk"
        '
        'frmTemplateSelect
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grdGroupTemplate)
        Me.Controls.Add(Me.lblInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTemplateSelect"
        CType(Me.grdGroupTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvGroupTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblInfo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents grdGroupTemplate As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvGroupTemplate As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
End Class
