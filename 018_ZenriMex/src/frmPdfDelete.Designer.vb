<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPdfDelete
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPdfDelete))
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton()
        Me.btncancel = New DevExpress.XtraEditors.SimpleButton()
        Me.grpDelete = New DevExpress.XtraEditors.GroupControl()
        Me.spnFrom = New DevExpress.XtraEditors.SpinEdit()
        Me.spnTo = New DevExpress.XtraEditors.SpinEdit()
        Me.lblTo = New DevExpress.XtraEditors.LabelControl()
        Me.lblfrom = New DevExpress.XtraEditors.LabelControl()
        Me.rdgrpDelete = New DevExpress.XtraEditors.RadioGroup()
        CType(Me.grpDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDelete.SuspendLayout()
        CType(Me.spnFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdgrpDelete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOk
        '
        resources.ApplyResources(Me.btnOk, "btnOk")
        Me.btnOk.Name = "btnOk"
        '
        'btncancel
        '
        Me.btncancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btncancel, "btncancel")
        Me.btncancel.Name = "btncancel"
        '
        'grpDelete
        '
        Me.grpDelete.AllowHtmlText = True
        Me.grpDelete.Controls.Add(Me.spnFrom)
        Me.grpDelete.Controls.Add(Me.spnTo)
        Me.grpDelete.Controls.Add(Me.lblTo)
        Me.grpDelete.Controls.Add(Me.lblfrom)
        Me.grpDelete.Controls.Add(Me.rdgrpDelete)
        resources.ApplyResources(Me.grpDelete, "grpDelete")
        Me.grpDelete.Name = "grpDelete"
        '
        'spnFrom
        '
        resources.ApplyResources(Me.spnFrom, "spnFrom")
        Me.spnFrom.Name = "spnFrom"
        Me.spnFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnFrom.Properties.IsFloatValue = False
        Me.spnFrom.Properties.MaskSettings.Set("mask", "N00")
        Me.spnFrom.Properties.MaxValue = New Decimal(New Integer() {20000, 0, 0, 0})
        '
        'spnTo
        '
        resources.ApplyResources(Me.spnTo, "spnTo")
        Me.spnTo.Name = "spnTo"
        Me.spnTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.spnTo.Properties.IsFloatValue = False
        Me.spnTo.Properties.Mask.EditMask = resources.GetString("spnTo.Properties.Mask.EditMask")
        Me.spnTo.Properties.MaxValue = New Decimal(New Integer() {20000, 0, 0, 0})
        '
        'lblTo
        '
        Me.lblTo.Appearance.Options.UseTextOptions = True
        Me.lblTo.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.lblTo, "lblTo")
        Me.lblTo.Name = "lblTo"
        '
        'lblfrom
        '
        Me.lblfrom.Appearance.Options.UseTextOptions = True
        Me.lblfrom.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.lblfrom, "lblfrom")
        Me.lblfrom.Name = "lblfrom"
        '
        'rdgrpDelete
        '
        resources.ApplyResources(Me.rdgrpDelete, "rdgrpDelete")
        Me.rdgrpDelete.Name = "rdgrpDelete"
        Me.rdgrpDelete.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdgrpDelete.Properties.Appearance.Options.UseBackColor = True
        Me.rdgrpDelete.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdgrpDelete.Properties.Columns = 1
        Me.rdgrpDelete.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdgrpDelete.Properties.Items"), resources.GetString("rdgrpDelete.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rdgrpDelete.Properties.Items2"), resources.GetString("rdgrpDelete.Properties.Items3"))})
        '
        'frmPdfDelete
        '
        Me.AcceptButton = Me.btnOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btncancel
        Me.Controls.Add(Me.grpDelete)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.Icon = CType(resources.GetObject("frmPdfDelete.IconOptions.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPdfDelete"
        Me.ShowInTaskbar = False
        CType(Me.grpDelete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDelete.ResumeLayout(False)
        CType(Me.spnFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdgrpDelete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btncancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpDelete As DevExpress.XtraEditors.GroupControl
    Friend WithEvents rdgrpDelete As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lblTo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblfrom As DevExpress.XtraEditors.LabelControl
    Friend WithEvents spnFrom As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents spnTo As DevExpress.XtraEditors.SpinEdit
End Class
