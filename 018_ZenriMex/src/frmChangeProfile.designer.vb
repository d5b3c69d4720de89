<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeProfile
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
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.gdMappingProfiles = New DevExpress.XtraGrid.GridControl
        Me.gvMappingProfile = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.lkpAutoProfiles = New DevExpress.XtraEditors.LookUpEdit
        Me.lblDestination = New DevExpress.XtraEditors.LabelControl
        Me.lblSourceProfileName = New DevExpress.XtraEditors.LabelControl
        Me.lblSource = New DevExpress.XtraEditors.LabelControl
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.gdMappingProfiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMappingProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkpAutoProfiles.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelControl1
        '
        Me.LabelControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.LabelControl1.Location = New System.Drawing.Point(11, 5)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(338, 13)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Map source index values to the destination profile indexes on the right"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.gdMappingProfiles)
        Me.PanelControl1.Controls.Add(Me.lkpAutoProfiles)
        Me.PanelControl1.Controls.Add(Me.lblDestination)
        Me.PanelControl1.Controls.Add(Me.lblSourceProfileName)
        Me.PanelControl1.Controls.Add(Me.lblSource)
        Me.PanelControl1.Location = New System.Drawing.Point(5, 22)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(362, 245)
        Me.PanelControl1.TabIndex = 1
        '
        'gdMappingProfiles
        '
        Me.gdMappingProfiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.gdMappingProfiles.Location = New System.Drawing.Point(5, 47)
        Me.gdMappingProfiles.MainView = Me.gvMappingProfile
        Me.gdMappingProfiles.Margin = New System.Windows.Forms.Padding(5)
        Me.gdMappingProfiles.Name = "gdMappingProfiles"
        Me.gdMappingProfiles.Size = New System.Drawing.Size(352, 192)
        Me.gdMappingProfiles.TabIndex = 4
        Me.gdMappingProfiles.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMappingProfile})
        '
        'gvMappingProfile
        '
        Me.gvMappingProfile.GridControl = Me.gdMappingProfiles
        Me.gvMappingProfile.Name = "gvMappingProfile"
        Me.gvMappingProfile.OptionsCustomization.AllowFilter = False
        Me.gvMappingProfile.OptionsCustomization.AllowSort = False
        Me.gvMappingProfile.OptionsView.ShowGroupPanel = False
        Me.gvMappingProfile.OptionsView.ShowIndicator = False
        '
        'lkpAutoProfiles
        '
        Me.lkpAutoProfiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.lkpAutoProfiles.EditValue = ""
        Me.lkpAutoProfiles.Location = New System.Drawing.Point(225, 12)
        Me.lkpAutoProfiles.Name = "lkpAutoProfiles"
        Me.lkpAutoProfiles.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.lkpAutoProfiles.Properties.PopupSizeable = False
        Me.lkpAutoProfiles.Properties.ShowFooter = False
        Me.lkpAutoProfiles.Properties.ShowHeader = False
        Me.lkpAutoProfiles.Size = New System.Drawing.Size(132, 28)
        Me.lkpAutoProfiles.TabIndex = 3
        '
        'lblDestination
        '
        Me.lblDestination.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.lblDestination.Location = New System.Drawing.Point(161, 19)
        Me.lblDestination.Name = "lblDestination"
        Me.lblDestination.Size = New System.Drawing.Size(58, 13)
        Me.lblDestination.TabIndex = 2
        Me.lblDestination.Text = "Destination:"
        '
        'lblSourceProfileName
        '
        Me.lblSourceProfileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.lblSourceProfileName.Location = New System.Drawing.Point(58, 19)
        Me.lblSourceProfileName.Name = "lblSourceProfileName"
        Me.lblSourceProfileName.Size = New System.Drawing.Size(0, 13)
        Me.lblSourceProfileName.TabIndex = 1
        '
        'lblSource
        '
        Me.lblSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.lblSource.Location = New System.Drawing.Point(15, 19)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Size = New System.Drawing.Size(37, 13)
        Me.lblSource.TabIndex = 0
        Me.lblSource.Text = "Source:"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(292, 273)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        '
        'frmChangeProfile
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(372, 303)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.LabelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChangeProfile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Change Profile"
        Me.TopMost = True
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.gdMappingProfiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMappingProfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkpAutoProfiles.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblSourceProfileName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblSource As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDestination As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lkpAutoProfiles As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents gdMappingProfiles As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMappingProfile As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
End Class
