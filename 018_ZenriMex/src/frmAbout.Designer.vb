<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
    Friend WithEvents lblAbout As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbllicenseTo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblKey As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlDistributor As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.lblAbout = New DevExpress.XtraEditors.LabelControl()
        Me.lbllicenseTo = New DevExpress.XtraEditors.LabelControl()
        Me.lblKey = New DevExpress.XtraEditors.LabelControl()
        Me.cmdClose = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlDistributor = New DevExpress.XtraEditors.PanelControl()
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.pnlDistributor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDistributor.SuspendLayout()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblAbout
        '
        Me.lblAbout.AllowHtmlString = True
        Me.lblAbout.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblAbout.Appearance.Options.UseBackColor = True
        Me.lblAbout.Appearance.Options.UseTextOptions = True
        Me.lblAbout.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        resources.ApplyResources(Me.lblAbout, "lblAbout")
        Me.lblAbout.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
        Me.lblAbout.LookAndFeel.UseDefaultLookAndFeel = False
        Me.lblAbout.LookAndFeel.UseWindowsXPTheme = True
        Me.lblAbout.Name = "lblAbout"
        '
        'lbllicenseTo
        '
        Me.lbllicenseTo.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lbllicenseTo.Appearance.Font = CType(resources.GetObject("lbllicenseTo.Appearance.Font"), System.Drawing.Font)
        Me.lbllicenseTo.Appearance.ForeColor = System.Drawing.Color.White
        Me.lbllicenseTo.Appearance.Options.UseBackColor = True
        Me.lbllicenseTo.Appearance.Options.UseFont = True
        Me.lbllicenseTo.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.lbllicenseTo, "lbllicenseTo")
        Me.lbllicenseTo.Name = "lbllicenseTo"
        '
        'lblKey
        '
        Me.lblKey.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblKey.Appearance.Font = CType(resources.GetObject("lblKey.Appearance.Font"), System.Drawing.Font)
        Me.lblKey.Appearance.ForeColor = System.Drawing.Color.White
        Me.lblKey.Appearance.Options.UseBackColor = True
        Me.lblKey.Appearance.Options.UseFont = True
        Me.lblKey.Appearance.Options.UseForeColor = True
        resources.ApplyResources(Me.lblKey, "lblKey")
        Me.lblKey.Name = "lblKey"
        '
        'cmdClose
        '
        Me.cmdClose.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cmdClose.Appearance.Options.UseBackColor = True
        Me.cmdClose.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.cmdClose.ImageOptions.Image = CType(resources.GetObject("cmdClose.ImageOptions.Image"), System.Drawing.Image)
        Me.cmdClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        resources.ApplyResources(Me.cmdClose, "cmdClose")
        Me.cmdClose.LookAndFeel.UseDefaultLookAndFeel = False
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.TabStop = False
        '
        'pnlDistributor
        '
        Me.pnlDistributor.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlDistributor.Appearance.Options.UseBackColor = True
        Me.pnlDistributor.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlDistributor.Controls.Add(Me.PictureEdit1)
        Me.pnlDistributor.Controls.Add(Me.LabelControl4)
        resources.ApplyResources(Me.pnlDistributor, "pnlDistributor")
        Me.pnlDistributor.Name = "pnlDistributor"
        '
        'PictureEdit1
        '
        Me.PictureEdit1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.PictureEdit1, "PictureEdit1")
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Stretch
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Options.UseTextOptions = True
        Me.LabelControl4.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.LabelControl4.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.LabelControl4.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        resources.ApplyResources(Me.LabelControl4, "LabelControl4")
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.UseMnemonic = False
        '
        'frmAbout
        '
        Me.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImageLayoutStore = System.Windows.Forms.ImageLayout.Stretch
        Me.BackgroundImageStore = CType(resources.GetObject("$this.BackgroundImageStore"), System.Drawing.Image)
        Me.Controls.Add(Me.pnlDistributor)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lblKey)
        Me.Controls.Add(Me.lbllicenseTo)
        Me.Controls.Add(Me.lblAbout)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        CType(Me.pnlDistributor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDistributor.ResumeLayout(False)
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdClose As DevExpress.XtraEditors.SimpleButton
End Class
