<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSearchWaitForm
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearchWaitForm))
		Me.pnlSearchWait = New DevExpress.XtraEditors.PanelControl()
		Me.PictureEdit2 = New DevExpress.XtraEditors.PictureEdit()
		Me.btnCancelSearch = New System.Windows.Forms.Button()
		Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
		CType(Me.pnlSearchWait,System.ComponentModel.ISupportInitialize).BeginInit
		Me.pnlSearchWait.SuspendLayout
		CType(Me.PictureEdit2.Properties,System.ComponentModel.ISupportInitialize).BeginInit
		Me.SuspendLayout
		'
		'pnlSearchWait
		'
		Me.pnlSearchWait.Controls.Add(Me.PictureEdit2)
		Me.pnlSearchWait.Controls.Add(Me.btnCancelSearch)
		Me.pnlSearchWait.Controls.Add(Me.LabelControl9)
		resources.ApplyResources(Me.pnlSearchWait, "pnlSearchWait")
		Me.pnlSearchWait.Name = "pnlSearchWait"
		'
		'PictureEdit2
		'
		resources.ApplyResources(Me.PictureEdit2, "PictureEdit2")
		Me.PictureEdit2.Name = "PictureEdit2"
		Me.PictureEdit2.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
		Me.PictureEdit2.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.[Auto]
		'
		'btnCancelSearch
		'
		resources.ApplyResources(Me.btnCancelSearch, "btnCancelSearch")
		Me.btnCancelSearch.Name = "btnCancelSearch"
		Me.btnCancelSearch.UseVisualStyleBackColor = true
		'
		'LabelControl9
		'
		resources.ApplyResources(Me.LabelControl9, "LabelControl9")
		Me.LabelControl9.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.LabelControl9.Appearance.Options.UseBackColor = true
		Me.LabelControl9.Appearance.Options.UseTextOptions = true
		Me.LabelControl9.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
		Me.LabelControl9.Name = "LabelControl9"
		'
		'frmSearchWaitForm
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.ControlBox = false
		Me.Controls.Add(Me.pnlSearchWait)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.MaximizeBox = false
		Me.MinimizeBox = false
		Me.Name = "frmSearchWaitForm"
		CType(Me.pnlSearchWait,System.ComponentModel.ISupportInitialize).EndInit
		Me.pnlSearchWait.ResumeLayout(false)
		Me.pnlSearchWait.PerformLayout
		CType(Me.PictureEdit2.Properties,System.ComponentModel.ISupportInitialize).EndInit
		Me.ResumeLayout(false)

End Sub

    Friend WithEvents pnlSearchWait As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PictureEdit2 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents btnCancelSearch As Button
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
End Class
