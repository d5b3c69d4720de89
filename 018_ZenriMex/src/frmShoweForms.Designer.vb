<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmShoweForms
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShoweForms))
        Me.gdEForms = New DevExpress.XtraGrid.GridControl()
        Me.gvEForms = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridView10 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridView11 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.PanelControl20 = New DevExpress.XtraEditors.PanelControl()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDeleteEForm = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEditEForm = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAddEForm = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.gdEForms, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvEForms, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl20, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl20.SuspendLayout()
        Me.SuspendLayout()
        '
        'gdEForms
        '
        resources.ApplyResources(Me.gdEForms, "gdEForms")
        Me.gdEForms.MainView = Me.gvEForms
        Me.gdEForms.Name = "gdEForms"
        Me.gdEForms.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvEForms, Me.GridView10, Me.GridView11})
        '
        'gvEForms
        '
        Me.gvEForms.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvEForms.GridControl = Me.gdEForms
        Me.gvEForms.Name = "gvEForms"
        Me.gvEForms.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvEForms.OptionsCustomization.AllowColumnMoving = False
        Me.gvEForms.OptionsCustomization.AllowFilter = False
        Me.gvEForms.OptionsCustomization.AllowGroup = False
        Me.gvEForms.OptionsMenu.EnableColumnMenu = False
        Me.gvEForms.OptionsMenu.EnableFooterMenu = False
        Me.gvEForms.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvEForms.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvEForms.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvEForms.OptionsView.ShowGroupPanel = False
        Me.gvEForms.OptionsView.ShowIndicator = False
        '
        'GridView10
        '
        Me.GridView10.GridControl = Me.gdEForms
        Me.GridView10.Name = "GridView10"
        '
        'GridView11
        '
        Me.GridView11.GridControl = Me.gdEForms
        Me.GridView11.Name = "GridView11"
        '
        'PanelControl20
        '
        Me.PanelControl20.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl20.Controls.Add(Me.btnCancel)
        Me.PanelControl20.Controls.Add(Me.btnDeleteEForm)
        Me.PanelControl20.Controls.Add(Me.btnEditEForm)
        Me.PanelControl20.Controls.Add(Me.btnAddEForm)
        resources.ApplyResources(Me.PanelControl20, "PanelControl20")
        Me.PanelControl20.Name = "PanelControl20"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'btnDeleteEForm
        '
        resources.ApplyResources(Me.btnDeleteEForm, "btnDeleteEForm")
        Me.btnDeleteEForm.Name = "btnDeleteEForm"
        '
        'btnEditEForm
        '
        resources.ApplyResources(Me.btnEditEForm, "btnEditEForm")
        Me.btnEditEForm.Name = "btnEditEForm"
        '
        'btnAddEForm
        '
        resources.ApplyResources(Me.btnAddEForm, "btnAddEForm")
        Me.btnAddEForm.Name = "btnAddEForm"
        '
        'frmShoweForms
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.PanelControl20)
        Me.Controls.Add(Me.gdEForms)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmShoweForms"
        CType(Me.gdEForms, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvEForms, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl20, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl20.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gdEForms As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvEForms As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView10 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView11 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PanelControl20 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnDeleteEForm As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEditEForm As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAddEForm As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Public WithEvents chk As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
End Class
