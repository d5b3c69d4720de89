<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateShare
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCreateShare))
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.lblLoc = New DevExpress.XtraEditors.TextEdit()
        Me.lnkSharedCopy = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.txtLink = New DevExpress.XtraEditors.TextEdit()
        Me.lblFileFolder = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.pnlDate = New DevExpress.XtraEditors.PanelControl()
        Me.dtExpire = New DevExpress.XtraEditors.DateEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.pnlPwd = New DevExpress.XtraEditors.PanelControl()
        Me.lnkRest = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.txtConfPwd = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.txtPwd = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.chkExpiry = New DevExpress.XtraEditors.CheckEdit()
        Me.chkPwd = New DevExpress.XtraEditors.CheckEdit()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnShare = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.lblLoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lnkSharedCopy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLink.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.pnlDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDate.SuspendLayout()
        CType(Me.dtExpire.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtExpire.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlPwd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPwd.SuspendLayout()
        CType(Me.lnkRest.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConfPwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExpiry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPwd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.lblLoc)
        Me.GroupControl1.Controls.Add(Me.lnkSharedCopy)
        Me.GroupControl1.Controls.Add(Me.txtLink)
        Me.GroupControl1.Controls.Add(Me.lblFileFolder)
        Me.GroupControl1.Controls.Add(Me.LabelControl1)
        resources.ApplyResources(Me.GroupControl1, "GroupControl1")
        Me.GroupControl1.Name = "GroupControl1"
        '
        'lblLoc
        '
        resources.ApplyResources(Me.lblLoc, "lblLoc")
        Me.lblLoc.Name = "lblLoc"
        Me.lblLoc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblLoc.Properties.Appearance.Options.UseBackColor = True
        Me.lblLoc.Properties.Appearance.Options.UseFont = True
        Me.lblLoc.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblLoc.Properties.ReadOnly = True
        '
        'lnkSharedCopy
        '
        resources.ApplyResources(Me.lnkSharedCopy, "lnkSharedCopy")
        Me.lnkSharedCopy.Name = "lnkSharedCopy"
        Me.lnkSharedCopy.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lnkSharedCopy.Properties.Appearance.Options.UseBackColor = True
        Me.lnkSharedCopy.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'txtLink
        '
        resources.ApplyResources(Me.txtLink, "txtLink")
        Me.txtLink.Name = "txtLink"
        Me.txtLink.Properties.ReadOnly = True
        '
        'lblFileFolder
        '
        resources.ApplyResources(Me.lblFileFolder, "lblFileFolder")
        Me.lblFileFolder.Name = "lblFileFolder"
        '
        'LabelControl1
        '
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.pnlDate)
        Me.GroupControl2.Controls.Add(Me.pnlPwd)
        Me.GroupControl2.Controls.Add(Me.chkExpiry)
        Me.GroupControl2.Controls.Add(Me.chkPwd)
        resources.ApplyResources(Me.GroupControl2, "GroupControl2")
        Me.GroupControl2.Name = "GroupControl2"
        '
        'pnlDate
        '
        Me.pnlDate.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlDate.Controls.Add(Me.dtExpire)
        Me.pnlDate.Controls.Add(Me.LabelControl4)
        resources.ApplyResources(Me.pnlDate, "pnlDate")
        Me.pnlDate.Name = "pnlDate"
        '
        'dtExpire
        '
        resources.ApplyResources(Me.dtExpire, "dtExpire")
        Me.dtExpire.Name = "dtExpire"
        Me.dtExpire.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("dtExpire.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtExpire.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        '
        'LabelControl4
        '
        resources.ApplyResources(Me.LabelControl4, "LabelControl4")
        Me.LabelControl4.Name = "LabelControl4"
        '
        'pnlPwd
        '
        Me.pnlPwd.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlPwd.Controls.Add(Me.lnkRest)
        Me.pnlPwd.Controls.Add(Me.txtConfPwd)
        Me.pnlPwd.Controls.Add(Me.LabelControl3)
        Me.pnlPwd.Controls.Add(Me.txtPwd)
        Me.pnlPwd.Controls.Add(Me.LabelControl2)
        resources.ApplyResources(Me.pnlPwd, "pnlPwd")
        Me.pnlPwd.Name = "pnlPwd"
        '
        'lnkRest
        '
        resources.ApplyResources(Me.lnkRest, "lnkRest")
        Me.lnkRest.Name = "lnkRest"
        Me.lnkRest.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lnkRest.Properties.Appearance.Options.UseBackColor = True
        Me.lnkRest.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'txtConfPwd
        '
        resources.ApplyResources(Me.txtConfPwd, "txtConfPwd")
        Me.txtConfPwd.Name = "txtConfPwd"
        Me.txtConfPwd.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'LabelControl3
        '
        resources.ApplyResources(Me.LabelControl3, "LabelControl3")
        Me.LabelControl3.Name = "LabelControl3"
        '
        'txtPwd
        '
        resources.ApplyResources(Me.txtPwd, "txtPwd")
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.Properties.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'LabelControl2
        '
        resources.ApplyResources(Me.LabelControl2, "LabelControl2")
        Me.LabelControl2.Name = "LabelControl2"
        '
        'chkExpiry
        '
        resources.ApplyResources(Me.chkExpiry, "chkExpiry")
        Me.chkExpiry.Name = "chkExpiry"
        Me.chkExpiry.Properties.Caption = resources.GetString("chkExpiry.Properties.Caption")
        '
        'chkPwd
        '
        resources.ApplyResources(Me.chkPwd, "chkPwd")
        Me.chkPwd.Name = "chkPwd"
        Me.chkPwd.Properties.Caption = resources.GetString("chkPwd.Properties.Caption")
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'btnShare
        '
        resources.ApplyResources(Me.btnShare, "btnShare")
        Me.btnShare.Name = "btnShare"
        '
        'frmCreateShare
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ControlBox = False
        Me.Controls.Add(Me.btnShare)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupControl2)
        Me.Controls.Add(Me.GroupControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MinimizeBox = False
        Me.Name = "frmCreateShare"
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.lblLoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lnkSharedCopy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLink.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.pnlDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDate.ResumeLayout(False)
        Me.pnlDate.PerformLayout()
        CType(Me.dtExpire.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtExpire.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlPwd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPwd.ResumeLayout(False)
        Me.pnlPwd.PerformLayout()
        CType(Me.lnkRest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConfPwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExpiry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPwd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblFileFolder As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtLink As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lnkSharedCopy As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtPwd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkPwd As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkExpiry As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtConfPwd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents dtExpire As DevExpress.XtraEditors.DateEdit
    Friend WithEvents pnlDate As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlPwd As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnShare As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lnkRest As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents lblLoc As DevExpress.XtraEditors.TextEdit
End Class
