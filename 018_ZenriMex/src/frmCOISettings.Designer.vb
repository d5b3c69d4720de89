<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCOISettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCOISettings))
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl4 = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.txtOrgName = New DevExpress.XtraEditors.TextEdit()
        Me.panelDropZone = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.picLogo = New DevExpress.XtraEditors.PictureEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.chkIncludePath = New DevExpress.XtraEditors.CheckEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.lkpGroupIndex = New DevExpress.XtraEditors.LookUpEdit()
        Me.lkpOptField1 = New DevExpress.XtraEditors.LookUpEdit()
        Me.lkpOptField2 = New DevExpress.XtraEditors.LookUpEdit()
        Me.PanelControl5 = New DevExpress.XtraEditors.PanelControl()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrgName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panelDropZone, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelDropZone.SuspendLayout()
        CType(Me.picLogo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkpGroupIndex.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkpOptField1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkpOptField2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl5.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(566, 413)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 30)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.ToolTip = "Cancel (ESC)"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(472, 413)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(80, 30)
        Me.cmdSave.TabIndex = 7
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.ToolTip = "Run search(Alt + S)"
        '
        'PanelControl1
        '
        Me.PanelControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelControl1.Location = New System.Drawing.Point(29, 394)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(621, 2)
        Me.PanelControl1.TabIndex = 15
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Location = New System.Drawing.Point(24, 42)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(146, 16)
        Me.LabelControl2.TabIndex = 17
        Me.LabelControl2.Text = "Customize report settings"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(24, 14)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(129, 23)
        Me.LabelControl1.TabIndex = 16
        Me.LabelControl1.Text = "Report Settings"
        '
        'PanelControl2
        '
        Me.PanelControl2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelControl2.Location = New System.Drawing.Point(29, 394)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(621, 2)
        Me.PanelControl2.TabIndex = 18
        '
        'PanelControl3
        '
        Me.PanelControl3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelControl3.Location = New System.Drawing.Point(25, 70)
        Me.PanelControl3.Name = "PanelControl3"
        Me.PanelControl3.Size = New System.Drawing.Size(621, 2)
        Me.PanelControl3.TabIndex = 20
        '
        'PanelControl4
        '
        Me.PanelControl4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PanelControl4.Location = New System.Drawing.Point(26, 70)
        Me.PanelControl4.Name = "PanelControl4"
        Me.PanelControl4.Size = New System.Drawing.Size(554, 2)
        Me.PanelControl4.TabIndex = 19
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Location = New System.Drawing.Point(29, 92)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(107, 13)
        Me.LabelControl3.TabIndex = 21
        Me.LabelControl3.Text = "Organization Name"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(9, 5)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(27, 13)
        Me.LabelControl4.TabIndex = 22
        Me.LabelControl4.Text = "Logo"
        '
        'txtOrgName
        '
        Me.txtOrgName.EditValue = "Organization Name"
        Me.txtOrgName.Location = New System.Drawing.Point(29, 111)
        Me.txtOrgName.Name = "txtOrgName"
        Me.txtOrgName.Properties.MaxLength = 255
        Me.txtOrgName.Size = New System.Drawing.Size(248, 28)
        Me.txtOrgName.TabIndex = 23
        '
        'panelDropZone
        '
        Me.panelDropZone.AllowDrop = True
        Me.panelDropZone.Controls.Add(Me.LabelControl11)
        Me.panelDropZone.Controls.Add(Me.picLogo)
        Me.panelDropZone.Controls.Add(Me.LabelControl6)
        Me.panelDropZone.Controls.Add(Me.LabelControl5)
        Me.panelDropZone.Location = New System.Drawing.Point(9, 27)
        Me.panelDropZone.Name = "panelDropZone"
        Me.panelDropZone.Size = New System.Drawing.Size(365, 70)
        Me.panelDropZone.TabIndex = 24
        '
        'LabelControl11
        '
        Me.LabelControl11.AllowHtmlString = True
        Me.LabelControl11.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic)
        Me.LabelControl11.Appearance.Options.UseFont = True
        Me.LabelControl11.Location = New System.Drawing.Point(185, 50)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(159, 13)
        Me.LabelControl11.TabIndex = 21
        Me.LabelControl11.Text = "Logo Dimensions: 150 x 50 pixels"
        '
        'picLogo
        '
        Me.picLogo.EditValue = resources.GetObject("picLogo.EditValue")
        Me.picLogo.Location = New System.Drawing.Point(12, 10)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picLogo.Properties.Appearance.Options.UseBackColor = True
        Me.picLogo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picLogo.Properties.PictureStoreMode = DevExpress.XtraEditors.Controls.PictureStoreMode.Image
        Me.picLogo.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.picLogo.Properties.SvgImageSize = New System.Drawing.Size(150, 50)
        Me.picLogo.Size = New System.Drawing.Size(150, 50)
        Me.picLogo.TabIndex = 20
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Location = New System.Drawing.Point(195, 9)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(111, 16)
        Me.LabelControl6.TabIndex = 19
        Me.LabelControl6.Text = "Click to upload logo"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Location = New System.Drawing.Point(196, 32)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(106, 13)
        Me.LabelControl5.TabIndex = 18
        Me.LabelControl5.Text = "PNG, JPG up to 250KB"
        '
        'chkIncludePath
        '
        Me.chkIncludePath.Location = New System.Drawing.Point(29, 357)
        Me.chkIncludePath.Name = "chkIncludePath"
        Me.chkIncludePath.Properties.Caption = "Include document path in report"
        Me.chkIncludePath.Size = New System.Drawing.Size(233, 22)
        Me.chkIncludePath.TabIndex = 25
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl7.Appearance.Options.UseFont = True
        Me.LabelControl7.Location = New System.Drawing.Point(29, 297)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(86, 13)
        Me.LabelControl7.TabIndex = 26
        Me.LabelControl7.Text = "Optional Field 2"
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl8.Appearance.Options.UseFont = True
        Me.LabelControl8.Location = New System.Drawing.Point(29, 238)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(89, 13)
        Me.LabelControl8.TabIndex = 27
        Me.LabelControl8.Text = "Optioinal Field 1"
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelControl9.Appearance.Options.UseFont = True
        Me.LabelControl9.Location = New System.Drawing.Point(29, 154)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(111, 13)
        Me.LabelControl9.TabIndex = 28
        Me.LabelControl9.Text = "Group by (Optional)"
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.LabelControl10.Appearance.Options.UseFont = True
        Me.LabelControl10.Location = New System.Drawing.Point(29, 207)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(345, 14)
        Me.LabelControl10.TabIndex = 29
        Me.LabelControl10.Text = "Select how you want to group the search results in the report"
        '
        'lkpGroupIndex
        '
        Me.lkpGroupIndex.Location = New System.Drawing.Point(29, 173)
        Me.lkpGroupIndex.Name = "lkpGroupIndex"
        Me.lkpGroupIndex.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkpGroupIndex.Properties.NullText = "[Select a field]"
        Me.lkpGroupIndex.Size = New System.Drawing.Size(183, 28)
        Me.lkpGroupIndex.TabIndex = 33
        '
        'lkpOptField1
        '
        Me.lkpOptField1.Location = New System.Drawing.Point(29, 261)
        Me.lkpOptField1.Name = "lkpOptField1"
        Me.lkpOptField1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkpOptField1.Properties.NullText = "[Select a field]"
        Me.lkpOptField1.Size = New System.Drawing.Size(183, 28)
        Me.lkpOptField1.TabIndex = 34
        '
        'lkpOptField2
        '
        Me.lkpOptField2.Location = New System.Drawing.Point(29, 316)
        Me.lkpOptField2.Name = "lkpOptField2"
        Me.lkpOptField2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lkpOptField2.Properties.NullText = "[Select a field]"
        Me.lkpOptField2.Size = New System.Drawing.Size(183, 28)
        Me.lkpOptField2.TabIndex = 35
        '
        'PanelControl5
        '
        Me.PanelControl5.Controls.Add(Me.panelDropZone)
        Me.PanelControl5.Controls.Add(Me.LabelControl4)
        Me.PanelControl5.Location = New System.Drawing.Point(462, 87)
        Me.PanelControl5.Name = "PanelControl5"
        Me.PanelControl5.Size = New System.Drawing.Size(184, 111)
        Me.PanelControl5.TabIndex = 36
        Me.PanelControl5.Visible = False
        '
        'frmCOISettings
        '
        Me.AcceptButton = Me.cmdSave
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(673, 459)
        Me.Controls.Add(Me.PanelControl5)
        Me.Controls.Add(Me.lkpOptField2)
        Me.Controls.Add(Me.lkpOptField1)
        Me.Controls.Add(Me.lkpGroupIndex)
        Me.Controls.Add(Me.LabelControl10)
        Me.Controls.Add(Me.LabelControl9)
        Me.Controls.Add(Me.LabelControl8)
        Me.Controls.Add(Me.LabelControl7)
        Me.Controls.Add(Me.chkIncludePath)
        Me.Controls.Add(Me.txtOrgName)
        Me.Controls.Add(Me.LabelControl3)
        Me.Controls.Add(Me.PanelControl3)
        Me.Controls.Add(Me.PanelControl4)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.LabelControl2)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.SvgImage = CType(resources.GetObject("frmCOISettings.IconOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCOISettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Report Settings"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrgName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panelDropZone, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelDropZone.ResumeLayout(False)
        Me.panelDropZone.PerformLayout()
        CType(Me.picLogo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkpGroupIndex.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkpOptField1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkpOptField2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl5.ResumeLayout(False)
        Me.PanelControl5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl4 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtOrgName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents panelDropZone As DevExpress.XtraEditors.PanelControl
    Friend WithEvents picLogo As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkIncludePath As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lkpGroupIndex As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lkpOptField1 As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lkpOptField2 As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl5 As DevExpress.XtraEditors.PanelControl
End Class
