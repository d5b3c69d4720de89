<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBurnToCD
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

	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBurnToCD))
		Me.tmrMediaCheck = New System.Windows.Forms.Timer(Me.components)
		Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
		Me.MCDBurner = New AxMCDBXLib.AxMCDBControl()
		Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
		Me.gbDiskSize = New DevExpress.XtraEditors.GroupControl()
		Me.lblSelectedSpace = New DevExpress.XtraEditors.LabelControl()
		Me.lblUsedSpace = New DevExpress.XtraEditors.LabelControl()
		Me.lblExceedSize = New DevExpress.XtraEditors.LabelControl()
		Me.lblMessage = New DevExpress.XtraEditors.LabelControl()
		Me.lblVerifyMessage = New DevExpress.XtraEditors.LabelControl()
		Me.pBarProgress = New DevExpress.XtraEditors.ProgressBarControl()
		Me.cbxVerifyDisk = New DevExpress.XtraEditors.CheckEdit()
		Me.lblSize = New DevExpress.XtraEditors.LabelControl()
		Me.lblSelected = New DevExpress.XtraEditors.LabelControl()
		Me.lblUsed = New DevExpress.XtraEditors.LabelControl()
		Me.lblMedia = New DevExpress.XtraEditors.LabelControl()
		Me.cmbSpeed = New DevExpress.XtraEditors.ComboBoxEdit()
		Me.cbxFinalizeDisk = New DevExpress.XtraEditors.CheckEdit()
		Me.cmbDevices = New DevExpress.XtraEditors.ComboBoxEdit()
		Me.Label1 = New DevExpress.XtraEditors.LabelControl()
		Me.Label2 = New DevExpress.XtraEditors.LabelControl()
		Me.picCDBurning = New System.Windows.Forms.PictureBox()
		Me.cmdBurn = New DevExpress.XtraEditors.SimpleButton()
		Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
		CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupControl1.SuspendLayout()
		CType(Me.MCDBurner, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupControl2.SuspendLayout()
		CType(Me.gbDiskSize, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.gbDiskSize.SuspendLayout()
		CType(Me.pBarProgress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cbxVerifyDisk.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cmbSpeed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cbxFinalizeDisk.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cmbDevices.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picCDBurning, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'tmrMediaCheck
		'
		Me.tmrMediaCheck.Enabled = True
		Me.tmrMediaCheck.Interval = 15000
		'
		'GroupControl1
		'
		Me.GroupControl1.Controls.Add(Me.MCDBurner)
		Me.GroupControl1.Controls.Add(Me.GroupControl2)
		Me.GroupControl1.Controls.Add(Me.cmdBurn)
		Me.GroupControl1.Controls.Add(Me.cmdCancel)
		resources.ApplyResources(Me.GroupControl1, "GroupControl1")
		Me.GroupControl1.Name = "GroupControl1"
		Me.GroupControl1.ShowCaption = False
		'
		'MCDBurner
		'
		resources.ApplyResources(Me.MCDBurner, "MCDBurner")
		Me.MCDBurner.Name = "MCDBurner"
		Me.MCDBurner.OcxState = CType(resources.GetObject("MCDBurner.OcxState"), System.Windows.Forms.AxHost.State)
		'
		'GroupControl2
		'
		Me.GroupControl2.Controls.Add(Me.gbDiskSize)
		Me.GroupControl2.Controls.Add(Me.lblMessage)
		Me.GroupControl2.Controls.Add(Me.lblVerifyMessage)
		Me.GroupControl2.Controls.Add(Me.pBarProgress)
		Me.GroupControl2.Controls.Add(Me.cbxVerifyDisk)
		Me.GroupControl2.Controls.Add(Me.lblSize)
		Me.GroupControl2.Controls.Add(Me.lblSelected)
		Me.GroupControl2.Controls.Add(Me.lblUsed)
		Me.GroupControl2.Controls.Add(Me.lblMedia)
		Me.GroupControl2.Controls.Add(Me.cmbSpeed)
		Me.GroupControl2.Controls.Add(Me.cbxFinalizeDisk)
		Me.GroupControl2.Controls.Add(Me.cmbDevices)
		Me.GroupControl2.Controls.Add(Me.Label1)
		Me.GroupControl2.Controls.Add(Me.Label2)
		Me.GroupControl2.Controls.Add(Me.picCDBurning)
		resources.ApplyResources(Me.GroupControl2, "GroupControl2")
		Me.GroupControl2.Name = "GroupControl2"
		Me.GroupControl2.ShowCaption = False
		'
		'gbDiskSize
		'
		Me.gbDiskSize.Appearance.BackColor = CType(resources.GetObject("gbDiskSize.Appearance.BackColor"), System.Drawing.Color)
		Me.gbDiskSize.Appearance.BorderColor = CType(resources.GetObject("gbDiskSize.Appearance.BorderColor"), System.Drawing.Color)
		Me.gbDiskSize.Appearance.Options.UseBackColor = True
		Me.gbDiskSize.Appearance.Options.UseBorderColor = True
		Me.gbDiskSize.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
		Me.gbDiskSize.Controls.Add(Me.lblSelectedSpace)
		Me.gbDiskSize.Controls.Add(Me.lblUsedSpace)
		Me.gbDiskSize.Controls.Add(Me.lblExceedSize)
		resources.ApplyResources(Me.gbDiskSize, "gbDiskSize")
		Me.gbDiskSize.LookAndFeel.UseDefaultLookAndFeel = False
		Me.gbDiskSize.Name = "gbDiskSize"
		Me.gbDiskSize.ShowCaption = False
		'
		'lblSelectedSpace
		'
		Me.lblSelectedSpace.Appearance.BackColor = CType(resources.GetObject("lblSelectedSpace.Appearance.BackColor"), System.Drawing.Color)
		Me.lblSelectedSpace.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
		resources.ApplyResources(Me.lblSelectedSpace, "lblSelectedSpace")
		Me.lblSelectedSpace.Name = "lblSelectedSpace"
		'
		'lblUsedSpace
		'
		Me.lblUsedSpace.Appearance.BackColor = CType(resources.GetObject("lblUsedSpace.Appearance.BackColor"), System.Drawing.Color)
		Me.lblUsedSpace.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
		resources.ApplyResources(Me.lblUsedSpace, "lblUsedSpace")
		Me.lblUsedSpace.Name = "lblUsedSpace"
		'
		'lblExceedSize
		'
		Me.lblExceedSize.Appearance.BackColor = CType(resources.GetObject("lblExceedSize.Appearance.BackColor"), System.Drawing.Color)
		resources.ApplyResources(Me.lblExceedSize, "lblExceedSize")
		Me.lblExceedSize.Name = "lblExceedSize"
		'
		'lblMessage
		'
		resources.ApplyResources(Me.lblMessage, "lblMessage")
		Me.lblMessage.Name = "lblMessage"
		'
		'lblVerifyMessage
		'
		resources.ApplyResources(Me.lblVerifyMessage, "lblVerifyMessage")
		Me.lblVerifyMessage.Name = "lblVerifyMessage"
		'
		'pBarProgress
		'
		resources.ApplyResources(Me.pBarProgress, "pBarProgress")
		Me.pBarProgress.Name = "pBarProgress"
		Me.pBarProgress.Properties.ShowTitle = True
		'
		'cbxVerifyDisk
		'
		resources.ApplyResources(Me.cbxVerifyDisk, "cbxVerifyDisk")
		Me.cbxVerifyDisk.Name = "cbxVerifyDisk"
		Me.cbxVerifyDisk.Properties.Caption = resources.GetString("cbxVerifyDisk.Properties.Caption")
		'
		'lblSize
		'
		resources.ApplyResources(Me.lblSize, "lblSize")
		Me.lblSize.Name = "lblSize"
		'
		'lblSelected
		'
		resources.ApplyResources(Me.lblSelected, "lblSelected")
		Me.lblSelected.Name = "lblSelected"
		'
		'lblUsed
		'
		resources.ApplyResources(Me.lblUsed, "lblUsed")
		Me.lblUsed.Name = "lblUsed"
		Me.lblUsed.Tag = ""
		'
		'lblMedia
		'
		Me.lblMedia.Appearance.BackColor = CType(resources.GetObject("lblMedia.Appearance.BackColor"), System.Drawing.Color)
		resources.ApplyResources(Me.lblMedia, "lblMedia")
		Me.lblMedia.Name = "lblMedia"
		'
		'cmbSpeed
		'
		resources.ApplyResources(Me.cmbSpeed, "cmbSpeed")
		Me.cmbSpeed.Name = "cmbSpeed"
		Me.cmbSpeed.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbSpeed.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
		Me.cmbSpeed.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
		'
		'cbxFinalizeDisk
		'
		resources.ApplyResources(Me.cbxFinalizeDisk, "cbxFinalizeDisk")
		Me.cbxFinalizeDisk.Name = "cbxFinalizeDisk"
		Me.cbxFinalizeDisk.Properties.Caption = resources.GetString("cbxFinalizeDisk.Properties.Caption")
		'
		'cmbDevices
		'
		resources.ApplyResources(Me.cmbDevices, "cmbDevices")
		Me.cmbDevices.Name = "cmbDevices"
		Me.cmbDevices.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbDevices.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
		Me.cmbDevices.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
		'
		'Label1
		'
		Me.Label1.Appearance.BackColor = CType(resources.GetObject("Label1.Appearance.BackColor"), System.Drawing.Color)
		resources.ApplyResources(Me.Label1, "Label1")
		Me.Label1.Name = "Label1"
		'
		'Label2
		'
		Me.Label2.Appearance.BackColor = CType(resources.GetObject("Label2.Appearance.BackColor"), System.Drawing.Color)
		resources.ApplyResources(Me.Label2, "Label2")
		Me.Label2.Name = "Label2"
		Me.Label2.Tag = ""
		'
		'picCDBurning
		'
		resources.ApplyResources(Me.picCDBurning, "picCDBurning")
		Me.picCDBurning.Name = "picCDBurning"
		Me.picCDBurning.TabStop = False
		'
		'cmdBurn
		'
		resources.ApplyResources(Me.cmdBurn, "cmdBurn")
		Me.cmdBurn.Name = "cmdBurn"
		'
		'cmdCancel
		'
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		resources.ApplyResources(Me.cmdCancel, "cmdCancel")
		Me.cmdCancel.Name = "cmdCancel"
		'
		'frmBurnToCD
		'
		Me.Appearance.ForeColor = CType(resources.GetObject("frmBurnToCD.Appearance.ForeColor"), System.Drawing.Color)
		Me.Appearance.Options.UseForeColor = True
		resources.ApplyResources(Me, "$this")
		Me.CancelButton = Me.cmdCancel
		Me.Controls.Add(Me.GroupControl1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmBurnToCD"
		Me.ShowInTaskbar = False
		CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupControl1.ResumeLayout(False)
		CType(Me.MCDBurner, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupControl2.ResumeLayout(False)
		Me.GroupControl2.PerformLayout()
		CType(Me.gbDiskSize, System.ComponentModel.ISupportInitialize).EndInit()
		Me.gbDiskSize.ResumeLayout(False)
		CType(Me.pBarProgress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cbxVerifyDisk.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cmbSpeed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cbxFinalizeDisk.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cmbDevices.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picCDBurning, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents tmrMediaCheck As System.Windows.Forms.Timer
	Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
	Friend WithEvents cmdBurn As DevExpress.XtraEditors.SimpleButton
	Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
	Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
	Friend WithEvents gbDiskSize As DevExpress.XtraEditors.GroupControl
	Friend WithEvents lblSelectedSpace As DevExpress.XtraEditors.LabelControl
	Friend WithEvents lblUsedSpace As DevExpress.XtraEditors.LabelControl
	Friend WithEvents lblExceedSize As DevExpress.XtraEditors.LabelControl
	Friend WithEvents lblSize As DevExpress.XtraEditors.LabelControl
	Friend WithEvents lblSelected As DevExpress.XtraEditors.LabelControl
	Friend WithEvents lblUsed As DevExpress.XtraEditors.LabelControl
	Friend WithEvents picCDBurning As System.Windows.Forms.PictureBox
	Friend WithEvents lblMedia As DevExpress.XtraEditors.LabelControl
	Friend WithEvents cmbSpeed As DevExpress.XtraEditors.ComboBoxEdit
	Friend WithEvents cbxFinalizeDisk As DevExpress.XtraEditors.CheckEdit
	Friend WithEvents cmbDevices As DevExpress.XtraEditors.ComboBoxEdit
	Friend WithEvents lblMessage As DevExpress.XtraEditors.LabelControl
	Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
	Friend WithEvents Label2 As DevExpress.XtraEditors.LabelControl
	Friend WithEvents MCDBurner As AxMCDBXLib.AxMCDBControl
	Friend WithEvents cbxVerifyDisk As DevExpress.XtraEditors.CheckEdit
	Friend WithEvents pBarProgress As DevExpress.XtraEditors.ProgressBarControl
	Friend WithEvents lblVerifyMessage As DevExpress.XtraEditors.LabelControl
End Class
