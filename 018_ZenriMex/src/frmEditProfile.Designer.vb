<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditProfile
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditProfile))
        Me.grpProfile = New DevExpress.XtraEditors.GroupControl()
        Me.ProfProp = New ProfileProperty.ProfileProperty()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.grpProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpProfile.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpProfile
        '
        Me.grpProfile.Controls.Add(Me.ProfProp)
        resources.ApplyResources(Me.grpProfile, "grpProfile")
        Me.grpProfile.Name = "grpProfile"
        '
        'ProfProp
        '
        Me.ProfProp.AddMinusCol_Not_Tabstop = False
        Me.ProfProp.AllowEdit = False
        Me.ProfProp.AutoFillInheritedProps = False
        Me.ProfProp.blnFoldrProf = False
        Me.ProfProp.ConString = ""
        Me.ProfProp.Default_ProfileID = ""
        Me.ProfProp.Desc = Nothing
        resources.ApplyResources(Me.ProfProp, "ProfProp")
        Me.ProfProp.DyanmicProp = False
        Me.ProfProp.DynamicFileName = False
        Me.ProfProp.DynamicFillingMode = ProfileProperty.ProfileProperty.FillingMode.Document_Type
        Me.ProfProp.FileName = Nothing
        Me.ProfProp.FilenamePath = Nothing
        Me.ProfProp.FillAllAvailableProfiles = False
        Me.ProfProp.FlagID = CType(0S, Short)
        Me.ProfProp.FolderNamePath = Nothing
        Me.ProfProp.FolderPath = Nothing
        Me.ProfProp.GridBorerStyle = False
        Me.ProfProp.Mandatory_indexes = CType(resources.GetObject("ProfProp.Mandatory_indexes"), System.Collections.ArrayList)
        Me.ProfProp.Name = "ProfProp"
        Me.ProfProp.Notes = Nothing
        Me.ProfProp.OCR = 0
        Me.ProfProp.parentid = Nothing
        Me.ProfProp.ProfileId = ""
        Me.ProfProp.ProfProLostfocus = False
        Me.ProfProp.RightPanelProfile = False
        Me.ProfProp.ScaleFactor = 1.0R
        Me.ProfProp.Sectionid = Nothing
        Me.ProfProp.Show_lkpProfile = True
        Me.ProfProp.Show_profile_link = False
        Me.ProfProp.ShowOnlyMandatoryRows = False
        Me.ProfProp.struseremail = Nothing
        Me.ProfProp.struserfullname = Nothing
        Me.ProfProp.strUserID = Nothing
        Me.ProfProp.strusername = Nothing
        Me.ProfProp.WFID = Nothing
        '
        'PanelControl2
        '
        Me.PanelControl2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl2.Controls.Add(Me.btnOK)
        Me.PanelControl2.Controls.Add(Me.btnCancel)
        resources.ApplyResources(Me.PanelControl2, "PanelControl2")
        Me.PanelControl2.Name = "PanelControl2"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'frmEditProfile
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.grpProfile)
        Me.Controls.Add(Me.PanelControl2)
        Me.MinimizeBox = False
        Me.Name = "frmEditProfile"
        Me.ShowInTaskbar = False
        CType(Me.grpProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpProfile.ResumeLayout(False)
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpProfile As DevExpress.XtraEditors.GroupControl
    Friend WithEvents ProfProp As ProfileProperty.ProfileProperty
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
End Class
