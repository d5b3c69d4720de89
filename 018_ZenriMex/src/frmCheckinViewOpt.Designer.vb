<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCheckinViewOpt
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCheckinViewOpt))
        Me.lblProfile = New DevExpress.XtraEditors.LabelControl()
        Me.chkDonotRem = New DevExpress.XtraEditors.CheckEdit()
        Me.GrpOptions = New DevExpress.XtraEditors.GroupControl()
        Me.btnEditInMelranex = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCheckOut = New DevExpress.XtraEditors.SimpleButton()
        Me.btnOpen = New DevExpress.XtraEditors.SimpleButton()
        Me.rdoOption = New DevExpress.XtraEditors.RadioGroup()
        CType(Me.chkDonotRem.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrpOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpOptions.SuspendLayout()
        CType(Me.rdoOption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblProfile
        '
        resources.ApplyResources(Me.lblProfile, "lblProfile")
        Me.lblProfile.Name = "lblProfile"
        '
        'chkDonotRem
        '
        resources.ApplyResources(Me.chkDonotRem, "chkDonotRem")
        Me.chkDonotRem.Name = "chkDonotRem"
        Me.chkDonotRem.Properties.Caption = resources.GetString("chkDonotRem.Properties.Caption")
        '
        'GrpOptions
        '
        Me.GrpOptions.Controls.Add(Me.btnEditInMelranex)
        Me.GrpOptions.Controls.Add(Me.btnCheckOut)
        Me.GrpOptions.Controls.Add(Me.btnOpen)
        Me.GrpOptions.Controls.Add(Me.lblProfile)
        resources.ApplyResources(Me.GrpOptions, "GrpOptions")
        Me.GrpOptions.Name = "GrpOptions"
        Me.GrpOptions.ShowCaption = False
        '
        'btnEditInMelranex
        '
        resources.ApplyResources(Me.btnEditInMelranex, "btnEditInMelranex")
        Me.btnEditInMelranex.Name = "btnEditInMelranex"
        Me.btnEditInMelranex.Tag = "D"
        '
        'btnCheckOut
        '
        resources.ApplyResources(Me.btnCheckOut, "btnCheckOut")
        Me.btnCheckOut.Name = "btnCheckOut"
        Me.btnCheckOut.Tag = "C"
        '
        'btnOpen
        '
        resources.ApplyResources(Me.btnOpen, "btnOpen")
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Tag = "O"
        '
        'rdoOption
        '
        resources.ApplyResources(Me.rdoOption, "rdoOption")
        Me.rdoOption.Name = "rdoOption"
        Me.rdoOption.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoOption.Properties.Appearance.Options.UseBackColor = True
        Me.rdoOption.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoOption.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoOption.Properties.Items"), resources.GetString("rdoOption.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoOption.Properties.Items2"), resources.GetString("rdoOption.Properties.Items3")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdoOption.Properties.Items4"), resources.GetString("rdoOption.Properties.Items5"))})
        Me.rdoOption.Properties.ItemsLayout = DevExpress.XtraEditors.RadioGroupItemsLayout.Flow
        '
        'frmCheckinViewOpt
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.rdoOption)
        Me.Controls.Add(Me.GrpOptions)
        Me.Controls.Add(Me.chkDonotRem)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCheckinViewOpt"
        CType(Me.chkDonotRem.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrpOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpOptions.ResumeLayout(False)
        Me.GrpOptions.PerformLayout()
        CType(Me.rdoOption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblProfile As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkDonotRem As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents GrpOptions As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnCheckOut As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOpen As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents rdoOption As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents btnEditInMelranex As DevExpress.XtraEditors.SimpleButton
End Class
