<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FolderView
    Inherits LogicNP.EZNamespaceExtensions.NSEShellView

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FolderView))
        Me.pnlRight = New DevExpress.XtraEditors.PanelControl
        Me.grpProfile = New DevExpress.XtraEditors.GroupControl
        Me.ProfPropRightPanel = New ProfileProperty.ProfileProperty
        Me.pnlSection = New DevExpress.XtraEditors.PanelControl
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit
        Me.lblDesc = New DevExpress.XtraEditors.LabelControl
        Me.lblSec = New DevExpress.XtraEditors.LabelControl
        Me.lkpBatSection = New DevExpress.XtraEditors.LookUpEdit
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        Me.cmdEditProfile = New DevExpress.XtraEditors.SimpleButton
        Me.grpDocNotes = New DevExpress.XtraEditors.GroupControl
        Me.txtNotes = New DevExpress.XtraEditors.MemoEdit
        Me.pnlMain = New DevExpress.XtraEditors.PanelControl
        Me.gdExplorer = New DevExpress.XtraGrid.GridControl
        Me.gvExplorer = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.SplitterControl1 = New DevExpress.XtraEditors.SplitterControl
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        CType(Me.pnlRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRight.SuspendLayout()
        CType(Me.grpProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProfile.SuspendLayout()
        CType(Me.pnlSection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSection.SuspendLayout()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkpBatSection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDocNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDocNotes.SuspendLayout()
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.gdExplorer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvExplorer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlRight
        '
        Me.pnlRight.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlRight.Controls.Add(Me.grpProfile)
        Me.pnlRight.Controls.Add(Me.grpDocNotes)
        resources.ApplyResources(Me.pnlRight, "pnlRight")
        Me.pnlRight.Name = "pnlRight"
        '
        'grpProfile
        '
        Me.grpProfile.Controls.Add(Me.ProfPropRightPanel)
        Me.grpProfile.Controls.Add(Me.pnlSection)
        Me.grpProfile.Controls.Add(Me.btnCancel)
        Me.grpProfile.Controls.Add(Me.cmdEditProfile)
        resources.ApplyResources(Me.grpProfile, "grpProfile")
        Me.grpProfile.Name = "grpProfile"
        '
        'ProfPropRightPanel
        '
        Me.ProfPropRightPanel.AddMinusCol_Not_Tabstop = False
        Me.ProfPropRightPanel.AllowEdit = False
        Me.ProfPropRightPanel.blnFoldrProf = False
        Me.ProfPropRightPanel.ConString = ""
        Me.ProfPropRightPanel.Default_ProfileID = ""
        Me.ProfPropRightPanel.Desc = Nothing
        resources.ApplyResources(Me.ProfPropRightPanel, "ProfPropRightPanel")
        Me.ProfPropRightPanel.FileName = Nothing
        Me.ProfPropRightPanel.FilenamePath = Nothing
        Me.ProfPropRightPanel.FolderPath = Nothing
        Me.ProfPropRightPanel.GridBorerStyle = False
        Me.ProfPropRightPanel.Name = "ProfPropRightPanel"
        Me.ProfPropRightPanel.OCR = 0
        Me.ProfPropRightPanel.ProfileId = ""
        Me.ProfPropRightPanel.ProfProLostfocus = False
        Me.ProfPropRightPanel.RightPanelProfile = False
        Me.ProfPropRightPanel.Sectionid = Nothing
        Me.ProfPropRightPanel.Show_lkpProfile = True
        Me.ProfPropRightPanel.Show_profile_link = False
        Me.ProfPropRightPanel.strUserID = Nothing
        '
        'pnlSection
        '
        Me.pnlSection.Controls.Add(Me.txtDesc)
        Me.pnlSection.Controls.Add(Me.lblDesc)
        Me.pnlSection.Controls.Add(Me.lblSec)
        Me.pnlSection.Controls.Add(Me.lkpBatSection)
        resources.ApplyResources(Me.pnlSection, "pnlSection")
        Me.pnlSection.Name = "pnlSection"
        '
        'txtDesc
        '
        resources.ApplyResources(Me.txtDesc, "txtDesc")
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Properties.MaxLength = 500
        '
        'lblDesc
        '
        resources.ApplyResources(Me.lblDesc, "lblDesc")
        Me.lblDesc.Name = "lblDesc"
        '
        'lblSec
        '
        resources.ApplyResources(Me.lblSec, "lblSec")
        Me.lblSec.Name = "lblSec"
        '
        'lkpBatSection
        '
        resources.ApplyResources(Me.lkpBatSection, "lkpBatSection")
        Me.lkpBatSection.Name = "lkpBatSection"
        Me.lkpBatSection.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("lkpBatSection.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.lkpBatSection.Properties.NullText = resources.GetString("lkpBatSection.Properties.NullText")
        Me.lkpBatSection.Properties.ShowFooter = False
        Me.lkpBatSection.Properties.ShowHeader = False
        Me.lkpBatSection.Properties.ShowLines = False
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'cmdEditProfile
        '
        Me.cmdEditProfile.AllowFocus = False
        resources.ApplyResources(Me.cmdEditProfile, "cmdEditProfile")
        Me.cmdEditProfile.Appearance.Font = CType(resources.GetObject("cmdEditProfile.Appearance.Font"), System.Drawing.Font)
        Me.cmdEditProfile.Appearance.Options.UseFont = True
        Me.cmdEditProfile.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.cmdEditProfile.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.cmdEditProfile.Name = "cmdEditProfile"
        '
        'grpDocNotes
        '
        Me.grpDocNotes.Controls.Add(Me.txtNotes)
        resources.ApplyResources(Me.grpDocNotes, "grpDocNotes")
        Me.grpDocNotes.Name = "grpDocNotes"
        '
        'txtNotes
        '
        Me.txtNotes.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.txtNotes, "txtNotes")
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Properties.Appearance.BackColor = CType(resources.GetObject("txtNotes.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.txtNotes.Properties.Appearance.ForeColor = CType(resources.GetObject("txtNotes.Properties.Appearance.ForeColor"), System.Drawing.Color)
        Me.txtNotes.Properties.Appearance.Options.UseBackColor = True
        Me.txtNotes.Properties.Appearance.Options.UseForeColor = True
        Me.txtNotes.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtNotes.Properties.MaxLength = 5000
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.gdExplorer)
        resources.ApplyResources(Me.pnlMain, "pnlMain")
        Me.pnlMain.Name = "pnlMain"
        '
        'gdExplorer
        '
        resources.ApplyResources(Me.gdExplorer, "gdExplorer")
        Me.gdExplorer.MainView = Me.gvExplorer
        Me.gdExplorer.Name = "gdExplorer"
        Me.gdExplorer.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvExplorer})
        '
        'gvExplorer
        '
        Me.gvExplorer.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvExplorer.GridControl = Me.gdExplorer
        Me.gvExplorer.Name = "gvExplorer"
        Me.gvExplorer.OptionsBehavior.Editable = False
        Me.gvExplorer.OptionsMenu.EnableColumnMenu = False
        Me.gvExplorer.OptionsMenu.EnableFooterMenu = False
        Me.gvExplorer.OptionsMenu.EnableGroupPanelMenu = False
        Me.gvExplorer.OptionsMenu.ShowDateTimeGroupIntervalItems = False
        Me.gvExplorer.OptionsMenu.ShowGroupSortSummaryItems = False
        Me.gvExplorer.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvExplorer.OptionsView.ColumnAutoWidth = False
        Me.gvExplorer.OptionsView.EnableAppearanceEvenRow = True
        Me.gvExplorer.OptionsView.ShowGroupPanel = False
        Me.gvExplorer.OptionsView.ShowIndicator = False
        '
        'SplitterControl1
        '
        resources.ApplyResources(Me.SplitterControl1, "SplitterControl1")
        Me.SplitterControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.SplitterControl1.Name = "SplitterControl1"
        Me.SplitterControl1.TabStop = False
        '
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.pnlMain)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'FolderView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.SplitterControl1)
        Me.Controls.Add(Me.pnlRight)
        Me.Name = "FolderView"
        CType(Me.pnlRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRight.ResumeLayout(False)
        CType(Me.grpProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProfile.ResumeLayout(False)
        CType(Me.pnlSection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSection.ResumeLayout(False)
        Me.pnlSection.PerformLayout()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkpBatSection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDocNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDocNotes.ResumeLayout(False)
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.gdExplorer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvExplorer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlRight As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents gdExplorer As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvExplorer As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents grpProfile As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpDocNotes As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SplitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents ProfPropRightPanel As ProfileProperty.ProfileProperty
    Friend WithEvents txtNotes As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEditProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlSection As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblDesc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSec As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lkpBatSection As DevExpress.XtraEditors.LookUpEdit
End Class
