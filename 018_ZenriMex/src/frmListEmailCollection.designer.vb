<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListEmailCollection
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListEmailCollection))
        Me.btnAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEdit = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.gdEmailList = New DevExpress.XtraGrid.GridControl()
        Me.gvEmailList = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.cmbShow = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.DvListExportas1 = New dvListExportAs.dvListExportas()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.gdEmailList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvEmailList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbShow.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        '
        'btnEdit
        '
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.btnEdit.Name = "btnEdit"
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        '
        'gdEmailList
        '
        resources.ApplyResources(Me.gdEmailList, "gdEmailList")
        Me.gdEmailList.MainView = Me.gvEmailList
        Me.gdEmailList.Name = "gdEmailList"
        Me.gdEmailList.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvEmailList})
        '
        'gvEmailList
        '
        Me.gvEmailList.GridControl = Me.gdEmailList
        Me.gvEmailList.Name = "gvEmailList"
        Me.gvEmailList.OptionsBehavior.AllowIncrementalSearch = True
        Me.gvEmailList.OptionsBehavior.Editable = False
        Me.gvEmailList.OptionsFind.AlwaysVisible = True
        Me.gvEmailList.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvEmailList.OptionsView.ShowGroupPanel = False
        Me.gvEmailList.OptionsView.ShowIndicator = False
        '
        'LabelControl1
        '
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'LabelControl2
        '
        resources.ApplyResources(Me.LabelControl2, "LabelControl2")
        Me.LabelControl2.Name = "LabelControl2"
        '
        'cmbShow
        '
        resources.ApplyResources(Me.cmbShow, "cmbShow")
        Me.cmbShow.Name = "cmbShow"
        Me.cmbShow.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbShow.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbShow.Properties.Items.AddRange(New Object() {resources.GetString("cmbShow.Properties.Items"), resources.GetString("cmbShow.Properties.Items1"), resources.GetString("cmbShow.Properties.Items2")})
        Me.cmbShow.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'DvListExportas1
        '
        Me.DvListExportas1.ExpandAll = False
        Me.DvListExportas1.ExportFileName = "Docsvault"
        Me.DvListExportas1.GrdPrint = Me.gdEmailList
        resources.ApplyResources(Me.DvListExportas1, "DvListExportas1")
        Me.DvListExportas1.Name = "DvListExportas1"
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "tick_2_10x10.png")
        Me.ImageCollection1.Images.SetKeyName(1, "tick_2_16x16-1.png")
        '
        'frmListEmailCollection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.DvListExportas1)
        Me.Controls.Add(Me.cmbShow)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.gdEmailList)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnAdd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmListEmailCollection"
        CType(Me.gdEmailList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvEmailList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbShow.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEdit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdEmailList As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvEmailList As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbShow As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents DvListExportas1 As dvListExportAs.dvListExportas
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
End Class
