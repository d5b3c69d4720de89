<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRequestCheckIn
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRequestCheckIn))
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.lblDocument = New DevExpress.XtraEditors.LabelControl()
        Me.dtpDueDate = New DevExpress.XtraEditors.DateEdit()
        Me.lblDueDate = New DevExpress.XtraEditors.LabelControl()
        Me.lblPriority = New DevExpress.XtraEditors.LabelControl()
        Me.rbtnPriority = New DevExpress.XtraEditors.RadioGroup()
        Me.lblHeader = New DevExpress.XtraEditors.LabelControl()
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.lblTaskTitle = New DevExpress.XtraEditors.LabelControl()
        Me.txtTaskTitle = New DevExpress.XtraEditors.MemoEdit()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdRequestCheckIn = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.dtpDueDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDueDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbtnPriority.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTaskTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.lblDocument)
        Me.GroupControl1.Controls.Add(Me.dtpDueDate)
        Me.GroupControl1.Controls.Add(Me.lblDueDate)
        Me.GroupControl1.Controls.Add(Me.lblPriority)
        Me.GroupControl1.Controls.Add(Me.rbtnPriority)
        Me.GroupControl1.Controls.Add(Me.lblHeader)
        Me.GroupControl1.Controls.Add(Me.Label1)
        Me.GroupControl1.Controls.Add(Me.lblTaskTitle)
        Me.GroupControl1.Controls.Add(Me.txtTaskTitle)
        resources.ApplyResources(Me.GroupControl1, "GroupControl1")
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.ShowCaption = False
        '
        'lblDocument
        '
        resources.ApplyResources(Me.lblDocument, "lblDocument")
        Me.lblDocument.Name = "lblDocument"
        '
        'dtpDueDate
        '
        resources.ApplyResources(Me.dtpDueDate, "dtpDueDate")
        Me.dtpDueDate.Name = "dtpDueDate"
        Me.dtpDueDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("dtpDueDate.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtpDueDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        '
        'lblDueDate
        '
        Me.lblDueDate.Appearance.Options.UseTextOptions = True
        Me.lblDueDate.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        resources.ApplyResources(Me.lblDueDate, "lblDueDate")
        Me.lblDueDate.Name = "lblDueDate"
        '
        'lblPriority
        '
        resources.ApplyResources(Me.lblPriority, "lblPriority")
        Me.lblPriority.Name = "lblPriority"
        '
        'rbtnPriority
        '
        resources.ApplyResources(Me.rbtnPriority, "rbtnPriority")
        Me.rbtnPriority.Name = "rbtnPriority"
        Me.rbtnPriority.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rbtnPriority.Properties.Appearance.Options.UseBackColor = True
        Me.rbtnPriority.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rbtnPriority.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rbtnPriority.Properties.Items"), resources.GetString("rbtnPriority.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rbtnPriority.Properties.Items2"), resources.GetString("rbtnPriority.Properties.Items3"))})
        '
        'lblHeader
        '
        Me.lblHeader.AllowHtmlString = True
        Me.lblHeader.Appearance.Options.UseTextOptions = True
        Me.lblHeader.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        resources.ApplyResources(Me.lblHeader, "lblHeader")
        Me.lblHeader.Name = "lblHeader"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lblTaskTitle
        '
        resources.ApplyResources(Me.lblTaskTitle, "lblTaskTitle")
        Me.lblTaskTitle.Name = "lblTaskTitle"
        '
        'txtTaskTitle
        '
        resources.ApplyResources(Me.txtTaskTitle, "txtTaskTitle")
        Me.txtTaskTitle.Name = "txtTaskTitle"
        Me.txtTaskTitle.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        '
        'cmdRequestCheckIn
        '
        resources.ApplyResources(Me.cmdRequestCheckIn, "cmdRequestCheckIn")
        Me.cmdRequestCheckIn.Name = "cmdRequestCheckIn"
        '
        'frmRequestCheckIn
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdRequestCheckIn)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRequestCheckIn"
        Me.ShowInTaskbar = False
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.dtpDueDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDueDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbtnPriority.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTaskTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblHeader As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPriority As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rbtnPriority As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents dtpDueDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents lblDueDate As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDocument As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblTaskTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRequestCheckIn As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtTaskTitle As DevExpress.XtraEditors.MemoEdit
End Class
