<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTemplateMsgBox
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTemplateMsgBox))
        Me.cmdYes = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdNo = New DevExpress.XtraEditors.SimpleButton()
        Me.chkCreateVersion = New DevExpress.XtraEditors.CheckEdit()
        Me.lblMsg = New DevExpress.XtraEditors.LabelControl()
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit()
        CType(Me.chkCreateVersion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdYes
        '
        resources.ApplyResources(Me.cmdYes, "cmdYes")
        Me.cmdYes.Name = "cmdYes"
        '
        'cmdNo
        '
        resources.ApplyResources(Me.cmdNo, "cmdNo")
        Me.cmdNo.Name = "cmdNo"
        '
        'chkCreateVersion
        '
        resources.ApplyResources(Me.chkCreateVersion, "chkCreateVersion")
        Me.chkCreateVersion.Name = "chkCreateVersion"
        Me.chkCreateVersion.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCreateVersion.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.chkCreateVersion.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCreateVersion.Properties.AutoHeight = CType(resources.GetObject("chkCreateVersion.Properties.AutoHeight"), Boolean)
        Me.chkCreateVersion.Properties.Caption = resources.GetString("chkCreateVersion.Properties.Caption")
        '
        'lblMsg
        '
        Me.lblMsg.Appearance.Options.UseTextOptions = True
        Me.lblMsg.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        resources.ApplyResources(Me.lblMsg, "lblMsg")
        Me.lblMsg.Name = "lblMsg"
        '
        'PictureEdit1
        '
        resources.ApplyResources(Me.PictureEdit1, "PictureEdit1")
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PictureEdit1.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit1.Properties.ShowMenu = False
        '
        'frmTemplateMsgBox
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureEdit1)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.chkCreateVersion)
        Me.Controls.Add(Me.cmdNo)
        Me.Controls.Add(Me.cmdYes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTemplateMsgBox"
        CType(Me.chkCreateVersion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cmdYes As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdNo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkCreateVersion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblMsg As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
End Class
