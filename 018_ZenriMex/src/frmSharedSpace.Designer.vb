<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSharedSpace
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSharedSpace))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.peInfo = New DevExpress.XtraEditors.PictureEdit()
        Me.lblInfo = New DevExpress.XtraEditors.LabelControl()
        Me.dtExpiry = New DevExpress.XtraEditors.DateEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.dvSharedWith = New dvAttachment.dvAttachment()
        Me.chkExpiry = New DevExpress.XtraEditors.CheckEdit()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.ckhDocRights = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.cmdCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdOk = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.peInfo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtExpiry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtExpiry.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExpiry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.ckhDocRights, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.peInfo)
        Me.PanelControl1.Controls.Add(Me.lblInfo)
        Me.PanelControl1.Controls.Add(Me.dtExpiry)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Controls.Add(Me.dvSharedWith)
        Me.PanelControl1.Controls.Add(Me.chkExpiry)
        Me.PanelControl1.Controls.Add(Me.GroupControl1)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'peInfo
        '
        Me.peInfo.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.peInfo, "peInfo")
        Me.peInfo.Name = "peInfo"
        Me.peInfo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.peInfo.Properties.Appearance.Options.UseBackColor = True
        Me.peInfo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.peInfo.Properties.ShowMenu = False
        Me.peInfo.TabStop = True
        '
        'lblInfo
        '
        resources.ApplyResources(Me.lblInfo, "lblInfo")
        Me.lblInfo.Name = "lblInfo"
        '
        'dtExpiry
        '
        resources.ApplyResources(Me.dtExpiry, "dtExpiry")
        Me.dtExpiry.Name = "dtExpiry"
        Me.dtExpiry.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.dtExpiry.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("dtExpiry.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtExpiry.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("dtExpiry.Properties.CalendarTimeProperties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        '
        'LabelControl1
        '
        resources.ApplyResources(Me.LabelControl1, "LabelControl1")
        Me.LabelControl1.Name = "LabelControl1"
        '
        'dvSharedWith
        '
        resources.ApplyResources(Me.dvSharedWith, "dvSharedWith")
        Me.dvSharedWith.AllowDelete = True
        Me.dvSharedWith.ConnectionString = ""
        Me.dvSharedWith.ControlUseAt = dvAttachment.dvAttachment.UseAt.Email
        Me.dvSharedWith.InnerBorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.dvSharedWith.InstanceID = 0
        Me.dvSharedWith.IsAllowExternalUser = False
        Me.dvSharedWith.IsAllowReadOnlyUser = False
        Me.dvSharedWith.IsTriggeredByUser = False
        Me.dvSharedWith.Name = "dvSharedWith"
        Me.dvSharedWith.ShowDynamicIndexUser = True
        Me.dvSharedWith.ShowItemBorder = True
        Me.dvSharedWith.ShowItemList = True
        Me.dvSharedWith.ShowLinkButton = True
        Me.dvSharedWith.ShowOnlyInitiator = False
        Me.dvSharedWith.ShowSelectAll = False
        Me.dvSharedWith.ShowWorkflowUser = True
        Me.dvSharedWith.UserControlMode = dvAttachment.dvAttachment.BrowseMode.User
        Me.dvSharedWith.UserID = Nothing
        Me.dvSharedWith.WorkflowID = ""
        '
        'chkExpiry
        '
        resources.ApplyResources(Me.chkExpiry, "chkExpiry")
        Me.chkExpiry.Name = "chkExpiry"
        Me.chkExpiry.Properties.Caption = resources.GetString("chkExpiry.Properties.Caption")
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.ckhDocRights)
        resources.ApplyResources(Me.GroupControl1, "GroupControl1")
        Me.GroupControl1.Name = "GroupControl1"
        '
        'ckhDocRights
        '
        Me.ckhDocRights.CheckOnClick = True
        Me.ckhDocRights.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.ckhDocRights, "ckhDocRights")
        Me.ckhDocRights.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetString("ckhDocRights.Items")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetString("ckhDocRights.Items1"), resources.GetString("ckhDocRights.Items2"), resources.GetString("ckhDocRights.Items3")), New DevExpress.XtraEditors.Controls.CheckedListBoxItem(resources.GetString("ckhDocRights.Items4"), resources.GetString("ckhDocRights.Items5"), resources.GetString("ckhDocRights.Items6"))})
        Me.ckhDocRights.Name = "ckhDocRights"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        '
        'cmdOk
        '
        resources.ApplyResources(Me.cmdOk, "cmdOk")
        Me.cmdOk.Name = "cmdOk"
        '
        'frmSharedSpace
        '
        Me.AcceptButton = Me.cmdOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSharedSpace"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.peInfo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtExpiry.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtExpiry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExpiry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.ckhDocRights, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents dvSharedWith As dvAttachment.dvAttachment
    Friend WithEvents chkExpiry As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ckhDocRights As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents cmdCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents dtExpiry As DevExpress.XtraEditors.DateEdit
    Friend WithEvents lblInfo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents peInfo As DevExpress.XtraEditors.PictureEdit
End Class
