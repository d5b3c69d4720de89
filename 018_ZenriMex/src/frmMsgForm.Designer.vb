<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMsgForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMsgForm))
        Me.pnlConnection = New DevExpress.XtraEditors.PanelControl()
        Me.hleConnection = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.lblConnMsg = New DevExpress.XtraEditors.LabelControl()
        Me.btnOk = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.pnlConnection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlConnection.SuspendLayout()
        CType(Me.hleConnection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlConnection
        '
        Me.pnlConnection.Controls.Add(Me.hleConnection)
        Me.pnlConnection.Controls.Add(Me.lblConnMsg)
        Me.pnlConnection.Controls.Add(Me.btnOk)
        resources.ApplyResources(Me.pnlConnection, "pnlConnection")
        Me.pnlConnection.Name = "pnlConnection"
        '
        'hleConnection
        '
        resources.ApplyResources(Me.hleConnection, "hleConnection")
        Me.hleConnection.Name = "hleConnection"
        Me.hleConnection.Properties.Appearance.BackColor = CType(resources.GetObject("hleConnection.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.hleConnection.Properties.Appearance.Options.UseBackColor = True
        Me.hleConnection.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        '
        'lblConnMsg
        '
        Me.lblConnMsg.Appearance.Options.UseTextOptions = True
        Me.lblConnMsg.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.lblConnMsg.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        resources.ApplyResources(Me.lblConnMsg, "lblConnMsg")
        Me.lblConnMsg.Name = "lblConnMsg"
        '
        'btnOk
        '
        resources.ApplyResources(Me.btnOk, "btnOk")
        Me.btnOk.Name = "btnOk"
        '
        'frmMsgForm
        '
        Me.AcceptButton = Me.btnOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.pnlConnection)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMsgForm"
        Me.TopMost = True
        CType(Me.pnlConnection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlConnection.ResumeLayout(False)
        CType(Me.hleConnection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlConnection As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblConnMsg As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents hleConnection As DevExpress.XtraEditors.HyperLinkEdit
End Class
