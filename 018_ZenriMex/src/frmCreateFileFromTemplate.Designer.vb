<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateFileFromTemplate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCreateFileFromTemplate))
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.lkupFileTemplate = New DevExpress.XtraEditors.LookUpEdit()
        Me.gdList = New DevExpress.XtraGrid.GridControl()
        Me.gvList = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gvprofile1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.pnlSingleFile = New System.Windows.Forms.Panel()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit()
        Me.txtFileName = New DevExpress.XtraEditors.TextEdit()
        Me.chkChekOutFile = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlProperties = New DevExpress.XtraEditors.PanelControl()
        Me.PropProf = New ProfileProperty.ProfileProperty()
        CType(Me.lkupFileTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvprofile1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.pnlSingleFile.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFileName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChekOutFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProperties.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.Name = "btnSave"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'LabelControl6
        '
        resources.ApplyResources(Me.LabelControl6, "LabelControl6")
        Me.LabelControl6.Name = "LabelControl6"
        '
        'lkupFileTemplate
        '
        resources.ApplyResources(Me.lkupFileTemplate, "lkupFileTemplate")
        Me.lkupFileTemplate.Name = "lkupFileTemplate"
        Me.lkupFileTemplate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkupFileTemplate.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkupFileTemplate.Properties.NullText = resources.GetString("lkupFileTemplate.Properties.NullText")
        Me.lkupFileTemplate.Properties.PopupFormMinSize = New System.Drawing.Size(300, 0)
        '
        'gdList
        '
        resources.ApplyResources(Me.gdList, "gdList")
        Me.gdList.MainView = Me.gvList
        Me.gdList.Name = "gdList"
        Me.gdList.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvList, Me.gvprofile1})
        '
        'gvList
        '
        Me.gvList.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gvList.GridControl = Me.gdList
        Me.gvList.Name = "gvList"
        Me.gvList.OptionsBehavior.Editable = False
        Me.gvList.OptionsCustomization.AllowColumnMoving = False
        Me.gvList.OptionsCustomization.AllowFilter = False
        Me.gvList.OptionsCustomization.AllowGroup = False
        Me.gvList.OptionsCustomization.AllowSort = False
        Me.gvList.OptionsMenu.EnableColumnMenu = False
        Me.gvList.OptionsMenu.EnableFooterMenu = False
        Me.gvList.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvList.OptionsNavigation.EnterMoveNextColumn = True
        Me.gvList.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvList.OptionsView.ColumnAutoWidth = False
        Me.gvList.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvList.OptionsView.ShowGroupPanel = False
        Me.gvList.OptionsView.ShowIndicator = False
        '
        'gvprofile1
        '
        Me.gvprofile1.GridControl = Me.gdList
        Me.gvprofile1.Name = "gvprofile1"
        Me.gvprofile1.OptionsCustomization.AllowColumnMoving = False
        Me.gvprofile1.OptionsCustomization.AllowFilter = False
        Me.gvprofile1.OptionsCustomization.AllowSort = False
        Me.gvprofile1.OptionsMenu.EnableColumnMenu = False
        Me.gvprofile1.OptionsMenu.EnableFooterMenu = False
        Me.gvprofile1.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvprofile1.OptionsNavigation.EnterMoveNextColumn = True
        Me.gvprofile1.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvprofile1.OptionsSelection.MultiSelect = True
        Me.gvprofile1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvprofile1.OptionsView.ShowGroupPanel = False
        Me.gvprofile1.OptionsView.ShowIndicator = False
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.pnlSingleFile)
        Me.PanelControl1.Controls.Add(Me.gdList)
        Me.PanelControl1.Controls.Add(Me.lkupFileTemplate)
        Me.PanelControl1.Controls.Add(Me.LabelControl6)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'pnlSingleFile
        '
        resources.ApplyResources(Me.pnlSingleFile, "pnlSingleFile")
        Me.pnlSingleFile.Controls.Add(Me.PanelControl2)
        Me.pnlSingleFile.Name = "pnlSingleFile"
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.LabelControl2)
        Me.PanelControl2.Controls.Add(Me.LabelControl1)
        Me.PanelControl2.Controls.Add(Me.txtDesc)
        Me.PanelControl2.Controls.Add(Me.txtFileName)
        resources.ApplyResources(Me.PanelControl2, "PanelControl2")
        Me.PanelControl2.Name = "PanelControl2"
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
        'txtDesc
        '
        resources.ApplyResources(Me.txtDesc, "txtDesc")
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Properties.MaxLength = 499
        '
        'txtFileName
        '
        resources.ApplyResources(Me.txtFileName, "txtFileName")
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Properties.MaxLength = 254
        '
        'chkChekOutFile
        '
        resources.ApplyResources(Me.chkChekOutFile, "chkChekOutFile")
        Me.chkChekOutFile.Name = "chkChekOutFile"
        Me.chkChekOutFile.Properties.Caption = resources.GetString("chkChekOutFile.Properties.Caption")
        '
        'pnlProperties
        '
        resources.ApplyResources(Me.pnlProperties, "pnlProperties")
        Me.pnlProperties.Controls.Add(Me.PropProf)
        Me.pnlProperties.Name = "pnlProperties"
        '
        'PropProf
        '
        Me.PropProf.AddMinusCol_Not_Tabstop = False
        Me.PropProf.AllowEdit = False
        Me.PropProf.AutoFillInheritedProps = False
        Me.PropProf.blnFoldrProf = False
        Me.PropProf.ConString = ""
        Me.PropProf.Default_ProfileID = Nothing
        Me.PropProf.Desc = Nothing
        resources.ApplyResources(Me.PropProf, "PropProf")
        Me.PropProf.DyanmicProp = False
        Me.PropProf.DynamicFileName = False
        Me.PropProf.DynamicFillingMode = ProfileProperty.ProfileProperty.FillingMode.Reset_All_Properties
        Me.PropProf.Favorites = Nothing
        Me.PropProf.FileName = Nothing
        Me.PropProf.FilenamePath = Nothing
        Me.PropProf.FillAllAvailableProfiles = False
        Me.PropProf.FlagID = CType(0, Short)
        Me.PropProf.FolderNamePath = Nothing
        Me.PropProf.FolderPath = Nothing
        Me.PropProf.GridBorerStyle = False
        Me.PropProf.IsLinkFile = False
        Me.PropProf.Mandatory_indexes = CType(resources.GetObject("PropProf.Mandatory_indexes"), System.Collections.ArrayList)
        Me.PropProf.Name = "PropProf"
        Me.PropProf.Notes = Nothing
        Me.PropProf.OCR = 0
        Me.PropProf.parentid = Nothing
        Me.PropProf.ProfileId = Nothing
        Me.PropProf.ProfProLostfocus = False
        Me.PropProf.RightPanelProfile = False
        Me.PropProf.ScaleFactor = 1.0R
        Me.PropProf.Sectionid = Nothing
        Me.PropProf.Show_lkpProfile = True
        Me.PropProf.Show_profile_link = False
        Me.PropProf.ShowFavLink = False
        Me.PropProf.ShowFavProfilesButton = False
        Me.PropProf.ShowOnlyMandatoryRows = False
        Me.PropProf.struseremail = Nothing
        Me.PropProf.struserfullname = Nothing
        Me.PropProf.strUserID = Nothing
        Me.PropProf.strusername = Nothing
        Me.PropProf.WFID = Nothing
        '
        'frmCreateFileFromTemplate
        '
        Me.AcceptButton = Me.btnSave
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.pnlProperties)
        Me.Controls.Add(Me.chkChekOutFile)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateFileFromTemplate"
        CType(Me.lkupFileTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvprofile1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        Me.pnlSingleFile.ResumeLayout(False)
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.PanelControl2.PerformLayout()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFileName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChekOutFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProperties.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lkupFileTemplate As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents gdList As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvList As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gvprofile1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkChekOutFile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlProperties As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PropProf As ProfileProperty.ProfileProperty
    Friend WithEvents pnlSingleFile As System.Windows.Forms.Panel
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtFileName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
End Class
