<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOwnership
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
        Dim Resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOwnership))
        Me.grpOwner = New DevExpress.XtraEditors.GroupControl()
        Me.pnlNote = New DevExpress.XtraEditors.PanelControl()
        Me.lblnote = New DevExpress.XtraEditors.LabelControl()
        Me.lblNotetext = New DevExpress.XtraEditors.LabelControl()
        Me.ChkSubsetting = New DevExpress.XtraEditors.CheckEdit()
        Me.LkpOveruser = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblOverUser = New DevExpress.XtraEditors.LabelControl()
        Me.chkOverride = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlMainNote = New DevExpress.XtraEditors.PanelControl()
        Me.lblMainNote = New DevExpress.XtraEditors.LabelControl()
        Me.lblMainNoteText = New DevExpress.XtraEditors.LabelControl()
        Me.cmdOk = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.grpOwner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOwner.SuspendLayout()
        CType(Me.pnlNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNote.SuspendLayout()
        CType(Me.ChkSubsetting.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LkpOveruser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverride.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlMainNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMainNote.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpOwner
        '
        Me.grpOwner.AllowHtmlText = True
        Me.grpOwner.Controls.Add(Me.pnlNote)
        Me.grpOwner.Controls.Add(Me.ChkSubsetting)
        Me.grpOwner.Controls.Add(Me.LkpOveruser)
        Me.grpOwner.Controls.Add(Me.lblOverUser)
        Me.grpOwner.Controls.Add(Me.chkOverride)
        resources.ApplyResources(Me.grpOwner, "grpOwner")
        Me.grpOwner.Name = "grpOwner"
        '
        'pnlNote
        '
        Me.pnlNote.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlNote.Appearance.Options.UseBackColor = True
        Me.pnlNote.Controls.Add(Me.lblnote)
        Me.pnlNote.Controls.Add(Me.lblNotetext)
        resources.ApplyResources(Me.pnlNote, "pnlNote")
        Me.pnlNote.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlNote.LookAndFeel.UseWindowsXPTheme = True
        Me.pnlNote.Name = "pnlNote"
        '
        'lblnote
        '
        Me.lblnote.AllowHtmlString = True
        Me.lblnote.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblnote.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.lblnote, "lblnote")
        Me.lblnote.Name = "lblnote"
        '
        'lblNotetext
        '
        Me.lblNotetext.AllowHtmlString = True
        Me.lblNotetext.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblNotetext.Appearance.Options.UseBackColor = True
        Me.lblNotetext.Appearance.Options.UseTextOptions = True
        Me.lblNotetext.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.[True]
        resources.ApplyResources(Me.lblNotetext, "lblNotetext")
        Me.lblNotetext.Name = "lblNotetext"
        '
        'ChkSubsetting
        '
        resources.ApplyResources(Me.ChkSubsetting, "ChkSubsetting")
        Me.ChkSubsetting.Name = "ChkSubsetting"
        Me.ChkSubsetting.Properties.Caption = resources.GetString("ChkSubsetting.Properties.Caption")
        '
        'LkpOveruser
        '
        resources.ApplyResources(Me.LkpOveruser, "LkpOveruser")
        Me.LkpOveruser.Name = "LkpOveruser"
        Me.LkpOveruser.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("LkpOveruser.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.LkpOveruser.Properties.NullText = resources.GetString("LkpOveruser.Properties.NullText")
        '
        'lblOverUser
        '
        Me.lblOverUser.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblOverUser.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lblOverUser.Appearance.Options.UseBackColor = True
        Me.lblOverUser.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.lblOverUser, "lblOverUser")
        Me.lblOverUser.Name = "lblOverUser"
        '
        'chkOverride
        '
        resources.ApplyResources(Me.chkOverride, "chkOverride")
        Me.chkOverride.Name = "chkOverride"
        Me.chkOverride.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOverride.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOverride.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.[True]
        Me.chkOverride.Properties.AutoHeight = CType(resources.GetObject("chkOverride.Properties.AutoHeight"), Boolean)
        Me.chkOverride.Properties.Caption = resources.GetString("chkOverride.Properties.Caption")
        '
        'pnlMainNote
        '
        Me.pnlMainNote.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlMainNote.Appearance.Options.UseBackColor = True
        Me.pnlMainNote.Controls.Add(Me.lblMainNote)
        Me.pnlMainNote.Controls.Add(Me.lblMainNoteText)
        resources.ApplyResources(Me.pnlMainNote, "pnlMainNote")
        Me.pnlMainNote.Name = "pnlMainNote"
        '
        'lblMainNote
        '
        Me.lblMainNote.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblMainNote.Appearance.Font = CType(resources.GetObject("lblMainNote.Appearance.Font"), System.Drawing.Font)
        Me.lblMainNote.Appearance.Options.UseBackColor = True
        Me.lblMainNote.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.lblMainNote, "lblMainNote")
        Me.lblMainNote.Name = "lblMainNote"
        '
        'lblMainNoteText
        '
        Me.lblMainNoteText.AllowHtmlString = True
        Me.lblMainNoteText.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblMainNoteText.Appearance.Options.UseBackColor = True
        Me.lblMainNoteText.Appearance.Options.UseTextOptions = True
        Me.lblMainNoteText.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.[True]
        resources.ApplyResources(Me.lblMainNoteText, "lblMainNoteText")
        Me.lblMainNoteText.Name = "lblMainNoteText"
        '
        'cmdOk
        '
        resources.ApplyResources(Me.cmdOk, "cmdOk")
        Me.cmdOk.Name = "cmdOk"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        '
        'FrmOwnership
        '
        Me.AcceptButton = Me.cmdOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.pnlMainNote)
        Me.Controls.Add(Me.grpOwner)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmOwnership"
        CType(Me.grpOwner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOwner.ResumeLayout(False)
        Me.grpOwner.PerformLayout()
        CType(Me.pnlNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNote.ResumeLayout(False)
        Me.pnlNote.PerformLayout()
        CType(Me.ChkSubsetting.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LkpOveruser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverride.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlMainNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMainNote.ResumeLayout(False)
        Me.pnlMainNote.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpOwner As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LkpOveruser As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblOverUser As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkOverride As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ChkSubsetting As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlMainNote As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblMainNote As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblMainNoteText As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pnlNote As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblnote As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblNotetext As DevExpress.XtraEditors.LabelControl
End Class
