<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SignatureControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SignatureControl))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.MemoEdit1 = New DevExpress.XtraEditors.MemoEdit()
        Me.TextEdit1 = New DevExpress.XtraEditors.TextEdit()
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit()
        Me.btnclose = New DevExpress.XtraEditors.SimpleButton()
        Me.btnresize = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.MemoEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.PanelControl1.Appearance.Options.UseBackColor = True
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.PanelControl1.Controls.Add(Me.MemoEdit1)
        Me.PanelControl1.Controls.Add(Me.TextEdit1)
        Me.PanelControl1.Controls.Add(Me.PictureEdit1)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.FireScrollEventOnMouseWheel = True
        Me.PanelControl1.Name = "PanelControl1"
        '
        'MemoEdit1
        '
        resources.ApplyResources(Me.MemoEdit1, "MemoEdit1")
        Me.MemoEdit1.Name = "MemoEdit1"
        Me.MemoEdit1.Properties.AllowFocused = False
        Me.MemoEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.MemoEdit1.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        '
        'TextEdit1
        '
        resources.ApplyResources(Me.TextEdit1, "TextEdit1")
        Me.TextEdit1.Name = "TextEdit1"
        Me.TextEdit1.Properties.AllowFocused = False
        Me.TextEdit1.Properties.Appearance.Font = CType(resources.GetObject("TextEdit1.Properties.Appearance.Font"), System.Drawing.Font)
        Me.TextEdit1.Properties.Appearance.Options.UseFont = True
        Me.TextEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TextEdit1.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        '
        'PictureEdit1
        '
        Me.PictureEdit1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.PictureEdit1, "PictureEdit1")
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.AllowFocused = False
        Me.PictureEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PictureEdit1.Properties.NullText = resources.GetString("PictureEdit1.Properties.NullText")
        Me.PictureEdit1.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.PictureEdit1.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        '
        'btnclose
        '
        resources.ApplyResources(Me.btnclose, "btnclose")
        Me.btnclose.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnclose.Appearance.BackColor2 = CType(resources.GetObject("btnclose.Appearance.BackColor2"), System.Drawing.Color)
        Me.btnclose.Appearance.BorderColor = System.Drawing.Color.Transparent
        Me.btnclose.Appearance.Font = CType(resources.GetObject("btnclose.Appearance.Font"), System.Drawing.Font)
        Me.btnclose.Appearance.ForeColor = System.Drawing.Color.White
        Me.btnclose.Appearance.Options.UseBackColor = True
        Me.btnclose.Appearance.Options.UseBorderColor = True
        Me.btnclose.Appearance.Options.UseFont = True
        Me.btnclose.Appearance.Options.UseForeColor = True
        Me.btnclose.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnclose.ImageOptions.Image = CType(resources.GetObject("btnclose.ImageOptions.Image"), System.Drawing.Image)
        Me.btnclose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnclose.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnclose.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnclose.Name = "btnclose"
        '
        'btnresize
        '
        resources.ApplyResources(Me.btnresize, "btnresize")
        Me.btnresize.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnresize.Appearance.BackColor2 = CType(resources.GetObject("btnresize.Appearance.BackColor2"), System.Drawing.Color)
        Me.btnresize.Appearance.BorderColor = System.Drawing.Color.Transparent
        Me.btnresize.Appearance.Options.UseBackColor = True
        Me.btnresize.Appearance.Options.UseBorderColor = True
        Me.btnresize.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnresize.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnresize.ImageOptions.Image = CType(resources.GetObject("btnresize.ImageOptions.Image"), System.Drawing.Image)
        Me.btnresize.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat
        Me.btnresize.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnresize.Name = "btnresize"
        '
        'SignatureControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.btnresize)
        Me.Controls.Add(Me.btnclose)
        Me.Controls.Add(Me.PanelControl1)
        Me.Name = "SignatureControl"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.MemoEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnclose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnresize As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents MemoEdit1 As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents TextEdit1 As DevExpress.XtraEditors.TextEdit

End Class
