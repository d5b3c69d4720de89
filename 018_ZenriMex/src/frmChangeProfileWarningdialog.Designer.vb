<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmChangeProfileWarningdialog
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
        Me.pnlDocStatusAssigned = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.chkProceed = New DevExpress.XtraEditors.CheckEdit()
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnProceed = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.pnlDocStatusAssigned, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDocStatusAssigned.SuspendLayout()
        CType(Me.chkProceed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlDocStatusAssigned
        '
        Me.pnlDocStatusAssigned.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDocStatusAssigned.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlDocStatusAssigned.Controls.Add(Me.LabelControl2)
        Me.pnlDocStatusAssigned.Controls.Add(Me.LabelControl1)
        Me.pnlDocStatusAssigned.Controls.Add(Me.chkProceed)
        Me.pnlDocStatusAssigned.Location = New System.Drawing.Point(57, 1)
        Me.pnlDocStatusAssigned.Margin = New System.Windows.Forms.Padding(5)
        Me.pnlDocStatusAssigned.Name = "pnlDocStatusAssigned"
        Me.pnlDocStatusAssigned.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlDocStatusAssigned.Size = New System.Drawing.Size(399, 111)
        Me.pnlDocStatusAssigned.TabIndex = 13
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(5, 50)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(170, 13)
        Me.LabelControl2.TabIndex = 3
        Me.LabelControl2.Text = "Are you sure you want to proceed?"
        '
        'LabelControl1
        '
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl1.Location = New System.Drawing.Point(5, 5)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(390, 39)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Warning. Not all indexes on the left have been mapped to corresponding new indexes" &
    " on the right. If you proceed, unmapped index values will be lost permanently."
        '
        'chkProceed
        '
        Me.chkProceed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkProceed.Location = New System.Drawing.Point(4, 82)
        Me.chkProceed.Name = "chkProceed"
        Me.chkProceed.Properties.Appearance.Options.UseTextOptions = True
        Me.chkProceed.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkProceed.Properties.Caption = "Yes, I understand that unmapped index values will be lost permanently."
        Me.chkProceed.Size = New System.Drawing.Size(391, 20)
        Me.chkProceed.TabIndex = 2
        '
        'PictureEdit1
        '
        Me.PictureEdit1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureEdit1.Location = New System.Drawing.Point(5, -3)
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit1.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit1.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.PictureEdit1.Size = New System.Drawing.Size(56, 55)
        Me.PictureEdit1.TabIndex = 12
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(372, 120)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Cancel"
        '
        'btnProceed
        '
        Me.btnProceed.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnProceed.Location = New System.Drawing.Point(291, 120)
        Me.btnProceed.Name = "btnProceed"
        Me.btnProceed.Size = New System.Drawing.Size(75, 23)
        Me.btnProceed.TabIndex = 10
        Me.btnProceed.Text = "Proceed"
        '
        'frmChangeProfileWarningdialog
        '
        Me.AcceptButton = Me.btnProceed
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(461, 155)
        Me.Controls.Add(Me.pnlDocStatusAssigned)
        Me.Controls.Add(Me.PictureEdit1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnProceed)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChangeProfileWarningdialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dataloss Warning"
        Me.TopMost = True
        CType(Me.pnlDocStatusAssigned, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDocStatusAssigned.ResumeLayout(False)
        Me.pnlDocStatusAssigned.PerformLayout()
        CType(Me.chkProceed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlDocStatusAssigned As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkProceed As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnProceed As DevExpress.XtraEditors.SimpleButton
End Class
