Imports DevExpress.XtraEditors
Partial Class frmRTNCheckoutRecord
    Inherits XtraForm

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRTNCheckoutRecord))
        Me.grpCOToUser = New DevExpress.XtraEditors.GroupControl()
        Me.lblCONotes = New DevExpress.XtraEditors.LabelControl()
        Me.lblCOUser = New DevExpress.XtraEditors.LabelControl()
        Me.cmbCOUsers = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtCONotes = New DevExpress.XtraEditors.MemoEdit()
        Me.cmdAdd = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdSave = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.grpCOToUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCOToUser.SuspendLayout()
        CType(Me.cmbCOUsers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCONotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpCOToUser
        '
        Me.grpCOToUser.AllowHtmlText = True
        Me.grpCOToUser.Controls.Add(Me.lblCONotes)
        Me.grpCOToUser.Controls.Add(Me.lblCOUser)
        Me.grpCOToUser.Controls.Add(Me.cmbCOUsers)
        Me.grpCOToUser.Controls.Add(Me.txtCONotes)
        Me.grpCOToUser.Controls.Add(Me.cmdAdd)
        resources.ApplyResources(Me.grpCOToUser, "grpCOToUser")
        Me.grpCOToUser.Name = "grpCOToUser"
        '
        'lblCONotes
        '
        Me.lblCONotes.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblCONotes.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lblCONotes, "lblCONotes")
        Me.lblCONotes.Name = "lblCONotes"
        '
        'lblCOUser
        '
        Me.lblCOUser.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblCOUser.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lblCOUser, "lblCOUser")
        Me.lblCOUser.Name = "lblCOUser"
        '
        'cmbCOUsers
        '
        resources.ApplyResources(Me.cmbCOUsers, "cmbCOUsers")
        Me.cmbCOUsers.Name = "cmbCOUsers"
        Me.cmbCOUsers.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.cmbCOUsers.Properties.Appearance.Options.UseForeColor = True
        Me.cmbCOUsers.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("cmbCOUsers.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbCOUsers.Properties.ImmediatePopup = True
        Me.cmbCOUsers.Properties.Items.AddRange(New Object() {resources.GetString("cmbCOUsers.Properties.Items"), resources.GetString("cmbCOUsers.Properties.Items1"), resources.GetString("cmbCOUsers.Properties.Items2")})
        Me.cmbCOUsers.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'txtCONotes
        '
        resources.ApplyResources(Me.txtCONotes, "txtCONotes")
        Me.txtCONotes.Name = "txtCONotes"
        Me.txtCONotes.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        '
        'cmdAdd
        '
        resources.ApplyResources(Me.cmdAdd, "cmdAdd")
        Me.cmdAdd.ImageOptions.Image = CType(resources.GetObject("cmdAdd.ImageOptions.Image"), System.Drawing.Image)
        Me.cmdAdd.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.cmdAdd.Name = "cmdAdd"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        '
        'cmdSave
        '
        resources.ApplyResources(Me.cmdSave, "cmdSave")
        Me.cmdSave.Name = "cmdSave"
        '
        'frmRTNCheckoutRecord
        '
        Me.AcceptButton = Me.cmdSave
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.grpCOToUser)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRTNCheckoutRecord"
        Me.ShowInTaskbar = False
        CType(Me.grpCOToUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCOToUser.ResumeLayout(False)
        Me.grpCOToUser.PerformLayout()
        CType(Me.cmbCOUsers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCONotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpCOToUser As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmbCOUsers As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtCONotes As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents lblCONotes As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblCOUser As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdSave As DevExpress.XtraEditors.SimpleButton
End Class
