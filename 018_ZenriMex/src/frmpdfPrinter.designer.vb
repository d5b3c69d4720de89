<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmpdfPrinter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmpdfPrinter))
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.rgpPrint = New DevExpress.XtraEditors.RadioGroup()
        Me.btnok = New DevExpress.XtraEditors.SimpleButton()
        Me.btncancel = New DevExpress.XtraEditors.SimpleButton()
        Me.chkPrint = New DevExpress.XtraEditors.CheckEdit()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        CType(Me.rgpPrint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'rgpPrint
        '
        resources.ApplyResources(Me.rgpPrint, "rgpPrint")
        Me.rgpPrint.Name = "rgpPrint"
        Me.rgpPrint.Properties.Appearance.BackColor = CType(resources.GetObject("rgpPrint.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.rgpPrint.Properties.Appearance.Options.UseBackColor = True
        Me.rgpPrint.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgpPrint.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rgpPrint.Properties.Items"), resources.GetString("rgpPrint.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("rgpPrint.Properties.Items2"), resources.GetString("rgpPrint.Properties.Items3"))})
        '
        'btnok
        '
        resources.ApplyResources(Me.btnok, "btnok")
        Me.btnok.Name = "btnok"
        '
        'btncancel
        '
        Me.btncancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btncancel, "btncancel")
        Me.btncancel.Name = "btncancel"
        '
        'chkPrint
        '
        resources.ApplyResources(Me.chkPrint, "chkPrint")
        Me.chkPrint.Name = "chkPrint"
        Me.chkPrint.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.chkPrint.Properties.Caption = resources.GetString("chkPrint.Properties.Caption")
        '
        'GroupControl1
        '
        Me.GroupControl1.AppearanceCaption.Font = CType(resources.GetObject("GroupControl1.AppearanceCaption.Font"), System.Drawing.Font)
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.Controls.Add(Me.rgpPrint)
        resources.ApplyResources(Me.GroupControl1, "GroupControl1")
        Me.GroupControl1.Name = "GroupControl1"
        '
        'frmpdfPrinter
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.chkPrint)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmpdfPrinter"
        Me.ShowInTaskbar = False
        CType(Me.rgpPrint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents rgpPrint As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents btnok As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btncancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkPrint As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
End Class
