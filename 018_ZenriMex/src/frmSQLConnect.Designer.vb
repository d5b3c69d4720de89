<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSQLconnect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSQLconnect))
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl
        Me.lblServer = New DevExpress.XtraEditors.LabelControl
        Me.txtSQLServer = New DevExpress.XtraEditors.TextEdit
        Me.chkRemSQL = New DevExpress.XtraEditors.CheckEdit
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton
        Me.hleConnection = New DevExpress.XtraEditors.HyperLinkEdit
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton
        CType(Me.txtSQLServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRemSQL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.hleConnection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Appearance.Options.UseTextOptions = True
        Me.lblTitle.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.lblTitle.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.Name = "lblTitle"
        '
        'lblServer
        '
        Me.lblServer.Appearance.Options.UseTextOptions = True
        Me.lblServer.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.lblServer.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        resources.ApplyResources(Me.lblServer, "lblServer")
        Me.lblServer.Name = "lblServer"
        '
        'txtSQLServer
        '
        resources.ApplyResources(Me.txtSQLServer, "txtSQLServer")
        Me.txtSQLServer.Name = "txtSQLServer"
        '
        'chkRemSQL
        '
        resources.ApplyResources(Me.chkRemSQL, "chkRemSQL")
        Me.chkRemSQL.Name = "chkRemSQL"
        Me.chkRemSQL.Properties.Caption = resources.GetString("chkRemSQL.Properties.Caption")
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.chkRemSQL)
        Me.PanelControl1.Controls.Add(Me.lblTitle)
        Me.PanelControl1.Controls.Add(Me.txtSQLServer)
        Me.PanelControl1.Controls.Add(Me.lblServer)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'btnOk
        '
        resources.ApplyResources(Me.btnOk, "btnOk")
        Me.btnOk.Name = "btnOk"
        '
        'hleConnection
        '
        resources.ApplyResources(Me.hleConnection, "hleConnection")
        Me.hleConnection.Name = "hleConnection"
        Me.hleConnection.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.hleConnection.Properties.Appearance.Options.UseBackColor = True
        Me.hleConnection.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.hleConnection.Properties.StartKey = New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.Space)
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'frmSQLconnect
        '
        Me.AcceptButton = Me.btnOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.hleConnection)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSQLconnect"
        Me.TopMost = True
        CType(Me.txtSQLServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRemSQL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.hleConnection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblServer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSQLServer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkRemSQL As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents hleConnection As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
End Class
