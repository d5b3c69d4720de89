<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUploadSign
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUploadSign))
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.hypClearSign = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.hypClearInitial = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.btnUploadInitial = New DevExpress.XtraEditors.SimpleButton()
        Me.btnUploadSign = New DevExpress.XtraEditors.SimpleButton()
        Me.picInitals = New DevExpress.XtraEditors.PictureEdit()
        Me.picSign = New DevExpress.XtraEditors.PictureEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.picInitals.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSign.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.Name = "btnSave"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.hypClearSign)
        Me.PanelControl1.Controls.Add(Me.hypClearInitial)
        Me.PanelControl1.Controls.Add(Me.btnUploadInitial)
        Me.PanelControl1.Controls.Add(Me.btnUploadSign)
        Me.PanelControl1.Controls.Add(Me.picInitals)
        Me.PanelControl1.Controls.Add(Me.picSign)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'hypClearSign
        '
        Me.hypClearSign.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hypClearSign.Appearance.Options.UseBackColor = True
        Me.hypClearSign.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.hypClearSign, "hypClearSign")
        Me.hypClearSign.Name = "hypClearSign"
        '
        'hypClearInitial
        '
        Me.hypClearInitial.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hypClearInitial.Appearance.Options.UseBackColor = True
        Me.hypClearInitial.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.hypClearInitial, "hypClearInitial")
        Me.hypClearInitial.Name = "hypClearInitial"
        '
        'btnUploadInitial
        '
        Me.btnUploadInitial.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnUploadInitial.ImageOptions.Image = CType(resources.GetObject("btnUploadInitial.ImageOptions.Image"), System.Drawing.Image)
        Me.btnUploadInitial.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        resources.ApplyResources(Me.btnUploadInitial, "btnUploadInitial")
        Me.btnUploadInitial.Name = "btnUploadInitial"
        '
        'btnUploadSign
        '
        Me.btnUploadSign.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.btnUploadSign.ImageOptions.Image = CType(resources.GetObject("btnUploadSign.ImageOptions.Image"), System.Drawing.Image)
        Me.btnUploadSign.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        resources.ApplyResources(Me.btnUploadSign, "btnUploadSign")
        Me.btnUploadSign.Name = "btnUploadSign"
        '
        'picInitals
        '
        Me.picInitals.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.picInitals, "picInitals")
        Me.picInitals.Name = "picInitals"
        Me.picInitals.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picInitals.Properties.Appearance.Options.UseBackColor = True
        Me.picInitals.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        '
        'picSign
        '
        Me.picSign.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.picSign, "picSign")
        Me.picSign.Name = "picSign"
        Me.picSign.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picSign.Properties.Appearance.Options.UseBackColor = True
        Me.picSign.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        '
        'LabelControl2
        '
        Me.LabelControl2.AllowHtmlString = True
        Me.LabelControl2.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.LabelControl2.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.LabelControl2, "LabelControl2")
        Me.LabelControl2.Name = "LabelControl2"
        '
        'LabelControl1
        '
        Me.LabelControl1.AllowHtmlString = True
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.DimGray
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        resources.ApplyResources(Me.OpenFileDialog1, "OpenFileDialog1")
        '
        'frmUploadSign
        '
        Me.AcceptButton = Me.btnSave
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnClose
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUploadSign"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.picInitals.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSign.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents picInitals As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents picSign As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnUploadInitial As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnUploadSign As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents hypClearSign As DevExpress.XtraEditors.HyperlinkLabelControl
    Friend WithEvents hypClearInitial As DevExpress.XtraEditors.HyperlinkLabelControl
End Class
