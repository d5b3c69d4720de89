<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectSign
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectSign))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.txtInitials = New DevExpress.XtraEditors.TextEdit()
        Me.txtSign = New DevExpress.XtraEditors.TextEdit()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.gdSelecSign = New DevExpress.XtraGrid.GridControl()
        Me.gvSelectSign = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ColInitials = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColSignatures = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ColSelected = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.SelectCheckEdit = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.repPicInitials = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.repPicSignatures = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.txtInitials.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSign.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.gdSelecSign, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvSelectSign, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SelectCheckEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repPicInitials, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repPicSignatures, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.txtInitials)
        Me.PanelControl1.Controls.Add(Me.txtSign)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'txtInitials
        '
        resources.ApplyResources(Me.txtInitials, "txtInitials")
        Me.txtInitials.Name = "txtInitials"
        Me.txtInitials.Properties.AllowHtmlDraw = DevExpress.Utils.DefaultBoolean.[True]
        Me.txtInitials.Properties.Appearance.ForeColor = System.Drawing.Color.LightGray
        Me.txtInitials.Properties.Appearance.Options.UseForeColor = True
        Me.txtInitials.Properties.MaxLength = 5
        '
        'txtSign
        '
        resources.ApplyResources(Me.txtSign, "txtSign")
        Me.txtSign.Name = "txtSign"
        Me.txtSign.Properties.AllowHtmlDraw = DevExpress.Utils.DefaultBoolean.[True]
        Me.txtSign.Properties.Appearance.ForeColor = System.Drawing.Color.LightGray
        Me.txtSign.Properties.Appearance.Options.UseForeColor = True
        Me.txtSign.Properties.MaxLength = 15
        '
        'PanelControl2
        '
        Me.PanelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl2.Controls.Add(Me.btnClose)
        Me.PanelControl2.Controls.Add(Me.btnSave)
        resources.ApplyResources(Me.PanelControl2, "PanelControl2")
        Me.PanelControl2.Name = "PanelControl2"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.Name = "btnSave"
        '
        'gdSelecSign
        '
        resources.ApplyResources(Me.gdSelecSign, "gdSelecSign")
        Me.gdSelecSign.MainView = Me.gvSelectSign
        Me.gdSelecSign.Name = "gdSelecSign"
        Me.gdSelecSign.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.SelectCheckEdit, Me.repPicInitials, Me.repPicSignatures})
        Me.gdSelecSign.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvSelectSign})
        '
        'gvSelectSign
        '
        Me.gvSelectSign.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ColInitials, Me.ColSignatures, Me.ColSelected})
        Me.gvSelectSign.GridControl = Me.gdSelecSign
        Me.gvSelectSign.Name = "gvSelectSign"
        Me.gvSelectSign.OptionsCustomization.AllowColumnMoving = False
        Me.gvSelectSign.OptionsCustomization.AllowColumnResizing = False
        Me.gvSelectSign.OptionsCustomization.AllowFilter = False
        Me.gvSelectSign.OptionsCustomization.AllowGroup = False
        Me.gvSelectSign.OptionsCustomization.AllowQuickHideColumns = False
        Me.gvSelectSign.OptionsCustomization.AllowSort = False
        Me.gvSelectSign.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvSelectSign.OptionsView.ShowColumnHeaders = False
        Me.gvSelectSign.OptionsView.ShowGroupPanel = False
        Me.gvSelectSign.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvSelectSign.OptionsView.ShowIndicator = False
        Me.gvSelectSign.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvSelectSign.RowHeight = 60
        '
        'ColInitials
        '
        Me.ColInitials.FieldName = "Initials"
        Me.ColInitials.Name = "ColInitials"
        Me.ColInitials.OptionsColumn.AllowEdit = False
        resources.ApplyResources(Me.ColInitials, "ColInitials")
        '
        'ColSignatures
        '
        Me.ColSignatures.FieldName = "Signature"
        Me.ColSignatures.Name = "ColSignatures"
        Me.ColSignatures.OptionsColumn.AllowEdit = False
        resources.ApplyResources(Me.ColSignatures, "ColSignatures")
        '
        'ColSelected
        '
        resources.ApplyResources(Me.ColSelected, "ColSelected")
        Me.ColSelected.ColumnEdit = Me.SelectCheckEdit
        Me.ColSelected.FieldName = "UnboundChecked"
        Me.ColSelected.Name = "ColSelected"
        Me.ColSelected.OptionsColumn.AllowEdit = False
        Me.ColSelected.UnboundType = DevExpress.Data.UnboundColumnType.[Boolean]
        '
        'SelectCheckEdit
        '
        resources.ApplyResources(Me.SelectCheckEdit, "SelectCheckEdit")
        Me.SelectCheckEdit.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.SelectCheckEdit.Name = "SelectCheckEdit"
        '
        'repPicInitials
        '
        Me.repPicInitials.Name = "repPicInitials"
        Me.repPicInitials.PictureStoreMode = DevExpress.XtraEditors.Controls.PictureStoreMode.Image
        Me.repPicInitials.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        '
        'repPicSignatures
        '
        Me.repPicSignatures.Name = "repPicSignatures"
        Me.repPicSignatures.PictureStoreMode = DevExpress.XtraEditors.Controls.PictureStoreMode.Image
        Me.repPicSignatures.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        '
        'frmSelectSign
        '
        Me.AcceptButton = Me.btnSave
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnClose
        Me.Controls.Add(Me.gdSelecSign)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectSign"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.txtInitials.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSign.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.gdSelecSign, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvSelectSign, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SelectCheckEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repPicInitials, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repPicSignatures, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtInitials As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtSign As DevExpress.XtraEditors.TextEdit
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdSelecSign As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvSelectSign As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents ColInitials As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColSignatures As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ColSelected As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SelectCheckEdit As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents repPicInitials As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents repPicSignatures As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
End Class
