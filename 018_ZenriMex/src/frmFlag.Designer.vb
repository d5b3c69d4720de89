<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFlag
    Inherits DevExpress.XtraEditors.XtraForm
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFlag))
        Me.GrpFlag = New DevExpress.XtraEditors.GroupControl
        Me.grdFlag = New DevExpress.XtraGrid.GridControl
        Me.gvFlg = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.grpFlagDetails = New DevExpress.XtraEditors.GroupControl
        Me.cmbIcon = New DevExpress.XtraEditors.ImageComboBoxEdit
        Me.Label3 = New DevExpress.XtraEditors.LabelControl
        Me.txtFlgName = New DevExpress.XtraEditors.TextEdit
        Me.Label1 = New DevExpress.XtraEditors.LabelControl
        Me.cmdDelete = New DevExpress.XtraEditors.SimpleButton
        Me.cmdUpdate = New DevExpress.XtraEditors.SimpleButton
        Me.cmdAddNew = New DevExpress.XtraEditors.SimpleButton
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton
        Me.cmdClose = New DevExpress.XtraEditors.SimpleButton
        CType(Me.GrpFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpFlag.SuspendLayout()
        CType(Me.grdFlag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvFlg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFlagDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFlagDetails.SuspendLayout()
        CType(Me.cmbIcon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFlgName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GrpFlag
        '
        Me.GrpFlag.AppearanceCaption.Font = CType(resources.GetObject("GrpFlag.AppearanceCaption.Font"), System.Drawing.Font)
        Me.GrpFlag.AppearanceCaption.Options.UseFont = True
        Me.GrpFlag.Controls.Add(Me.grdFlag)
        resources.ApplyResources(Me.GrpFlag, "GrpFlag")
        Me.GrpFlag.Name = "GrpFlag"
        '
        'grdFlag
        '
        resources.ApplyResources(Me.grdFlag, "grdFlag")
        Me.grdFlag.MainView = Me.gvFlg
        Me.grdFlag.Name = "grdFlag"
        Me.grdFlag.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvFlg})
        '
        'gvFlg
        '
        Me.gvFlg.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gvFlg.GridControl = Me.grdFlag
        Me.gvFlg.Name = "gvFlg"
        Me.gvFlg.OptionsBehavior.Editable = False
        Me.gvFlg.OptionsCustomization.AllowColumnMoving = False
        Me.gvFlg.OptionsCustomization.AllowFilter = False
        Me.gvFlg.OptionsCustomization.AllowGroup = False
        Me.gvFlg.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvFlg.OptionsView.ShowGroupPanel = False
        Me.gvFlg.OptionsView.ShowIndicator = False
        '
        'grpFlagDetails
        '
        Me.grpFlagDetails.Controls.Add(Me.cmbIcon)
        Me.grpFlagDetails.Controls.Add(Me.Label3)
        Me.grpFlagDetails.Controls.Add(Me.txtFlgName)
        Me.grpFlagDetails.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.grpFlagDetails, "grpFlagDetails")
        Me.grpFlagDetails.Name = "grpFlagDetails"
        Me.grpFlagDetails.ShowCaption = False
        '
        'cmbIcon
        '
        resources.ApplyResources(Me.cmbIcon, "cmbIcon")
        Me.cmbIcon.Name = "cmbIcon"
        Me.cmbIcon.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbIcon.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        '
        'Label3
        '
        Me.Label3.Appearance.BackColor = CType(resources.GetObject("Label3.Appearance.BackColor"), System.Drawing.Color)
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'txtFlgName
        '
        resources.ApplyResources(Me.txtFlgName, "txtFlgName")
        Me.txtFlgName.Name = "txtFlgName"
        Me.txtFlgName.Properties.MaxLength = 20
        Me.txtFlgName.Properties.ReadOnly = True
        '
        'Label1
        '
        Me.Label1.Appearance.BackColor = CType(resources.GetObject("Label1.Appearance.BackColor"), System.Drawing.Color)
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'cmdDelete
        '
        resources.ApplyResources(Me.cmdDelete, "cmdDelete")
        Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
        Me.cmdDelete.Name = "cmdDelete"
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Image = CType(resources.GetObject("cmdUpdate.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.cmdUpdate, "cmdUpdate")
        Me.cmdUpdate.Name = "cmdUpdate"
        '
        'cmdAddNew
        '
        resources.ApplyResources(Me.cmdAddNew, "cmdAddNew")
        Me.cmdAddNew.Image = CType(resources.GetObject("cmdAddNew.Image"), System.Drawing.Image)
        Me.cmdAddNew.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.cmdAddNew.Name = "cmdAddNew"
        '
        'cmdCancel
        '
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        '
        'cmdSave
        '
        resources.ApplyResources(Me.cmdSave, "cmdSave")
        Me.cmdSave.Name = "cmdSave"
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdClose, "cmdClose")
        Me.cmdClose.Name = "cmdClose"
        '
        'frmFlag
        '
        Me.CancelButton = Me.cmdClose
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.grpFlagDetails)
        Me.Controls.Add(Me.GrpFlag)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.cmdAddNew)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFlag"
        CType(Me.GrpFlag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpFlag.ResumeLayout(False)
        CType(Me.grdFlag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvFlg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFlagDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFlagDetails.ResumeLayout(False)
        Me.grpFlagDetails.PerformLayout()
        CType(Me.cmbIcon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFlgName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GrpFlag As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpFlagDetails As DevExpress.XtraEditors.GroupControl
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtFlgName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmdDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdUpdate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddNew As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grdFlag As DevExpress.XtraGrid.GridControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmbIcon As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents gvFlg As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdClose As DevExpress.XtraEditors.SimpleButton
#End Region
End Class
