<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSaveSearch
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

    Friend WithEvents lblMesg As DevExpress.XtraEditors.LabelControl
    Friend WithEvents tbxSavesearch As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents rdgSecurity As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents chkShowCriteria As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMesg = New DevExpress.XtraEditors.LabelControl()
        Me.tbxSavesearch = New DevExpress.XtraEditors.MemoEdit()
        Me.rdgSecurity = New DevExpress.XtraEditors.RadioGroup()
        Me.chkShowCriteria = New DevExpress.XtraEditors.CheckEdit()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.tbxSavesearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdgSecurity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowCriteria.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMesg
        '
        Me.lblMesg.Location = New System.Drawing.Point(12, 12)
        Me.lblMesg.Name = "lblMesg"
        Me.lblMesg.Size = New System.Drawing.Size(120, 13)
        Me.lblMesg.Text = "Name of the search:"
        '
        'tbxSavesearch
        '
        Me.tbxSavesearch.Location = New System.Drawing.Point(12, 31)
        Me.tbxSavesearch.Name = "tbxSavesearch"
        Me.tbxSavesearch.Properties.MaxLength = 250
        Me.tbxSavesearch.Size = New System.Drawing.Size(330, 44)
        Me.tbxSavesearch.TabIndex = 0
        '
        'rdgSecurity
        '
        Me.rdgSecurity.Location = New System.Drawing.Point(12, 81)
        Me.rdgSecurity.Name = "rdgSecurity"
        Me.rdgSecurity.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("0", "Everyone can use it"), New DevExpress.XtraEditors.Controls.RadioGroupItem("1", "Only I can use it")})
        Me.rdgSecurity.Size = New System.Drawing.Size(330, 48)
        Me.rdgSecurity.TabIndex = 1
        '
        'chkShowCriteria
        '
        Me.chkShowCriteria.Location = New System.Drawing.Point(12, 135)
        Me.chkShowCriteria.Name = "chkShowCriteria"
        Me.chkShowCriteria.Properties.Caption = "Show the search criteria before running it"
        Me.chkShowCriteria.Size = New System.Drawing.Size(330, 19)
        Me.chkShowCriteria.TabIndex = 2
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(186, 166)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(267, 166)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'frmSaveSearch
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(354, 202)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkShowCriteria)
        Me.Controls.Add(Me.rdgSecurity)
        Me.Controls.Add(Me.tbxSavesearch)
        Me.Controls.Add(Me.lblMesg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSaveSearch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Save Search"
        CType(Me.tbxSavesearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdgSecurity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowCriteria.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
