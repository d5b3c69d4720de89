<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReqProperty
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReqProperty))
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.grpProfile = New DevExpress.XtraEditors.GroupControl()
        Me.ProfPropRightPanel = New ProfileProperty.ProfileProperty()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlSection = New DevExpress.XtraEditors.PanelControl()
        Me.txtDesc = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.lkpBatSection = New DevExpress.XtraEditors.LookUpEdit()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        CType(Me.grpProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProfile.SuspendLayout()
        CType(Me.pnlSection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSection.SuspendLayout()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkpBatSection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        '
        'grpProfile
        '
        Me.grpProfile.Controls.Add(Me.ProfPropRightPanel)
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
        'SimpleButton1
        '
        resources.ApplyResources(Me.SimpleButton1, "SimpleButton1")
        Me.SimpleButton1.Name = "SimpleButton1"
        '
        'pnlSection
        '
        Me.pnlSection.Controls.Add(Me.txtDesc)
        Me.pnlSection.Controls.Add(Me.LabelControl2)
        Me.pnlSection.Controls.Add(Me.LabelControl1)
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
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.grpProfile)
        Me.PanelControl1.Controls.Add(Me.pnlSection)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'PanelControl2
        '
        Me.PanelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl2.Controls.Add(Me.btnOK)
        Me.PanelControl2.Controls.Add(Me.SimpleButton1)
        resources.ApplyResources(Me.PanelControl2, "PanelControl2")
        Me.PanelControl2.Name = "PanelControl2"
        '
        'frmReqProperty
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        resources.ApplyResources(Me, "$this")
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.PanelControl2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmReqProperty"
        Me.ShowInTaskbar = False
        Me.TopMost = True
        CType(Me.grpProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProfile.ResumeLayout(False)
        CType(Me.pnlSection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSection.ResumeLayout(False)
        Me.pnlSection.PerformLayout()
        CType(Me.txtDesc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkpBatSection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpProfile As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlSection As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtDesc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lkpBatSection As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents ProfPropRightPanel As ProfileProperty.ProfileProperty
End Class
