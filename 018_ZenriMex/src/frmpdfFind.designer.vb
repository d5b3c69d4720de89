<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmpdfFind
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmpdfFind))
        Me.lblFind = New DevExpress.XtraEditors.LabelControl()
        Me.chkCase = New DevExpress.XtraEditors.CheckEdit()
        Me.btnSearch = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.rgrpDirection = New DevExpress.XtraEditors.RadioGroup()
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.mruFind = New DevExpress.XtraEditors.TextEdit()
        CType(Me.chkCase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgrpDirection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mruFind.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFind
        '
        Me.lblFind.Appearance.BackColor = CType(resources.GetObject("lblFind.Appearance.BackColor"), System.Drawing.Color)
        Me.lblFind.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        resources.ApplyResources(Me.lblFind, "lblFind")
        Me.lblFind.Name = "lblFind"
        '
        'chkCase
        '
        resources.ApplyResources(Me.chkCase, "chkCase")
        Me.chkCase.Name = "chkCase"
        Me.chkCase.Properties.Caption = resources.GetString("chkCase.Properties.Caption")
        '
        'btnSearch
        '
        Me.btnSearch.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btnSearch, "btnSearch")
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.TabStop = False
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'rgrpDirection
        '
        resources.ApplyResources(Me.rgrpDirection, "rgrpDirection")
        Me.rgrpDirection.Name = "rgrpDirection"
        Me.rgrpDirection.Properties.Appearance.BackColor = CType(resources.GetObject("rgrpDirection.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.rgrpDirection.Properties.Appearance.Options.UseBackColor = True
        Me.rgrpDirection.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rgrpDirection.Properties.Items"), resources.GetString("rgrpDirection.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rgrpDirection.Properties.Items2"), resources.GetString("rgrpDirection.Properties.Items3"))})
        '
        'Label1
        '
        Me.Label1.Appearance.BackColor = CType(resources.GetObject("Label1.Appearance.BackColor"), System.Drawing.Color)
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'mruFind
        '
        resources.ApplyResources(Me.mruFind, "mruFind")
        Me.mruFind.Name = "mruFind"
        '
        'frmpdfFind
        '
        Me.AcceptButton = Me.btnSearch
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.CancelButton = Me.btnCancel
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.mruFind)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rgrpDirection)
        Me.Controls.Add(Me.chkCase)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.lblFind)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmpdfFind"
        Me.ShowInTaskbar = False
        CType(Me.chkCase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgrpDirection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mruFind.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblFind As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkCase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnSearch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents rgrpDirection As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents mruFind As DevExpress.XtraEditors.TextEdit
End Class
